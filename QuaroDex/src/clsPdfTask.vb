' Describes a PDF job and exchanges it with an external scpdf.exe through a job.xml file. The job
' holds a task name, options, input files, a target folder and filename, a password, results and
' error fields. The usual order is to fill the object, call SaveAndGetPathToJob to write job.xml
' into a new temporary folder, and pass that folder to Execute. Execute runs scpdf.exe on the
' folder, waits for it, then clears the object and reloads job.xml. Whatever the process wrote
' back is then read through ResultCount, GetResult, ErrorCode and ErrorDescription.
Imports System.IO
Imports System.Xml
Imports System.Drawing.Imaging

Public Class clsPdfTask

    Private m_lOptions As List(Of String)
    Private m_lFiles As List(Of String)
    Private m_lResults As List (Of String)
    Private m_strTask As String
    Private m_strTargetFolder As String
    Private m_strTargetFilename As String
    Private m_strPdfPassword As String
    Private m_strErrorCode As String
    Private m_strErrorDescription As String

    Public Sub New()
        Clear()
    End Sub

    ''' <summary>
    ''' Resets to an empty job. The lists are created on the first call, from the constructor, and
    ''' only emptied on later calls. Every string becomes an empty string rather than Nothing, which
    ''' Save relies on when it reads Length.
    ''' </summary>
    Public Sub Clear()
        If m_lOptions Is Nothing Then
            m_lOptions = New List(Of String)
        Else
            m_lOptions.Clear()
        End If
        If m_lFiles Is Nothing Then
            m_lFiles = New List(Of String)
        Else
            m_lFiles.Clear()
        End If
        If m_lResults Is Nothing Then
            m_lResults = New List(Of String)
        Else
            m_lResults.Clear()
        End If
        m_strTask = ""
        m_strTargetFolder = ""
        m_strTargetFilename = ""
        m_strPdfPassword = ""
        m_strErrorCode = ""
        m_strErrorDescription = ""
    End Sub

    Public Sub AddOption(ByVal strOption As String)
        m_lOptions.Add(strOption)
    End Sub

    Public Sub AddFile(ByVal strFilename As String)
        m_lFiles.Add(strFilename)
    End Sub

    Public Sub AddResult(ByVal strResult As String)
        m_lResults.Add(strResult)
    End Sub

    Public Property TargetFilename() As String
        Get
            Return m_strTargetFilename
        End Get
        Set(ByVal value As String)
            m_strTargetFilename = value
        End Set
    End Property

    Public Property TargetFolder() As String
        Get
            Return m_strTargetFolder
        End Get
        Set(ByVal value As String)
            m_strTargetFolder = value
        End Set
    End Property

    Public Property Task() As String
        Get
            Return m_strTask
        End Get
        Set(ByVal value As String)
            m_strTask = value
        End Set
    End Property

    Public Property ErrorCode As String
        Get
            Return m_strErrorCode
        End Get
        Set(value As String)
            m_strErrorCode = value
        End Set
    End Property

    Public Property ErrorDescription As String
        Get
            Return m_strErrorDescription
        End Get
        Set(value As String)
            m_strErrorDescription = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the part after the last backslash, optionally without its extension. Both loops scan
    ''' backwards; if no backslash is found, i ends at -1 and the whole string is returned. Example:
    ''' for C:\out\report.pdf, i = 6 and p = 13, giving report.pdf. With bWithExtension False, it
    ''' takes 13 - 6 - 1 = 6 characters from index 7, giving report. That form needs a dot after the
    ''' last backslash, or the length goes negative.
    ''' </summary>
    Private Function GetFilenameOnly(ByVal strFilename As String,
                                     Optional ByVal bWithExtension As Boolean = True) As String
        Dim i, p, d As Integer

        For i = strFilename.Length - 1 To 0 Step -1
            If strFilename.Substring(i, 1) = "\" Then
                Exit For
            End If
        Next

        For p = strFilename.Length - 1 To 0 Step -1
            If strFilename.Substring(p, 1) = "." Then
                Exit For
            End If
        Next

        If bWithExtension Then
            Return strFilename.Substring(i + 1)
        Else
            d = p - i - 1
            Return strFilename.Substring(i + 1, d)
        End If

    End Function

    ''' <summary>
    ''' Returns everything before the last backslash, without the backslash itself:
    ''' C:\out\report.pdf gives C:\out. The path must contain a backslash, because LastIndexOf
    ''' returns -1 otherwise and Substring(0, -1) throws.
    ''' </summary>
    Private Function GetFolderOnly(ByVal strfilename As String) As String
        Dim pLastSlash As Integer
        Dim strFolder As String
        strFolder = ""

        pLastSlash = strfilename.LastIndexOf("\")
        strFolder = strfilename.Substring(0, pLastSlash)

        Return strFolder
    End Function

    ''' <summary>
    ''' Splits a full path into TargetFolder and TargetFilename, so C:\out\report.pdf gives C:\out
    ''' and report.pdf. The path must contain a backslash.
    ''' </summary>
    Public Sub SetTargetPathAndFilename(ByVal strFullPath As String)
        Dim strFilename As String
        Dim strfoldername As String

        strFilename = GetFilenameOnly(strFullPath)
        strfoldername = GetFolderOnly(strFullPath)
        m_strTargetFilename = strFilename
        m_strTargetFolder = strfoldername
    End Sub

    ''' <summary>
    ''' Reads a Job XML file into this object and returns 0, or returns -1 when the file does not
    ''' exist or has no Job root. Every child element is optional, and a missing one leaves the
    ''' current value unchanged. Options, files and results are appended to the existing lists, so
    ''' getting an exact copy of the file needs Clear first, as Execute does.
    ''' </summary>
    Public Function Load(ByVal strFilename As String) As Integer
        Dim nErrCode As Integer = -1
        Dim Xdoc As XmlDocument
        Dim nod As XmlNode
        Dim nodTask As XmlNode
        Dim nodErr As XmlNode
        Dim nodErrDesc As XmlNode
        Dim nodOptions As XmlNode
        Dim nodFiles As XmlNode
        Dim nodResults As XmlNode
        Dim nodeTargetFolder As XmlNode
        Dim nodeTargetFilename As XmlNode
        Dim nodePdfPwd As XmlNode
        Dim lNodes As XmlNodeList
        Dim nodFile As XmlNode
        Dim i As Integer
        Dim nodOpt As XmlNode
        Dim nodRes As XmlNode

        If Not System.IO.File.Exists(strFilename) Then
            Return -1
        End If

        Xdoc = New XmlDocument
        Xdoc.XmlResolver = Nothing
        Xdoc.Load(strFilename)

        nod = Xdoc.SelectSingleNode("/Job")
        If nod Is Nothing Then
            Return -1
        End If

        nodTask = nod.SelectSingleNode("Task")
        If Not nodTask Is Nothing Then
            m_strTask = nodTask.InnerText
        End If

        nodePdfPwd = nod.SelectSingleNode("PdfPassword")
        If Not (nodePdfPwd Is Nothing) Then
            m_strPdfPassword = nodePdfPwd.InnerText
        End If

        nodeTargetFolder = nod.SelectSingleNode("TargetFolder")
        If Not (nodeTargetFolder) Is Nothing Then
            m_strTargetFolder = nodeTargetFolder.InnerText
        End If

        nodeTargetFilename = nod.SelectSingleNode("TargetFilename")
        If Not nodeTargetFilename Is Nothing Then
            m_strTargetFilename = nodeTargetFilename.InnerText
        End If

        nodOptions = nod.SelectSingleNode("Options")
        If Not nodOptions Is Nothing Then
            lNodes = nodOptions.SelectNodes("Option")
            For i = 0 To lNodes.Count - 1
                nodOpt = lNodes(i)
                Me.AddOption(nodOpt.InnerText)
            Next
        End If

        nodFiles = nod.SelectSingleNode("Files")
        If Not nodFiles Is Nothing Then
            lNodes = nodFiles.SelectNodes("File")
            For i = 0 To lNodes.Count - 1
                nodFile = lNodes(i)
                Me.AddFile(nodFile.InnerText)
            Next
        End If

        nodResults = nod.SelectSingleNode("Results")
        If Not nodResults Is Nothing Then
            lNodes = nodResults.SelectNodes("Result")
            For i = 0 To lNodes.Count - 1
                nodRes = lNodes(i)
                Me.AddResult(nodRes.InnerText)
            Next
        End If

        nodErr = nod.SelectSingleNode("ErrorCode")
        If Not nodErr Is Nothing Then
            m_strErrorCode = nodErr.InnerText
        End If

        nodErrDesc = nod.SelectSingleNode("ErrorDescription")
        If Not nodErrDesc Is Nothing Then
            m_strErrorDescription = nodErrDesc.InnerText
        End If

        nErrCode = 0
        Load = nErrCode
    End Function


    ''' <summary>
    ''' Writes job.xml into a new folder under the temporary directory and returns the folder path,
    ''' not the file path, because Execute takes the folder. The folder name is a fresh GUID. If a
    ''' folder of that name already exists, it is deleted with its contents; a failed delete is
    ''' ignored and creation and saving go ahead.
    ''' </summary>
    Public Function SaveAndGetPathToJob() As String
        Dim strJobFolder As String
        Dim ex As Exception

        strJobFolder = ""

        strJobFolder = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & Guid.NewGuid.ToString

        If Directory.Exists(strJobFolder) Then
            Try
                Directory.Delete(strJobFolder, True)
            Catch ex
            End Try
        End If

        Directory.CreateDirectory(strJobFolder)
        Save(strJobFolder & "\" & "job.xml")

        SaveAndGetPathToJob = strJobFolder

    End Function

    ''' <summary>
    ''' Writes every element of the Job layout, even when empty, in the fixed order Task,
    ''' PdfPassword, TargetFolder, TargetFilename, Options, Files, Results, ErrorCode,
    ''' ErrorDescription. PdfPassword and ErrorDescription become empty elements when their string
    ''' is empty. Always returns 0; failures surface as exceptions.
    ''' </summary>
    Public Function Save(ByVal strFilename As String) As Integer
        Dim Xdoc As XmlDocument
        Dim nod As XmlNode
        Dim rootnode As XmlElement
        Dim nodTask As XmlElement
        Dim nodErr As XmlElement
        Dim nodErrDesc As XmlElement
        Dim nodOptions As XmlElement
        Dim nodOpt As XmlElement
        Dim nodResults As XmlElement
        Dim nodFiles As XmlElement
        Dim nodFile As XmlElement
        Dim nodResult As XmlElement
        Dim nodTargetFilename As XmlElement
        Dim nodeTargetFolder As XmlNode
        Dim nodePdfPwd As XmlElement
        Dim strz As String
        Dim sFile As String
        Dim sResult As String
        Dim wtrA As TextWriter

        Xdoc = New XmlDocument

        nod = Xdoc.CreateXmlDeclaration("1.0", "utf-8", Nothing)
        Xdoc.AppendChild(nod)

        rootnode = Xdoc.CreateElement("Job")
        Xdoc.AppendChild(rootnode)

        nodTask = Xdoc.CreateElement("Task")
        nodTask.AppendChild(Xdoc.CreateTextNode(m_strTask))
        rootnode.AppendChild(nodTask)

        nodePdfPwd = Xdoc.CreateElement("PdfPassword")
        If m_strPdfPassword.Length > 0 Then
            nodePdfPwd.AppendChild(Xdoc.CreateTextNode(m_strPdfPassword))
        End If
        rootnode.AppendChild(nodePdfPwd)

        nodeTargetFolder = Xdoc.CreateElement("TargetFolder")
        nodeTargetFolder.AppendChild(Xdoc.CreateTextNode(m_strTargetFolder))
        rootnode.AppendChild(nodeTargetFolder)

        nodTargetFilename = Xdoc.CreateElement("TargetFilename")
        nodTargetFilename.AppendChild(Xdoc.CreateTextNode(m_strTargetFilename))
        rootnode.AppendChild(nodTargetFilename)

        nodOptions = Xdoc.CreateElement("Options")
        For Each strz In m_lOptions
            nodOpt = Xdoc.CreateElement("Option")
            nodOpt.AppendChild(Xdoc.CreateTextNode(strz))
            nodOptions.AppendChild(nodOpt)
        Next
        rootnode.AppendChild(nodOptions)

        nodFiles = Xdoc.CreateElement("Files")
        For Each sFile In m_lFiles
            nodFile = Xdoc.CreateElement("File")
            nodFile.AppendChild(Xdoc.CreateTextNode(sFile))
            nodFiles.AppendChild(nodFile)
        Next
        rootnode.AppendChild(nodFiles)

        nodResults = Xdoc.CreateElement("Results")
        For Each sResult In m_lResults
            nodResult = Xdoc.CreateElement("Result")
            nodResult.AppendChild(Xdoc.CreateTextNode(sResult))
            nodResults.AppendChild(nodResult)
        Next
        rootnode.AppendChild(nodResults)

        nodErr = Xdoc.CreateElement("ErrorCode")
        nodErr.AppendChild(Xdoc.CreateTextNode(m_strErrorCode))
        rootnode.AppendChild(nodErr)

        nodErrDesc = Xdoc.CreateElement("ErrorDescription")
        If m_strErrorDescription.Length > 0 Then
            nodErrDesc.AppendChild(Xdoc.CreateTextNode(m_strErrorDescription))
        End If
        rootnode.AppendChild(nodErrDesc)

        Xdoc.AppendChild(rootnode)
        ' The file is overwritten, since append is False. It is encoded as UTF-8 without a byte
        ' order mark, matching the utf-8 declaration above.
        wtrA = New StreamWriter(strFilename, False, New System.Text.UTF8Encoding(False))
        Using wtrA
            Xdoc.Save(wtrA)
        End Using

        Return 0

    End Function


    ''' <summary>
    ''' Runs scpdf.exe from the application's folder on a job folder made by SaveAndGetPathToJob,
    ''' then reloads the job from that folder. Returns -1 without running anything if the folder,
    ''' its job.xml or scpdf.exe is missing, and 0 otherwise. Neither the exit code nor the reload
    ''' result is checked, so outcomes come only from the reloaded fields.
    ''' </summary>
    Public Function Execute(ByVal strJobFolder As String) As Integer
        Dim nErrCode As Integer = -1
        Dim p As Process

        If Not Directory.Exists(strJobFolder) Then
            Return -1
        End If

        If Not System.IO.File.Exists(strJobFolder & "\" & "job.xml") Then
            Return -1
        End If

        If Not System.IO.File.Exists(My.Application.Info.DirectoryPath & "\scpdf.exe") Then
            Return -1
        End If

        Dim pstarti As New ProcessStartInfo
        pstarti.FileName = IO.Path.Combine(My.Application.Info.DirectoryPath, "scpdf.exe")
        ' The folder path is quoted so that spaces in the temp path stay within one argument.
        pstarti.Arguments = """" & strJobFolder & """"
        pstarti.CreateNoWindow = True
        ' UseShellExecute must be False for CreateNoWindow to take effect, so scpdf.exe runs
        ' without a console window.
        pstarti.UseShellExecute = False
        p = Process.Start(pstarti)
        p.WaitForExit()
        p.Dispose()

        ' Clear must come before Load, because Load appends to the lists. Without it, options,
        ' files and results from before the run would appear twice.
        Clear()
        Load(strJobFolder & "\job.xml")

        Return 0
    End Function

    Public ReadOnly Property ResultCount As Integer
        Get
            Return m_lResults.Count
        End Get
    End Property

    ''' <summary>
    ''' Returns the result at iIndex, or an empty string when iIndex is outside 0..ResultCount-1.
    ''' With two results, indexes 0 and 1 are valid, and index 2 returns an empty string.
    ''' </summary>
    Public Function GetResult(ByVal iIndex As Integer) As String
        If iIndex >= 0 And iIndex < m_lResults.Count Then
            Return m_lResults(iIndex)
        Else
            Return ""
        End If
    End Function

End Class
