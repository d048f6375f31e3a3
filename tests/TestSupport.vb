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

    Public Function GetField(ByVal aObject As Object, ByVal strName As String) As Object
        Return aObject.GetType().GetField(strName, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(aObject)
    End Function

    ''' <summary>
    ''' Once a dialog of type T opens (its ShowDialog blocks the caller), runs the answer on it.
    ''' </summary>
    Public Sub AnswerDialog(Of T As Form)(ByVal aAnswer As Action(Of T))
        Dim aTimer As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler aTimer.Tick, Sub()
                                    For Each aForm As Form In Application.OpenForms
                                        If TypeOf aForm Is T AndAlso aForm.Visible Then
                                            aTimer.Stop()
                                            aAnswer(CType(aForm, T))
                                            Exit For
                                        End If
                                    Next
                                End Sub
        aTimer.Start()
    End Sub
End Module
