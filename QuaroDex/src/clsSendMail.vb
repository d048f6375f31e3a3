' Collects SMTP settings, message fields and a list of attachment paths in SendMailData, which
' clsSendMail.SendMailWithAttachment then reads to build and send one message. The sender first
' rejects data missing a recipient, sender or server. It then configures an SmtpClient and a
' MailMessage, each disposed by Using, attaches only the paths that exist on disk, and sends. All
' results are reported through an integer code rather than by throwing.
Imports System.Collections.Generic
Imports System.Net.Mail
Imports System.Net
Imports System.IO

Public Class SendMailData
    Private m_strSMTPServer As String = ""
    Private m_iSMTPPort As Integer = 0
    Private m_bUseSSL As Boolean = False
    Private m_strSMTPUsername As String = ""
    Private m_strSMTPUserPassword As String = ""

    Private m_strMailAddress As String = ""
    Private m_strMailSubject As String = ""
    Private m_strMailBody As String = ""

    ''' <summary>
    ''' Created with the instance, so AddAttachment works on a fresh object; paths are stored
    ''' unchecked and duplicates are kept, so the same file can be attached twice.
    ''' </summary>
    Private m_lstFileAttachments As List(Of String) = New List(Of String)

    Private m_strMailSender As String = ""
    Private m_strMailCC As String = ""

    Public Property SMTPServer As String
        Get
            Return m_strSMTPServer
        End Get
        Set(value As String)
            m_strSMTPServer = value
        End Set
    End Property

    ''' <summary>
    ''' Stays 0 unless set; SmtpClient.Port rejects values not greater than zero, so a caller must
    ''' set this before sending.
    ''' </summary>
    Public Property SMTPPort As Integer
        Get
            Return m_iSMTPPort
        End Get
        Set(value As Integer)
            m_iSMTPPort = value
        End Set
    End Property

    Public Property UseSSL As Boolean
        Get
            Return m_bUseSSL
        End Get
        Set(value As Boolean)
            m_bUseSSL = value
        End Set
    End Property

    Public Property SMTPUsername As String
        Get
            Return m_strSMTPUsername
        End Get
        Set(value As String)
            m_strSMTPUsername = value
        End Set
    End Property

    Public Property SMTPUserPassword As String
        Get
            Return m_strSMTPUserPassword
        End Get
        Set(value As String)
            m_strSMTPUserPassword = value
        End Set
    End Property

    Public Property MailAddress As String
        Get
            Return m_strMailAddress
        End Get
        Set(value As String)
            m_strMailAddress = value
        End Set
    End Property

    Public Property MailSubject As String
        Get
            Return m_strMailSubject
        End Get
        Set(value As String)
            m_strMailSubject = value
        End Set
    End Property

    Public Property MailBody As String
        Get
            Return m_strMailBody
        End Get
        Set(value As String)
            m_strMailBody = value
        End Set
    End Property

    Public Sub AddAttachment(strFilename As String)
        m_lstFileAttachments.Add(strFilename)
    End Sub

    Public Function GetAttachmentCount() As Integer
        Return m_lstFileAttachments.Count
    End Function

    Public Function GetAttachment(iIndex As Integer) As String
        Dim strFilename As String = ""
        ' Out-of-range indexes give an empty string instead of throwing: with 3 attachments, index
        ' 3 or -1 returns "".
        If iIndex >= 0 And iIndex < m_lstFileAttachments.Count Then
            strFilename = m_lstFileAttachments.Item(iIndex)
        End If

        Return strFilename
    End Function

    Public Property MailSender As String
        Get
            Return m_strMailSender
        End Get
        Set(value As String)
            m_strMailSender = value
        End Set
    End Property

    Public Property MailCC As String
        Get
            Return m_strMailCC
        End Get
        Set(value As String)
            m_strMailCC = value
        End Set
    End Property
End Class

Public Class clsSendMail
    ''' <summary>
    ''' Returns -2 when the recipient, sender or server is empty, 0 after a successful send, and -1
    ''' when Send raises an SmtpException; other exceptions, such as a malformed sender address,
    ''' reach the caller.
    ''' </summary>
    Public Shared Function SendMailWithAttachment(aMailData As SendMailData) As Integer
        '' return -1 = no error
        Dim iReturnCode As Integer = -1

        ''''''''''''''''''''''''''''''''''''''''''''
        '' first check the data
        ''''''''''''''''''''''''''''''''''''''''''''
        '' is the mail adress set properly ??
        If aMailData.MailAddress.Length = 0 Then
            '' something wrong
            Return -2
        End If
        '' is the sender set properly ??
        If aMailData.MailSender.Length = 0 Then
            '' something wrong
            Return -2
        End If

        '' is the SMTP server set properly ??
        If aMailData.SMTPServer.Length = 0 Then
            '' something wrong
            Return -2
        End If

        Using smtpServer As SmtpClient = New SmtpClient()
            smtpServer.Host = aMailData.SMTPServer
            smtpServer.Port = aMailData.SMTPPort
            smtpServer.EnableSsl = aMailData.UseSSL
            smtpServer.UseDefaultCredentials = False
            ' Credentials are always set, even when the name and password are empty, and
            ' surrounding whitespace is trimmed from both.
            smtpServer.Credentials = New NetworkCredential(aMailData.SMTPUsername.Trim(), aMailData.SMTPUserPassword.Trim())

            Using aMailMessage As MailMessage = New MailMessage()
                ' The MailAddress constructor throws on a malformed sender before anything is
                ' sent.
                Dim aMailSender As MailAddress = New MailAddress(aMailData.MailSender)
                aMailMessage.From = aMailSender
                aMailMessage.Subject = aMailData.MailSubject
                aMailMessage.Body = aMailData.MailBody
                '' add all attachements
                For iCnt = 0 To aMailData.GetAttachmentCount() - 1
                    ' Paths missing at send time are skipped silently, so the mail can carry fewer
                    ' attachments than GetAttachmentCount reports.
                    If (File.Exists(aMailData.GetAttachment(iCnt)) = True) Then
                        Dim aAttachment As Attachment = New Attachment(aMailData.GetAttachment(iCnt))
                        aMailMessage.Attachments.Add(aAttachment)
                    End If
                Next


                '' add the recipient
                aMailMessage.[To].Add(aMailData.MailAddress)

                '' CC adressee present ?
                If (aMailData.MailCC.Trim().Length > 0) Then
                    ' The whole trimmed CC string goes to one Add call; a blank or whitespace-only
                    ' value never reaches it because of the check above.
                    aMailMessage.CC.Add(aMailData.MailCC.Trim())
                End If

                ' Only SmtpException is caught here; failures while building the message are
                ' outside this Try.
                Try
                    smtpServer.Send(aMailMessage)
                    iReturnCode = 0
                Catch e As SmtpException
                    '' something went wrong
                    If e IsNot Nothing Then
                        ' The full exception text, stack trace included, is shown in a modal box
                        ' that blocks until dismissed.
                        MsgBox("Error during sending a mail: " + vbCrLf + e.ToString())
                    End If
                End Try
            End Using
        End Using

        ' After a caught send failure this is still the initial -1, since only a completed Send
        ' sets 0.
        Return iReturnCode
    End Function
End Class
