<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Options
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbVideoDevice = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboVideoInput = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.BrightnessSlider1 = New System.Windows.Forms.TrackBar
        Me.Label4 = New System.Windows.Forms.Label
        Me.ContrastSlider1 = New System.Windows.Forms.TrackBar
        Me.Label5 = New System.Windows.Forms.Label
        Me.HueSlider1 = New System.Windows.Forms.TrackBar
        Me.Label6 = New System.Windows.Forms.Label
        Me.SaturationSlider1 = New System.Windows.Forms.TrackBar
        Me.CheckBoxHig = New System.Windows.Forms.CheckBox
        Me.CheckBoxDis = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtBase = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        CType(Me.BrightnessSlider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContrastSlider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HueSlider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaturationSlider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Video Device:"
        '
        'lbVideoDevice
        '
        Me.lbVideoDevice.Location = New System.Drawing.Point(100, 15)
        Me.lbVideoDevice.Name = "lbVideoDevice"
        Me.lbVideoDevice.Size = New System.Drawing.Size(216, 13)
        Me.lbVideoDevice.TabIndex = 1
        Me.lbVideoDevice.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Video Input:"
        '
        'cboVideoInput
        '
        Me.cboVideoInput.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVideoInput.FormattingEnabled = True
        Me.cboVideoInput.Location = New System.Drawing.Point(100, 40)
        Me.cboVideoInput.Name = "cboVideoInput"
        Me.cboVideoInput.Size = New System.Drawing.Size(216, 21)
        Me.cboVideoInput.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Brightness"
        '
        'BrightnessSlider1
        '
        Me.BrightnessSlider1.Location = New System.Drawing.Point(100, 70)
        Me.BrightnessSlider1.Name = "BrightnessSlider1"
        Me.BrightnessSlider1.Size = New System.Drawing.Size(216, 45)
        Me.BrightnessSlider1.TabIndex = 5
        Me.BrightnessSlider1.TickFrequency = 16
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 123)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Contrast"
        '
        'ContrastSlider1
        '
        Me.ContrastSlider1.Location = New System.Drawing.Point(100, 115)
        Me.ContrastSlider1.Name = "ContrastSlider1"
        Me.ContrastSlider1.Size = New System.Drawing.Size(216, 45)
        Me.ContrastSlider1.TabIndex = 7
        Me.ContrastSlider1.TickFrequency = 16
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 168)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Hue"
        '
        'HueSlider1
        '
        Me.HueSlider1.Location = New System.Drawing.Point(100, 160)
        Me.HueSlider1.Name = "HueSlider1"
        Me.HueSlider1.Size = New System.Drawing.Size(216, 45)
        Me.HueSlider1.TabIndex = 9
        Me.HueSlider1.TickFrequency = 16
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 213)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Saturation"
        '
        'SaturationSlider1
        '
        Me.SaturationSlider1.Location = New System.Drawing.Point(100, 205)
        Me.SaturationSlider1.Name = "SaturationSlider1"
        Me.SaturationSlider1.Size = New System.Drawing.Size(216, 45)
        Me.SaturationSlider1.TabIndex = 11
        Me.SaturationSlider1.TickFrequency = 16
        '
        'CheckBoxHig
        '
        Me.CheckBoxHig.AutoSize = True
        Me.CheckBoxHig.Location = New System.Drawing.Point(15, 255)
        Me.CheckBoxHig.Name = "CheckBoxHig"
        Me.CheckBoxHig.Size = New System.Drawing.Size(300, 17)
        Me.CheckBoxHig.TabIndex = 12
        Me.CheckBoxHig.Text = "Highlight defects and report PASS/FAIL"
        Me.CheckBoxHig.UseVisualStyleBackColor = True
        '
        'CheckBoxDis
        '
        Me.CheckBoxDis.AutoSize = True
        Me.CheckBoxDis.Location = New System.Drawing.Point(15, 278)
        Me.CheckBoxDis.Name = "CheckBoxDis"
        Me.CheckBoxDis.Size = New System.Drawing.Size(300, 17)
        Me.CheckBoxDis.TabIndex = 13
        Me.CheckBoxDis.Text = "Locate zones and analyse on capture or freeze"
        Me.CheckBoxDis.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 310)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Base Name:"
        '
        'txtBase
        '
        Me.txtBase.Location = New System.Drawing.Point(100, 307)
        Me.txtBase.Name = "txtBase"
        Me.txtBase.Size = New System.Drawing.Size(216, 20)
        Me.txtBase.TabIndex = 15
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 338)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 13)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "File Type:"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(100, 336)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(60, 17)
        Me.RadioButton1.TabIndex = 17
        Me.RadioButton1.Text = "BMP"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(170, 336)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(60, 17)
        Me.RadioButton2.TabIndex = 18
        Me.RadioButton2.Text = "JPG"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(240, 336)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(60, 17)
        Me.RadioButton3.TabIndex = 19
        Me.RadioButton3.Text = "PNG"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'Options
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(330, 368)
        Me.Controls.Add(Me.RadioButton3)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtBase)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CheckBoxDis)
        Me.Controls.Add(Me.CheckBoxHig)
        Me.Controls.Add(Me.SaturationSlider1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.HueSlider1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ContrastSlider1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.BrightnessSlider1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboVideoInput)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lbVideoDevice)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Options"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        CType(Me.BrightnessSlider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContrastSlider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HueSlider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaturationSlider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbVideoDevice As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboVideoInput As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BrightnessSlider1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ContrastSlider1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents HueSlider1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents SaturationSlider1 As System.Windows.Forms.TrackBar
    Friend WithEvents CheckBoxHig As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxDis As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtBase As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
End Class
