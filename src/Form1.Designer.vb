Partial Class Form1
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents picImage As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnUnZoom As System.Windows.Forms.Button
    Friend WithEvents btnZoom As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents btnNormal As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TexSizeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SliceSizeOutput As System.Windows.Forms.Label
    Friend WithEvents TexSizeOutput As System.Windows.Forms.Label
    Friend WithEvents outImage As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PrefixTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SliceTotalOutput As System.Windows.Forms.Label
    Friend WithEvents finalImage As System.Windows.Forms.PictureBox
    Friend WithEvents FileTypeCombo As System.Windows.Forms.ComboBox
    Friend WithEvents StartCountBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ConvertButton As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents debugStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ColorDepthCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents outPathBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SourceFileSizeOutput As System.Windows.Forms.Label
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.picImage = New System.Windows.Forms.PictureBox
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnNormal = New System.Windows.Forms.Button
        Me.GroupBox = New System.Windows.Forms.GroupBox
        Me.btnOpen = New System.Windows.Forms.Button
        Me.btnUnZoom = New System.Windows.Forms.Button
        Me.btnZoom = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.Button1 = New System.Windows.Forms.Button
        Me.TexSizeCombo = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.outImage = New System.Windows.Forms.PictureBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.SliceTotalOutput = New System.Windows.Forms.Label
        Me.SliceSizeOutput = New System.Windows.Forms.Label
        Me.TexSizeOutput = New System.Windows.Forms.Label
        Me.SourceFileSizeOutput = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.PrefixTextBox = New System.Windows.Forms.TextBox
        Me.finalImage = New System.Windows.Forms.PictureBox
        Me.FileTypeCombo = New System.Windows.Forms.ComboBox
        Me.StartCountBox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ConvertButton = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripProgressBar = New System.Windows.Forms.ToolStripProgressBar
        Me.debugStatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.ColorDepthCombo = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.outPathBox = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox.SuspendLayout()
        CType(Me.outImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.finalImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'picImage
        '
        Me.picImage.BackColor = System.Drawing.Color.Gainsboro
        Me.picImage.Location = New System.Drawing.Point(8, 32)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(256, 256)
        Me.picImage.TabIndex = 21
        Me.picImage.TabStop = False
        '
        'ToolTip
        '
        Me.ToolTip.ShowAlways = True
        '
        'btnSave
        '
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.Location = New System.Drawing.Point(46, 8)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(32, 24)
        Me.btnSave.TabIndex = 20
        Me.ToolTip.SetToolTip(Me.btnSave, "Save File")
        '
        'btnClose
        '
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.Location = New System.Drawing.Point(84, 8)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(32, 24)
        Me.btnClose.TabIndex = 35
        Me.ToolTip.SetToolTip(Me.btnClose, "Close Image")
        '
        'btnNormal
        '
        Me.btnNormal.Image = CType(resources.GetObject("btnNormal.Image"), System.Drawing.Image)
        Me.btnNormal.Location = New System.Drawing.Point(156, 8)
        Me.btnNormal.Name = "btnNormal"
        Me.btnNormal.Size = New System.Drawing.Size(32, 24)
        Me.btnNormal.TabIndex = 38
        Me.ToolTip.SetToolTip(Me.btnNormal, "View Mode")
        '
        'GroupBox
        '
        Me.GroupBox.Controls.Add(Me.btnNormal)
        Me.GroupBox.Controls.Add(Me.btnClose)
        Me.GroupBox.Controls.Add(Me.btnOpen)
        Me.GroupBox.Controls.Add(Me.btnUnZoom)
        Me.GroupBox.Controls.Add(Me.btnZoom)
        Me.GroupBox.Controls.Add(Me.btnSave)
        Me.GroupBox.Location = New System.Drawing.Point(0, -8)
        Me.GroupBox.Name = "GroupBox"
        Me.GroupBox.Size = New System.Drawing.Size(521, 32)
        Me.GroupBox.TabIndex = 23
        Me.GroupBox.TabStop = False
        '
        'btnOpen
        '
        Me.btnOpen.Image = CType(resources.GetObject("btnOpen.Image"), System.Drawing.Image)
        Me.btnOpen.Location = New System.Drawing.Point(8, 8)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(32, 24)
        Me.btnOpen.TabIndex = 27
        '
        'btnUnZoom
        '
        Me.btnUnZoom.Image = CType(resources.GetObject("btnUnZoom.Image"), System.Drawing.Image)
        Me.btnUnZoom.Location = New System.Drawing.Point(194, 8)
        Me.btnUnZoom.Name = "btnUnZoom"
        Me.btnUnZoom.Size = New System.Drawing.Size(32, 24)
        Me.btnUnZoom.TabIndex = 24
        '
        'btnZoom
        '
        Me.btnZoom.Image = CType(resources.GetObject("btnZoom.Image"), System.Drawing.Image)
        Me.btnZoom.Location = New System.Drawing.Point(232, 8)
        Me.btnZoom.Name = "btnZoom"
        Me.btnZoom.Size = New System.Drawing.Size(32, 24)
        Me.btnZoom.TabIndex = 23
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem7, Me.MenuItem10})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem6})
        Me.MenuItem1.Text = "File"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 0
        Me.MenuItem2.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.MenuItem2.Text = "Open"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.MenuItem3.Text = "Save"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        Me.MenuItem4.Shortcut = System.Windows.Forms.Shortcut.CtrlW
        Me.MenuItem4.Text = "Close"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 3
        Me.MenuItem6.Shortcut = System.Windows.Forms.Shortcut.CtrlQ
        Me.MenuItem6.Text = "Exit"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 1
        Me.MenuItem7.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem9, Me.MenuItem8})
        Me.MenuItem7.Text = "Toolbar"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 0
        Me.MenuItem9.Text = "Show"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 1
        Me.MenuItem8.Text = "Hide"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 2
        Me.MenuItem10.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem12})
        Me.MenuItem10.Text = "Help"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 0
        Me.MenuItem12.Text = "About"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "doc1"
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        Me.NotifyIcon1.Text = "NotifyIcon1"
        Me.NotifyIcon1.Visible = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(270, 294)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 34)
        Me.Button1.TabIndex = 39
        Me.Button1.Text = "Slice!"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TexSizeCombo
        '
        Me.TexSizeCombo.FormattingEnabled = True
        Me.TexSizeCombo.Items.AddRange(New Object() {"16", "32", "64 (Default)", "128", "256 (Max)", "512 (Not Supported)", "1024 (Not Supported)"})
        Me.TexSizeCombo.Location = New System.Drawing.Point(391, 29)
        Me.TexSizeCombo.Name = "TexSizeCombo"
        Me.TexSizeCombo.Size = New System.Drawing.Size(121, 19)
        Me.TexSizeCombo.TabIndex = 40
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label1.Location = New System.Drawing.Point(270, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 16)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "Texture Size"
        '
        'outImage
        '
        Me.outImage.BackColor = System.Drawing.SystemColors.Control
        Me.outImage.Location = New System.Drawing.Point(8, 244)
        Me.outImage.Name = "outImage"
        Me.outImage.Size = New System.Drawing.Size(97, 92)
        Me.outImage.TabIndex = 0
        Me.outImage.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.SliceTotalOutput)
        Me.GroupBox2.Controls.Add(Me.SliceSizeOutput)
        Me.GroupBox2.Controls.Add(Me.TexSizeOutput)
        Me.GroupBox2.Controls.Add(Me.SourceFileSizeOutput)
        Me.GroupBox2.Location = New System.Drawing.Point(270, 183)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(242, 105)
        Me.GroupBox2.TabIndex = 43
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Output Settings"
        '
        'SliceTotalOutput
        '
        Me.SliceTotalOutput.AutoSize = True
        Me.SliceTotalOutput.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.SliceTotalOutput.Location = New System.Drawing.Point(6, 64)
        Me.SliceTotalOutput.Name = "SliceTotalOutput"
        Me.SliceTotalOutput.Size = New System.Drawing.Size(114, 16)
        Me.SliceTotalOutput.TabIndex = 46
        Me.SliceTotalOutput.Text = "Slice Total Count"
        '
        'SliceSizeOutput
        '
        Me.SliceSizeOutput.AutoSize = True
        Me.SliceSizeOutput.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.SliceSizeOutput.Location = New System.Drawing.Point(6, 48)
        Me.SliceSizeOutput.Name = "SliceSizeOutput"
        Me.SliceSizeOutput.Size = New System.Drawing.Size(94, 16)
        Me.SliceSizeOutput.TabIndex = 45
        Me.SliceSizeOutput.Text = "Slice Cut Size"
        '
        'TexSizeOutput
        '
        Me.TexSizeOutput.AutoSize = True
        Me.TexSizeOutput.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.TexSizeOutput.Location = New System.Drawing.Point(6, 32)
        Me.TexSizeOutput.Name = "TexSizeOutput"
        Me.TexSizeOutput.Size = New System.Drawing.Size(110, 16)
        Me.TexSizeOutput.TabIndex = 44
        Me.TexSizeOutput.Text = "Texture Cut Size"
        '
        'SourceFileSizeOutput
        '
        Me.SourceFileSizeOutput.AutoSize = True
        Me.SourceFileSizeOutput.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.SourceFileSizeOutput.Location = New System.Drawing.Point(6, 16)
        Me.SourceFileSizeOutput.Name = "SourceFileSizeOutput"
        Me.SourceFileSizeOutput.Size = New System.Drawing.Size(110, 16)
        Me.SourceFileSizeOutput.TabIndex = 47
        Me.SourceFileSizeOutput.Text = "Source File Size"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label2.Location = New System.Drawing.Point(270, 108)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 16)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "File Prefix"
        '
        'PrefixTextBox
        '
        Me.PrefixTextBox.Location = New System.Drawing.Point(352, 104)
        Me.PrefixTextBox.Name = "PrefixTextBox"
        Me.PrefixTextBox.Size = New System.Drawing.Size(160, 20)
        Me.PrefixTextBox.TabIndex = 45
        Me.PrefixTextBox.Text = "DEF"
        '
        'finalImage
        '
        Me.finalImage.BackColor = System.Drawing.SystemColors.Control
        Me.finalImage.Location = New System.Drawing.Point(111, 244)
        Me.finalImage.Name = "finalImage"
        Me.finalImage.Size = New System.Drawing.Size(97, 92)
        Me.finalImage.TabIndex = 1
        Me.finalImage.TabStop = False
        '
        'FileTypeCombo
        '
        Me.FileTypeCombo.FormattingEnabled = True
        Me.FileTypeCombo.Items.AddRange(New Object() {"BMP", "GIF", "JPEG", "TIFF", "RAW (Default)"})
        Me.FileTypeCombo.Location = New System.Drawing.Point(391, 54)
        Me.FileTypeCombo.Name = "FileTypeCombo"
        Me.FileTypeCombo.Size = New System.Drawing.Size(121, 19)
        Me.FileTypeCombo.TabIndex = 46
        '
        'StartCountBox
        '
        Me.StartCountBox.Location = New System.Drawing.Point(352, 130)
        Me.StartCountBox.Name = "StartCountBox"
        Me.StartCountBox.Size = New System.Drawing.Size(160, 20)
        Me.StartCountBox.TabIndex = 47
        Me.StartCountBox.Text = "001"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label3.Location = New System.Drawing.Point(270, 57)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 16)
        Me.Label3.TabIndex = 48
        Me.Label3.Text = "File Type"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label4.Location = New System.Drawing.Point(270, 134)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 49
        Me.Label4.Text = "Start Count"
        '
        'ConvertButton
        '
        Me.ConvertButton.Location = New System.Drawing.Point(400, 294)
        Me.ConvertButton.Name = "ConvertButton"
        Me.ConvertButton.Size = New System.Drawing.Size(112, 34)
        Me.ConvertButton.TabIndex = 50
        Me.ConvertButton.Text = "Convert"
        Me.ConvertButton.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripProgressBar, Me.debugStatusLabel})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 338)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(529, 22)
        Me.StatusStrip1.TabIndex = 51
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripProgressBar
        '
        Me.ToolStripProgressBar.Name = "ToolStripProgressBar"
        Me.ToolStripProgressBar.Size = New System.Drawing.Size(300, 16)
        Me.ToolStripProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'debugStatusLabel
        '
        Me.debugStatusLabel.Name = "debugStatusLabel"
        Me.debugStatusLabel.Size = New System.Drawing.Size(131, 17)
        Me.debugStatusLabel.Text = "Current Program Status"
        '
        'ColorDepthCombo
        '
        Me.ColorDepthCombo.FormattingEnabled = True
        Me.ColorDepthCombo.Items.AddRange(New Object() {"Indexed (8-bit)", "RGB (24-bit)"})
        Me.ColorDepthCombo.Location = New System.Drawing.Point(391, 79)
        Me.ColorDepthCombo.Name = "ColorDepthCombo"
        Me.ColorDepthCombo.Size = New System.Drawing.Size(121, 19)
        Me.ColorDepthCombo.TabIndex = 52
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label6.Location = New System.Drawing.Point(270, 82)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(84, 16)
        Me.Label6.TabIndex = 53
        Me.Label6.Text = "Color Depth"
        '
        'outPathBox
        '
        Me.outPathBox.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.outPathBox.Location = New System.Drawing.Point(352, 156)
        Me.outPathBox.Name = "outPathBox"
        Me.outPathBox.Size = New System.Drawing.Size(160, 21)
        Me.outPathBox.TabIndex = 54
        Me.outPathBox.Text = "c:\temp"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.Label5.Location = New System.Drawing.Point(270, 162)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 16)
        Me.Label5.TabIndex = 55
        Me.Label5.Text = "Output Dir"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 13)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(529, 360)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.outPathBox)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ColorDepthCombo)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ConvertButton)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.StartCountBox)
        Me.Controls.Add(Me.FileTypeCombo)
        Me.Controls.Add(Me.PrefixTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TexSizeCombo)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox)
        Me.Controls.Add(Me.picImage)
        Me.Controls.Add(Me.finalImage)
        Me.Controls.Add(Me.outImage)
        Me.Font = New System.Drawing.Font("Batang", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Nice Slice v0.4 - PUBLIC ALPHA"
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox.ResumeLayout(False)
        CType(Me.outImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.finalImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
