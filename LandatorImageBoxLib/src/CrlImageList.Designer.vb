<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CrlImageList
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.FL_MAIN = New System.Windows.Forms.FlowLayoutPanel()
        Me.SuspendLayout()
        '
        'FL_MAIN
        '
        Me.FL_MAIN.AutoScroll = True
        Me.FL_MAIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.FL_MAIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FL_MAIN.Location = New System.Drawing.Point(0, 0)
        Me.FL_MAIN.Margin = New System.Windows.Forms.Padding(0)
        Me.FL_MAIN.Name = "FL_MAIN"
        Me.FL_MAIN.Size = New System.Drawing.Size(298, 410)
        Me.FL_MAIN.TabIndex = 0
        '
        'CrlImageList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Controls.Add(Me.FL_MAIN)
        Me.Name = "CrlImageList"
        Me.Size = New System.Drawing.Size(298, 410)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents FL_MAIN As System.Windows.Forms.FlowLayoutPanel

End Class
