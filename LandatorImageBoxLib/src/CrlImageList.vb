Imports System.Windows
Public Class CrlImageList
    ''' <summary>
    ''' Hold threshold in milliseconds, compared with mTouchDownCounter, which grows by the timer
    ''' interval on each tick rather than by measured time.
    ''' </summary>
    Private Shared delete_time As Integer = 2000
    Public Sub Clear()
        Dim tempList As New Generic.List(Of Panel)
        ' Panels are collected first and removed in a second loop, because removing from
        ' FL_MAIN.Controls while enumerating it would change the collection mid-loop.
        For Each child As Panel In FL_MAIN.Controls
            ' Each panel is expected to hold its PictureBox as the first child, as AddImage builds
            ' it.
            Dim pb As PictureBox = child.Controls(0)
            pb.Image.Dispose()
            pb.Image = Nothing
            tempList.Add(child)
        Next
        For Each child As Panel In tempList
            For Each item As Control In child.Controls
                item.Dispose()
            Next
            FL_MAIN.Controls.Remove(child)
        Next
    End Sub

    Public Sub AddImage(ByRef _bmp As Bitmap, index As Integer)
        ClearHighlight()
        Dim mainPanel As New Panel
        ' The 2-pixel margin around the 184-pixel PictureBox leaves a frame where the panel's
        ' BackColor shows as the highlight colour.
        mainPanel.Size = New System.Drawing.Size(184 + 4, 184 + 4)
        mainPanel.BackColor = Color.White

        Dim pb As New PictureBox

        pb.BorderStyle = BorderStyle.FixedSingle

        pb.Location = New System.Drawing.Point(2, 2)
        pb.Size = New System.Drawing.Size(184, 184)

        pb.SizeMode = PictureBoxSizeMode.Zoom

        pb.BackColor = Color.White

        dim width as integer = _bmp.Width
        dim height as integer = _bmp.Height
        ' The thumbnail keeps the source aspect ratio at a fixed width of 400; e.g. 800x600 gives
        ' a ratio of 1.333 and a height of 300, with the Double result rounded into the Integer.
        Dim ratio = width / height
        width = 400
        height = width/ ratio

        pb.Image = _bmp.GetThumbnailImage(width, height, Nothing, Nothing)

        ' Tag holds the scan's index, which DeleteScan later renumbers to match the panel order.
        pb.Tag = index
        ' After ClearHighlight has whitened the others, the new panel starts out highlighted.
        mainPanel.BackColor = Color.FromArgb(255, 9, 89, 195)

        AddHandler pb.MouseDown, AddressOf HandlePbDown
        AddHandler pb.MouseUp, AddressOf HandlePbUp

        AddHandler pb.MouseLeave, AddressOf HandlePbLeave


        mainPanel.Controls.Add(pb)


        FL_MAIN.Controls.Add(mainPanel)
    End Sub
    Public Event ScanClicked(index As Integer)

    Public Event ScanDeleted(index As Integer)

    Private WithEvents mTouchDownTimer As New System.Windows.Forms.Timer

    ''' <summary>
    ''' Milliseconds the current press has lasted. HandleTouchDownTimer counts it up, and release or
    ''' leave resets it.
    ''' </summary>
    Dim mTouchDownCounter As Integer = 0
    ''' <summary>
    ''' Tag of the last pressed PictureBox, read by the timer and release handlers.
    ''' </summary>
    Dim mCurrentIndex As Integer = 0
    Private Sub ClearHighlight()

        For Each item As Control In FL_MAIN.Controls
            item.BackColor = Color.White
        Next
    End Sub


    Private Sub HandlePbDown(sender As Object, e As MouseEventArgs)
        ClearHighlight()
        Dim pb As PictureBox = sender
        pb.Parent.BackColor = Color.Blue
        mCurrentIndex = pb.Tag
        ' Releasing mouse capture lets MouseLeave fire if the pointer moves off during a press,
        ' which cancels the hold count.
        pb.Capture = False
        mTouchDownTimer.Stop()
        mTouchDownTimer.Interval = 100
        mTouchDownTimer.Start()
        System.Console.WriteLine("HandlePbDown")
    End Sub
    Private Sub MarkScanForDelete(index As Integer)
        For Each scanPanel As Panel In FL_MAIN.Controls
            Dim pb As PictureBox = scanPanel.Controls(0)
            If pb.Tag = index Then
                scanPanel.BackColor = Color.Red
                Return
            End If
        Next
    End Sub
    Public Sub HandleTouchDownTimer() Handles mTouchDownTimer.Tick
        mTouchDownTimer.Stop()
        ' The check comes before the addition, so with a 100 ms interval the 22nd tick (counter
        ' 2100) marks the scan red and does not restart the timer.
        If mTouchDownCounter > delete_time Then
            MarkScanForDelete(mCurrentIndex)
            Return
        End If

        mTouchDownCounter += mTouchDownTimer.Interval
        mTouchDownTimer.Start()
    End Sub

    Private Function DeleteScan(index As Integer) As Boolean
        Dim frm As New frmDeleteScan
        frm.ButtonOk.Text = GetText("AskOkButton", "Ok")
        frm.ButtonCancel.Text = GetText("AskCancelButton", "No")
        frm.Label1.Text = GetText("AskLabel", "Delete Scan ?")
        ' Only OK goes on to delete. Any other result leaves the list unchanged and returns False.
        Dim res As DialogResult = frm.ShowDialog()
        frm.Dispose()
        If res <> DialogResult.OK Then
            Return False
        End If
        Dim tempList As New Generic.List(Of Panel)
        For Each scanPanel As Panel In FL_MAIN.Controls
            Dim pb As PictureBox = scanPanel.Controls(0)
            If pb.Tag = index Then

                pb.Image.Dispose()
                pb.Image = Nothing
                tempList.Add(scanPanel)
                ' Only the first panel with a matching tag is removed.
                Exit For
            End If
        Next
        For Each scanPanel As Panel In tempList
            FL_MAIN.Controls.Remove(scanPanel)
            scanPanel.Dispose()
        Next
        ' Tags are renumbered 0, 1, 2 in control order so they keep equal to positions; e.g.
        ' deleting index 1 of three turns tags 0, 2 into 0, 1. ScanDeleted still reports the old
        ' index.
        Dim i As Integer = 0
        For Each scanPanel As Panel In FL_MAIN.Controls
            Dim pb As PictureBox = scanPanel.Controls(0)
            pb.Tag = i
            i += 1
        Next
        RaiseEvent ScanDeleted(index)
        Return True

    End Function
    Private Sub HandlePbUp(sender As Object, e As MouseEventArgs)
        ' This uses the same threshold as the timer. A release after a long hold asks for
        ' deletion, and a shorter one counts as a click.
        If mTouchDownCounter > delete_time Then
            'delete
            If Not DeleteScan(mCurrentIndex) Then
                ClearHighlight()
                Dim pb As PictureBox = sender
                pb.Parent.BackColor = Color.Blue
            Else
                ' After a deletion, the first remaining scan is highlighted if any remain.
                If FL_MAIN.Controls.Count > 0 Then
                    Dim p As Panel = FL_MAIN.Controls(0)
                    p.BackColor = Color.Blue
                End If
            End If

        Else
            ClearHighlight()
            Dim pb As PictureBox = sender
            pb.Parent.BackColor = Color.Blue
            RaiseEvent ScanClicked(pb.Tag)
        End If
        ' Stopping and zeroing here makes the next press count from zero.
        mTouchDownTimer.Stop()
        mTouchDownCounter = 0
        System.Console.WriteLine("HandlePbUP")

    End Sub

    Private Sub HandlePbLeave(sender As Object, e As EventArgs)
        mTouchDownCounter = 0
        mTouchDownTimer.Stop()
    End Sub


    Public Event GetTranslation(strKey As String, strDefault As String, ByRef strTranslation As String)
    Private Function GetText(strKey As String, strDefault As String) As String
        ' Handlers fill strTranslation by reference. If none does, or the result is blank or
        ' whitespace, the default text is returned.
        Dim strTranslation As String = ""
        RaiseEvent GetTranslation(strKey, strDefault, strTranslation)
        If strTranslation.Trim.Length = 0 Then
            Return strDefault
        End If
        Return strTranslation
    End Function
End Class
