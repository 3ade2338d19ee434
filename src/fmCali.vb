''' <summary>
''' Calibration window that changes a size value (Zsize) and two position values (xc, yc) on Main,
''' then redraws after each click. Button5's caption acts as the mode flag: while it reads "Show
''' Fiber Zones", redraws use DrawCir; otherwise they use DrawCirs2. Button5 toggles between the two
''' views, and Button6 is enabled only while the second view is showing. Every way out clears
''' GLB.bCali. Closing re-enables Main's menus and restores the video control's brightness and
''' contrast from GLB.
''' </summary>
Public Class fmCali

    ''' <summary>
    ''' Only Button6 sets this, so FormClosed can tell a capture from a plain close.
    ''' </summary>
    Private bCapture As Boolean = False

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        ' No limit applies, so repeated clicks keep moving Zsize by 2 in either direction.
        Main.Zsize = Main.Zsize + 2
        If Button5.Text = "Show Fiber Zones" Then
            Main.DrawCir()
        Else
            Main.DrawCirs2()
        End If
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        Main.Zsize = Main.Zsize - 2
        If Button5.Text = "Show Fiber Zones" Then
            Main.DrawCir()
        Else
            Main.DrawCirs2()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Button1 and Button2 step xc by 1, and Button3 and Button4 step yc by 1; each then
        ' redraws in the mode shown by Button5's caption.
        Main.xc = Main.xc - 1
        If Button5.Text = "Show Fiber Zones" Then
            Main.DrawCir()
        Else
            Main.DrawCirs2()
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Main.xc = Main.xc + 1
        If Button5.Text = "Show Fiber Zones" Then
            Main.DrawCir()
        Else
            Main.DrawCirs2()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Main.yc = Main.yc - 1
        If Button5.Text = "Show Fiber Zones" Then
            Main.DrawCir()
        Else
            Main.DrawCirs2()
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Main.yc = Main.yc + 1
        If Button5.Text = "Show Fiber Zones" Then
            Main.DrawCir()
        Else
            Main.DrawCirs2()
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        If Button5.Text = "Show Fiber Zones" Then
            Button5.Text = "Show Adjustment Circle"
            Button6.Enabled = True
            ' Only HLite = 1 takes the Gray and DrawCirs1 path. Any other value draws with
            ' DrawCirs2.
            If Main.HLite = 1 Then
                Main.Gray()

                If Main.Report = True Then
                    Form6.Show()
                End If
                Main.DrawCirs1()
            Else
                Main.DrawCirs2()
            End If

        Else
            Button5.Text = "Show Fiber Zones"
            ' Form6 is shown on the way in only when Report is set, so it is closed under the same
            ' condition.
            If Main.Report = True Then
                Form6.Close()
            End If
            Button6.Enabled = False
            Main.DrawCir()

        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        GLB.bCali = False
        If Main.Report = True Then
            Main.SaveReport()
        Else
            Main.CaptureIt1()
        End If
        ' This must be set before Me.Close, because closing raises FormClosed, which reads
        ' bCapture.
        bCapture = True
        Me.Close()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        GLB.bCali = False
        Me.Close()
    End Sub
    Private Sub fmCali_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        GLB.bCali = False
        Main.CustomizeToolStripMenuItem.Enabled = True
        Main.ImageExplorerOffToolStripMenuItem.Enabled = True
        Main.OptionsToolStripMenuItem.Enabled = True
        Main.SetImageFolderToolStripMenuItem.Enabled = True
        Main.CalibrationToolStripMenuItem.Enabled = True

        ' On a plain close, PictureBox1 is hidden and the status reverts to "Live image". After a
        ' capture, both are left as they are.
        If bCapture = False Then
            Main.PictureBox1.Visible = False
            Main.ToolStripStatusLabel1.Text = "Live image"
        End If

        ' Puts back the brightness and contrast values held in GLB, then calls Main.sleep(100) and
        ' pumps pending messages.
        Main.AxVideoCap1.Brightness.Value = GLB.BValue
        Main.AxVideoCap1.Contrast.Value = GLB.CValue
        Main.sleep(100)
        Application.DoEvents()

    End Sub
End Class
