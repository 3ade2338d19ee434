Public Class Options

    ''' <summary>
    ''' The boxes show Main's current values each time the form is shown. The sliders keep what
    ''' InitOption2 gave them.
    ''' </summary>
    Private Sub Options_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Visible Then Exit Sub
        CheckBoxHig.Checked = (Main.HLite = 1)
        CheckBoxDis.Checked = (Main.Zones = 1)
        txtBase.Text = Main.fileBase
        ' Form1_Load shows the GIF type (3) on RadioButton3 too.
        Select Case Main.fileType
            Case 0
                RadioButton1.Checked = True
            Case 1
                RadioButton2.Checked = True
            Case Else
                RadioButton3.Checked = True
        End Select
        cboVideoInput.Items.Clear()
        For Each s As String In Main.AxVideoCap1.VideoInputs
            cboVideoInput.Items.Add(s)
        Next
        If Main.AxVideoCap1.VideoInput < cboVideoInput.Items.Count Then cboVideoInput.SelectedIndex = Main.AxVideoCap1.VideoInput
    End Sub

    ''' <summary>
    ''' Closing only hides the form, so the device name and slider ranges that Main wrote stay.
    ''' </summary>
    Private Sub Options_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

    Private Sub BrightnessSlider1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrightnessSlider1.ValueChanged
        Main.AxVideoCap1.Brightness.Value = BrightnessSlider1.Value
    End Sub

    Private Sub ContrastSlider1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContrastSlider1.ValueChanged
        Main.AxVideoCap1.Contrast.Value = ContrastSlider1.Value
    End Sub

    Private Sub HueSlider1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HueSlider1.ValueChanged
        Main.AxVideoCap1.Hue.Value = HueSlider1.Value
    End Sub

    Private Sub SaturationSlider1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaturationSlider1.ValueChanged
        Main.AxVideoCap1.Saturation.Value = SaturationSlider1.Value
    End Sub

    Private Sub CheckBoxHig_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxHig.CheckedChanged
        If CheckBoxHig.Checked Then Main.HLite = 1 Else Main.HLite = 0
    End Sub

    Private Sub CheckBoxDis_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxDis.CheckedChanged
        If CheckBoxDis.Checked Then Main.Zones = 1 Else Main.Zones = 0
    End Sub

    Private Sub txtBase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBase.TextChanged
        Main.fileBase = txtBase.Text
    End Sub

    ' Click, not CheckedChanged: only the user's choice sets the type, not Form1_Load's check of
    ' the button that shows it.
    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        Main.fileType = 0 : Main.fileEXE = ".bmp"
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        Main.fileType = 1 : Main.fileEXE = ".jpg"
    End Sub

    Private Sub RadioButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
        Main.fileType = 2 : Main.fileEXE = ".png"
    End Sub

    Private Sub cboVideoInput_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboVideoInput.SelectionChangeCommitted
        Main.VideoStart()
    End Sub
End Class
