' Captures frames from the AxVideoCap1 camera control, saves them under numbered file names, and
' can also freeze a frame or measure focus without saving. CaptureIt and FrozenIt take a snapshot
' as a GDI bitmap handle in HDL. When Zones = 1 And b640 they switch the camera to fixed
' brightness and contrast, run Zone, show AfterBmp or open Form6, and put the camera's own values
' back before returning. The next file name is built from filePath, fileBase and fileEXE plus a
' four-digit counter read back from fileName0, so each save must store its full name in fileName0
' for the next capture to count on from it. fileName_noPath doubles as the text PictureBox1_Paint
' draws over the picture, so the routines put status words in it while they work. TestFocus pools
' edge strength over calls into a percentage on PBar1, sharing pMax and the progress fields that
' the capture routines reset.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes a snapshot, picks the next numbered name, asks for a folder or another name when
    ''' needed, saves the image (analysed when Zones = 1 And b640) and shows what was stored. Every
    ''' exit restores the camera's brightness and contrast where they were changed, and frees HDL
    ''' with DeleteObject.
    ''' </summary>
    Private Sub CaptureIt()
        HDL = AxVideoCap1.SnapShot2HBITMAP
        ' Image.FromHbitmap builds its own GDI+ bitmap from the handle, so the handle stays owned
        ' here and must still be freed with DeleteObject.
        oImage = Image.FromHbitmap(HDL)
        PictureBox1.Image = oImage

        Dim savedBri, savedCon As Integer, nBri, nCon As Integer, cLast As String
        ' The analysis path works on a second snapshot taken under fixed camera settings. The
        ' user's brightness and contrast are kept in savedBri and savedCon so each exit below can
        ' put them back.
        If Zones = 1 And b640 Then
            savedBri = AxVideoCap1.Brightness.Value
            savedCon = AxVideoCap1.Contrast.Value
            Application.DoEvents()
            ' CMOS cameras get brightness 10, contrast 0 and fixed sharpness, gamma and gain;
            ' other cameras get brightness 127 and contrast 48.
            If bCMOS Then
                nBri = 10 : nCon = 0
                AxVideoCap1.Sharpness.Value = 0
                AxVideoCap1.Gamma.Value = 200
                AxVideoCap1.Gain.Value = 48
            Else
                nBri = 127 : nCon = 48
            End If
            AxVideoCap1.Brightness.Value = nBri
            AxVideoCap1.Contrast.Value = nCon
            ' The pause, with the DoEvents after it, lets the camera deliver frames under the new
            ' settings before the second snapshot.
            sleep(500)

            Application.DoEvents()

            ' The first snapshot's handle is freed before the analysed one replaces it.
            DeleteObject(HDL)
            HDL = AxVideoCap1.SnapShot2HBITMAP

            oImage = Image.FromHbitmap(HDL)
            ' The earlier picture is disposed before it is replaced; PictureBox1 and oImage each
            ' get their own bitmap from the same handle.
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Image.FromHbitmap(HDL)
            ' PictureBox1_Paint draws fileName_noPath over the picture, so this puts "Wait ..." on
            ' screen while the capture runs.
            fileName_noPath = "Wait ..."
            PictureBox1.Visible = True
            ToolStripStatusLabel1.Text = "Wait ..."
            fileName_noPath = "Wait ..."
        End If

        PictureBox1.Visible = True


        ' The counter continues only while the base name is unchanged. Mid reads the four
        ' characters before the four-character extension: for fileName0 "C:\img\scan0007.bmp" it
        ' reads "0007", so cLast is "0008". Mid throws if fileName0 is shorter than eight
        ' characters, and a non-numeric part gives Val 0 and so "0001".
        If fileBase = fileBase0 Then
            cLast = Format(Val(Mid(fileName0, Len(fileName0) - 7, 4)) + 1, "0000")
        Else
            ' A new base restarts numbering at 0001 and is remembered in fileBase0.
            cLast = "0001"
            fileBase0 = fileBase
        End If

        Dim fileName_Path As String
        ' A separator is added only when filePath lacks one, so "C:\img" and "C:\img\" both give
        ' "C:\img\scan0008.bmp".
        If Strings.Right(filePath, 1) = IO.Path.DirectorySeparatorChar Then
            fileName_Path = filePath & fileBase & cLast & fileEXE
        Else
            fileName_Path = filePath & IO.Path.DirectorySeparatorChar & fileBase & cLast & fileEXE
        End If

        ' If the folder has vanished, the user picks another. On OK the file list follows it, and
        ' the name is rebuilt there with the same number.
        If Not IO.Directory.Exists(filePath) Then
            Dim folderMessage As String = "The folder '" & filePath & "' no longer exists. Please select a new folder to save the captured images."
            MsgBox(folderMessage, MsgBoxStyle.Exclamation, "ConnectorView")
            FolderBrowserDialog1.Description = "Select a folder to save captured images:"
            Dim ioResult As DialogResult = FolderBrowserDialog1.ShowDialog()
            If ioResult = DialogResult.OK Then
                FileListBox1.Path = FolderBrowserDialog1.SelectedPath
                filePath = FolderBrowserDialog1.SelectedPath
                fileName_Path = IO.Path.Combine(filePath, fileBase & cLast & fileEXE)
            Else
                ' On cancel the number is still advanced and stored in fileName0, whose last eight
                ' characters the next capture reads. The camera gets back its own brightness and
                ' contrast, and the snapshot's handle is freed.
                cLast = Format(Val(Mid(fileName0, Len(fileName0) - 7, 4)) + 1, "0000")
                fileName0 = IO.Path.Combine(filePath, fileBase & cLast & fileEXE)
                If Zones = 1 And b640 Then AxVideoCap1.Brightness.Value = savedBri : AxVideoCap1.Contrast.Value = savedCon
                DeleteObject(HDL)
                isCancel = True : Exit Sub
            End If


        End If

        ' Timer1 is stopped while the question and any save dialog are open, and it is started
        ' again on each way out of this block.
        If System.IO.File.Exists(fileName_Path) Then
            Timer1.Enabled = False
            Dim message = "File " & fileName_Path & " already exists." & vbCrLf & "Do you want to replace it?"
            Dim result As Microsoft.VisualBasic.MsgBoxResult
            result = MsgBox(message, vbQuestion + vbCritical + vbYesNo, "ConnectorView")
            ' Yes keeps fileName_Path, and the save below overwrites the file. No opens the save
            ' dialog to choose another name.
            If result = MsgBoxResult.No Then
                Dim j1 As Integer, fName As String()
                With SaveFileDialog1
                    .CheckPathExists = True
                    ' The dialog is offered the current path without its four-character extension.
                    .FileName = Strings.Left(fileName_Path, Len(fileName_Path) - 4)

                    .DereferenceLinks = True
                    .Filter = "Bitmap (*.bmp)|*.bmp|JEPG (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|CompuServe GIF (*.gif)|*.gif"
                    ' FilterIndex counts from 1 and fileType from 0, so fileType 2 preselects PNG.
                    .FilterIndex = fileType + 1
                    .RestoreDirectory = True
                    .ShowHelp = False

                    If .ShowDialog() = DialogResult.OK Then

                        ' Any index outside the four filters leaves fileEXE as it was; fileEXE is
                        ' then taken again from the chosen name itself.
                        Select Case .FilterIndex - 1
                            Case 0
                                fileEXE = ".bmp"
                            Case 1
                                fileEXE = ".jpg"
                            Case 2
                                fileEXE = ".png"
                            Case 3
                                fileEXE = ".gif"
                            Case Else
                        End Select

                        fileName_Path = .FileName
                        fileType = .FilterIndex - 1

                        ' The last segment after the split is the bare file name. The rest of the
                        ' path, trailing separator included, becomes filePath.
                        fName = Split(.FileName, IO.Path.DirectorySeparatorChar, , CompareMethod.Binary)
                        Me.fileName_noPath = fName(fName.length - 1)

                        filePath = Strings.Left(fileName_Path, Len(fileName_Path) - Len(Me.fileName_noPath))
                        ' The last four characters are taken as the extension, which assumes a dot
                        ' and three letters. GetImageFormat maps this value to a format.
                        fileEXE = Strings.Right(fileName_Path, 4)

                        Dim fileBase_NoNumber As String
                        fileBase_NoNumber = Strings.Left(Me.fileName_noPath, Len(Me.fileName_noPath) - 4)
                        Dim n As Integer = 0
                        ' Counts how many of up to four trailing characters form a number. For
                        ' "scan12", "2" and "12" are numeric but "n12" is not, so n = 2, fileBase
                        ' is "scan" and the file is saved as "scan0012.png". With no trailing
                        ' digits n = 0 and "scan.png" becomes "scan0001.png". With "scan12345" n =
                        ' 4, the base is "scan1" and the number "2345".
                        For j1 = 1 To 4
                            If Not IsNumeric(Strings.Right(fileBase_NoNumber, j1)) Then
                                n = j1 - 1 : Exit For
                            Else
                                n = j1
                            End If
                        Next

                        Me.fileBase = Strings.Left(fileBase_NoNumber, Len(fileBase_NoNumber) - n)
                        Me.fileBase0 = Me.fileBase
                        If n = 0 Then
                            cLast = "0001"
                        Else
                            cLast = Format(Val(Strings.Right(fileBase_NoNumber, n)), "0000")
                        End If
                        Me.fileName_noPath = Me.fileBase & cLast & Me.fileEXE
                        Me.fileName0 = Me.filePath & Me.fileName_noPath
                        ' The image is saved under this four-digit name, which the list, the
                        ' summary and the next number all use.
                        fileName_Path = Me.fileName0
                    Else
                        ' Cancelling the save dialog ends the capture with nothing saved. isCancel
                        ' is set, Timer1 restarts, the camera gets its values back and the handle
                        ' is freed.
                        isCancel = True
                        Timer1.Enabled = True
                        If Zones = 1 And b640 Then AxVideoCap1.Brightness.Value = savedBri : AxVideoCap1.Contrast.Value = savedCon
                        DeleteObject(HDL)
                        Exit Sub
                    End If
                End With
            End If
            Timer1.Enabled = True

        End If
        ' This is recorded before any saving, so the next capture counts on from this name even
        ' when the analysis below fails.
        Me.fileName0 = fileName_Path


        ToolStripStatusLabel1.Text = "Last saved image: " & Me.fileName0
        ErrCode = 0

        ' Timer1 stays stopped while Zone runs. The code after it reads AfterBmp and ErrCode.
        If Zones = 1 And b640 Then
            Timer1.Enabled = False
            ToolStripStatusLabel1.Text = "Wait ..."
            fileName_noPath = "Wait ..."
            ' RFName gets the bare file name before Zone runs.
            RFName = fileBase & cLast & fileEXE
            Application.DoEvents()
            Try
                Zone()
            Catch ex As Exception
                fileName_noPath = "Failed to locate the test zone!"
                PictureBox1.Image = Image.FromHbitmap(HDL)
                ' The image is saved unanalysed under the recorded name, and the camera's own
                ' brightness and contrast come back.
                oImage.Save(fileName_Path, GetImageFormat)
                AxVideoCap1.Brightness.Value = savedBri : AxVideoCap1.Contrast.Value = savedCon : DeleteObject(HDL)
                ToolStripStatusLabel1.Text = "Last saved image: " & Me.fileName0
                Timer1.Enabled = True : bPBar = False : lTime = DateAndTime.Timer : pMax = 0 : PBar1.Minimum = 80
                Exit Sub
            End Try

            ' With HLite = 1 and Report, the saved file is a picture of the Form6 window rather
            ' than a camera frame, and the overlay text is cleared.
            If (HLite = 1 And Report) Then
                fileName_noPath = ""


                ' windowImage has the full outer size of Form6, borders included.
                Dim intWidth As Integer = Form6.Width
                Dim intHeight As Integer = Form6.Height
                Dim windowImage As New Bitmap(intWidth, intHeight)


                Form6.Show() : bForm6 = True
                CloseAnaToolStripMenuItem.Enabled = True
                ' The report is brought to the front and painted, and the window as shown, borders
                ' included, is copied from the screen (the part of it on the screen). The client
                ' area is cut out of it. diffX and diffY are the border offsets. For example, a
                ' client origin 8 px right of and 31 px below the window corner copies from (8, 31).
                Form6.BringToFront() : Application.DoEvents() : Form6.Refresh()
                Dim shown As Rectangle = Rectangle.Intersect(Form6.Bounds, Screen.FromControl(Form6).Bounds)
                ' CopyFromScreen takes the visible part from its screen position and puts it at
                ' the matching spot in windowImage. If Form6 sits at (-20, 100) on a screen
                ' starting at (0, 0), shown starts at (0, 100) and lands at (20, 0), leaving the
                ' off-screen strip unfilled.
                Graphics.FromImage(windowImage).CopyFromScreen(shown.Location, shown.Location - New Size(Form6.Location), shown.Size)
                intWidth = Form6.ClientSize.Width
                intHeight = Form6.ClientSize.Height
                Dim clientImage As New Bitmap(intWidth, intHeight)
                Dim pointClientUpperLeft As New Point(0, 0)
                pointClientUpperLeft = Form6.PointToScreen(pointClientUpperLeft)
                Dim diffX As Integer = pointClientUpperLeft.X - Form6.Left
                Dim diffY As Integer = pointClientUpperLeft.Y - Form6.Top
                Dim graphics1 As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(clientImage)
                ' Only the client rectangle, starting at the border offsets, is drawn into
                ' clientImage at its own size.
                graphics1.DrawImage(windowImage, 0, 0, New Rectangle(diffX, diffY, intWidth, intHeight), GraphicsUnit.Pixel)
                clientImage.Save(fileName_Path, GetImageFormat)
                graphics1.Dispose() : clientImage.Dispose() : windowImage.Dispose()
            Else

                ' Otherwise AfterBmp is shown and saved, and ErrCode 1 or 2 puts a warning on the
                ' overlay and the status line.
                PictureBox1.Image = AfterBmp
                AfterBmp.Save(fileName_Path, GetImageFormat)
                Timer1.Enabled = True
                If ErrCode = 1 Then
                    fileName_noPath = "Too Dirty!"
                    ToolStripStatusLabel1.Text = "Too Dirty! Please try again after cleanning up the endface."
                End If
                If ErrCode = 2 Then
                    fileName_noPath = "Not Focused!"
                    ToolStripStatusLabel1.Text = "Not Focused! Please try again after focusing the image!"
                End If
            End If

            AxVideoCap1.Brightness.Value = savedBri
            AxVideoCap1.Contrast.Value = savedCon
            ' This resets the state TestFocus uses: the peak pMax goes back to 0 and the bar's
            ' lower bound back to 80.
            Timer1.Enabled = True : bPBar = False : lTime = DateAndTime.Timer : pMax = 0 : PBar1.Minimum = 80
        Else
            ' Without analysis, the first snapshot is saved as it is.
            oImage.Save(fileName_Path, GetImageFormat)
        End If

        If Report Then
            PictureBox1.Visible = False
        Else
            ' Both boxes show the file as read back from disk, so a lossy format such as JPEG
            ' shows what was stored. The images they showed are released first.
            If PictureBox2.Image IsNot Nothing Then PictureBox2.Image.Dispose()
            PictureBox1.Image.Dispose()
            PictureBox2.Image = Image.FromFile(fileName_Path)
            PictureBox1.Image = Image.FromFile(fileName_Path)
            PictureBox1.Visible = True
        End If

        ToolStripStatusLabel1.Text = "Last saved image: " & fileName0
        ' The overlay and the list selection both use the saved name, which also replaces any
        ' warning set above.
        fileName_noPath = fileBase & cLast & fileEXE
        Application.DoEvents()
        FileListBox1.Refresh()
        FileListBox1.SelectedItem = fileName_noPath
        ' SaveSummary runs only after a Form6 screen copy was saved.
        If (HLite = 1 And Report) Then SaveSummary()
        ' oImage is kept alive while bCali is set; otherwise it is disposed here.
        If Not (bCali) Then oImage.Dispose()
        DeleteObject(HDL)
    End Sub
    ''' <summary>
    ''' Saves the image PictureBox1 already shows, with no new snapshot and no analysis, using the
    ''' same numbering, missing-folder and replace-or-rename steps as CaptureIt. PictureBox1 must
    ''' hold an image, since it is saved and then disposed.
    ''' </summary>
    Public Sub CaptureIt1()
        Dim cLast As String, fileName As String
        If fileBase = fileBase0 Then
            cLast = Format(Val(Mid(fileName0, Len(fileName0) - 7, 4)) + 1, "0000")
        Else
            cLast = "0001"
            fileBase0 = fileBase
        End If
        If Strings.Right(filePath, 1) = IO.Path.DirectorySeparatorChar Then
            fileName = filePath & fileBase & cLast & fileEXE
        Else
            fileName = filePath & IO.Path.DirectorySeparatorChar & fileBase & cLast & fileEXE
        End If
        If Not IO.Directory.Exists(filePath) Then
            Dim folderMessage As String = "The folder '" & filePath & "' no longer exists. Please select a new folder to save the captured images."
            MsgBox(folderMessage, MsgBoxStyle.Exclamation, "ConnectorView")
            FolderBrowserDialog1.Description = "Select a folder to save captured images:"
            Dim ioResult As DialogResult = FolderBrowserDialog1.ShowDialog()
            If ioResult = DialogResult.OK Then
                FileListBox1.Path = FolderBrowserDialog1.SelectedPath
                filePath = FolderBrowserDialog1.SelectedPath
                fileName = IO.Path.Combine(filePath, fileBase & cLast & fileEXE)
            Else
                cLast = Format(Val(Mid(fileName0, Len(fileName0) - 7, 4)) + 1, "0000")
                fileName0 = IO.Path.Combine(filePath, fileBase & cLast & fileEXE)
                ' No camera settings were changed here, so cancelling only advances fileName0 and
                ' sets isCancel.
                isCancel = True : Exit Sub
            End If
        End If
        If IO.File.Exists(fileName) Then
            Timer1.Enabled = False
            Dim message = "File " & fileName & " already exists." & vbCrLf & "Do you want to replace it?"
            Dim result As Microsoft.VisualBasic.MsgBoxResult
            result = MsgBox(message, vbQuestion + vbCritical + vbYesNo, "ConnectorView")
            If result = MsgBoxResult.No Then
                Dim j1 As Integer, fName As String()
                With SaveFileDialog1
                    .CheckPathExists = True
                    .FileName = Strings.Left(fileName, Len(fileName) - 4)

                    .DereferenceLinks = True
                    .Filter = "Bitmap (*.bmp)|*.bmp|JEPG (*.jpg)|*.jpg|Portable Network Graphics (*.png)|*.png|CompuServe GIF (*.gif)|*.gif"
                    .FilterIndex = fileType + 1
                    .RestoreDirectory = True
                    .ShowHelp = False

                    If .ShowDialog() = DialogResult.OK Then

                        Select Case .FilterIndex - 1
                            Case 0
                                fileEXE = ".bmp"
                            Case 1
                                fileEXE = ".jpg"
                            Case 2
                                fileEXE = ".png"
                            Case 3
                                fileEXE = ".gif"
                            Case Else
                        End Select

                        fileName = .FileName
                        fileType = .FilterIndex - 1

                        fName = Split(.FileName, IO.Path.DirectorySeparatorChar, , CompareMethod.Binary)
                        Me.fileName_noPath = fName(fName.length - 1)

                        filePath = Strings.Left(fileName, Len(fileName) - Len(Me.fileName_noPath))
                        fileEXE = Strings.Right(fileName, 4)

                        Dim fileBase_NoNumber As String
                        fileBase_NoNumber = Strings.Left(Me.fileName_noPath, Len(Me.fileName_noPath) - 4)
                        Dim n As Integer = 0
                        For j1 = 1 To 4
                            If Not IsNumeric(Strings.Right(fileBase_NoNumber, j1)) Then
                                n = j1 - 1 : Exit For
                            Else
                                n = j1
                            End If
                        Next

                        Me.fileBase = Strings.Left(fileBase_NoNumber, Len(fileBase_NoNumber) - n)
                        Me.fileBase0 = Me.fileBase
                        If n = 0 Then
                            cLast = "0001"
                        Else
                            cLast = Format(Val(Strings.Right(fileBase_NoNumber, n)), "0000")
                        End If
                        Me.fileName_noPath = Me.fileBase & cLast & Me.fileEXE
                        Me.fileName0 = Me.filePath & Me.fileName_noPath
                        fileName = Me.fileName0

                    Else
                        ' Cancelling the rename hides the frozen picture and sets the status back
                        ' to the live view.
                        isCancel = True
                        Timer1.Enabled = True
                        PictureBox1.Visible = False
                        ToolStripStatusLabel1.Text = "Live image"
                        Exit Sub
                    End If
                End With
            End If
            ' After the question, the focus meter state is reset just as after an analysed
            ' capture.
            Timer1.Enabled = True
            bPBar = False
            lTime = DateAndTime.Timer
            pMax = 0
            PBar1.Minimum = 80
        End If


        Me.fileName_noPath = fileBase & cLast & fileEXE
        ' Uses the same extension-to-format mapping as GetImageFormat, with BMP for anything else.
        Dim ImageFormat0 As System.Drawing.Imaging.ImageFormat
        ImageFormat0 = Drawing.Imaging.ImageFormat.Bmp
        Select Case fileEXE
            Case ".bmp" : ImageFormat0 = Drawing.Imaging.ImageFormat.Bmp
            Case ".jpg" : ImageFormat0 = Drawing.Imaging.ImageFormat.Jpeg
            Case ".png" : ImageFormat0 = Drawing.Imaging.ImageFormat.Png
            Case ".gif" : ImageFormat0 = Drawing.Imaging.ImageFormat.Gif
        End Select
        PictureBox1.Image.Save(fileName, ImageFormat0)
        Me.fileName0 = fileName
        ToolStripStatusLabel1.Text = "Last saved image: " & Me.fileName0
        If PictureBox2.Image IsNot Nothing Then PictureBox2.Image.Dispose()
        PictureBox1.Image.Dispose()
        PictureBox2.Image = Image.FromFile(fileName)
        PictureBox1.Image = Image.FromFile(fileName)
        PictureBox1.Visible = True
        ToolStripStatusLabel1.Text = "Last saved image: " & fileName0
        fileName_noPath = fileBase & cLast & fileEXE
        Application.DoEvents()
        FileListBox1.Refresh()
        FileListBox1.SelectedItem = fileName_noPath

    End Sub
    ''' <summary>
    ''' Maps fileEXE to a GDI+ format: ".jpg", ".gif" and ".png" get their own, and ".bmp" or any
    ''' other value, such as ".tif", gives BMP.
    ''' </summary>
    Private Function GetImageFormat() As Drawing.Imaging.ImageFormat
        Dim IF0 As System.Drawing.Imaging.ImageFormat
        IF0 = Drawing.Imaging.ImageFormat.Bmp
        Select Case fileEXE
            Case ".bmp" : IF0 = Drawing.Imaging.ImageFormat.Bmp
            Case ".jpg" : IF0 = Drawing.Imaging.ImageFormat.Jpeg
            Case ".gif" : IF0 = Drawing.Imaging.ImageFormat.Gif
            Case ".png" : IF0 = Drawing.Imaging.ImageFormat.Png
            Case Else
        End Select
        Return IF0
    End Function
    ''' <summary>
    ''' Freezes the display on one frame without saving it. With Zones = 1 And b640 it uses the same
    ''' fixed camera settings, snapshot and Zone analysis as CaptureIt, then shows AfterBmp or opens
    ''' Form6 and restores brightness and contrast. Otherwise it shows one plain snapshot.
    ''' </summary>
    Private Sub FrozenIt()
        If Zones = 1 And b640 Then
            Dim savedBri, savedCon As Integer, nBri, nCon As Integer
            savedBri = AxVideoCap1.Brightness.Value
            savedCon = AxVideoCap1.Contrast.Value
            Application.DoEvents()
            If bCMOS Then
                nBri = 10 : nCon = 0
                AxVideoCap1.Sharpness.Value = 0
                AxVideoCap1.Gamma.Value = 200
                AxVideoCap1.Gain.Value = 48
            Else
                nBri = 127 : nCon = 48
            End If
            AxVideoCap1.Brightness.Value = nBri
            AxVideoCap1.Contrast.Value = nCon
            sleep(500)

            Application.DoEvents()

            HDL = AxVideoCap1.SnapShot2HBITMAP

            oImage = Image.FromHbitmap(HDL)
            ' PictureBox1 must already hold an image, since it is disposed before being replaced.
            PictureBox1.Image.Dispose()
            PictureBox1.Image = Image.FromHbitmap(HDL)
            fileName_noPath = "Wait ..."
            PictureBox1.Visible = True
            ToolStripStatusLabel1.Text = "Wait ..."
            fileName_noPath = "Wait ..."

            ErrCode = 0
            Try
                Zone()
            Catch ex As Exception
                ' If Zone throws, the unanalysed frame is shown, the camera values are restored,
                ' the handle is freed, and the status line says the core is partly off screen.
                fileName_noPath = "Failed to locate the test zone!"
                PictureBox1.Image = Image.FromHbitmap(HDL)
                AxVideoCap1.Brightness.Value = savedBri : AxVideoCap1.Contrast.Value = savedCon : DeleteObject(HDL)
                ToolStripStatusLabel1.Text = "All or part of fiber core is out of the screen."
                Exit Sub
            End Try

            If ErrCode = 1 Then
                fileName_noPath = "Too Dirty!"
                ToolStripStatusLabel1.Text = "Too Dirty! Please try again after cleanning up the endface."
            End If
            If ErrCode = 2 Then
                fileName_noPath = "Not Focused!"
                ToolStripStatusLabel1.Text = "Not Focused! Please try again after focusing the image!"
            End If
            If HLite = 1 And Report Then
                fileName_noPath = ""
                PictureBox1.Visible = False
                ToolStripStatusLabel1.Text = "Live image"

                Form6.Show()
                bForm6 = True
                CloseAnaToolStripMenuItem.Enabled = True

                'camera property to take care
                AxVideoCap1.Brightness.Value = savedBri
                AxVideoCap1.Contrast.Value = savedCon
            Else
                PictureBox1.Image = AfterBmp : PictureBox1.Visible = True
                ToolStripStatusLabel1.Text = "Frozen image"
                ' ErrCode 35 or 36 shows "Not Focused!" on the overlay; any other code shows
                ' "Frozen".
                If ErrCode = 35 Or ErrCode = 36 Then
                    fileName_noPath = "Not Focused!"
                Else : fileName_noPath = "Frozen"
                End If
                Application.DoEvents()
                AxVideoCap1.Brightness.Value = savedBri
                AxVideoCap1.Contrast.Value = savedCon
                Application.DoEvents()


            End If
            ' The handle is freed and the focus meter state is reset on both analysed branches.
            DeleteObject(HDL)
            bPBar = False : lTime = DateAndTime.Timer : pMax = 0 : PBar1.Minimum = 80
        Else
            ' The handle is freed once the picture box holds its own bitmap made from it.
            HDL = AxVideoCap1.SnapShot2HBITMAP
            PictureBox1.Image = Image.FromHbitmap(HDL)
            ToolStripStatusLabel1.Text = "Frozen image"
            fileName_noPath = "Frozen"
            Application.DoEvents()

            PictureBox1.Visible = True
            DeleteObject(HDL)
        End If
    End Sub

    ''' <summary>
    ''' Draws fileName_noPath in 16-point orange-red Arial at (10, 10) over the picture, so each
    ''' status word the capture routines store there appears on the next repaint. The font and brush
    ''' are created and disposed on every paint.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim myFont As New Font("Arial", 16)
        Dim aBrush As New SolidBrush(Drawing.Color.OrangeRed)
        Dim point1 As New PointF
        point1.X = 10
        point1.Y = 10
        e.Graphics.DrawString(fileName_noPath, myFont, aBrush, point1)
        myFont.Dispose() : aBrush.Dispose()
    End Sub

    ''' <summary>
    ''' fResize is True from the start to the end of a user move or resize of the form.
    ''' </summary>
    Private Sub Main_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeBegin
        fResize = True
    End Sub

    Private Sub Main_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        fResize = False
    End Sub
    Private Sub Main_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged

    End Sub


    ''' <summary>
    ''' Measures focus on one frame as the sum of large squared red steps between vertically
    ''' adjacent pixels, in a strip 11 columns wide (x 320 to 330) and 151 rows tall (y 150 to 300).
    ''' The frame must be at least 331 by 301 pixels for GetPixel. Sums from six calls are pooled
    ''' before they are shown as a percentage of the peak.
    ''' </summary>
    Private Sub TestFocus()
        Dim SStep, SSTotal As Single
        Dim RR As Integer, cc As Integer, bLast As Integer, nRed As Long, R00 As Integer
        Dim b2 As Bitmap, hFrame As Long
        Try
            hFrame = AxVideoCap1.SnapShot2HBITMAP
            ' A zero or negative handle, or a control not in a usable ActiveX state, ends the test
            ' before any bitmap is made.
            If hFrame <= 0 Then Exit Sub
        Catch ex As System.Windows.Forms.AxHost.InvalidActiveXStateException
            MsgBox("???")
            Exit Sub
        End Try
        b2 = Image.FromHbitmap(hFrame)

        SSTotal = 0

        For cc = 320 To 330
            For RR = 150 To 300
                R00 = b2.GetPixel(cc, RR).R
                ' The first row of each column is skipped, so no step is taken between the bottom
                ' of one column and the top of the next.
                If RR > 150 Then
                    SStep = (R00 - bLast) ^ 2
                    ' Only squared steps above 200 count, which means a red change of 15 or more
                    ' (14² = 196, 15² = 225). An edge going from 40 to 120 adds 6400.
                    If SStep > 200 Then SSTotal = SStep + SSTotal
                End If
                bLast = R00 : nRed = nRed + R00
            Next RR
        Next cc

        ' nRed sums red over 11 × 151 = 1661 pixels, so a total under 1000 means an almost black
        ' image.
        If nRed < 1000 Then bBar = False
        bPBar = False

        ' sdiR and isdiR persist across calls. On the sixth call isdiR exceeds 5, the pooled sum
        ' is shown, and both start again at 0.
        sdiR = sdiR + SSTotal
        isdiR = isdiR + 1

        If isdiR > 5 Then

            ' pMax keeps the largest pooled sum seen since the last reset.
            If sdiR > pMax Then pMax = sdiR
            If sdiR > 1.5 * pMax Then pMax = 0
            ' Percent of the highest sum seen so far. A sum of 450 against a peak of 600 shows
            ' 75%. With no peak yet, as on a flat or black frame, it shows 0%.
            Dim ix As Integer = 0
            If pMax > 0 Then ix = CInt(sdiR / pMax * 100)
            ' A reading under 10% resets pMax to 0 and the bar's lower bound to 80, so the next
            ' non-zero pooled sum becomes the new 100%.
            If ix < 10 Then
                pMax = 0
                PBar1.Minimum = 80
            End If
            ' The lower bound drops to the lowest reading, so the value always fits the bar. For
            ' example, a reading of 60 moves it from 80 to 60.
            If ix < PBar1.Minimum Then PBar1.Minimum = ix
            PBar1.Value = ix
            ToolStripStatusLabel1.Text = ix & "%"
            Application.DoEvents()
            sdiR = 0
            isdiR = 0
        End If

        Application.DoEvents()

        ' The bitmap and the frame's handle are released on every call that got past the handle
        ' check.
        b2.Dispose() : DeleteObject(hFrame)

    End Sub
End Class
