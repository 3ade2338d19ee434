' Drives the form's video view: zoom buttons resize and recenter the AxVideoCap1 capture control
' and the overlaid PictureBox1 by a fixed multiple of GLB.pWidth and GLB.pHeight, arrow buttons
' pan both controls one pixel at a time while held, and menu items open capture settings, the
' About form and an update check. Each zoom and pan handler writes the resulting position to
' GLB.vLeft and GLB.vTop, so those globals track where the video sits. Panning relies on the
' shared vMove flag: a MouseDown handler loops until a MouseUp handler clears it.
Imports System.Drawing.Imaging
Imports Microsoft.VisualBasic.ControlChars
Imports VB = Microsoft.VisualBasic

Imports CVAutoUpdate

Partial Public Class Main
    Inherits System.Windows.Forms.Form


#Region " zoom Controls "

    
    ''' <summary>
    ''' Scales the view to 1.5 times the base size and shifts it so its center stays where the
    ''' center of an unscaled view anchored at (3, 27) would be. For a 320 by 240 base the control
    ''' becomes 480 by 360, with Left = 3 - (480 - 320) / 2 = -77 and Top = 27 - (360 - 240) / 2 =
    ''' -33, so the enlarged video extends equally past each side.
    ''' </summary>
    Private Sub Z15_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles Z15.Click
        ' PictureBox1 is hidden here, then given the same size and position as AxVideoCap1 so the
        ' two stay aligned when later panned together.
        PictureBox1.Visible = False
        AxVideoCap1.Width = GLB.pWidth * 1.5
        AxVideoCap1.Height = GLB.pHeight * 1.5
        AxVideoCap1.Left = 3 - ((GLB.pWidth * 1.5 - GLB.pWidth) / 2)
        AxVideoCap1.Top = 27 - ((GLB.pHeight * 1.5 - GLB.pHeight) / 2)
        ' viWidth and viHeight record the scaled size alongside the control's own Width and
        ' Height.
        viWidth = GLB.pWidth * 1.5
        viHeight = GLB.pHeight * 1.5
        ' Start is called after the control is resized.
        AxVideoCap1.Start()
        PictureBox1.Width = GLB.pWidth * 1.5
        PictureBox1.Height = GLB.pHeight * 1.5
        PictureBox1.Left = AxVideoCap1.Left
        PictureBox1.Top = AxVideoCap1.Top
        GLB.vLeft = AxVideoCap1.Left
        GLB.vTop = AxVideoCap1.Top

        ' Only the chosen zoom button turns gold and the others turn gray, so one level reads as
        ' selected.
        Z10.BackColor = Color.Gray
        Z12.BackColor = Color.Gray
        Z15.BackColor = Color.Gold
        Z20.BackColor = Color.Gray
        Z25.BackColor = Color.Gray
        Z30.BackColor = Color.Gray
        ' GLB.bZ10 is set False by each zoom handler in this region.
        GLB.bZ10 = False
    End Sub

    ''' <summary>
    ''' Same steps as Z15_Click with a factor of 2: a 320 by 240 base gives 640 by 480 at Left -157
    ''' and Top -93.
    ''' </summary>
    Private Sub Z20_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles Z20.Click
        PictureBox1.Visible = False
        AxVideoCap1.Width = GLB.pWidth * 2
        AxVideoCap1.Height = GLB.pHeight * 2
        AxVideoCap1.Left = 3 - ((GLB.pWidth * 2 - GLB.pWidth) / 2)
        AxVideoCap1.Top = 27 - ((GLB.pHeight * 2 - GLB.pHeight) / 2)
        viWidth = GLB.pWidth * 2
        viHeight = GLB.pHeight * 2
        AxVideoCap1.Start()
        PictureBox1.Width = GLB.pWidth * 2
        PictureBox1.Height = GLB.pHeight * 2
        PictureBox1.Left = AxVideoCap1.Left
        PictureBox1.Top = AxVideoCap1.Top
        GLB.vLeft = AxVideoCap1.Left
        GLB.vTop = AxVideoCap1.Top

        Z10.BackColor = Color.Gray
        Z12.BackColor = Color.Gray
        Z15.BackColor = Color.Gray
        Z20.BackColor = Color.Gold
        Z25.BackColor = Color.Gray
        Z30.BackColor = Color.Gray
        GLB.bZ10 = False
    End Sub

   
    ''' <summary>
    ''' Same steps with a factor of 2.5: a 320 by 240 base gives 800 by 600 at Left -237 and Top
    ''' -153.
    ''' </summary>
    Private Sub Z25_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles Z25.Click
        PictureBox1.Visible = False
        AxVideoCap1.Width = GLB.pWidth * 2.5
        AxVideoCap1.Height = GLB.pHeight * 2.5
        AxVideoCap1.Left = 3 - ((GLB.pWidth * 2.5 - GLB.pWidth) / 2)
        AxVideoCap1.Top = 27 - ((GLB.pHeight * 2.5 - GLB.pHeight) / 2)
        viWidth = GLB.pWidth * 2.5
        viHeight = GLB.pHeight * 2.5
        AxVideoCap1.Start()
        PictureBox1.Width = GLB.pWidth * 2.5
        PictureBox1.Height = GLB.pHeight * 2.5
        PictureBox1.Left = AxVideoCap1.Left
        PictureBox1.Top = AxVideoCap1.Top

        GLB.vLeft = AxVideoCap1.Left
        GLB.vTop = AxVideoCap1.Top

        Z10.BackColor = Color.Gray
        Z12.BackColor = Color.Gray
        Z15.BackColor = Color.Gray
        Z20.BackColor = Color.Gray
        Z25.BackColor = Color.Gold
        Z30.BackColor = Color.Gray
        GLB.bZ10 = False
    End Sub

   
    ''' <summary>
    ''' Same steps with a factor of 3: a 320 by 240 base gives 960 by 720 at Left -317 and Top -213.
    ''' </summary>
    Private Sub Z30_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) Handles Z30.Click
        PictureBox1.Visible = False
        AxVideoCap1.Width = GLB.pWidth * 3
        AxVideoCap1.Height = GLB.pHeight * 3
        AxVideoCap1.Left = 3 - ((GLB.pWidth * 3 - GLB.pWidth) / 2)
        AxVideoCap1.Top = 27 - ((GLB.pHeight * 3 - GLB.pHeight) / 2)
        viWidth = GLB.pWidth * 3
        viHeight = GLB.pHeight * 3
        AxVideoCap1.Start()
        PictureBox1.Width = GLB.pWidth * 3
        PictureBox1.Height = GLB.pHeight * 3
        PictureBox1.Left = AxVideoCap1.Left
        PictureBox1.Top = AxVideoCap1.Top

        GLB.vLeft = AxVideoCap1.Left
        GLB.vTop = AxVideoCap1.Top

        Z10.BackColor = Color.Gray
        Z12.BackColor = Color.Gray
        Z15.BackColor = Color.Gray
        Z20.BackColor = Color.Gray
        Z25.BackColor = Color.Gray
        Z30.BackColor = Color.Gold
        GLB.bZ10 = False
    End Sub

#End Region

#Region " Move images "


    ''' <summary>
    ''' Moves both controls up one pixel per pass for as long as the button is held, keeping
    ''' GLB.vLeft and GLB.vTop current on every step.
    ''' </summary>
    Private Sub Button4_MouseDown(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) _
                    Handles Button4.MouseDown

        vMove = True
        While vMove = True
            AxVideoCap1.Top = AxVideoCap1.Top - 1
            PictureBox1.Top = PictureBox1.Top - 1
            GLB.vLeft = AxVideoCap1.Left
            GLB.vTop = AxVideoCap1.Top
            sleep(20)
            ' DoEvents lets Button4_MouseUp run and set vMove False, which is the only way this
            ' loop ends; without it the release would never be processed.
            Application.DoEvents()
        End While
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles Button3.Click

    End Sub

    ''' <summary>
    ''' Moves both controls left one pixel per pass while held; it stops the same way as
    ''' Button4_MouseDown.
    ''' </summary>
    Private Sub Button3_MouseDown(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) _
                    Handles Button3.MouseDown


        vMove = True
        While vMove = True

            AxVideoCap1.Left = AxVideoCap1.Left - 1
            PictureBox1.Left = PictureBox1.Left - 1
            GLB.vLeft = AxVideoCap1.Left
            GLB.vTop = AxVideoCap1.Top
            sleep(20)
            Application.DoEvents()
        End While

    End Sub

    ''' <summary>
    ''' Moves both controls down one pixel per pass while held, stopping when Button1_MouseUp clears
    ''' vMove.
    ''' </summary>
    Private Sub Button1_MouseDown(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) _
                    Handles Button1.MouseDown


        vMove = True
        While vMove = True
            AxVideoCap1.Top = AxVideoCap1.Top + 1
            PictureBox1.Top = PictureBox1.Top + 1
            GLB.vLeft = AxVideoCap1.Left
            GLB.vTop = AxVideoCap1.Top
            sleep(20)
            Application.DoEvents()
        End While
    End Sub


    ''' <summary>
    ''' Clearing vMove ends whichever MouseDown loop is running, since all four arrow buttons share
    ''' the flag.
    ''' </summary>
    Private Sub Button1_MouseUp(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) _
                    Handles Button1.MouseUp
        vMove = False

    End Sub


    ''' <summary>
    ''' Moves both controls right one pixel per pass while held, stopping when Button2_MouseUp
    ''' clears vMove.
    ''' </summary>
    Private Sub Button2_MouseDown(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) _
                    Handles Button2.MouseDown
        vMove = True

        While vMove = True

            AxVideoCap1.Left = AxVideoCap1.Left + 1
            PictureBox1.Left = PictureBox1.Left + 1
            GLB.vLeft = AxVideoCap1.Left
            GLB.vTop = AxVideoCap1.Top
            sleep(20)
            Application.DoEvents()
        End While
    End Sub

    Private Sub Button2_MouseUp(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) _
                Handles Button2.MouseUp

        vMove = False
    End Sub

    Private Sub Button4_MouseUp(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) _
                Handles Button4.MouseUp
        vMove = False

    End Sub

    Private Sub Button3_MouseUp(ByVal sender As System.Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) _
                Handles Button3.MouseUp
        vMove = False
    End Sub
#End Region


    Private Sub VideoToolStripMenuItem_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
                Handles VideoToolStripMenuItem.Click

        ' Start is called right after the property page call, so capture runs with whatever
        ' settings the page leaves.
        AxVideoCap1.ShowVideoCapturePropertyPage()
        AxVideoCap1.Start()
    End Sub

    
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
                Handles AboutToolStripMenuItem.Click
        Try
            ' About is shown with this form as its owner; any exception from the call is caught
            ' and ignored.
            About.Show(Me)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub CheckForUpdateToolStripMenuItem_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
                Handles CheckForUpdateToolStripMenuItem.Click

        Dim updater As New CVAutoUpdate.CVAutoUpdate()
        Dim sFtpUrlSite As String = "ftp://ftp.updates.example/"

        ' CommandLine is passed through unchanged; when AutoUpdate returns True this form is
        ' disposed and the application exits, and on False nothing further happens.
        If updater.AutoUpdate(CommandLine, sFtpUrlSite) Then
            Me.Dispose()
            Application.Exit()
        End If
    End Sub


End Class
