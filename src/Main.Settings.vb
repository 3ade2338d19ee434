' Persists the main form's settings and sets up the capture window around it. Form1_Load reads
' each value from the LVIC/PARAS registry section, using the string "New" to mean "never stored"
' and falling back to a built-in default. It then sizes the 640x480 video and picture areas and
' fills the Options sliders from the capture control. With a usable probe, it also loads the 59
' criteria lines and starts a helper process. Main_FormClosing writes the same keys back and ends
' that process, and F12 and PictureBox1_Click switch between the live video and a still image.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.IO
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Private Sub InitOption2()
        ' Any error from the capture control jumps to the exit label, so the sliders after the
        ' failing line keep their previous ranges and values.
        On Error GoTo INITOPTION2_EXIT

        ' Brightness and contrast sliders take the device's own range and current value, so moving
        ' them never goes outside what the device accepts.
        Options.BrightnessSlider1.Minimum = AxVideoCap1.Brightness.Min
        Options.BrightnessSlider1.Maximum = AxVideoCap1.Brightness.Max
        Options.BrightnessSlider1.Value = AxVideoCap1.Brightness.Value

        Options.ContrastSlider1.Minimum = AxVideoCap1.Contrast.Min
        Options.ContrastSlider1.Maximum = AxVideoCap1.Contrast.Max
        Options.ContrastSlider1.Value = AxVideoCap1.Contrast.Value


        ' Hue and saturation are reset to their minimums and sharpness to 0 before their sliders
        ' are filled, so those sliders start at the reset values rather than at whatever the
        ' device held.
        AxVideoCap1.Hue.Value = AxVideoCap1.Hue.Min
        AxVideoCap1.Saturation.Value = AxVideoCap1.Saturation.Min
        AxVideoCap1.Sharpness.Value = 0

        Options.HueSlider1.Minimum = AxVideoCap1.Hue.Min
        Options.HueSlider1.Maximum = AxVideoCap1.Hue.Max
        Options.HueSlider1.Value = AxVideoCap1.Hue.Value

        Options.SaturationSlider1.Minimum = AxVideoCap1.Saturation.Min
        Options.SaturationSlider1.Maximum = AxVideoCap1.Saturation.Max
        Options.SaturationSlider1.Value = AxVideoCap1.Saturation.Value
