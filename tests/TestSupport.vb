Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: a fresh APPDATA and folders, the message loop, and clicks.
''' </summary>
Friend Module TestSupport

    ''' <summary>
    ''' The folder the program's parts see as their own, with airlinedata.xml, tessdata, scpdf.exe.
    ''' </summary>
    Public ReadOnly Property ProgramDirectory As String
        Get
            Return Path.GetDirectoryName(GetType(TestSupport).Assembly.Location)
        End Get
    End Property

    Public Function NewFolder() As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "welrolix-tests", Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    ''' <summary>
    ''' A white page with a dark bar at its top left, away from where the number is read.
    ''' </summary>
    Public Function NewPage(ByVal iWidth As Integer, ByVal iHeight As Integer) As Bitmap
        Dim aPage As New Bitmap(iWidth, iHeight)
        Using g As Graphics = Graphics.FromImage(aPage)
            g.Clear(Color.White)
            g.FillRectangle(Brushes.DarkGray, 10, 10, iWidth \ 2, iHeight \ 4)
        End Using
        Return aPage
    End Function

    ''' <summary>
    ''' Puts a page into the camera stand-in's frame folder.
    ''' </summary>
    Public Sub AddFrame(ByVal strFolder As String, ByVal strName As String, ByVal iWidth As Integer, ByVal iHeight As Integer)
        Using aPage As Bitmap = NewPage(iWidth, iHeight)
            aPage.Save(Path.Combine(strFolder, strName), Imaging.ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>
    ''' Runs the message loop until the condition holds or the time is up; returns the condition.
    ''' </summary>
    Public Function PumpUntil(ByVal fCondition As Func(Of Boolean), Optional ByVal iMilliseconds As Integer = 5000) As Boolean
        Dim dtEnd As DateTime = DateTime.Now.AddMilliseconds(iMilliseconds)
        While Not fCondition() And DateTime.Now < dtEnd
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return fCondition()
    End Function

    Public Sub Pump(ByVal iMilliseconds As Integer)
        PumpUntil(Function() False, iMilliseconds)
    End Sub

    ''' <summary>
    ''' Raises a control's protected On... method, as the user's click or press would.
    ''' </summary>
    Public Sub Raise(ByVal aControl As Control, ByVal strMethod As String, ByVal aArgs As EventArgs)
        GetType(Control).GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(aControl, New Object() {aArgs})
    End Sub

    Public Sub ClickOn(ByVal aControl As Control)
        Raise(aControl, "OnClick", EventArgs.Empty)
    End Sub

    Public Function FindAll(Of T As Control)(ByVal aRoot As Control) As List(Of T)
        Dim lstFound As New List(Of T)
        For Each aChild As Control In aRoot.Controls
            If TypeOf aChild Is T Then lstFound.Add(CType(aChild, T))
            lstFound.AddRange(FindAll(Of T)(aChild))
        Next
        Return lstFound
    End Function

    ''' <summary>
    ''' A member that the tests cannot reach otherwise: a private field or a Friend property.
    ''' </summary>
    Public Function GetMember(ByVal aObject As Object, ByVal strName As String) As Object
        Dim eFlags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
        Dim aProperty As PropertyInfo = aObject.GetType().GetProperty(strName, eFlags)
        If aProperty IsNot Nothing Then Return aProperty.GetValue(aObject)
        Return aObject.GetType().GetField(strName, eFlags).GetValue(aObject)
    End Function

    ''' <summary>
    ''' Once a dialog of type T (with the caption, if one is given) opens, runs the answer on it; the
    ''' dialog's ShowDialog blocks the caller meanwhile.
    ''' </summary>
    Public Sub AnswerDialog(Of T As Form)(ByVal aAnswer As Action(Of T), Optional ByVal strCaption As String = Nothing)
        Dim aTimer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler aTimer.Tick, Sub()
                                    For Each aForm As Form In Application.OpenForms
                                        If TypeOf aForm Is T AndAlso aForm.Visible AndAlso (strCaption Is Nothing OrElse aForm.Text = strCaption) Then
                                            aTimer.Stop()
                                            aAnswer(CType(aForm, T))
                                            Exit For
                                        End If
                                    Next
                                End Sub
        aTimer.Start()
    End Sub

    ''' <summary>
    ''' A local SMTP server for one mail: it accepts every command and keeps the message text.
    ''' </summary>
    Public Class SmtpListener
        Private m_aListener As New TcpListener(IPAddress.Loopback, 0)
        Public Message As String

        Public Sub New()
            m_aListener.Start()
            m_aListener.BeginAcceptTcpClient(AddressOf Serve, Nothing)
        End Sub

        Public ReadOnly Property Port As Integer
            Get
                Return CType(m_aListener.LocalEndpoint, IPEndPoint).Port
            End Get
        End Property

        Private Sub Serve(ByVal aResult As IAsyncResult)
            Using aClient As TcpClient = m_aListener.EndAcceptTcpClient(aResult), aStream As NetworkStream = aClient.GetStream()
                Dim aReader As New StreamReader(aStream)
                Dim aWriter As New StreamWriter(aStream) With {.AutoFlush = True, .NewLine = vbCrLf}
                aWriter.WriteLine("220 localhost")
                Dim strLine As String = aReader.ReadLine()
                While strLine IsNot Nothing
                    If strLine.ToUpper() = "DATA" Then
                        aWriter.WriteLine("354 go on")
                        Dim aText As New Text.StringBuilder
                        strLine = aReader.ReadLine()
                        While strLine <> "."
                            aText.AppendLine(strLine)
                            strLine = aReader.ReadLine()
                        End While
                        Message = aText.ToString()
                        aWriter.WriteLine("250 kept")
                    ElseIf strLine.ToUpper() = "QUIT" Then
                        aWriter.WriteLine("221 bye")
                        Exit While
                    Else
                        aWriter.WriteLine("250 ok")
                    End If
                    strLine = aReader.ReadLine()
                End While
            End Using
            m_aListener.Stop()
        End Sub
    End Class
End Module
