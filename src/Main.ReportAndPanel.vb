' Classifies defect blobs on a 640×480 image into rings around a centre (xc, yc), reports the
' defect under the mouse, and saves the analysis window Form6 as a numbered image plus a summary
' row. PSize flood-fills one defect, writing its index into imed1 and its zone and extreme points
' into iZSD and iXY, which the mouse handler then reads back. The centre and ring size move by
' buttons, by mouse drag during calibration, or by hold-to-repeat loops that rely on sleep pumping
' messages so MouseUp can stop them. SaveReport derives the next file number from fileName0,
' writes the image, reloads it for display and calls SaveSummary. The zoom buttons resize the
' video control and picture box together.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Imports System.IO

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Recursively fills the 8-connected region containing (x, y) as defect k, where x is the image
    ''' row (0 to 478) and y the column (0 to 638), and returns the number of pixels newly claimed.
    ''' iZSD(k, 1) is not cleared here and Xmin, Xmax, Ymin, Ymax are only tightened, so they hold
    ''' whatever the caller set before the fill.
    ''' </summary>
    Private Function PSize(ByVal x As Integer, ByVal y As Integer, ByVal k As Integer) As Integer
        Dim xypow, Zin, Zout, ZIn2, ZOut2, ZIn3, zOut3 As Integer
        ' Squared ring radii are scaled from rc against 125: with rc = 125 they are ZIn2 = 625,
        ' ZOut2 = 14400, ZIn3 = 16900 and zOut3 = 62500, so they compare directly with the squared
        ' distance xypow without a square root.
        Zin = Int(rc * 25 / 125)
        ZIn2 = Zin * Zin
        Zout = Int(rc * 120 / 125)
        ZOut2 = Zout * Zout
        Zin = Int(rc * 130 / 125)
        ZIn3 = Zin * Zin
        Zout = Int(rc * 250 / 125)
        zOut3 = Zout * Zout
        ' iP is shared and never reset here, so it limits the total calls of one fill; past 1000
        ' every further call returns 0 at once, capping recursion depth and the count. Calls
        ' rejected by the checks below still count.
        iP = iP + 1
        If iP > 1000 Then Exit Function

        If x < 0 Or x >= 479 Or y < 0 Or y >= 639 Then Return 0
        If imed0(x, y) = 1 Then Return 0
        ' Worked case with rc = 125 and the centre at (240, 320): pixel (240, 442) is 122 away,
        ' xypow = 14884, which lies between ZOut2 and ZIn3 and marks the defect 5.
        xypow = (x - xc) ^ 2 + (y - yc) ^ 2
        ' With MMode 1 the innermost radius grows to 65/125 of rc, e.g. 65 for rc = 125, so ZIn2
        ' becomes 4225.
        If MMode = 1 Then
            Zin = Int(rc * 65 / 125)
            ZIn2 = Zin * Zin
        End If
        ' iZSD(k, 1) accumulates over all pixels of defect k, so the result can depend on visiting
        ' order: a later pixel inside ZIn2 turns an earlier 3 or 5 into 1, a pixel in the outer
        ' band turns anything but 2 into 3, and beyond zOut3 anything but 3 becomes 4.
        If xypow < ZIn2 Then
            iZSD(k, 1) = 1
        End If
        If xypow < ZOut2 Then
            If iZSD(k, 1) <> 1 Then
                iZSD(k, 1) = 2
            End If
        End If
        If xypow > ZIn3 And xypow < zOut3 Then 'Edge Defect
            If iZSD(k, 1) = 2 Then
                iZSD(k, 1) = 2
            Else
                iZSD(k, 1) = 3
            End If
        End If
        If xypow > zOut3 Then
            If iZSD(k, 1) <> 3 Then
                iZSD(k, 1) = 4
            End If
        End If
        If xypow <= ZIn3 And xypow >= ZOut2 Then 'Break Defect
            iZSD(k, 1) = 5
        End If

        ' Each extreme records both coordinates of the pixel that set it: columns 1 and 2 for the
        ' smallest row, 3 and 4 the largest row, 5 and 6 the smallest column, 7 and 8 the largest
        ' column.
        If x < Xmin Then
            Xmin = x
            iXY(k, 1) = x
            iXY(k, 2) = y
        End If
        If x > Xmax Then
            Xmax = x
            iXY(k, 3) = x
            iXY(k, 4) = y
        End If
        If y < Ymin Then
            Ymin = y
            iXY(k, 5) = x
            iXY(k, 6) = y
        End If
        If y > Ymax Then
            Ymax = y
            iXY(k, 7) = x
            iXY(k, 8) = y
        End If

        ' imed1 maps each pixel to its defect index for the mouse lookup; imed0 is the visited
        ' flag the guard above tests.
        imed1(x, y) = k
        imed0(x, y) = 1

        PSize = 1
        ' The nine offsets include (0, 0), which returns 0 because this pixel is already marked.
        For iXadj As Integer = -1 To 1
            For iYadj As Integer = -1 To 1
                PSize = PSize + PSize(x + iXadj, y + iYadj, k)
            Next iYadj
        Next iXadj
    End Function
    ''' <summary>
    ''' The mouse point is scaled to 640-pixel image units. While calibrating with the button held
    ''' it becomes the zone centre; otherwise it looks up the defect under the mouse. Axes are
    ''' swapped: e.Y goes to the row (xc) and e.X to the column (yc). A 768-wide box scales by
    ''' 0.8333, so e.X = 384 gives column 320.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim Xc1, Yc1 As Single
        Dim k As Integer
        Dim zoneName As String
        Xc1 = 640 / PictureBox1.Width
        Yc1 = Xc1 * e.X
        Xc1 = Xc1 * e.Y
        ' Dragging with the button held during calibration moves the zone centre to the mouse and
        ' redraws in zone mode; no defect lookup happens then.
        If GLB.bCali And bMouse Then
            xc = Xc1
            yc = Yc1
            DrawCir()
            btnRing.Text = "Zone"
            Exit Sub
        End If
        If HLite <> 1 Then Exit Sub
        ' bCount gates the lookup, and the bounds are strict, so row 0 and column 0 are never
        ' looked up.
        If Not (bCount And Yc1 < 640 And Xc1 < 480 And Yc1 > 0 And Xc1 > 0) Then Exit Sub
        ' Option Strict Off converts the Single coordinates to Integer indexes by rounding, so
        ' 319.6 reads column 320.
        k = imed1(Xc1, Yc1)
        ' A value of 0 or less means no defect claimed that pixel, so the status line falls back
        ' to the image name.
        If k <= 0 Then
            If fileName_noPath = "Frozen" Then
                ToolStripStatusLabel1.Text = "Frozen image"
            Else
                ToolStripStatusLabel1.Text = "Last saved image: " & fileName0
            End If

            Exit Sub
        End If
        ' Codes from PSize map to zone letters: 1 is A, 2 is B, 3 is D, and every other code,
        ' including 4 and 5, shows C.
        If iZSD(k, 1) = 1 Then
            zoneName = "A"
        ElseIf iZSD(k, 1) = 2 Then
            zoneName = "B"
        ElseIf iZSD(k, 1) = 3 Then
            zoneName = "D"
        Else
            zoneName = "C"
        End If
        ToolStripStatusLabel1.Text = "Diameter=" & iDia(k) & "µm Width=" & iWidth(k) & "µm Zone=" & zoneName
    End Sub

    ''' <summary>
    ''' Waits mmsec milliseconds while pumping the message queue, so clicks, mouse-ups and timer
    ''' events run during the wait and can re-enter the caller's code; any exception escaping them
    ''' is swallowed and the wait continues.
    ''' </summary>
    Public Sub sleep(ByVal mmsec As Integer)
        Dim Timedelay As Diagnostics.Stopwatch
        Timedelay = Diagnostics.Stopwatch.StartNew()
        While Timedelay.ElapsedMilliseconds < mmsec
            Try
                Application.DoEvents()
            Catch ex As Exception

            End Try
        End While
    End Sub

    ''' <summary>
    ''' Shows the criteria form owned by this form; any exception from Show is ignored.
    ''' </summary>
    Private Sub AcceptanceCriteriaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AcceptanceCriteriaToolStripMenuItem.Click
        Try

            fmCri.Show(Me)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub SaveAsPDFFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SaveReport()

    End Sub

    ''' <summary>
    ''' Runs only when HLite is 1 and Report is set; the file number continues from fileName0 while
    ''' fileBase is unchanged.
    ''' </summary>
    Public Sub SaveReport()
        Dim Pic As Bitmap
        Dim msg1, fstr As String
        Dim picX, picY, Wdth, Heigt As Integer
        Dim formatImage As System.Drawing.Imaging.ImageFormat
        If HLite <> 1 Then Exit Sub
        If Not Report Then Exit Sub

        fileName_noPath = ""
        ' The first bitmap covers the whole window including frame and title bar; the client area
        ' is cut out of it after drawing.
        Wdth = Form6.Width
        Heigt = Form6.Height

        Dim bmp As New Bitmap(Wdth, Heigt)
        Dim G As System.Drawing.Graphics
        Dim Sw As MsgBoxResult
        Dim Fn2 As String

        Dim pt As Point

        If fileBase = fileBase0 Then
            ' The four characters before a four-character extension hold the last number:
            ' fileName0 ending "Conn0012.bmp" gives "0012", so Fn2 is "0013". A changed base name
            ' restarts at 0001.
            Fn2 = Format(Val(Mid(fileName0, Len(fileName0) - 7, 4)) + 1, "0000")
        Else
            Fn2 = "0001"
            fileBase0 = fileBase
        End If
        If Microsoft.VisualBasic.Right(filePath, 1) = "\" Then
            fstr = filePath + fileBase + Fn2 + fileEXE
        Else
            fstr = filePath & "\" & fileBase & Fn2 + fileEXE
        End If

        ' When the folder is gone the user picks another and the name is rebuilt there with the
        ' same number.
        If Not Directory.Exists(filePath) Then
            msg1 = "The folder '" & filePath & "' no longer exists. Please select a new folder to save the captured images."
            Sw = MsgBox(msg1, MsgBoxStyle.Exclamation, "ConnectorView")
            Dim myresult As DialogResult
            FolderBrowserDialog1.Description = "Select a folder to save captured images:"
            myresult = FolderBrowserDialog1.ShowDialog()
            If myresult = DialogResult.OK Then
                FileListBox1.Path = FolderBrowserDialog1.SelectedPath
                filePath = FolderBrowserDialog1.SelectedPath
                If Microsoft.VisualBasic.Right(filePath, 1) = "\" Then
                    fstr = filePath + fileBase + Fn2 + fileEXE
                Else
                    fstr = filePath & "\" & fileBase & Fn2 + fileEXE
                End If
            Else
                ' On cancel fileName0 is advanced to the number just computed, so the next attempt
                ' with the same base takes the number after it; isCancel is set and nothing is
                ' saved.
                Fn2 = Format(Val(Mid(fileName0, Len(fileName0) - 7, 4)) + 1, "0000")
                fileName0 = IO.Path.Combine(filePath, fileBase + Fn2 + fileEXE)
                isCancel = True
                Exit Sub
            End If
        End If

        If File.Exists(fstr) Then
            ' The timer is paused while the overwrite prompt and save dialog are open, and is
            ' resumed on each path out of this block.
            Timer1.Enabled = False
            msg1 = "File " & fstr & " already exists." & vbCrLf & "Do you want to replace it?"
            Sw = MsgBox(msg1, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "ConnectorView")

            If Sw = vbNo Then


                With SaveFileDialog1

                    .CheckPathExists = True

                    ' The dialog starts with the proposed name minus its four-character extension;
                    ' its filter index is fileType + 1 because FilterIndex counts from 1.
                    .FileName = Microsoft.VisualBasic.Left(fstr, Len(fstr) - 4)

                    .DereferenceLinks = True

                    .Filter = "Bitmap (*.bmp)|*.bmp|JEPG (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|CompuServe GIF (*.gif)|*.gif"

                    .FilterIndex = fileType + 1


                    .RestoreDirectory = True



                    .ShowHelp = False



                    If .ShowDialog() = DialogResult.OK Then

                        Select Case .FilterIndex
                            Case 1
                                fileEXE = ".bmp"
                            Case 2
                                fileEXE = ".jpg"
                            Case 3
                                fileEXE = ".png"
                            Case 4
                                fileEXE = ".gif"
                        End Select

                        fstr = .FileName

                        fileType = .FilterIndex - 1

                        Dim arr
                        arr = Split(.FileName, "\")
                        fileName_noPath = arr(arr.length - 1)
                        ' filePath keeps the trailing backslash because only the name is cut off,
                        ' and the extension is re-read from the last four characters of the chosen
                        ' name, which then picks the save format below.
                        filePath = Microsoft.VisualBasic.Left(fstr, Len(fstr) - Len(fileName_noPath))
                        fileEXE = Microsoft.VisualBasic.Right(fstr, 4)

                        Dim fNB As String
                        Dim iNum As Integer

                        fNB = Microsoft.VisualBasic.Left(fileName_noPath, Len(fileName_noPath) - 4)

                        ' Counts up to four trailing digits of the name without extension:
                        ' "Conn12" gives iNum 2, base "Conn" and Fn2 "0012"; a name with no
                        ' trailing digit keeps its whole text as base and starts at 0001.
                        iNum = 0
                        For i As Integer = 1 To 4
                            If Not IsNumeric(Microsoft.VisualBasic.Right(fNB, i)) Then
                                iNum = i - 1
                                Exit For
                            End If
                            iNum = i
                        Next

                        fileBase = Microsoft.VisualBasic.Left(fNB, Len(fNB) - iNum)
                        fileBase0 = fileBase

                        If iNum = 0 Then
                            Fn2 = "0001"
                        Else
                            Fn2 = Format(Val(Microsoft.VisualBasic.Right(fNB, iNum)), "0000")

                        End If


                        fileName_noPath = ""
                        fileName_noPath = fileBase & Fn2 & fileEXE
                        ' fileName0 takes the four-digit form, so the next automatic number
                        ' continues from it (0013 in the example). This save goes to that name
                        ' too, which the list and the summary use.
                        fileName0 = filePath & fileName_noPath
                        fstr = fileName0


                    Else

                        ' Cancelling the save dialog writes nothing, resumes the timer and returns
                        ' to the live view.
                        isCancel = True
                        Timer1.Enabled = True
                        PictureBox1.Visible = False
                        ToolStripStatusLabel1.Text = "Live image"
                        Exit Sub
                    End If

                End With
            End If
            Timer1.Enabled = True
        End If

        ' The name is rebuilt in base-plus-four-digit form and written into Form6's label before
        ' rendering, so the saved image shows it.
        fileName_noPath = fileBase & Fn2 + fileEXE

        Form6.lbFName.Text = fileName_noPath

        Form6.DrawToBitmap(bmp, New Rectangle(0, 0, Wdth, Heigt))

        Wdth = Form6.ClientSize.Width
        Heigt = Form6.ClientSize.Height

        pic = New Bitmap(Wdth, Heigt)

        pt = New Point(0, 0)
        pt = Form6.PointToScreen(pt)
        ' PointToScreen of the client origin minus the window position gives the client area's
        ' offset inside the window bitmap; a frame 8 wide under a 31-high title bar gives picX = 8
        ' and picY = 31, and only that client rectangle is copied into pic.
        picX = pt.X - Form6.Left
        picY = pt.Y - Form6.Top
        G = Graphics.FromImage(pic)
        G.DrawImage(bmp, 0, 0, New Rectangle(picX, picY, Wdth, Heigt), GraphicsUnit.Pixel)
        G.Dispose() : bmp.Dispose()


        formatImage = System.Drawing.Imaging.ImageFormat.Bmp

        ' An extension outside the four listed leaves the Bmp format set above.
        Select Case fileEXE
            Case ".bmp"
                formatImage = System.Drawing.Imaging.ImageFormat.Bmp
            Case ".jpg"
                formatImage = System.Drawing.Imaging.ImageFormat.Jpeg
            Case ".png"
                formatImage = System.Drawing.Imaging.ImageFormat.Png
            Case ".gif"
                formatImage = System.Drawing.Imaging.ImageFormat.Gif
        End Select

        pic.Save(fstr, formatImage)
        pic.Dispose()

        Form6.Refresh()
        ' fileName0 now holds the written path, which is where the next automatic number is read
        ' from.
        fileName0 = fstr




        ToolStripStatusLabel1.Text = "Last saved image: " & fileName0
        ' Image.FromFile keeps the file open while these images are held, so the ones they
        ' replace are released.
        If PictureBox2.Image IsNot Nothing Then PictureBox2.Image.Dispose()
        If PictureBox1.Image IsNot Nothing Then PictureBox1.Image.Dispose()
        PictureBox2.Image = System.Drawing.Image.FromFile(fstr)
        PictureBox1.Image = System.Drawing.Image.FromFile(fstr)
        ToolStripStatusLabel1.Text = "Last saved image: " & fileName0
        fileName_noPath = fileBase & Fn2 + fileEXE
        Application.DoEvents()
        ' The list is refreshed so the new file is in it before it is selected, and SaveSummary
        ' runs last because its row uses fileName_noPath and Form6's current fields.
        FileListBox1.Refresh()
        FileListBox1.SelectedItem = fileName_noPath
        SaveSummary()
    End Sub

    Private Sub btnExit2Live_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit2Live.Click
        CaliExit()
        PA.Visible = False
    End Sub
    ''' <summary>
    ''' Leaves calibration: clearing bCali stops mouse drags moving the centre, the menus are
    ''' re-enabled, camera brightness and contrast return to the values held in GLB, and the frozen
    ''' image is hidden unless a capture is in progress.
    ''' </summary>
    Public Sub CaliExit()
        GLB.bCali = False
        CustomizeToolStripMenuItem.Enabled = True
        ImageExplorerOffToolStripMenuItem.Enabled = True
        OptionsToolStripMenuItem.Enabled = True
        SetImageFolderToolStripMenuItem.Enabled = True
        CalibrationToolStripMenuItem.Enabled = True
        VideoFormatToolStripMenuItem.Enabled = True

        If Not bCapture Then
            PictureBox1.Visible = False
            ToolStripStatusLabel1.Text = "Live image"
        End If

        AxVideoCap1.Brightness.Value = GLB.BValue
        AxVideoCap1.Contrast.Value = GLB.CValue

        btnRing.Text = "Zone"
        bCapture = False
        sleep(100)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' The ring size steps by 2 and the overlay is redrawn in the mode named by btnRing, DrawCir
    ''' for "Zone" and DrawCirs2 for "Ring".
    ''' </summary>
    Private Sub btnLa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLa.Click
        Zsize = Zsize + 2

        If btnRing.Text = "Zone" Then
            DrawCir()
        Else
            DrawCirs2()
        End If

    End Sub

    Private Sub btnSm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSm.Click
        Zsize = Zsize - 2

        If btnRing.Text = "Zone" Then
            DrawCir()
        Else
            DrawCirs2()
        End If
    End Sub

    ''' <summary>
    ''' xc is the row, so Up lowers it by one pixel; the Left and Right buttons move the column yc.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        xc = xc - 1

        If btnRing.Text = "Zone" Then
            DrawCir()
        Else
            DrawCirs2()
        End If
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        xc = xc + 1

        If btnRing.Text = "Zone" Then
            DrawCir()
        Else
            DrawCirs2()
        End If
    End Sub

    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        yc = yc - 1

        If btnRing.Text = "Zone" Then
            DrawCir()
        Else
            DrawCirs2()
        End If
    End Sub

    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        yc = yc + 1

        If btnRing.Text = "Zone" Then
            DrawCir()
        Else
            DrawCirs2()
        End If
    End Sub

    ''' <summary>
    ''' The caption names the mode now drawn; clicking flips it and redraws in the other mode.
    ''' </summary>
    Private Sub btnRing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRing.Click
        If btnRing.Text = "Zone" Then
            btnRing.Text = "Ring"
            DrawCirs2()
        Else
            btnRing.Text = "Zone"
            DrawCir()
        End If
    End Sub

    ''' <summary>
    ''' Freezes a frame with Zones forced to 1 and redraws the overlay; Zones and HLite are put back
    ''' afterwards whatever FrozenIt leaves them at.
    ''' </summary>
    Private Sub btnCap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCap.Click
        Dim zTmp, hTmp As Integer
        zTmp = Zones
        hTmp = HLite
        Zones = 1
        FrozenIt()

        If btnRing.Text = "Ring" Then
            DrawCirs2()
        Else
            DrawCir()
        End If
        PictureBox1.Visible = True

        HLite = hTmp
        Zones = zTmp
    End Sub

    Private Sub btnUp_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnUp.MouseDown
        ' Steps one pixel every 50 ms until the MouseUp handler, reached through sleep and
        ' DoEvents, clears bMove. The Click handler still adds one more step after release.
        bMove = True
        While bMove

            xc = xc - 1

            If btnRing.Text = "Zone" Then
                DrawCir()
            Else
                DrawCirs2()
            End If

            sleep(50)
            Application.DoEvents()
        End While
    End Sub

    Private Sub btnUp_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnUp.MouseUp
        bMove = False
    End Sub

    ''' <summary>
    ''' Same hold-to-repeat loop as for Up, moving the centre one row down per step.
    ''' </summary>
    Private Sub btnDown_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnDown.MouseDown
        bMove = True
        While bMove

            xc = xc + 1

            If btnRing.Text = "Zone" Then
                DrawCir()
            Else
                DrawCirs2()
            End If

            sleep(50)
            Application.DoEvents()
        End While
    End Sub

    Private Sub btnDown_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnDown.MouseUp
        bMove = False
    End Sub

    Private Sub btnLeft_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnLeft.MouseDown
        bMove = True
        While bMove
            yc = yc - 1

            If btnRing.Text = "Zone" Then
                DrawCir()
            Else
                DrawCirs2()
            End If

            sleep(50)
            Application.DoEvents()
        End While
    End Sub

    Private Sub btnLeft_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnLeft.MouseUp
        bMove = False
    End Sub

    Private Sub btnRight_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnRight.MouseDown
        bMove = True
        While bMove
            yc = yc + 1

            If btnRing.Text = "Zone" Then
                DrawCir()
            Else
                DrawCirs2()
            End If

            sleep(50)
            Application.DoEvents()
        End While
    End Sub

    Private Sub btnRight_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnRight.MouseUp
        bMove = False
    End Sub

    ''' <summary>
    ''' Appends one comma-separated row to sumFile when bSummary is on and ReportType is not 1,
    ''' first creating the file from Template.txt in the current directory. The row begins with
    ''' fileName_noPath, then Form6's time and PF fields, SM for MMode 0 or MM otherwise, and the
    ''' zone fields.
    ''' </summary>
    Private Sub SaveSummary()
        If Not bSummary Then Return
        If ReportType = 1 Then Exit Sub
        Dim sLine, SM As String
        Dim NEWFILE As StreamWriter ' declare name of output file
        If MMode = 0 Then
            SM = "SM"
        Else
            SM = "MM"
        End If

        Dim sCopy As String = System.Environment.CurrentDirectory & IO.Path.DirectorySeparatorChar & "Template.txt"

        If Not System.IO.File.Exists(sumFile) Then
            System.IO.File.Copy(sCopy, sumFile)
        End If

        ' Opened in append mode, so earlier rows stay; the writer is closed after this one line.
        NEWFILE = My.Computer.FileSystem.OpenTextFileWriter(sumFile, True)

        sLine = fileName_noPath + "," + Form6.TTime.Text + "," + Form6.PF.Text + "," + SM + "," + Form6.TAS1.Text + "," + Form6.TAS2.Text + "," + Form6.TAD1.Text + "," + _
        Form6.TAD2.Text + "," + Form6.TBS1.Text + "," + Form6.TBS2.Text + "," + Form6.TBD1.Text + "," + Form6.TBD2.Text + "," + Form6.TBD3.Text + "," + Form6.TDS1.Text + "," + Form6.TDD1.Text + "," + Form6.TDD2.Text

        NEWFILE.WriteLine(sLine)
        NEWFILE.Close()
    End Sub
    Private Sub OpenAnalysisSuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenAnalysisSuToolStripMenuItem.Click
        F8()
    End Sub
    ''' <summary>
    ''' Opens the summary file with the program associated with its extension, first creating it
    ''' from Template.xls when ReportType is 1 or from Template.txt otherwise.
    ''' </summary>
    Public Sub F8()

        ' Ends the EXCEL process whose window shows the summary file.
        KillAllExcels()

        If Not System.IO.File.Exists(sumFile) Then
            Dim sCopy As String
            If ReportType = 1 Then
                sCopy = System.Environment.CurrentDirectory & IO.Path.DirectorySeparatorChar & "Template.xls"
            Else
                sCopy = System.Environment.CurrentDirectory & IO.Path.DirectorySeparatorChar & "Template.txt"
            End If

            System.IO.File.Copy(sCopy, sumFile)
        End If
        System.Diagnostics.Process.Start(sumFile)
    End Sub

    ''' <summary>
    ''' Only EXCEL processes whose main window title contains the summary file's name are ended, so
    ''' a file of the same name in another folder matches too.
    ''' </summary>
    Private Sub KillAllExcels()
        Dim ps As System.Diagnostics.Process()
        ps = System.Diagnostics.Process.GetProcessesByName("EXCEL")
        For Each p As System.Diagnostics.Process In ps
            If p.MainWindowTitle.Contains(IO.Path.GetFileName(sumFile)) Then p.Kill()
        Next
    End Sub

    ''' <summary>
    ''' Ends every process named snap, with no further check.
    ''' </summary>
    Private Sub Killsnap()
        Dim ps As System.Diagnostics.Process()
        ps = System.Diagnostics.Process.GetProcessesByName("snap")
        For Each p As System.Diagnostics.Process In ps
            p.Kill()
        Next
    End Sub

    Private Sub Killvmonitor()
        Dim ps As System.Diagnostics.Process()
        ps = System.Diagnostics.Process.GetProcessesByName("VMonitor")
        For Each p As System.Diagnostics.Process In ps
            p.Kill()
        Next
    End Sub

    Public Sub UpdateReport(ByVal fName As String)
    End Sub

    Private Sub PBar1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PBar1.Click
        pMax = 0
        PBar1.Minimum = 80
        bPBar = True
    End Sub

    Private Sub CloseAnaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAnaToolStripMenuItem.Click
        Form6.Close()
        CloseAnaToolStripMenuItem.Enabled = False
    End Sub

    ''' <summary>
    ''' bMouse records that the button is held, which MouseMove requires before a calibration drag
    ''' moves the centre.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        bMouse = True
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        bMouse = False
    End Sub

    Private Sub btnLive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLive.Click
        ' The caption names the state a click switches to: "Live" hides the frozen picture so live
        ' video shows; otherwise a snapshot is frozen and analysed.
        If btnLive.Text = "Live" Then
            btnLive.Text = "Frozen"
            PictureBox1.Visible = False
            ToolStripStatusLabel1.Text = "Live image"
        Else
            btnLive.Text = "Live"
            btnRing.Text = "Zone"
            HDL = AxVideoCap1.SnapShot2HBITMAP

            ' The previous bitmaps are released, and the snapshot's handle once both are made.
            oImage.Dispose() : PictureBox1.Image.Dispose()
            oImage = Bitmap.FromHbitmap(HDL)
            PictureBox1.Image = System.Drawing.Image.FromHbitmap(HDL)
            DeleteObject(HDL)
            PictureBox1.Visible = True
            ToolStripStatusLabel1.Text = ""
            fileName_noPath = "Manual Zone Adjustments"
            ErrCode = 0
            Application.DoEvents()
            ' ErrCode is cleared before the edge search, then the circle is located and the zone
            ' overlay drawn, matching the "Zone" caption set above.
            Edge()
            CirLocated1()
            DrawCir()
        End If
    End Sub

    Private Sub AxVideoCap1_ClickEvent2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AxVideoCap1.ClickEvent
        F12()

    End Sub

    ''' <summary>
    ''' After the user picks a format the capture restarts; only a 640-wide format enables
    ''' calibration and the display option and fixes the rate at 30, matching the 640-pixel scaling
    ''' in the mouse handler and PSize's bounds.
    ''' </summary>
    Private Sub VideoFormatToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VideoFormatToolStripMenuItem.Click
        Dim k As Integer
        AxVideoCap1.ShowVideoFormatPropertyPage()
        k = AxVideoCap1.VideoFormat
        If (AxVideoCap1.VideoFormats.FindVideoFormatWidth(k)) = 640 Then
            AxVideoCap1.FrameRate = 30
            is640 = True
            Options.CheckBoxDis.Enabled = True
            CalibrationToolStripMenuItem.Enabled = True
            Panel1.Visible = False
        Else
            Options.CheckBoxDis.Enabled = False
            CalibrationToolStripMenuItem.Enabled = False
            is640 = False
        End If
        AxVideoCap1.Start()
    End Sub

    ''' <summary>
    ''' Enlarges video and picture box 1.2 times while keeping them centred on the base layout at
    ''' (3, 27): with 640×480 the size is 768×576 and the corner moves to (-61, -21). The picture
    ''' box follows the video control so a frozen frame lies over it, and the gold button marks the
    ''' active zoom.
    ''' </summary>
    Private Sub Z12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Z12.Click
        PictureBox1.Visible = False
        AxVideoCap1.Width = GLB.pWidth * 1.2
        AxVideoCap1.Height = GLB.pHeight * 1.2
        AxVideoCap1.Left = 3 - (GLB.pWidth * 1.2 - GLB.pWidth) / 2
        AxVideoCap1.Top = 27 - (GLB.pHeight * 1.2 - GLB.pHeight) / 2

        viWidth = GLB.pWidth * 1.2
        viHeight = GLB.pHeight * 1.2
        AxVideoCap1.Start()

        PictureBox1.Width = GLB.pWidth * 1.2
        PictureBox1.Height = GLB.pHeight * 1.2
        PictureBox1.Left = AxVideoCap1.Left
        PictureBox1.Top = AxVideoCap1.Top

        GLB.vLeft = AxVideoCap1.Left
        GLB.vTop = AxVideoCap1.Top

        Z10.BackColor = Color.Gray
        Z12.BackColor = Color.Gold
        Z15.BackColor = Color.Gray
        Z20.BackColor = Color.Gray
        Z25.BackColor = Color.Gray
        Z30.BackColor = Color.Gray

        GLB.bZ10 = False
    End Sub
    ''' <summary>
    ''' Restores the base layout at (3, 27) with the size from GLB, records it in viWidth, viHeight
    ''' and GLB.vLeft/vTop, restarts capture and marks Z10 active.
    ''' </summary>
    Public Sub Z10C()
        PictureBox1.Visible = False

        AxVideoCap1.Width = GLB.pWidth
        AxVideoCap1.Height = GLB.pHeight
        AxVideoCap1.Left = 3
        AxVideoCap1.Top = 27
        PictureBox1.Width = GLB.pWidth
        PictureBox1.Height = GLB.pHeight

        PictureBox1.Left = 3
        PictureBox1.Top = 27

        viWidth = GLB.pWidth
        viHeight = GLB.pHeight
        GLB.vLeft = AxVideoCap1.Left
        GLB.vTop = AxVideoCap1.Top
        AxVideoCap1.Start()

        Z10.BackColor = Color.Gold
        Z12.BackColor = Color.Gray
        Z15.BackColor = Color.Gray
        Z20.BackColor = Color.Gray
        Z25.BackColor = Color.Gray
        Z30.BackColor = Color.Gray

        GLB.bZ10 = True

    End Sub
    Private Sub Z10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Z10.Click
        Z10C()
    End Sub


End Class
