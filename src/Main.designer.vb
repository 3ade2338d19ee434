Imports Microsoft.VisualBasic.Compatibility
Partial Class Main
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.SetImageFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseAnaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenAnalysisSuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageExplorerOffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CustomizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CalibrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AcceptanceCriteriaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VideoFormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.VideoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CaptureOrFreezeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckForUpdateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.PBar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.FileListBox1 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.PA = New System.Windows.Forms.Panel
        Me.btnLive = New System.Windows.Forms.Button
        Me.btnExit2Live = New System.Windows.Forms.Button
        Me.btnCap = New System.Windows.Forms.Button
        Me.btnRing = New System.Windows.Forms.Button
        Me.btnSm = New System.Windows.Forms.Button
        Me.btnLa = New System.Windows.Forms.Button
        Me.btnDown = New System.Windows.Forms.Button
        Me.btnRight = New System.Windows.Forms.Button
        Me.btnLeft = New System.Windows.Forms.Button
        Me.btnUp = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Z30 = New System.Windows.Forms.Label
        Me.Z25 = New System.Windows.Forms.Label
        Me.Z20 = New System.Windows.Forms.Label
        Me.Z15 = New System.Windows.Forms.Label
        Me.Z12 = New System.Windows.Forms.Label
        Me.Z10 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.AxVideoCap1 = New AxVIDEOCAPLib.AxVideoCap
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PA.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxVideoCap1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolStripSeparator, Me.SetImageFolderToolStripMenuItem, Me.CloseAnaToolStripMenuItem, Me.OpenAnalysisSuToolStripMenuItem, Me.toolStripSeparator1, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        Me.FileToolStripMenuItem.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        resources.ApplyResources(Me.toolStripSeparator, "toolStripSeparator")
        '
        'SetImageFolderToolStripMenuItem
        '
        resources.ApplyResources(Me.SetImageFolderToolStripMenuItem, "SetImageFolderToolStripMenuItem")
        Me.SetImageFolderToolStripMenuItem.Name = "SetImageFolderToolStripMenuItem"
        '
        'CloseAnaToolStripMenuItem
        '
        resources.ApplyResources(Me.CloseAnaToolStripMenuItem, "CloseAnaToolStripMenuItem")
        Me.CloseAnaToolStripMenuItem.Name = "CloseAnaToolStripMenuItem"
        '
        'OpenAnalysisSuToolStripMenuItem
        '
        resources.ApplyResources(Me.OpenAnalysisSuToolStripMenuItem, "OpenAnalysisSuToolStripMenuItem")
        Me.OpenAnalysisSuToolStripMenuItem.Name = "OpenAnalysisSuToolStripMenuItem"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        resources.ApplyResources(Me.toolStripSeparator1, "toolStripSeparator1")
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        resources.ApplyResources(Me.ExitToolStripMenuItem, "ExitToolStripMenuItem")
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImageExplorerOffToolStripMenuItem, Me.CustomizeToolStripMenuItem, Me.CalibrationToolStripMenuItem, Me.AcceptanceCriteriaToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.VideoFormatToolStripMenuItem, Me.VideoToolStripMenuItem, Me.CaptureOrFreezeToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        resources.ApplyResources(Me.ToolsToolStripMenuItem, "ToolsToolStripMenuItem")
        '
        'ImageExplorerOffToolStripMenuItem
        '
        Me.ImageExplorerOffToolStripMenuItem.Name = "ImageExplorerOffToolStripMenuItem"
        resources.ApplyResources(Me.ImageExplorerOffToolStripMenuItem, "ImageExplorerOffToolStripMenuItem")
        '
        'CustomizeToolStripMenuItem
        '
        Me.CustomizeToolStripMenuItem.Name = "CustomizeToolStripMenuItem"
        resources.ApplyResources(Me.CustomizeToolStripMenuItem, "CustomizeToolStripMenuItem")
        '
        'CalibrationToolStripMenuItem
        '
        Me.CalibrationToolStripMenuItem.Name = "CalibrationToolStripMenuItem"
        resources.ApplyResources(Me.CalibrationToolStripMenuItem, "CalibrationToolStripMenuItem")
        '
        'AcceptanceCriteriaToolStripMenuItem
        '
        resources.ApplyResources(Me.AcceptanceCriteriaToolStripMenuItem, "AcceptanceCriteriaToolStripMenuItem")
        Me.AcceptanceCriteriaToolStripMenuItem.Name = "AcceptanceCriteriaToolStripMenuItem"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        resources.ApplyResources(Me.OptionsToolStripMenuItem, "OptionsToolStripMenuItem")
        '
        'VideoFormatToolStripMenuItem
        '
        Me.VideoFormatToolStripMenuItem.Name = "VideoFormatToolStripMenuItem"
        resources.ApplyResources(Me.VideoFormatToolStripMenuItem, "VideoFormatToolStripMenuItem")
        '
        'VideoToolStripMenuItem
        '
        Me.VideoToolStripMenuItem.Name = "VideoToolStripMenuItem"
        resources.ApplyResources(Me.VideoToolStripMenuItem, "VideoToolStripMenuItem")
        '
        'CaptureOrFreezeToolStripMenuItem
        '
        Me.CaptureOrFreezeToolStripMenuItem.Name = "CaptureOrFreezeToolStripMenuItem"
        resources.ApplyResources(Me.CaptureOrFreezeToolStripMenuItem, "CaptureOrFreezeToolStripMenuItem")
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem, Me.CheckForUpdateToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        resources.ApplyResources(Me.HelpToolStripMenuItem, "HelpToolStripMenuItem")
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        resources.ApplyResources(Me.AboutToolStripMenuItem, "AboutToolStripMenuItem")
        '
        'CheckForUpdateToolStripMenuItem
        '
        Me.CheckForUpdateToolStripMenuItem.Name = "CheckForUpdateToolStripMenuItem"
        resources.ApplyResources(Me.CheckForUpdateToolStripMenuItem, "CheckForUpdateToolStripMenuItem")
        '
        'StatusStrip1
        '
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PBar1, Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'PBar1
        '
        Me.PBar1.Minimum = 80
        Me.PBar1.Name = "PBar1"
        resources.ApplyResources(Me.PBar1, "PBar1")
        Me.PBar1.Step = 1
        Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar1.Value = 100
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.FileListBox1)
        Me.GroupBox1.Controls.Add(Me.PictureBox2)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'FileListBox1
        '
        Me.FileListBox1.FormattingEnabled = True
        resources.ApplyResources(Me.FileListBox1, "FileListBox1")
        Me.FileListBox1.Name = "FileListBox1"
        Me.FileListBox1.Pattern = "*.bmp;*.jpg;*.png;*.gif"
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 200
        '
        'PA
        '
        Me.PA.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.PA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PA.Controls.Add(Me.btnLive)
        Me.PA.Controls.Add(Me.btnExit2Live)
        Me.PA.Controls.Add(Me.btnCap)
        Me.PA.Controls.Add(Me.btnRing)
        Me.PA.Controls.Add(Me.btnSm)
        Me.PA.Controls.Add(Me.btnLa)
        Me.PA.Controls.Add(Me.btnDown)
        Me.PA.Controls.Add(Me.btnRight)
        Me.PA.Controls.Add(Me.btnLeft)
        Me.PA.Controls.Add(Me.btnUp)
        resources.ApplyResources(Me.PA, "PA")
        Me.PA.Name = "PA"
        '
        'btnLive
        '
        Me.btnLive.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.btnLive, "btnLive")
        Me.btnLive.Name = "btnLive"
        Me.btnLive.UseVisualStyleBackColor = False
        '
        'btnExit2Live
        '
        Me.btnExit2Live.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.btnExit2Live, "btnExit2Live")
        Me.btnExit2Live.Name = "btnExit2Live"
        Me.btnExit2Live.UseVisualStyleBackColor = False
        '
        'btnCap
        '
        Me.btnCap.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        resources.ApplyResources(Me.btnCap, "btnCap")
        Me.btnCap.Name = "btnCap"
        Me.btnCap.UseVisualStyleBackColor = False
        '
        'btnRing
        '
        Me.btnRing.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.btnRing, "btnRing")
        Me.btnRing.Name = "btnRing"
        Me.btnRing.UseVisualStyleBackColor = False
        '
        'btnSm
        '
        Me.btnSm.BackColor = System.Drawing.SystemColors.ButtonShadow
        resources.ApplyResources(Me.btnSm, "btnSm")
        Me.btnSm.Name = "btnSm"
        Me.btnSm.UseVisualStyleBackColor = False
        '
        'btnLa
        '
        resources.ApplyResources(Me.btnLa, "btnLa")
        Me.btnLa.ForeColor = System.Drawing.Color.Green
        Me.btnLa.Name = "btnLa"
        Me.btnLa.UseVisualStyleBackColor = True
        '
        'btnDown
        '
        resources.ApplyResources(Me.btnDown, "btnDown")
        Me.btnDown.Name = "btnDown"
        Me.btnDown.UseVisualStyleBackColor = True
        '
        'btnRight
        '
        resources.ApplyResources(Me.btnRight, "btnRight")
        Me.btnRight.Name = "btnRight"
        Me.btnRight.UseVisualStyleBackColor = True
        '
        'btnLeft
        '
        resources.ApplyResources(Me.btnLeft, "btnLeft")
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.UseVisualStyleBackColor = True
        '
        'btnUp
        '
        resources.ApplyResources(Me.btnUp, "btnUp")
        Me.btnUp.ForeColor = System.Drawing.Color.Green
        Me.btnUp.Name = "btnUp"
        Me.btnUp.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Z30)
        Me.Panel1.Controls.Add(Me.Z25)
        Me.Panel1.Controls.Add(Me.Z20)
        Me.Panel1.Controls.Add(Me.Z15)
        Me.Panel1.Controls.Add(Me.Z12)
        Me.Panel1.Controls.Add(Me.Z10)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.Button2)
        Me.Panel1.Controls.Add(Me.Button3)
        Me.Panel1.Controls.Add(Me.Button4)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Z30
        '
        Me.Z30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Z30, "Z30")
        Me.Z30.Name = "Z30"
        '
        'Z25
        '
        Me.Z25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Z25, "Z25")
        Me.Z25.Name = "Z25"
        '
        'Z20
        '
        Me.Z20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Z20, "Z20")
        Me.Z20.Name = "Z20"
        '
        'Z15
        '
        Me.Z15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Z15, "Z15")
        Me.Z15.Name = "Z15"
        '
        'Z12
        '
        Me.Z12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Z12, "Z12")
        Me.Z12.Name = "Z12"
        '
        'Z10
        '
        Me.Z10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Z10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Z10, "Z10")
        Me.Z10.Name = "Z10"
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.ForeColor = System.Drawing.Color.Green
        Me.Button4.Name = "Button4"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.TELE0001
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'AxVideoCap1
        '
        resources.ApplyResources(Me.AxVideoCap1, "AxVideoCap1")
        Me.AxVideoCap1.Name = "AxVideoCap1"
        Me.AxVideoCap1.OcxState = CType(resources.GetObject("AxVideoCap1.OcxState"), System.Windows.Forms.AxHost.State)
        '
        'Main
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PA)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.AxVideoCap1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Main"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PA.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxVideoCap1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SetImageFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents FileListBox1 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Friend WithEvents ImageExplorerOffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
End Class
