<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CrlLandatorImageBox
    Inherits MetroFramework.Controls.MetroUserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CrlLandatorImageBox))
        Me.TPL_MAIN = New System.Windows.Forms.TableLayoutPanel()
        Me.TPL_IMAGE_LIST = New System.Windows.Forms.TableLayoutPanel()
        Me.CrlImageList1 = New LandatorImageBoxLib.CrlImageList()
        Me.TPL_CLEAR = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonPrint = New System.Windows.Forms.Button()
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.PanelBase = New System.Windows.Forms.Panel()
        Me.PanelFull = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.IB_MAIN = New Cyotek.Windows.Forms.ImageBox()
        Me.ButtonNewScan = New System.Windows.Forms.Button()
        Me.PanelPreview = New System.Windows.Forms.Panel()
        Me.TPL_PREVIEW = New System.Windows.Forms.TableLayoutPanel()
        Me.CamControl = New AxSC_MVCAM1Lib.AxSC_MVCam1()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TLP_Buttons = New System.Windows.Forms.TableLayoutPanel()
        Me.ButtonScan = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PanelBlueLine = New System.Windows.Forms.Panel()
        Me.TPL_MAIN.SuspendLayout()
        Me.TPL_IMAGE_LIST.SuspendLayout()
        Me.TPL_CLEAR.SuspendLayout()
        Me.PanelBase.SuspendLayout()
        Me.PanelFull.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.PanelPreview.SuspendLayout()
        Me.TPL_PREVIEW.SuspendLayout()
        CType(Me.CamControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.TLP_Buttons.SuspendLayout()
        Me.SuspendLayout()
        '
        'TPL_MAIN
        '
        Me.TPL_MAIN.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.TPL_MAIN.ColumnCount = 3
        Me.TPL_MAIN.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0!))
        Me.TPL_MAIN.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 3.0!))
        Me.TPL_MAIN.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TPL_MAIN.Controls.Add(Me.TPL_IMAGE_LIST, 0, 1)
        Me.TPL_MAIN.Controls.Add(Me.PanelBase, 2, 1)
        Me.TPL_MAIN.Controls.Add(Me.PanelBlueLine, 0, 0)
        Me.TPL_MAIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TPL_MAIN.Location = New System.Drawing.Point(0, 0)
        Me.TPL_MAIN.Margin = New System.Windows.Forms.Padding(0)
        Me.TPL_MAIN.Name = "TPL_MAIN"
        Me.TPL_MAIN.RowCount = 2
        Me.TPL_MAIN.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 6.0!))
        Me.TPL_MAIN.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TPL_MAIN.Size = New System.Drawing.Size(1089, 812)
        Me.TPL_MAIN.TabIndex = 0
        '
        'TPL_IMAGE_LIST
        '
        Me.TPL_IMAGE_LIST.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TPL_IMAGE_LIST.ColumnCount = 1
        Me.TPL_IMAGE_LIST.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TPL_IMAGE_LIST.Controls.Add(Me.CrlImageList1, 0, 0)
        Me.TPL_IMAGE_LIST.Controls.Add(Me.TPL_CLEAR, 0, 1)
        Me.TPL_IMAGE_LIST.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TPL_IMAGE_LIST.Location = New System.Drawing.Point(0, 6)
        Me.TPL_IMAGE_LIST.Margin = New System.Windows.Forms.Padding(0)
        Me.TPL_IMAGE_LIST.Name = "TPL_IMAGE_LIST"
        Me.TPL_IMAGE_LIST.RowCount = 2
        Me.TPL_IMAGE_LIST.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TPL_IMAGE_LIST.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TPL_IMAGE_LIST.Size = New System.Drawing.Size(200, 806)
        Me.TPL_IMAGE_LIST.TabIndex = 5
        '
        'CrlImageList1
        '
        Me.CrlImageList1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.CrlImageList1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CrlImageList1.Location = New System.Drawing.Point(3, 3)
        Me.CrlImageList1.Name = "CrlImageList1"
        Me.CrlImageList1.Size = New System.Drawing.Size(194, 730)
        Me.CrlImageList1.TabIndex = 4
        '
        'TPL_CLEAR
        '
        Me.TPL_CLEAR.ColumnCount = 2
        Me.TPL_CLEAR.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TPL_CLEAR.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TPL_CLEAR.Controls.Add(Me.ButtonPrint, 0, 0)
        Me.TPL_CLEAR.Controls.Add(Me.ButtonClear, 1, 0)
        Me.TPL_CLEAR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TPL_CLEAR.Location = New System.Drawing.Point(0, 736)
        Me.TPL_CLEAR.Margin = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.TPL_CLEAR.Name = "TPL_CLEAR"
        Me.TPL_CLEAR.RowCount = 1
        Me.TPL_CLEAR.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TPL_CLEAR.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TPL_CLEAR.Size = New System.Drawing.Size(200, 60)
        Me.TPL_CLEAR.TabIndex = 5
        Me.TPL_CLEAR.Visible = False
        '
        'ButtonPrint
        '
        Me.ButtonPrint.BackColor = System.Drawing.Color.White
        Me.ButtonPrint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonPrint.FlatAppearance.BorderColor = System.Drawing.Color.LightGray
        Me.ButtonPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonPrint.Location = New System.Drawing.Point(3, 0)
        Me.ButtonPrint.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ButtonPrint.Name = "ButtonPrint"
        Me.ButtonPrint.Size = New System.Drawing.Size(94, 60)
        Me.ButtonPrint.TabIndex = 6
        Me.ButtonPrint.Text = "Drucken"
        Me.ButtonPrint.UseVisualStyleBackColor = False
        '
        'ButtonClear
        '
        Me.ButtonClear.BackColor = System.Drawing.Color.White
        Me.ButtonClear.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonClear.FlatAppearance.BorderColor = System.Drawing.Color.LightGray
        Me.ButtonClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonClear.Location = New System.Drawing.Point(103, 0)
        Me.ButtonClear.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(94, 60)
        Me.ButtonClear.TabIndex = 5
        Me.ButtonClear.Text = "Clear"
        Me.ButtonClear.UseVisualStyleBackColor = False
        '
        'PanelBase
        '
        Me.PanelBase.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.PanelBase.Controls.Add(Me.PanelFull)
        Me.PanelBase.Controls.Add(Me.PanelPreview)
        Me.PanelBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBase.Location = New System.Drawing.Point(203, 6)
        Me.PanelBase.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelBase.Name = "PanelBase"
        Me.PanelBase.Size = New System.Drawing.Size(886, 806)
        Me.PanelBase.TabIndex = 2
        '
        'PanelFull
        '
        Me.PanelFull.Controls.Add(Me.TableLayoutPanel1)
        Me.PanelFull.Location = New System.Drawing.Point(426, 41)
        Me.PanelFull.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelFull.Name = "PanelFull"
        Me.PanelFull.Size = New System.Drawing.Size(200, 256)
        Me.PanelFull.TabIndex = 1
        Me.PanelFull.Visible = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.IB_MAIN, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ButtonNewScan, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 0.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 70.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(200, 256)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'IB_MAIN
        '
        Me.IB_MAIN.AllowZoom = False
        Me.IB_MAIN.AutoPan = False
        Me.IB_MAIN.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.IB_MAIN.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.IB_MAIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IB_MAIN.GridDisplayMode = Cyotek.Windows.Forms.ImageBoxGridDisplayMode.None
        Me.IB_MAIN.Location = New System.Drawing.Point(3, 3)
        Me.IB_MAIN.Name = "IB_MAIN"
        Me.IB_MAIN.PixelGridColor = System.Drawing.Color.Transparent
        Me.IB_MAIN.SelectionColor = System.Drawing.SystemColors.ActiveCaption
        Me.IB_MAIN.Size = New System.Drawing.Size(194, 180)
        Me.IB_MAIN.TabIndex = 0
        '
        'ButtonNewScan
        '
        Me.ButtonNewScan.BackColor = System.Drawing.Color.White
        Me.ButtonNewScan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonNewScan.FlatAppearance.BorderColor = System.Drawing.Color.LightGray
        Me.ButtonNewScan.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonNewScan.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonNewScan.Location = New System.Drawing.Point(3, 186)
        Me.ButtonNewScan.Margin = New System.Windows.Forms.Padding(3, 0, 3, 10)
        Me.ButtonNewScan.Name = "ButtonNewScan"
        Me.ButtonNewScan.Size = New System.Drawing.Size(194, 60)
        Me.ButtonNewScan.TabIndex = 1
        Me.ButtonNewScan.Text = "New Scan"
        Me.ButtonNewScan.UseVisualStyleBackColor = False
        '
        'PanelPreview
        '
        Me.PanelPreview.Controls.Add(Me.TPL_PREVIEW)
        Me.PanelPreview.Location = New System.Drawing.Point(0, 0)
        Me.PanelPreview.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelPreview.Name = "PanelPreview"
        Me.PanelPreview.Size = New System.Drawing.Size(373, 630)
        Me.PanelPreview.TabIndex = 0
        Me.PanelPreview.Visible = False
        '
        'TPL_PREVIEW
        '
        Me.TPL_PREVIEW.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TPL_PREVIEW.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TPL_PREVIEW.ColumnCount = 3
        Me.TPL_PREVIEW.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TPL_PREVIEW.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TPL_PREVIEW.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TPL_PREVIEW.Controls.Add(Me.CamControl, 1, 1)
        Me.TPL_PREVIEW.Controls.Add(Me.Panel1, 0, 3)
        Me.TPL_PREVIEW.Controls.Add(Me.Panel2, 0, 4)
        Me.TPL_PREVIEW.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TPL_PREVIEW.Location = New System.Drawing.Point(0, 0)
        Me.TPL_PREVIEW.Name = "TPL_PREVIEW"
        Me.TPL_PREVIEW.RowCount = 5
        Me.TPL_PREVIEW.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 157.0!))
        Me.TPL_PREVIEW.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TPL_PREVIEW.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 157.0!))
        Me.TPL_PREVIEW.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 60.0!))
        Me.TPL_PREVIEW.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 10.0!))
        Me.TPL_PREVIEW.Size = New System.Drawing.Size(373, 630)
        Me.TPL_PREVIEW.TabIndex = 0
        '
        'CamControl
        '
        Me.CamControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CamControl.Enabled = True
        Me.CamControl.Location = New System.Drawing.Point(93, 157)
        Me.CamControl.Margin = New System.Windows.Forms.Padding(0)
        Me.CamControl.MinimumSize = New System.Drawing.Size(0, 200)
        Me.CamControl.Name = "CamControl"
        Me.CamControl.OcxState = CType(resources.GetObject("CamControl.OcxState"), System.Windows.Forms.AxHost.State)
        Me.CamControl.Size = New System.Drawing.Size(186, 246)
        Me.CamControl.TabIndex = 1
        '
        'Panel1
        '
        Me.TPL_PREVIEW.SetColumnSpan(Me.Panel1, 3)
        Me.Panel1.Controls.Add(Me.TLP_Buttons)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 560)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(367, 60)
        Me.Panel1.TabIndex = 5
        '
        'TLP_Buttons
        '
        Me.TLP_Buttons.ColumnCount = 3
        Me.TLP_Buttons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TLP_Buttons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100.0!))
        Me.TLP_Buttons.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLP_Buttons.Controls.Add(Me.ButtonScan, 2, 0)
        Me.TLP_Buttons.Controls.Add(Me.Button1, 0, 0)
        Me.TLP_Buttons.Controls.Add(Me.Button2, 1, 0)
        Me.TLP_Buttons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TLP_Buttons.Location = New System.Drawing.Point(0, 0)
        Me.TLP_Buttons.Margin = New System.Windows.Forms.Padding(0)
        Me.TLP_Buttons.Name = "TLP_Buttons"
        Me.TLP_Buttons.RowCount = 1
        Me.TLP_Buttons.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TLP_Buttons.Size = New System.Drawing.Size(367, 60)
        Me.TLP_Buttons.TabIndex = 5
        '
        'ButtonScan
        '
        Me.ButtonScan.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ButtonScan.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ButtonScan.FlatAppearance.BorderColor = System.Drawing.Color.LightGray
        Me.ButtonScan.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ButtonScan.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonScan.ForeColor = System.Drawing.Color.Black
        Me.ButtonScan.Location = New System.Drawing.Point(200, 0)
        Me.ButtonScan.Margin = New System.Windows.Forms.Padding(0)
        Me.ButtonScan.Name = "ButtonScan"
        Me.ButtonScan.Size = New System.Drawing.Size(167, 60)
        Me.ButtonScan.TabIndex = 4
        Me.ButtonScan.Text = "Scan"
        Me.ButtonScan.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.Location = New System.Drawing.Point(0, 0)
        Me.Button1.Margin = New System.Windows.Forms.Padding(0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 60)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.Button2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.Location = New System.Drawing.Point(100, 0)
        Me.Button2.Margin = New System.Windows.Forms.Padding(0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 60)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TPL_PREVIEW.SetColumnSpan(Me.Panel2, 3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 620)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(373, 10)
        Me.Panel2.TabIndex = 6
        '
        'PanelBlueLine
        '
        Me.TPL_MAIN.SetColumnSpan(Me.PanelBlueLine, 3)
        Me.PanelBlueLine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBlueLine.Location = New System.Drawing.Point(0, 0)
        Me.PanelBlueLine.Margin = New System.Windows.Forms.Padding(0)
        Me.PanelBlueLine.Name = "PanelBlueLine"
        Me.PanelBlueLine.Size = New System.Drawing.Size(1089, 6)
        Me.PanelBlueLine.TabIndex = 6
        '
        'CrlLandatorImageBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Controls.Add(Me.TPL_MAIN)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "CrlLandatorImageBox"
        Me.Size = New System.Drawing.Size(1089, 812)
        Me.TPL_MAIN.ResumeLayout(False)
        Me.TPL_IMAGE_LIST.ResumeLayout(False)
        Me.TPL_CLEAR.ResumeLayout(False)
        Me.PanelBase.ResumeLayout(False)
        Me.PanelFull.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.PanelPreview.ResumeLayout(False)
        Me.TPL_PREVIEW.ResumeLayout(False)
        CType(Me.CamControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.TLP_Buttons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TPL_MAIN As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PanelPreview As System.Windows.Forms.Panel
    Friend WithEvents CamControl As AxSC_MVCAM1Lib.AxSC_MVCam1
    Friend WithEvents PanelFull As System.Windows.Forms.Panel
    Friend WithEvents IB_MAIN As Cyotek.Windows.Forms.ImageBox
    Friend WithEvents TPL_PREVIEW As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents PanelBase As System.Windows.Forms.Panel
    Friend WithEvents CrlImageList1 As LandatorImageBoxLib.CrlImageList
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonScan As System.Windows.Forms.Button
    Friend WithEvents ButtonNewScan As System.Windows.Forms.Button
    Friend WithEvents PanelBlueLine As System.Windows.Forms.Panel
    Friend WithEvents TPL_IMAGE_LIST As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonClear As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TPL_CLEAR As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ButtonPrint As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents TLP_Buttons As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button

End Class
