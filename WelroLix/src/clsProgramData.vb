Imports System.Threading
Imports System.Xml

''' <summary>
''' Holds the station settings as strings, loads them from ProgramData.xml in the WelroLix folder
''' under APPDATA when constructed, and saves them back through WriteToXML, which writes only when a
''' setter has run since the last load or save.
''' </summary>
Public Class clsProgramData

    Private m_strLanguage As String = "German"
    ''' <summary>
    ''' Language configuration
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Language() As String
        Get
            Return m_strLanguage
        End Get
        Set(ByVal value As String)
            m_strLanguage = value
            ' Every setter marks the settings dirty even when the new value equals the old one, so
            ' any assignment leads to a full rewrite on the next WriteToXML call. Values are
            ' stored as given, without checks.
            m_bDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The Desktop default is read when each instance is created and is replaced by the TargetPath
    ''' element when the file has one.
    ''' </summary>
    Private m_strTargetPath As String = My.Computer.FileSystem.SpecialDirectories.Desktop
    ''' <summary>
    ''' Capture target path
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TargetPath() As String
        Get
            Return m_strTargetPath
        End Get
        Set(ByVal value As String)
            m_strTargetPath = value
            m_bDirty = True
        End Set
    End Property

    ''' <summary>
    ''' Numeric settings are kept as text, as in the file; callers convert them, and any string,
    ''' including one that is not a number, is saved and reloaded unchanged.
    ''' </summary>
    Private m_strTimerInterval As String = "3000"
    ''' <summary>
    ''' Timer interval
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TimerInterval() As String
        Get
            Return m_strTimerInterval
        End Get
        Set(ByVal value As String)
            m_strTimerInterval = value
            m_bDirty = True
        End Set
    End Property

    Private m_strAutoInsert As String = "0"
    ''' <summary>
    ''' Auto insert flag
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AutoInsert() As String
        Get
            Return m_strAutoInsert
        End Get
        Set(ByVal value As String)
            m_strAutoInsert = value
            m_bDirty = True
        End Set
    End Property

    Private m_strAutoZoom As String = "1"
    ''' <summary>
    ''' Auto zoom flag
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AutoZoom() As String
        Get
            Return m_strAutoZoom
        End Get
        Set(ByVal value As String)
            m_strAutoZoom = value
            m_bDirty = True
        End Set
    End Property

    Private m_strAutoZoomDelay As String = "1000"
    ''' <summary>
    ''' Auto zoom delay
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AutoZoomDelay() As String
        Get
            Return m_strAutoZoomDelay
        End Get
        Set(ByVal value As String)
            m_strAutoZoomDelay = value
            m_bDirty = True
        End Set
    End Property

    Private m_strStrictAirlineCodeValidation As String = "1"
    ''' <summary>
    ''' Strict Airline Code validation
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property StrictAirlineCodeValidation() As String
        Get
            Return m_strStrictAirlineCodeValidation
        End Get
        Set(ByVal value As String)
            m_strStrictAirlineCodeValidation = value
            m_bDirty = True
        End Set
    End Property

    Private m_strStrictAirwayBillCodeValidation As String = "1"
    ''' <summary>
    ''' Strict Airwaybill Code validation
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property StrictAirwayBillCodeValidation() As String
        Get
            Return m_strStrictAirwayBillCodeValidation
        End Get
        Set(ByVal value As String)
            m_strStrictAirwayBillCodeValidation = value
            m_bDirty = True
        End Set
    End Property

    Private m_strButtonDangerousGoods As String = "0"
    ''' <summary>
    ''' Show dangerous goods button
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ButtonDangerousGoods() As String
        Get
            Return m_strButtonDangerousGoods
        End Get
        Set(ByVal value As String)
            m_strButtonDangerousGoods = value
            m_bDirty = True
        End Set
    End Property

    Private m_strButtonAutoscan As String = "0"
    ''' <summary>
    ''' Show autoscan button
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ButtonAutoscan() As String
        Get
            Return m_strButtonAutoscan
        End Get
        Set(ByVal value As String)
            m_strButtonAutoscan = value
            m_bDirty = True
        End Set
    End Property

    Private m_strPreCheckCandidates As String = "0"
    ''' <summary>
    ''' Should PreCheck be active
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PreCheckCandidates() As String
        Get
            Return m_strPreCheckCandidates
        End Get
        Set(ByVal value As String)
            m_strPreCheckCandidates = value
            m_bDirty = True
        End Set
    End Property

    Private m_strManualSelectionMode As String = "0"
    ''' <summary>
    ''' Should manual selection be active
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ManualSelectionMode() As String
        Get
            Return m_strManualSelectionMode
        End Get
        Set(ByVal value As String)
            m_strManualSelectionMode = value
            m_bDirty = True
        End Set
    End Property

    Private m_strAutoSwitchBackToPreview As String = "-1"
    ''' <summary>
    ''' Should auto-switch-back-to preview be activated
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AutoSwitchBackToPreview() As String
        Get
            Return m_strAutoSwitchBackToPreview
        End Get
        Set(ByVal value As String)
            m_strAutoSwitchBackToPreview = value
            m_bDirty = True
        End Set
    End Property

    Private m_strAutoSwitchBackToPreviewInterval As String = "-1"
    ''' <summary>
    ''' Time after the switch back to preview (when activated)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AutoSwitchBackToPreviewInterval() As String
        Get
            Return m_strAutoSwitchBackToPreviewInterval
        End Get
        Set(ByVal value As String)
            m_strAutoSwitchBackToPreviewInterval = value
            m_bDirty = True
        End Set
    End Property

    Private m_strManualSelectionLeft As String = "-1"
    ''' <summary>
    ''' Manual selection coordinates
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ManualSelectionLeft() As String
        Get
            Return m_strManualSelectionLeft
        End Get
        Set(ByVal value As String)
            m_strManualSelectionLeft = value
            m_bDirty = True
        End Set
    End Property

    Private m_strManualSelectionTop As String = "-1"
    ''' <summary>
    ''' Manual selection coordinates
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ManualSelectionTop() As String
        Get
            Return m_strManualSelectionTop
        End Get
        Set(ByVal value As String)
            m_strManualSelectionTop = value
            m_bDirty = True
        End Set
    End Property

    Private m_strManualSelectionRight As String = "-1"
    ''' <summary>
    ''' Manual selection coordinates
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ManualSelectionRight() As String
        Get
            Return m_strManualSelectionRight
        End Get
        Set(ByVal value As String)
            m_strManualSelectionRight = value
            m_bDirty = True
        End Set
    End Property

    Private m_strManualSelectionBottom As String = "-1"
    ''' <summary>
    ''' Manual selection coordinates
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ManualSelectionBottom() As String
        Get
            Return m_strManualSelectionBottom
        End Get
        Set(ByVal value As String)
            m_strManualSelectionBottom = value
            m_bDirty = True
        End Set
    End Property

    ''' <summary>
    ''' The Integer 20 is converted implicitly to the string "20"; this line compiles only with
    ''' Option Strict Off.
    ''' </summary>
    Private m_strInputBoxLocationX As String = 20
    ''' <summary>
    ''' Input Box Location X
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property InputBoxLocationX() As String
        Get
            Return m_strInputBoxLocationX
        End Get
        Set(ByVal value As String)
            m_strInputBoxLocationX = value
            m_bDirty = True
        End Set
    End Property

    Private m_strInputBoxLocationY As String = 20
    ''' <summary>
    ''' Input Box Location Y
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property InputBoxLocationY() As String
        Get
            Return m_strInputBoxLocationY
        End Get
        Set(ByVal value As String)
            m_strInputBoxLocationY = value
            m_bDirty = True
        End Set
    End Property

    Private m_strLockAirline As String = ""
    ''' <summary>
    ''' Lock Airline
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LockAirline() As String
        Get
            Return m_strLockAirline
        End Get
        Set(ByVal value As String)
            m_strLockAirline = value
            m_bDirty = True
        End Set
    End Property

    Private m_strSMTPServer As String = ""
    ''' <summary>
    ''' SMTPServer
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SMTPServer() As String
        Get
            Return m_strSMTPServer
        End Get
        Set(ByVal value As String)
            m_strSMTPServer = value
            m_bDirty = True
        End Set
    End Property

    Private m_strSMTPPort As String = ""
    ''' <summary>
    ''' SMTPPort
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SMTPPort() As String
        Get
            Return m_strSMTPPort
        End Get
        Set(ByVal value As String)
            m_strSMTPPort = value
            m_bDirty = True
        End Set
    End Property

    Private m_strSMTPUsername As String = ""
    ''' <summary>
    ''' SMTPUsername
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SMTPUsername() As String
        Get
            Return m_strSMTPUsername
        End Get
        Set(ByVal value As String)
            m_strSMTPUsername = value
            m_bDirty = True
        End Set
    End Property

    Private m_strSMTPUserPassword As String = ""
    ''' <summary>
    ''' SMTPUserPassword
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SMTPUserPassword() As String
        Get
            Return m_strSMTPUserPassword
        End Get
        Set(ByVal value As String)
            m_strSMTPUserPassword = value
            m_bDirty = True
        End Set
    End Property

    Private m_strUseSSL As String = ""
    ''' <summary>
    ''' UseSSL
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UseSSL() As String
        Get
            Return m_strUseSSL
        End Get
        Set(ByVal value As String)
            m_strUseSSL = value
            m_bDirty = True
        End Set
    End Property

    Private m_strMailSender As String = ""
    ''' <summary>
    ''' MailSender
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MailSender() As String
        Get
            Return m_strMailSender
        End Get
        Set(ByVal value As String)
            m_strMailSender = value
            m_bDirty = True
        End Set
    End Property

    Private m_strMailSubject As String = ""
    ''' <summary>
    ''' MailSubject
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MailSubject() As String
        Get
            Return m_strMailSubject
        End Get
        Set(ByVal value As String)
            m_strMailSubject = value
            m_bDirty = True
        End Set
    End Property

    Private m_strMailBody As String = ""
    ''' <summary>
    ''' MailBody
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MailBody() As String
        Get
            Return m_strMailBody
        End Get
        Set(ByVal value As String)
            m_strMailBody = value
            m_bDirty = True
        End Set
    End Property

    Private m_strMailAddress As String = ""
    ''' <summary>
    ''' MailAddress
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MailAddress() As String
        Get
            Return m_strMailAddress
        End Get
        Set(ByVal value As String)
            m_strMailAddress = value
            m_bDirty = True
        End Set
    End Property

    Private m_strMailCC As String = ""
    ''' <summary>
    ''' MailCC
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MailCC() As String
        Get
            Return m_strMailCC
        End Get
        Set(ByVal value As String)
            m_strMailCC = value
            m_bDirty = True
        End Set
    End Property

    Private m_bDirty As Boolean
    Private m_oLock As Object

    ''' <summary>
    ''' Ctor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' A failure to create the folder is swallowed; it then shows up when ReadFromXML, finding
        ' no file, tries to save the defaults there. If APPDATA is unset the variable reads as
        ' Nothing and the path becomes "\WelroLix" on the current drive.
        If Not IO.Directory.Exists(Environment.GetEnvironmentVariable("APPDATA") & "\WelroLix") Then
            Try
                IO.Directory.CreateDirectory(Environment.GetEnvironmentVariable("APPDATA") & "\WelroLix")
            Catch ex As Exception

            End Try
        End If

        ' The lock object has to exist before ReadFromXML runs, because ReadFromXML and the
        ' WriteToXML it may call both SyncLock on it, and SyncLock on Nothing throws.
        m_oLock = New Object()

        ReadFromXML()
        m_bDirty = False
    End Sub

    ''' <summary>
    ''' Read from XML helper
    ''' </summary>
    ''' <param name="xRootNode">Root</param>
    ''' <param name="strNodeName">Node Name</param>
    ''' <param name="strValue">Node Value</param>
    ''' <remarks></remarks>
    Private Sub ReadXMLNode(ByRef xRootNode As XmlNode, ByVal strNodeName As String, ByRef strValue As String)
        ' SelectSingleNode searches only the direct children of the root; if an element appears
        ' twice, the first one wins.
        Dim xN As XmlNode = xRootNode.SelectSingleNode(strNodeName)
        If xN IsNot Nothing Then
            ' The value goes straight into the backing field through ByRef, not through the
            ' property setter, so loading never marks the settings dirty. A missing element keeps
            ' the field's default; an empty element sets it to an empty string.
            strValue = xN.InnerText
        End If
    End Sub

    ''' <summary>
    ''' Read from XML
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReadFromXML()
        Dim xDoc As XmlDocument = New XmlDocument()
        ' With no resolver, loading does not fetch external DTDs or entities that the file refers
        ' to.
        xDoc.XmlResolver = Nothing
        If IO.File.Exists(Environment.GetEnvironmentVariable("APPDATA") & "\WelroLix\ProgramData.xml") Then
            ' A malformed file makes Load throw an XmlException, which is not caught here, so the
            ' constructor fails with it.
            xDoc.Load(Environment.GetEnvironmentVariable("APPDATA") & "\WelroLix\ProgramData.xml")
            ' The root element must be named ProgramData. If it is not, every field keeps its
            ' default and, because the file exists, nothing rewrites it.
            Dim xMain As XmlNode = xDoc.SelectSingleNode("ProgramData")
            If xMain IsNot Nothing Then
                ReadXMLNode(xMain, "Language", m_strLanguage)
                ReadXMLNode(xMain, "TargetPath", m_strTargetPath)
                ReadXMLNode(xMain, "TimerInterval", m_strTimerInterval)
                ReadXMLNode(xMain, "AutoInsert", m_strAutoInsert)
                ReadXMLNode(xMain, "AutoZoom", m_strAutoZoom)
                ReadXMLNode(xMain, "AutoZoomDelay", m_strAutoZoomDelay)
                ReadXMLNode(xMain, "StrictAirlineCodeValidation", m_strStrictAirlineCodeValidation)
                ReadXMLNode(xMain, "StrictAirwayBillCodeValidation", m_strStrictAirwayBillCodeValidation)
                ReadXMLNode(xMain, "ButtonDangerousGoods", m_strButtonDangerousGoods)
                ReadXMLNode(xMain, "ButtonAutoscan", m_strButtonAutoscan)
                ReadXMLNode(xMain, "PreCheckCandidates", m_strPreCheckCandidates)
                ReadXMLNode(xMain, "ManualSelectionMode", m_strManualSelectionMode)
                ReadXMLNode(xMain, "AutoSwitchBackToPreview", m_strAutoSwitchBackToPreview)
                ReadXMLNode(xMain, "AutoSwitchBackToPreviewInterval", m_strAutoSwitchBackToPreviewInterval)
                ReadXMLNode(xMain, "ManualSelectionLeft", m_strManualSelectionLeft)
                ReadXMLNode(xMain, "ManualSelectionTop", m_strManualSelectionTop)
                ReadXMLNode(xMain, "ManualSelectionRight", m_strManualSelectionRight)
                ReadXMLNode(xMain, "ManualSelectionBottom", m_strManualSelectionBottom)
                ReadXMLNode(xMain, "InputBoxLocationX", m_strInputBoxLocationX)
                ReadXMLNode(xMain, "InputBoxLocationY", m_strInputBoxLocationY)
                ReadXMLNode(xMain, "LockAirline", m_strLockAirline)
                ReadXMLNode(xMain, "SMTPServer", m_strSMTPServer)
                ReadXMLNode(xMain, "SMTPPort", m_strSMTPPort)
                ReadXMLNode(xMain, "SMTPUsername", m_strSMTPUsername)
                ReadXMLNode(xMain, "SMTPUserPassword", m_strSMTPUserPassword)
                ReadXMLNode(xMain, "UseSSL", m_strUseSSL)
                ReadXMLNode(xMain, "MailSender", m_strMailSender)
                ReadXMLNode(xMain, "MailSubject", m_strMailSubject)
                ReadXMLNode(xMain, "MailBody", m_strMailBody)
                ReadXMLNode(xMain, "MailAddress", m_strMailAddress)
                ReadXMLNode(xMain, "MailCC", m_strMailCC)
            End If
        Else
            ' WriteToXML saves only when the dirty flag is set, so the flag is raised here to make
            ' the first run create the file with every default value.
            m_bDirty = True
            WriteToXML()
        End If
        ' Clears the flag under the same lock WriteToXML uses, so a freshly loaded or freshly
        ' written state counts as unchanged.
        SyncLock m_oLock
            m_bDirty = False
        End SyncLock
    End Sub

    ''' <summary>
    ''' Write to XML helper
    ''' </summary>
    ''' <param name="xDoc">Root</param>
    ''' <param name="xMain">Node</param>
    ''' <param name="strNodeName">Node Name</param>
    ''' <param name="strNodeValue">Node value</param>
    ''' <remarks></remarks>
    Public Sub WriteXmlNode(ByRef xDoc As XmlDocument, ByRef xMain As XmlNode, ByVal strNodeName As String, ByVal strNodeValue As String)
        ' Element names come only from the fixed strings in WriteToXML; CreateElement throws on a
        ' name that is not a valid XML name.
        Dim xN As XmlNode = xDoc.CreateElement(strNodeName)
        ' CreateTextNode escapes characters such as "<" and "&" on save, and InnerText returns
        ' them unescaped on load, so any string value round-trips unchanged.
        xN.AppendChild(xDoc.CreateTextNode(strNodeValue))

        xMain.AppendChild(xN)
    End Sub

    ''' <summary>
    ''' Write to XML
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub WriteToXML()
        ' Only one thread at a time builds and saves the file, and the dirty check sits inside the
        ' lock so two callers cannot both write the same change.
        SyncLock m_oLock
            If m_bDirty Then
                ' Cleared before the values are read, so a setter that runs meanwhile marks the
                ' settings dirty again and its value is written by the next call.
                m_bDirty = False
                Dim xDoc As XmlDocument = New XmlDocument()
                Dim xMain As XmlNode = xDoc.CreateElement("ProgramData")

                ' Each element name here must match the name used in ReadFromXML exactly; a
                ' mismatched name is written but never read back, so that setting falls back to
                ' its default on the next start. A new setting needs a field, a property, a
                ' ReadXMLNode line and a WriteXmlNode line.
                WriteXmlNode(xDoc, xMain, "Language", m_strLanguage)
                WriteXmlNode(xDoc, xMain, "TargetPath", m_strTargetPath)
                WriteXmlNode(xDoc, xMain, "TimerInterval", m_strTimerInterval)
                WriteXmlNode(xDoc, xMain, "AutoInsert", m_strAutoInsert)
                WriteXmlNode(xDoc, xMain, "AutoZoom", m_strAutoZoom)
                WriteXmlNode(xDoc, xMain, "AutoZoomDelay", m_strAutoZoomDelay)
                WriteXmlNode(xDoc, xMain, "StrictAirlineCodeValidation", m_strStrictAirlineCodeValidation)
                WriteXmlNode(xDoc, xMain, "StrictAirwayBillCodeValidation", m_strStrictAirwayBillCodeValidation)
                WriteXmlNode(xDoc, xMain, "ButtonDangerousGoods", m_strButtonDangerousGoods)
                WriteXmlNode(xDoc, xMain, "ButtonAutoscan", m_strButtonAutoscan)
                WriteXmlNode(xDoc, xMain, "PreCheckCandidates", m_strPreCheckCandidates)
                WriteXmlNode(xDoc, xMain, "ManualSelectionMode", m_strManualSelectionMode)
                WriteXmlNode(xDoc, xMain, "AutoSwitchBackToPreview", m_strAutoSwitchBackToPreview)
                WriteXmlNode(xDoc, xMain, "AutoSwitchBackToPreviewInterval", m_strAutoSwitchBackToPreviewInterval)
                WriteXmlNode(xDoc, xMain, "ManualSelectionLeft", m_strManualSelectionLeft)
                WriteXmlNode(xDoc, xMain, "ManualSelectionTop", m_strManualSelectionTop)
                WriteXmlNode(xDoc, xMain, "ManualSelectionRight", m_strManualSelectionRight)
                WriteXmlNode(xDoc, xMain, "ManualSelectionBottom", m_strManualSelectionBottom)
                WriteXmlNode(xDoc, xMain, "InputBoxLocationX", m_strInputBoxLocationX)
                WriteXmlNode(xDoc, xMain, "InputBoxLocationY", m_strInputBoxLocationY)
                WriteXmlNode(xDoc, xMain, "LockAirline", m_strLockAirline)
                WriteXmlNode(xDoc, xMain, "SMTPServer", m_strSMTPServer)
                WriteXmlNode(xDoc, xMain, "SMTPPort", m_strSMTPPort)
                WriteXmlNode(xDoc, xMain, "SMTPUsername", m_strSMTPUsername)
                WriteXmlNode(xDoc, xMain, "SMTPUserPassword", m_strSMTPUserPassword)
                WriteXmlNode(xDoc, xMain, "UseSSL", m_strUseSSL)
                WriteXmlNode(xDoc, xMain, "MailSender", m_strMailSender)
                WriteXmlNode(xDoc, xMain, "MailSubject", m_strMailSubject)
                WriteXmlNode(xDoc, xMain, "MailBody", m_strMailBody)
                WriteXmlNode(xDoc, xMain, "MailAddress", m_strMailAddress)
                WriteXmlNode(xDoc, xMain, "MailCC", m_strMailCC)

                ' The root is attached after its children are filled in; the saved file holds this
                ' single ProgramData element with one child per setting.
                xDoc.AppendChild(xMain)
                Try
                    xDoc.Save(Environment.GetEnvironmentVariable("APPDATA") & "\WelroLix\ProgramData.xml")
                Catch
                    ' If Save throws, the flag is set again and the next WriteToXML call tries again.
                    m_bDirty = True
                    Throw
                End Try
            End If
        End SyncLock
    End Sub
End Class
