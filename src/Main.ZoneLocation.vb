' Sizes the main capture window and finds a circular zone in a 640×480 frame. A timer keeps the
' picture area at 4:3, polls a Snap registry setting shared with a helper process, and restarts
' that helper when the setting reports the capture device gone. File selection, menu handlers and
' F10 load or capture images into PictureBox1. Zone runs Edge, which leaves a binary edge map in
' imed, then CirLocated1, which reads imed to set xc, yc, rc and Zsize; the DrawCirs routines
' paint rings from those values onto a copy of oImage. With Option Strict Off, Double results
' assigned to Integer are rounded implicitly throughout.
Option Strict Off
Option Explicit On
Partial Public Class Main
	Inherits System.Windows.Forms.Form

#Region "Control Declares"

	''' <summary>
	''' Does nothing until formLoad is set, and resizes nothing while fResize is set. Each tick sets
	''' the sidebar width, then rebuilds the layout from a restored size, a new width or a new
	''' height. It then polls the Snap setting to serve requests and react to device loss.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		If formLoad Then
			If Not fResize Then
				' A maximized window drops the image explorer column so the picture gets the full
				' width; otherwise the column is 140 px only while ImageExplore is on.
				If WindowState = System.Windows.Forms.FormWindowState.Maximized Then
					GroupBox1.Width = 0
				Else
					If ImageExplore Then
                        GroupBox1.Width = 140
                        GroupBox1.Left = 3
					Else
                        GroupBox1.Width = 0
                    End If
				End If
				' When fWidth0 holds 160, the form goes back to the remembered Width0 and the
				' layout is rebuilt from it. fWidth0 then holds the real width, so this branch
				' does not repeat unless fWidth0 is set to 160 again.
				If fWidth0 = 160 Then
                    Width = Width0
                    fWidth0 = Me.Width

                    Dim newHeight As Integer
                    ' Height follows width so the picture area is 4:3 plus 84 px of chrome.
                    ' Example: Width 652 with no sidebar gives (640*3/4)+84 = 564, a picture
                    ' height of 478 and a width of 478/3*4 = 637.33, stored as 637.
                    newHeight = ((Me.Width - 12 - GroupBox1.Width) * 3 / 4) + 84
                    Me.Height = newHeight
                    PictureBox1.Left = GroupBox1.Width + 3
                    PictureBox1.Top = 27
                    PictureBox1.Height = newHeight - 86
                    PictureBox1.Width = PictureBox1.Height / 3 * 4

                    ' GLB.pWidth and GLB.pHeight mirror the picture size, and every layout path in
                    ' this handler refreshes them after sizing PictureBox1.
                    GLB.pWidth = PictureBox1.Width
                    GLB.pHeight = PictureBox1.Height
                    AxVideoCap1.Left = GroupBox1.Width + 3
                    AxVideoCap1.Top = 27
                    AxVideoCap1.ResizeControl(PictureBox1.Width, PictureBox1.Height)
                    GroupBox1.Height = newHeight - 84
                    FileListBox1.Height = newHeight - 84 - PictureBox2.Height - 5
                Else
                    ' A width change since the last tick drives the height. Recording fWidth0
                    ' first keeps the next tick from treating this width as another change.
                    If fWidth0 <> Width Then
                        fWidth0 = Width
                        Dim newHeight As Integer
                        newHeight = ((Me.Width - 12 - GroupBox1.Width) * 3 / 4) + 84
                        Me.Height = newHeight
                        PictureBox1.Left = GroupBox1.Width + 3
                        PictureBox1.Height = newHeight - 86
                        PictureBox1.Width = Me.Width - 16 - GroupBox1.Width
                        PictureBox1.Width = PictureBox1.Height / 3 * 4
                        GLB.pWidth = PictureBox1.Width
                        GLB.pHeight = PictureBox1.Height
                        AxVideoCap1.Left = GroupBox1.Width + 3
                        AxVideoCap1.ResizeControl(Me.Width - 16 - GroupBox1.Width - 2, newHeight - 86)
                        AxVideoCap1.ResizeControl(PictureBox1.Width, PictureBox1.Height)
                        GroupBox1.Height = newHeight - 84
                        FileListBox1.Height = newHeight - 84 - PictureBox2.Height - 5
                    End If
                    ' Runs when the height differs from fHeight0 and the width matches fWidth0,
                    ' which includes a tick where the width branch just set a new height. It
                    ' inverts the formula: Height 564 with no sidebar gives Width (480*4/3)+12 =
                    ' 652, the same width that produced it.
                    If fHeight0 <> Me.Height And fWidth0 = Width Then
                        fHeight0 = Me.Height
                        Dim newHeight As Integer
                        newHeight = Me.Height
                        Me.Width = ((newHeight - 84) * 4 / 3) + 12 + GroupBox1.Width
                        PictureBox1.Left = GroupBox1.Width + 3

                        PictureBox1.Height = newHeight - 86
                        PictureBox1.Width = Me.Width - 16 - GroupBox1.Width
                        PictureBox1.Width = PictureBox1.Height / 3 * 4
                        GLB.pWidth = PictureBox1.Width
                        GLB.pHeight = PictureBox1.Height
                        AxVideoCap1.Left = GroupBox1.Width + 3
                        AxVideoCap1.ResizeControl(Me.Width - 16 - GroupBox1.Width - 2, newHeight - 86)
                        AxVideoCap1.ResizeControl(PictureBox1.Width, PictureBox1.Height)
                        GroupBox1.Height = newHeight - 84
                        FileListBox1.Height = newHeight - 84 - PictureBox2.Height - 5
                    End If
                    ' Width0 and Height0 keep the last size wider than 160 px, which the fWidth0 =
                    ' 160 branch restores.
                    If Width > 160 Then
                        Width0 = Width
                        Height0 = Height
                    End If
                End If
            End If

            Dim regString As String
            ' GetSetting returns "New" when the value is absent, and Val("New") is 0, so a missing
            ' setting acts like 0. Value 1 is cleared to 0 before F12 runs, so each request is
            ' served once.
            regString = GetSetting("Tele", "Paras", "Snap", "New")
            If Val(regString) = 1 Then
                SaveSetting("Tele", "Paras", "Snap", "0")
                F12()
            End If


            ' Value 2, with NoProbe false and a device name starting with the compared prefix,
            ' means the device was reported removed. The timer is disabled so later ticks cannot
            ' raise the prompt again while the modal box is open.
            If Val(regString) = 2 And Not NoProbe And Microsoft.VisualBasic.Left(deviceName, 6) = "USB 28" Then
                Timer1.Enabled = False
                Dim message As String
                message = "Obralia USB video adaptor has been removed from the USB port." & vbCrLf & "Do you want to terminate the program?" & vbCrLf & "If you want to terminate the program, press [Yes];" & vbCrLf & "if you want to continue the program, reconnect Obralia USB video adaptor first, then press [No]."
                Dim Ans As MsgBoxResult
                Ans = MsgBox(message, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "ConnectorView")
                ' Yes closes the form and End stops the process at once; No re-enables the timer
                ' and goes on to restart the helper.
                If Ans = MsgBoxResult.Yes Then
                    Me.Close()
                    End
                End If
                Timer1.Enabled = True

                ' NoProbe keeps this branch from firing again until the 0-value branch below
                ' clears it. The setting is reset to 0 before the helper is restarted.
                NoProbe = True
                SaveSetting("Tele", "Paras", "Snap", "0")
                ' Spins for about one second on the UI thread, blocking the form, before the
                ' helper process is stopped and started again.
                Dim t As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
                While t.ElapsedMilliseconds < 1000
                End While
                ' Failures to stop or start the helper are ignored. The setting is read again
                ' afterwards so the 0-value check below sees the latest value.
                Try
                    Killsnap()
                Catch eX As Exception
                End Try
                Try
                    myProcess.StartInfo.FileName = Environment.CurrentDirectory & IO.Path.DirectorySeparatorChar & "Snap.exe"
                    myProcess.Start()
                Catch eX As Exception
                End Try
                regString = GetSetting("Tele", "Paras", "Snap", "New")
            End If
            ' Once the setting reads 0, or is absent, while NoProbe is set, NoProbe is cleared and
            ' both option sets are reinitialised.
            If Val(regString) = 0 And NoProbe Then
                regString = GetSetting("Tele", "Paras", "Snap", "New")
                NoProbe = False
                InitOption1()
                InitOption2()
            End If
            ' TestFocus runs on every tick after load while PictureBox1 is hidden.
            If Not PictureBox1.Visible Then TestFocus()
        End If
    End Sub

	''' <summary>
	''' With On Error Resume Next a failing line is skipped. If a file fails to load, the box keeps
	''' its old image, and that image is not disposed because it is still the current one.
	''' </summary>
	Private Sub FileListBox1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FileListBox1.SelectedIndexChanged
		On Error Resume Next '20200722
		Dim s As String
		' The separator is added only when the folder path does not already end in one, so a drive
		' root does not get a doubled separator.
		If Not (Microsoft.VisualBasic.Right(FileListBox1.Path, 1) = IO.Path.DirectorySeparatorChar) Then
			s = FileListBox1.Path & IO.Path.DirectorySeparatorChar & FileListBox1.FileName
		Else
			s = FileListBox1.Path & FileListBox1.FileName
		End If
		' An image that is replaced is released, so its file is no longer held open.
		Dim old1 As Image = PictureBox1.Image, old2 As Image = PictureBox2.Image
		PictureBox2.Image = System.Drawing.Image.FromFile(s)
		If old2 IsNot Nothing And old2 IsNot PictureBox2.Image Then old2.Dispose()
		fileName_noPath = FileListBox1.FileName
		ToolStripStatusLabel1.Text = "Last saved image: " & s
		' While GLB.bCali is set, PictureBox1 keeps its current image and only the thumbnail
		' changes; old1 then stays current and is not disposed.
		If Not GLB.bCali Then PictureBox1.Image = System.Drawing.Image.FromFile(s)
		If old1 IsNot Nothing And old1 IsNot PictureBox1.Image Then old1.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the thumbnail's file name at (5, 5) in orange-red, except for the three names compared
    ''' here. The font and brush are created and disposed on every paint.
    ''' </summary>
    Private Sub PictureBox2_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles PictureBox2.Paint
        Dim drawFont As New System.Drawing.Font("Arial", 10)
        Dim drawBrush As New System.Drawing.SolidBrush(System.Drawing.Color.OrangeRed)
        Dim drawPoint As New System.Drawing.PointF()
        drawPoint.X = 5.0F
        drawPoint.Y = 5.0F
        If fileName_noPath <> "IMAGE0000.bmp" And fileName_noPath <> "Frozen" And fileName_noPath <> "Manual Zone Adjustments" Then eventArgs.Graphics.DrawString(fileName_noPath, drawFont, drawBrush, drawPoint)
        drawFont.Dispose() : drawBrush.Dispose()
    End Sub

    Private Sub PictureBox2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles PictureBox2.Click
        ' Shows PictureBox1 again, scaled to fit while keeping its aspect ratio.
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox1.Visible = True
    End Sub

    ''' <summary>
    ''' Turning the explorer off collapses the column and, outside b640 mode, shows Panel1 only if
    ''' zoom is on. Turning it on first leaves zoom (Z10C, Panel1 hidden, bZoom cleared), or in b640
    ''' mode leaves calibration and hides PA, then makes the form sizable. Both paths end with the
    ''' timer's 4:3 layout.
    ''' </summary>
    Private Sub ImageExplorerOffToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ImageExplorerOffToolStripMenuItem.Click
        If ImageExplore Then
            GroupBox1.Width = 0
            ImageExplore = False
            If Not GLB.b640 Then
                If GLB.bZoom Then
                    Panel1.Visible = True
                Else
                    Panel1.Visible = False
                End If
            End If
        Else
            If Not GLB.b640 Then
                Z10C()
                Panel1.Visible = False
                GLB.bZoom = False
            Else
                If GLB.bCali Then CaliExit()
                PA.Visible = False
            End If
            GroupBox1.Width = 140
            GroupBox1.Left = 3
            ImageExplore = True
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        End If
        Dim newHeight As Integer
        ' Example: a 652 px form with the column on gives (500*3/4)+84 = 459, a picture 373 high
        ' and 497 wide.
        newHeight = ((Me.Width - 12 - GroupBox1.Width) * 3 / 4) + 84
        Me.Height = newHeight
        PictureBox1.Left = GroupBox1.Width + 3
        PictureBox1.Height = newHeight - 86
        PictureBox1.Width = PictureBox1.Height / 3 * 4
        AxVideoCap1.Left = GroupBox1.Width + 3
        AxVideoCap1.ResizeControl(PictureBox1.Width, PictureBox1.Height)
        GroupBox1.Height = newHeight - 84
        FileListBox1.Height = newHeight - 84 - PictureBox2.Height - 5
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Close runs the form's closing, and End then terminates the process outright.
        Me.Close()
        End
    End Sub

    Private Sub SetImageFolderToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SetImageFolderToolStripMenuItem.Click
        ' The dialog opens at the current filePath. On OK, the file list and filePath both move to
        ' the chosen folder; on cancel both stay unchanged.
        FolderBrowserDialog1.Description = "Select a folder to save captured images:"
        FolderBrowserDialog1.SelectedPath = filePath
        Dim dlgResult As DialogResult
        dlgResult = FolderBrowserDialog1.ShowDialog()
        If dlgResult = Windows.Forms.DialogResult.OK Then
            FileListBox1.Path = FolderBrowserDialog1.SelectedPath
            filePath = FolderBrowserDialog1.SelectedPath
        End If
    End Sub

    Private Sub CustomizeToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CustomizeToolStripMenuItem.Click

        F10() '20200811
    End Sub
    ''' <summary>
    ''' During calibration, F10 captures with CaptureIt1 and draws rings over the result: DrawCirs2
    ''' when the button reads Ring, DrawCir otherwise. Otherwise bCap is true only around the
    ''' capture, which uses CaptureIt1 when the picture box was visible and CaptureIt when not.
    ''' isCancel and Snap are cleared afterwards.
    ''' </summary>
    Public Sub F10()
        Dim bv As Boolean = False
        ' Visibility is recorded before capturing, so the choice of capture routine and the final
        ' re-show both use the state at the time of the call.
        If PictureBox1.Visible Then bv = True
        If GLB.bCali Then
            CaptureIt1()
            If btnRing.Text = "Ring" Then
                DrawCirs2()
            Else
                DrawCir()
            End If
            PictureBox1.Visible = True
        Else
            bCap = True
            If bv Then
                CaptureIt1()
            Else
                CaptureIt()
            End If
            If isCancel Then isCancel = False
            Snap = False
            bCap = False
            If bv Then PictureBox1.Visible = True
        End If
	End Sub
	
	''' <summary>
	''' Edge must run before CirLocated1, which reads the binary map Edge leaves in imed. In
	''' calibration both are skipped, so the last xc, yc and rc are only redrawn. HLite = 1 selects
	''' Gray with DrawCirs1; any other value uses DrawCirs.
	''' </summary>
	Private Sub Zone()
		If Not GLB.bCali Then
			Edge()
			CirLocated1()
		End If
		If HLite = 1 Then
			Gray()
			DrawCirs1()
		Else
			DrawCirs()
		End If
	End Sub
	
	''' <summary>
	''' Makes a binary edge map from PictureBox1.Image. Indexes run to row 479 and column 639, so
	''' the frame is read as 640×480.
	''' </summary>
	Private Sub Edge()
        Dim picture As Bitmap
        Dim gradV As Integer, gradH As Integer
        Dim i As Integer
		Dim j As Integer
		Dim threshold As Integer
		Dim row As Integer
		Dim col As Integer
        Dim gradSum As Integer
        Dim imageBytes As BitmapBytes
		picture = New Bitmap(PictureBox1.Image)
        imageBytes = New BitmapBytes(picture)
	
        imageBytes.LockBitmap()
        ' imed0 is taken from the pixel array before any pixel is changed.
        imed0 = imageBytes.MyBmpArray

        For i = 0 To 479
            For j = 0 To 639
                row = i
                col = j
                ' Border pixels reuse the 3×3 window of their inner neighbour. Row 0 gets the same
                ' gradient as row 1 and column 639 the same as column 638, so no index leaves the
                ' array.
                If row = 0 Then row = 1
                If row = 479 Then row = 478
                If col = 0 Then col = 1
                If col = 639 Then col = 638
                ' Sobel kernels: gradV weighs the row above against the row below, gradH the left
                ' column against the right, each with centre weight 2. The larger magnitude is
                ' kept, capped at 255. Example: all 0 above and all 100 below gives 400, stored as
                ' 255.
                gradV = Math.Abs(imageBytes.MyBmpArray(row - 1, col - 1) + 2 * imageBytes.MyBmpArray(row - 1, col) + imageBytes.MyBmpArray(row - 1, col + 1) - imageBytes.MyBmpArray(row + 1, col - 1) - 2 * imageBytes.MyBmpArray(row + 1, col) - imageBytes.MyBmpArray(row + 1, col + 1))
                gradH = Math.Abs(imageBytes.MyBmpArray(row - 1, col - 1) + 2 * imageBytes.MyBmpArray(row, col - 1) + imageBytes.MyBmpArray(row + 1, col - 1) - imageBytes.MyBmpArray(row - 1, col + 1) - 2 * imageBytes.MyBmpArray(row, col + 1) - imageBytes.MyBmpArray(row + 1, col + 1))
                If gradV >= gradH Then
                    If gradV > 255 Then gradV = 255
                    imed(i, j) = gradV
                Else
                    If gradH > 255 Then gradH = 255
                    imed(i, j) = gradH
                End If
            Next j
        Next i


        For i = 0 To 479
            For j = 0 To 639
                gradSum = gradSum + imed(i, j)
            Next j
        Next i
        ' The threshold is the mean gradient plus 70, so a mean of 12 gives 82.
        threshold = gradSum / (480 * 640) + 70
        For i = 0 To 479
            For j = 0 To 639
                ' imed ends as 1 for edge pixels and 0 elsewhere, which CirLocated1 sums and votes
                ' on. Edge pixels are also set to 255 in the locked array.
                If imed(i, j) > threshold Then
                    imed(i, j) = 1
                    imageBytes.MyBmpArray(i, j) = 255
                Else
                    imed(i, j) = 0
                End If
            Next j
        Next i
        picture.Dispose()
		
	End Sub
	
	''' <summary>
	''' Paints rings on a fresh copy of oImage and shows it as AfterBmp. Radii are rc in 125ths,
	''' floored: rc = 125 gives 9, 25, 65, 120 and 130, and the blue ring is 2·rc = 250. xc is a row
	''' and yc a column, so yc is the x of each bounding box.
	''' </summary>
	Public Sub DrawCirs() ' -- Original using thin line
        Dim G As Graphics
        Dim cirBmp As Bitmap
        Dim p As Pen
        p = New Pen(System.Drawing.Color.Yellow, 1)
        cirBmp = New System.Drawing.Bitmap(oImage)
        G = Graphics.FromImage(cirBmp)
        Dim pSradius As Integer
        Dim pCradius As Integer
        Dim pBradius As Integer
        pSradius = Int(rc * 9 / 125)
        pCradius = Int(rc * 25 / 125)
        Dim pAradius As Integer
        pAradius = Int(rc * 65 / 125)
        pBradius = Int(rc * 120 / 125)
        Dim pBradius1 As Integer
        pBradius1 = Int(rc * 130 / 125)
        Dim pKradius As Integer
        pKradius = 2 * rc

        p.Color = System.Drawing.Color.Yellow
        ' MMode 1 replaces the two inner rings with the single pAradius ring. The outer rings are
        ' drawn in either mode.
        If MMode = 1 Then
            G.DrawEllipse(p, yc - pAradius, xc - pAradius, 2 * pAradius, 2 * pAradius)
        Else
            G.DrawEllipse(p, yc - pSradius, xc - pSradius, 2 * pSradius, 2 * pSradius)
            G.DrawEllipse(p, yc - pCradius, xc - pCradius, 2 * pCradius, 2 * pCradius)
        End If
        p.Color = System.Drawing.Color.Green
        G.DrawEllipse(p, yc - pBradius, xc - pBradius, 2 * pBradius, 2 * pBradius)
        G.DrawEllipse(p, yc - pBradius1, xc - pBradius1, 2 * pBradius1, 2 * pBradius1)
        p.Color = System.Drawing.Color.Blue
        G.DrawEllipse(p, yc - pKradius, xc - pKradius, 2 * pKradius, 2 * pKradius)
        G.Dispose() : p.Dispose()
        AfterBmp = cirBmp
        PictureBox1.Image = AfterBmp
    End Sub

    ''' <summary>
    ''' Same rings as DrawCirs, but rc is first set to Zsize/2. The inner rings turn orange-red when
    ''' bMPO is set, and the box repaints at once. Example: Zsize 200 gives rc 100 and radii 7, 20,
    ''' 52, 96, 104 and 200.
    ''' </summary>
    Public Sub DrawCirs2()  ' -- New Group Lines Touch
        Dim Gr As Graphics
        Dim cirBmp As Bitmap
        Dim p As Pen
        p = New Pen(System.Drawing.Color.Yellow, 1)
        cirBmp = New System.Drawing.Bitmap(oImage)
        Gr = Graphics.FromImage(cirBmp)
        rc = Zsize / 2
        Dim pSradius As Integer
        Dim pCradius As Integer
        Dim pBradius As Integer
        pSradius = Int(rc * 9 / 125)
        pCradius = Int(rc * 25 / 125)
        Dim pAradius As Integer
        pAradius = Int(rc * 65 / 125)
        pBradius = Int(rc * 120 / 125)
        Dim pBradius1 As Integer
        pBradius1 = Int(rc * 130 / 125)
        Dim pKradius As Integer
        pKradius = 2 * rc

        If bMPO Then p.Color = System.Drawing.Color.OrangeRed Else p.Color = System.Drawing.Color.Yellow
        If MMode = 1 Then
            Gr.DrawEllipse(p, yc - pAradius, xc - pAradius, 2 * pAradius, 2 * pAradius)
        Else
            Gr.DrawEllipse(p, yc - pSradius, xc - pSradius, 2 * pSradius, 2 * pSradius)
            Gr.DrawEllipse(p, yc - pCradius, xc - pCradius, 2 * pCradius, 2 * pCradius)
        End If
        p.Color = System.Drawing.Color.Green

        Gr.DrawEllipse(p, yc - pBradius, xc - pBradius, 2 * pBradius, 2 * pBradius)
        Gr.DrawEllipse(p, yc - pBradius1, xc - pBradius1, 2 * pBradius1, 2 * pBradius1)
        p.Color = System.Drawing.Color.Blue
        Gr.DrawEllipse(p, yc - pKradius, xc - pKradius, 2 * pKradius, 2 * pKradius)
        Gr.Dispose() : p.Dispose()

        AfterBmp = cirBmp
        PictureBox1.Image = AfterBmp
        PictureBox1.Refresh()
    End Sub


    ''' <summary>
    ''' Finds the zone's centre and radius from imed. Every failing stage sets ErrCode to a value
    ''' from 31 to 37 and calls FindC. On success it sets xc (row), yc (column), rc and Zsize. The
    ''' Do body always ends in Exit Do or Exit Sub, so it runs once.
    ''' </summary>
    Private Sub CirLocated1()
        Dim iprofile(480) As Boolean
        Dim iprofile1(640) As Boolean
        Dim edgeCols(639) As Integer
        ' Scanning starts at index 1, so one row yields at most 639 columns and one column at most
        ' 479 rows.
        Dim edgeRows(500) As Integer
        Dim colVotes(640) As Integer
        Dim rowVotes(480) As Integer
		Dim isum As Integer
		Dim edgeTotal As Integer
		Dim crowdedCols As Integer
		Dim iy As Integer
		Dim ix As Integer
		Dim crowdedRows As Integer
		Dim isumx As Integer
		Dim colPeak As Integer
		Dim rowPeak As Integer
        Dim i As Integer
        Dim j As Integer
        Dim n As Integer
		Dim istep As Integer
		' crowdedRows, rowPeak and colPeak are not set here; as procedure locals they start at 0
		' on each call.
		edgeTotal = 0
		crowdedCols = 0
		Do 
            For iy = 0 To 479
                isumx = 0
                For ix = 0 To 639
                    isumx = isumx + imed(iy, ix)
                Next ix
                edgeTotal = edgeTotal + isumx

                ' A row with 40 or more edge pixels is marked as crowded and counted in
                ' crowdedRows. Its pixels are left out of the vertical voting below.
                If isumx >= 40 Then
                    crowdedRows = crowdedRows + 1
                    iprofile(iy) = True
                Else
                    iprofile(iy) = False
                End If
            Next iy
            ' An edge map with no edge pixel at all gives ErrCode 31.
            If edgeTotal = 0 Then
                ErrCode = 31
                FindC()
                Exit Sub
            End If
            ' At 2% or more, about 6144 of the 307200 pixels, the image has too many edges.
            If edgeTotal / (640 * 480) >= 0.02 Then
                ErrCode = 32
                FindC()
                Exit Sub
            End If
			' Forty or more crowded rows gives ErrCode 33; columns get the same test below with
			' 34.
			If crowdedRows >= 40 Then
                ErrCode = 33
				FindC()
				Exit Sub
			End If

            ' Columns are profiled the same way, and a crowded column is left out of the
            ' row-by-row voting below.
            For ix = 0 To 639
                isum = 0
                For iy = 0 To 479
                    isum = isum + imed(iy, ix)
                Next iy
                If isum >= 40 Then
                    crowdedCols = crowdedCols + 1
                    iprofile1(ix) = True
                Else
                    iprofile1(ix) = False
                End If
            Next ix
            If crowdedCols >= 40 Then
                ErrCode = 34
                FindC()
                Exit Sub
            End If

            ' In each row, every pair of edge pixels votes for its midpoint column and that
            ' column's two neighbours. Both crossings of a circle in a row are symmetric about the
            ' centre, so votes pile up at the centre column. Example: edges at 200 and 400 vote
            ' for 299, 300 and 301. Midpoints must lie in 91..547, so ±1 stays in range.
            For iy = 1 To 479
                n = 0
                For ix = 1 To 639
                    If imed(iy, ix) = 1 And Not iprofile1(ix) Then
                        edgeCols(n) = ix
                        n = n + 1
                    End If
                Next ix
                If n > 1 Then
                    For i = 0 To n - 2
                        For j = i + 1 To n - 1
                            istep = Int((edgeCols(i) + edgeCols(j)) / 2)
                            If istep > 90 And istep < 640 - 92 Then
                                colVotes(istep) = colVotes(istep) + 1
                                colVotes(istep - 1) = colVotes(istep - 1) + 1
                                colVotes(istep + 1) = colVotes(istep + 1) + 1
                            End If
                        Next j
                    Next i
                End If
            Next iy
            ' The same vote taken down each column gives the centre row; here midpoints must lie
            ' in 91..387.
            For ix = 1 To 639
                n = 0
                For iy = 1 To 479
                    If imed(iy, ix) = 1 And Not iprofile(iy) Then
                        edgeRows(n) = iy
                        n = n + 1
                    End If
                Next iy
                If n > 1 Then
                    For i = 0 To n - 2
                        For j = i + 1 To n - 1
                            istep = Int((edgeRows(i) + edgeRows(j)) / 2)
                            If istep > 90 And istep < 480 - 92 Then
                                rowVotes(istep) = rowVotes(istep) + 1
                                rowVotes(istep - 1) = rowVotes(istep - 1) + 1
                                rowVotes(istep + 1) = rowVotes(istep + 1) + 1
                            End If
                        Next j
                    Next i
                End If
            Next ix

            ' Because the comparison is strict, the first of equal peaks is kept. The row peak
            ' becomes xc and the column peak yc.
            For iy = 90 To 389
                If rowVotes(iy) > rowPeak Then
					rowPeak = rowVotes(iy)
					xc = iy 'Output of CirLocated1()
					
				End If
			Next iy
			
			For ix = 90 To 549
                If colVotes(ix) > colPeak Then
                    colPeak = colVotes(ix)
                    yc = ix 'Output of CirLocated1()
                End If
            Next ix
            ' A peak under 40 votes gives ErrCode 35. xc and yc may already have been changed by
            ' the search above.
            If rowPeak < 40 Or colPeak < 40 Then
                ErrCode = 35
                FindC()
                Exit Do
            End If

            'C3----------------------------------------
            'Find outer area
            Dim leftN As Integer, rightN As Integer
            Dim leftISum As Integer, rightISum As Integer
            Dim topN As Integer, bottomN As Integer
            Dim topISum As Integer, bottomISum As Integer
            Dim rGuess As Integer

            Dim InnerL As Integer, InnerR As Integer

            leftN = 0
            rightN = 0
            leftISum = 0
            rightISum = 0
            topISum = 0
            bottomISum = 0
            ' The radius guess uses edge pixels on row xc lying strictly between 55 and 120 px
            ' from yc on each side. rGuess is half the distance between the left and right means:
            ' means of 200 and 420 give (420 − 200) / 2 = 110.
            InnerL = 55
            InnerR = 120
            For ix = 1 To 639
                If imed(xc, ix) = 1 Then
                    If ix > (yc - InnerR) And ix < (yc - InnerL) Then
                        leftISum = leftISum + ix
                        leftN = leftN + 1
                    End If
                    If ix > (yc + InnerL) And ix < (yc + InnerR) Then
                        rightISum = rightISum + ix
                        rightN = rightN + 1
                    End If
                End If
            Next ix

            ' Both sides need hits; otherwise column yc is tried with the same window above and
            ' below xc. With no pair on either axis, ErrCode is 36.
            If leftN <> 0 And rightN <> 0 Then
                rGuess = ((rightISum / rightN - leftISum / leftN) / 2)
            Else
                topN = 0
                bottomN = 0
                For iy = 1 To 479
                    If imed(iy, yc) = 1 Then
                        If iy > (xc - InnerR) And iy < (xc - InnerL) Then
                            topISum = topISum + iy
                            topN = topN + 1
                        End If
                        If iy > (xc + InnerL) And iy < (xc + InnerR) Then
                            bottomISum = bottomISum + iy
                            bottomN = bottomN + 1
                        End If
                    End If
                Next iy
                If topN <> 0 And bottomN <> 0 Then
                    rGuess = ((bottomISum / bottomN - topISum / topN) / 2)
                Else
                    ErrCode = 36
                    FindC()
                    Exit Sub
                End If
            End If
            'C1-----------------------------------------------------------
            'Find Start R & Zsize
            Dim pi As Double
            Dim hits As Integer
            Dim atempx As Integer
            Dim atempy As Integer
            Dim iz As Integer
            ' Each radius from rGuess−2 to rGuess+2 is scored by sampling 360 points at 1° steps
            ' and counting edge hits; off-frame points are skipped. Only a strictly higher score
            ' replaces the best, so ties keep the smaller radius, and imax holds the best score.
            imax = 0
            pi = 3.1415926535
            For iz = rGuess - 2 To rGuess + 2 Step 1
                hits = 0
                For i = 0 To 359
                    ' Sin feeds the row and Cos the column, matching xc as row and yc as column;
                    ' both are shifted by +1.
                    atempx = xc + Math.Round(iz * Math.Sin(2 * pi * i / 360)) + 1
                    atempy = yc + Math.Round(iz * Math.Cos(2 * pi * i / 360)) + 1

                    If atempx >= 0 And atempx <= 479 And atempy >= 0 And atempy <= 639 Then
                        hits = hits + imed(atempx, atempy)
                    End If
                Next i

                If hits > imax Then
                    imax = hits
                    rc = iz
                End If
            Next iz
            ' A best score under 50 of the 360 samples gives ErrCode 37, though rc may already
            ' hold the best-scoring radius.
            If imax < 50 Then
                ErrCode = 37
                FindC()
                Exit Do
            End If
            ' Zsize is the diameter, which DrawCirs2 halves back into rc.
            Zsize = 2 * rc

            Exit Do
		Loop 
	End Sub
#End Region
End Class