INITOPTION2_EXIT:
    End Sub

    Private Sub Main_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Each value is stored as text under the same key that Form1_Load reads, so renaming a key
        ' here without renaming it there makes the next start fall back to that key's default.
        VB.SaveSetting("LVIC", "PARAS", "Path", fileName0)
        VB.SaveSetting("LVIC", "PARAS", "FilePath", filePath)
        VB.SaveSetting("LVIC", "PARAS", "Base", fileBase)
        VB.SaveSetting("LVIC", "PARAS", "FileType", CStr(fileType))
        VB.SaveSetting("LVIC", "PARAS", "ImageExplore", CStr(ImageExplore))
        VB.SaveSetting("LVIC", "PARAS", "LanguageID", CStr(languageID))
        VB.SaveSetting("LVIC", "PARAS", "SSOption", CStr(SSOption))
        VB.SaveSetting("LVIC", "PARAS", "Zone", CStr(Zones))
        VB.SaveSetting("LVIC", "PARAS", "Zsize", CStr(Zsize))
        VB.SaveSetting("LVIC", "PARAS", "MMode", CStr(MMode))
        VB.SaveSetting("LVIC", "PARAS", "HLite", CStr(HLite))
        VB.SaveSetting("LVIC", "PARAS", "TLevel", CStr(TestLevel))
        VB.SaveSetting("LVIC", "PARAS", "InstallTime", InstallTime)
        VB.SaveSetting("LVIC", "PARAS", "sFileLine", CStr(sFileLine))
        VB.SaveSetting("LVIC", "PARAS", "fBar", CStr(fBar))
        VB.SaveSetting("LVIC", "PARAS", "iMPO", CStr(iMPO))
        VB.SaveSetting("LVIC", "PARAS", "ReportType", CStr(ReportType))

        Dim criteriaFile As String, x As Integer
        ' Booleans are stored as "1" or "0". Form1_Load treats "1" or a missing key as True and
        ' any other text as False.
        If bSummary = True Then
            VB.SaveSetting("LVIC", "PARAS", "bSummary", "1")
        Else
            VB.SaveSetting("LVIC", "PARAS", "bSummary", "0")
        End If
        If Report = True Then
            VB.SaveSetting("LVIC", "PARAS", "Report", "1")
        Else
            VB.SaveSetting("LVIC", "PARAS", "Report", "0")
        End If

        ' This file is relative to the working directory, not the executable's folder. It must
        ' match the path Form1_Load reads from. It is written only when Form1_Load read it, so a
        ' start without a probe leaves it as it was.
        If iCriteria(0) IsNot Nothing Then
            ' Writes exactly 59 lines, indices 0 to 58, in the same order Form1_Load reads them,
            ' so each line keeps its position between runs.
            criteriaFile = Environment.CurrentDirectory & IO.Path.DirectorySeparatorChar & "Criteria.ini"
            Dim writer As System.IO.StreamWriter
            writer = My.Computer.FileSystem.OpenTextFileWriter(criteriaFile, False)
            For x = 0 To 58
                writer.WriteLine(iCriteria(x))
            Next x
            writer.Close()
        End If


        ' Kill throws when the helper was never started (no probe, or bCMOS set) or has already
        ' exited; the empty Catch lets the close go ahead in those cases.
        Try
            myProcess.Kill()
        Catch ex As Exception

        End Try
    End Sub



    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ImageExplore = True
        bCali = False
        bAna = False

        Dim sLine As String
        Dim fs1 As FileStream
        Dim pathParts As String()
        Dim tempText As String
        Dim j As Integer
        Dim filepath0 As String
        Dim fvi As FileInfo

        ' The iMPO and ReportType keys are read before the InstallTime check below, so they keep
        ' their stored values even when that check deletes the whole section.
        tempText = VB.GetSetting("LVIC", "PARAS", "iMPO", "New")
        If (tempText = "New") Then
            iMPO = 0
        Else
            iMPO = VB.Val(tempText)
        End If
        bMPO = False

        form6Color()

        tempText = VB.GetSetting("LVIC", "PARAS", "ReportType", "New")
        If (tempText = "New") Then
            ReportType = 0
        Else
            ReportType = VB.Val(tempText)
        End If

        ' The install stamp comes from the creation time of the executable in the working
        ' directory. If that file is absent, CreationTime is not a real install time, so the
        ' comparison below depends on starting from the install folder.
        filepath0 = Environment.CurrentDirectory & IO.Path.DirectorySeparatorChar & "ConnectorView.exe"
        fvi = My.Computer.FileSystem.GetFileInfo(filepath0)

        InstallTime = fvi.CreationTime.ToShortTimeString & " " & fvi.CreationTime.ToShortDateString()

        ' On first run the stamp is stored. If a stored stamp differs, for example after the
        ' executable is replaced, the whole LVIC section is deleted, so every key read after this
        ' point returns "New" and takes its default. The stamp is written again when the form
        ' closes.
        tempText = VB.GetSetting("LVIC", "PARAS", "InstallTime", "New")
        If (tempText = "New") Then
            VB.SaveSetting("LVIC", "PARAS", "InstallTime", InstallTime)
        ElseIf (tempText <> InstallTime) Then
            VB.DeleteSetting("LVIC", )
        End If

        tempText = VB.GetSetting("LVIC", "PARAS", "Zone", "New")
        If (tempText = "New") Then
            Zones = 0
        Else
            ' Val parses only a leading number, so stored text such as "2abc" gives 2 and
            ' non-numeric text gives 0 rather than raising an error.
            Zones = VB.Val(tempText)
        End If


        tempText = VB.GetSetting("LVIC", "PARAS", "HLite", "New")
        If (tempText = "New") Then
            HLite = 0
        Else
            HLite = VB.Val(tempText)
        End If

        ' HLite is set to 0 here whatever value was stored, so the stored value has no effect past
        ' this point.
        HLite = 0

        tempText = VB.GetSetting("LVIC", "PARAS", "MMode", "New")
        If (tempText = "New") Then
            MMode = 0
        Else
            MMode = VB.Val(tempText)
        End If


        tempText = VB.GetSetting("LVIC", "PARAS", "Zsize", "New")
        If (tempText = "New") Then
            Zsize = 180
        Else
            Zsize = VB.Val(tempText)
        End If

        tempText = VB.GetSetting("LVIC", "PARAS", "TLevel", "New")
        If (tempText = "New") Then
            TestLevel = 0.6
        Else
            TestLevel = VB.Val(tempText)
        End If

        tempText = VB.GetSetting("LVIC", "PARAS", "Report", "New")
        ' A missing Report key counts as True, so a first run or a run after the section is
        ' deleted starts with reporting on.
        If (tempText = "New" Or tempText = "1") Then
            Report = True
        Else
            Report = False
        End If

        Calib = 0
        formLoad = False

        ' Defaults point to IMAGE0000.bmp in My Documents. The 0000 number is what the status
        ' check further down reads as "no image saved".
        fileName0 = My.Computer.FileSystem.SpecialDirectories.MyDocuments & IO.Path.DirectorySeparatorChar & "IMAGE0000.bmp"
        filePath = My.Computer.FileSystem.SpecialDirectories.MyDocuments & IO.Path.DirectorySeparatorChar & "ConnectorView" & IO.Path.DirectorySeparatorChar
        Options.BrightnessSlider1.Enabled = True
        Options.ContrastSlider1.Enabled = True

        ' GroupBox1 is collapsed to width 0, so every "GroupBox1.Width +" offset below reduces to
        ' a fixed margin. For example, the form width becomes 656, which is 640 plus 16 pixels of
        ' border.
        GroupBox1.Width = 0

        Me.Height = 566
        Me.Width = 656 + GroupBox1.Width

        AxVideoCap1.Height = 480
        AxVideoCap1.Width = 640
        AxVideoCap1.Left = GroupBox1.Width + 3

        PictureBox1.Height = 480
        PictureBox1.Width = 640
        pWidth = PictureBox1.Width
        pHeight = PictureBox1.Height

        GroupBox1.Height = 480

        PictureBox1.Left = GroupBox1.Width + 3

        FileListBox1.Height = 480 - PictureBox2.Height - 10

        PA.Left = GroupBox1.Width + 10
        PA.Top = 70

        Panel1.Left = GroupBox1.Width + 10
        Panel1.Top = 70

        viWidth = 640
        viHeight = 480

        ' vLeft and vTop hold the video position that PictureBox1_Click restores while zoomed;
        ' here they equal the unzoomed position of 3, 27.
        vLeft = 3
        vTop = 27

        InitOption1()
        InitOption2()

        j = AxVideoCap1.VideoFormat
        ' b640 and usb11 are tested, not set, in this method, so their values must already be
        ' decided by the time this line runs, presumably by InitOption1 or earlier.
        If (Not b640) And (Not usb11) Then
            HLite = 0
            Options.CheckBoxHig.Enabled = False
            CalibrationToolStripMenuItem.Text = "&Zooming Panel On/Off"
            Panel1.Visible = True

        Else
            CalibrationToolStripMenuItem.Text = "&Manual Zone Adjustments On/Off"
        End If
        tempText = VB.GetSetting("LVIC", "PARAS", "Path", "New")
        If (tempText <> "New") Then
            fileName0 = tempText
        End If

        tempText = VB.GetSetting("LVIC", "PARAS", "FilePath", "New")
        If (tempText <> "New") Then
            filePath = tempText

            ' A stored folder that no longer exists is recreated. MkDir creates only the last
            ' folder, so a stored path whose parent is also gone makes this line fail.
            If (Not Directory.Exists(filePath)) Then
                VB.MkDir(filePath)
            End If
        Else

            If (Not Directory.Exists(My.Computer.FileSystem.SpecialDirectories.MyDocuments & IO.Path.DirectorySeparatorChar & "ConnectorView" & IO.Path.DirectorySeparatorChar)) Then
                VB.MkDir(My.Computer.FileSystem.SpecialDirectories.MyDocuments & IO.Path.DirectorySeparatorChar & "ConnectorView" & IO.Path.DirectorySeparatorChar)
            End If
            filePath = My.Computer.FileSystem.SpecialDirectories.MyDocuments & IO.Path.DirectorySeparatorChar & "ConnectorView" & IO.Path.DirectorySeparatorChar
        End If

        ' Takes the four characters just before a four-character extension. For "IMAGE0000.bmp"
        ' (13 characters), Mid from position 6 gives "0000", so no image is reported. For
        ' "CON0012.jpg", it gives "0012", Val gives 12, and the status shows the last saved file.
        ' A name shorter than 8 characters makes the Mid start invalid.
        If Format(VB.Val(Mid(fileName0, Len(fileName0) - 7, 4)), "0000") <> "0000" Then
            ToolStripStatusLabel1.Text = "Last saved image: " & fileName0
        Else
            ToolStripStatusLabel1.Text = "No image saved."
        End If

        tempText = VB.GetSetting("LVIC", "PARAS", "Base", "New")

        If (tempText <> "New") Then
            fileBase = tempText
        Else
            fileBase = "CON"
        End If

        Options.txtBase.Text = fileBase
        pathParts = Split(fileName0, IO.Path.DirectorySeparatorChar)
        fileName_noPath = pathParts(pathParts.length - 1)
        ' Removes the same eight trailing characters (4 digits and a 4-character extension), so
        ' "CON0012.jpg" gives "CON". This only works for names that follow that pattern.
        fileBase0 = Microsoft.VisualBasic.Left(fileName_noPath, Len(fileName_noPath) - 8)
        FileListBox1.Path = filePath
        FileListBox1.SelectedItem = fileName_noPath
        PictureBox1.Visible = False
        tempText = VB.GetSetting("LVIC", "PARAS", "SSOption", "New")
        If (tempText <> "New") Then
            SSOption = VB.Val(tempText)
        Else
            SSOption = 1
        End If

        ' fileType 0 to 3 selects the extension. A stored value outside that range matches no Case
        ' and leaves fileEXE unchanged.
        fileType = 0
        tempText = VB.GetSetting("LVIC", "PARAS", "FileType", "New")
        If (tempText <> "New") Then
            fileType = VB.Val(tempText)
        End If

        Select Case fileType
            Case 0
                fileEXE = ".bmp"
                Options.RadioButton1.Checked = True
            Case 1
                fileEXE = ".jpg"
                Options.RadioButton2.Checked = True
            Case 2
                fileEXE = ".png"
                Options.RadioButton3.Checked = True
            Case 3
                fileEXE = ".gif"
                Options.RadioButton3.Checked = True
        End Select

        formLoad = True
        fResize = False

        fWidth0 = Me.Width
        fHeight0 = Me.Height
        ' Resets the Snap value under the separate Tele/Paras section to "0" on each start, before
        ' Snap is set to True.
        VB.SaveSetting("Tele", "Paras", "Snap", "0")
        Snap = True

        ' Without a usable probe, the menus and viewers are disabled. Criteria.ini is not read and
        ' Snap.exe is not started, and closing leaves Criteria.ini as it is.
        If deviceName = "Missing" Or deviceName = "MS UVC" Then
            CustomizeToolStripMenuItem.Enabled = False
            ImageExplorerOffToolStripMenuItem.Enabled = False
            OptionsToolStripMenuItem.Enabled = False
            SetImageFolderToolStripMenuItem.Enabled = False
            CalibrationToolStripMenuItem.Enabled = False

            AxVideoCap1.Enabled = False
            PictureBox1.Enabled = False
            PictureBox2.Enabled = False
            FileListBox1.Enabled = False
            Panel1.Visible = False
            If deviceName = "MS UVC" Then

                MsgBox(My.Resources.NoProbe, MsgBoxStyle.Exclamation, "ConnectorView")
                ToolStripStatusLabel1.Text = "Please install the Obralia video probe driver for the connected USB port and restart the application."
            Else

                MsgBox(My.Resources.NoProbe, MsgBoxStyle.Exclamation, "ConnectorView")
                ToolStripStatusLabel1.Text = "Obralia video probe is not connected to the USB port. Connect the Obralia video probe and restart the application."
            End If

        Else

            ' With no stored summary file, the report name follows ReportType: 1 gives Report.xls
            ' in the image folder, and anything else gives Report.txt.
            tempText = VB.GetSetting("LVIC", "PARAS", "SumFile", "New")
            If (tempText = "New") Then
                If (ReportType = 1) Then
                    sumFile = filePath & "Report.xls"
                Else
                    sumFile = filePath & "Report.txt"
                End If
            Else
                sumFile = tempText
            End If

            tempText = VB.GetSetting("LVIC", "PARAS", "sFileLine", "New")
            If (tempText = "New") Then
                sFileLine = 8
            Else
                sFileLine = VB.Val(tempText)
            End If

            tempText = VB.GetSetting("LVIC", "PARAS", "bSummary", "New")
            If (tempText = "New" Or tempText = "1") Then
                bSummary = True
            Else
                bSummary = False
            End If

            NoProbe = False
            isCancel = False
            SaveNew = 0

            ' The defaults must be filled before Criteria.ini is read, because any empty line in
            ' the file is replaced by the default at the same index.
            FillDefault()

            ' Criteria.ini is opened from the working directory and must exist there; only the
            ' per-line reads and the close are guarded.
            fs1 = New FileStream(Environment.CurrentDirectory & IO.Path.DirectorySeparatorChar & "Criteria.ini", FileMode.Open, FileAccess.Read)
            Dim objReader As New StreamReader(fs1)

            For j = 0 To 58
                sLine = ""
                Try
                    ' At end of file ReadLine returns Nothing, which compares equal to "" in
                    ' Visual Basic. A file with fewer than 59 lines therefore gets its remaining
                    ' entries from iCD.
                    sLine = objReader.ReadLine()
                Catch ex As Exception

                End Try

                If sLine = "" Then
                    iCriteria(j) = iCD(j)
                Else
                    iCriteria(j) = sLine
                End If
            Next j

            Try
                objReader.Close()
                fs1.Close()
            Catch ex As Exception

            End Try


            ' lTime records seconds since midnight just before the helper is handled.
            lTime = DateAndTime.Timer
            ' Killsnap is called before Snap.exe is started from the working directory. Start
            ' failures are ignored, leaving myProcess unstarted, which the Kill in
            ' Main_FormClosing also tolerates.
            Killsnap()

            If Not bCMOS Then
                Try
                    myProcess.StartInfo.FileName = Environment.CurrentDirectory & IO.Path.DirectorySeparatorChar & "Snap.exe"
                    myProcess.Start()

                Catch ex As Exception

                End Try
            End If

        End If
    End Sub

    Private Sub FillDefault()
        ' Defaults come in pairs: each bracketed label at an odd index names the value at the next
        ' index, and the label's number equals that value's index. For example, "[2 Threshold SM
        ' Zone A]" at index 1 labels "0.2" at index 2. Indices 2 to 10 are thresholds; from 12 on,
        ' the values are counts or "No Limit".
        iCD(0) = "Detection Threshold and Acceptance Criteria"


        iCD(1) = "[2 Threshold SM Zone A]"
        iCD(2) = "0.2"

        iCD(3) = "[4 Threshold MM Zone A]"
        iCD(4) = "0.2"

        iCD(5) = "[6 Threshold Zone B]"
        iCD(6) = "0.2"

        iCD(7) = "[8 Threshold Zone C]"
        iCD(8) = "1"

        iCD(9) = "[10 Threshold Zone D]"
        iCD(10) = "0.2"

        iCD(11) = "[12 Criteria SM Zone A Scrach 1]"
        iCD(12) = "0"

        iCD(13) = "[14 Criteria SM Zone B Scrach 1]"
        iCD(14) = "No Limit"

        iCD(15) = "[16 Criteria SM Zone B Scrach 2]"
        iCD(16) = "0"

        iCD(17) = "[18 Criteria SM Zone C Scrach 1]"
        iCD(18) = "No Limit"

        iCD(19) = "[20 Criteria SM Zone D Scrach 1]"
        iCD(20) = "No Limit"

        iCD(21) = "[22 Criteria SM Zone A Defect 1]"
        iCD(22) = "0"

        iCD(23) = "[24 Criteria SM Zone B Defect 1]"
        iCD(24) = "No Limit"

        iCD(25) = "[26 Criteria SM Zone B Defect 2]"
        iCD(26) = "5"

        iCD(27) = "[28 Criteria SM Zone B Defect 3]"
        iCD(28) = "0"

        iCD(29) = "[30 Criteria SM Zone C Defect 1]"
        iCD(30) = "No Limit"

        iCD(31) = "[32 Criteria SM Zone D Defect 1]"
        iCD(32) = "0"

        iCD(33) = "[34 Criteria MM Zone A Scrach 1]"
        iCD(34) = "No Limit"

        iCD(35) = "[36 Criteria MM Zone A Scrach 2]"
        iCD(36) = "0"

        iCD(37) = "[38 Criteria MM Zone B Scrach 1]"
        iCD(38) = "No Limit"

        iCD(39) = "[40 Criteria MM Zone B Scrach 2]"
        iCD(40) = "0"

        iCD(41) = "[42 Criteria MM Zone C Scrach 1]"
        iCD(42) = "No Limit"

        iCD(43) = "[44 Criteria MM Zone D Scrach 1]"
        iCD(44) = "No Limit"

        iCD(45) = "[46 Criteria MM Zone A Defect 1]"
        iCD(46) = "4"

        iCD(47) = "[48 Criteria MM Zone A Defect 2]"
        iCD(48) = "0"

        iCD(49) = "[50 Criteria MM Zone B Defect 1]"
        iCD(50) = "No Limit"

        iCD(51) = "[52 Criteria MM Zone B Defect 2]"
        iCD(52) = "5"

        iCD(53) = "[54 Criteria MM Zone B Defect 3]"
        iCD(54) = "0"

        iCD(55) = "[56 Criteria MM Zone C Defect 1]"
        iCD(56) = "No Limit"

        iCD(57) = "[58 Criteria MM Zone D Defect 1]"
        iCD(58) = "0"
    End Sub

    Public Sub VideoStart()
        ' The chosen input name is looked up on the capture control. A result of -1 means no
        ' match, and the current input is kept before starting.
        strVideoInput = Options.cboVideoInput.SelectedItem
        Dim t As Integer
        t = AxVideoCap1.VideoInputs.FindVideoInput(strVideoInput)
        If t <> -1 Then
            AxVideoCap1.VideoInput = CShort(t)
        End If
        AxVideoCap1.Start()
        ' pFinish is set to 1 only after Start returns, so an exception from Start leaves it
        ' unchanged.
        pFinish = 1
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        Try
            Options.Show(Me)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        ' Clicks are ignored while bCali is set. Otherwise the video is moved back to its zoomed
        ' or normal position and the still image is hidden to show live video.
        If bCali Then
        Else
            If bZoom Then
                AxVideoCap1.Left = vLeft
                AxVideoCap1.Top = vTop
            Else
                AxVideoCap1.Left = GroupBox1.Width + 3
                AxVideoCap1.Top = 27
            End If

            PictureBox1.Visible = False
            ToolStripStatusLabel1.Text = "Live image"
        End If
    End Sub

    Public Sub F12()
        If bCali Then
        Else

            ' When a still is showing, F12 returns to live video and sets StretchImage for the
            ' next still.
            If PictureBox1.Visible Then
                If bCali Then
                Else
                    PictureBox1.Visible = False
                    PictureBox1.SizeMode = PictureBoxSizeMode.StretchImage
                    ToolStripStatusLabel1.Text = "Live image"
                End If
            Else
                ' When Form6 is open, this press only closes it and clears bForm6; no capture is
                ' taken.
                If bForm6 Then
                    Form6.Close()
                    bForm6 = False
                    Exit Sub
                End If

                ' SSOption picks the snapshot action: 0 does nothing, 1 freezes, and 2 and 3
                ' capture. Only 3 then shows the captured still. Form1_Load defaults SSOption to
                ' 1.
                Select Case SSOption
                    Case 0
                    Case 1
                        FrozenIt()
                    Case 2
                        CaptureIt()
                    Case 3
                        CaptureIt()

                        ' isCancel is consumed here, so one cancelled capture skips showing the
                        ' still once and the next press behaves normally.
                        If isCancel Then
                            isCancel = False
                        Else
                            ' With HLite at 1 on a 640 device the still stays hidden and live
                            ' video remains visible.
                            If HLite = 1 And b640 Then
                                PictureBox1.Visible = False
                            Else
                                PictureBox1.Visible = True
                            End If
                        End If

                End Select
            End If
        End If
    End Sub
End Class
