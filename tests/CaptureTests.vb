Imports QUARIVIO

<Collection("ui")>
Public Class CaptureTests

    Private Shared Sub Customize()
        Main.CustomizeToolStripMenuItem.PerformClick()
        Pump(50)
    End Sub

    <Fact>
    Public Sub J4_FreezeShowsStill_AndPressingAgainReturnsToLive()
        Start(Probe, EndFace())
        Freeze()
        Assert.True(Main.PictureBox1.Visible)
        Assert.Equal("Frozen image", Main.ToolStripStatusLabel1.Text)
        Freeze()
        Assert.False(Main.PictureBox1.Visible)
        Assert.Equal("Live image", Main.ToolStripStatusLabel1.Text)
        Close()
    End Sub

    <Fact>
    Public Sub J6_CaptureSavesNextNumber_AfterLastSavedImage()
        Fresh()
        Directory.CreateDirectory(Images)
        SaveSetting("LVIC", "PARAS", "Path", Path.Combine(Images, "CON0007.bmp"))
        Start(Probe, EndFace(), fresh:=False)
        Assert.StartsWith("Last saved image:", Main.ToolStripStatusLabel1.Text)
        Customize()
        Dim saved = Path.Combine(Images, "CON0008.bmp")
        Assert.True(File.Exists(saved))
        Using b As New Bitmap(saved)
            Assert.Equal(640, b.Width)
        End Using
        Assert.Equal(saved, Main.fileName0)
        Close()
    End Sub

    <Fact>
    Public Sub NewBaseName_StartsAt0001_InTheChosenType()
        Fresh()
        SaveSetting("LVIC", "PARAS", "Path", Path.Combine(Images, "CON0007.bmp"))
        Start(Probe, EndFace(), fresh:=False)
        Forms.Options.Show()
        Forms.Options.txtBase.Text = "FIB"
        Forms.Options.RadioButton3.PerformClick()
        Customize()
        Assert.True(File.Exists(Path.Combine(Images, "FIB0001.png")))
        Customize()
        Assert.True(File.Exists(Path.Combine(Images, "FIB0002.png")))
        Close()
    End Sub

    <Fact>
    Public Sub ExistingFile_IsReplacedOnlyAfterAsking()
        Fresh()
        Directory.CreateDirectory(Images)
        File.WriteAllText(Path.Combine(Images, "CON0001.bmp"), "old")
        Start(Probe, EndFace(), fresh:=False)
        Dim seen = Answer(DialogResult.Yes)
        Customize()
        Assert.Contains("already exists", seen(0))
        Assert.NotEqual(3L, New FileInfo(Path.Combine(Images, "CON0001.bmp")).Length)
        Close()
    End Sub

    <Fact>
    Public Sub DeclinedOverwrite_SavesUnderTheChosenNameWithFourDigits_AndNumberingGoesOn()
        Fresh()
        Directory.CreateDirectory(Images)
        File.WriteAllText(Path.Combine(Images, "CON0001.bmp"), "old")
        Start(Probe, EndFace(), fresh:=False)
        ' No to replacing, then "FIB42" typed in the Save As dialog.
        Dim saveAs As Action(Of Form) = Sub(d)
                                            d.Controls.OfType(Of ComboBox).First(Function(c) c.Text = "CON0001").Text = "FIB42"
                                            d.Controls.OfType(Of Button).First(Function(c) c.Text = "Save").PerformClick()
                                        End Sub
        Answer(DialogResult.No, Sub(f) Answer(DialogResult.OK, saveAs))
        Customize()
        Assert.True(File.Exists(Path.Combine(Images, "FIB0042.bmp")))
        Assert.Equal("FIB0042.bmp", Main.FileListBox1.SelectedItem)
        Customize()
        Assert.True(File.Exists(Path.Combine(Images, "FIB0043.bmp")))
        Close()
    End Sub

    <Fact>
    Public Sub AnalysedCapture_FolderGoneAndCancelled_GivesTheCameraItsSettingsBack()
        Start(Probe, EndFace())
        AnalyseOn()
        Main.filePath = Path.Combine(Work, "gone")
        Dim seen = Answer(DialogResult.OK, Sub(f) Answer(DialogResult.Cancel))
        Customize()
        Assert.Contains("no longer exists", seen(0))
        Assert.Equal("128 64", Main.AxVideoCap1.Brightness.Value & " " & Main.AxVideoCap1.Contrast.Value)
        Close()
    End Sub

    <Fact>
    Public Sub J7_AnalysedCaptures_AppendSummaryLinesToCopyOfTemplate()
        Start(Probe, EndFace())
        AnalyseOn()
        Customize()
        Customize()
        Dim lines = File.ReadAllLines(Main.sumFile)
        Assert.Equal(File.ReadAllLines(Path.Combine(Work, "Template.txt"))(0), lines(0))
        Dim cols = lines(1).Split(","c)
        Assert.Equal(16, cols.Length)
        Assert.Equal({"CON0001.bmp", "PASS", "SM"}, {cols(0), cols(2), cols(3)})
        ' Each line names its own image, and the explorer selects the newest.
        Assert.StartsWith("CON0002.bmp,", lines(2))
        Assert.Equal("CON0002.bmp", Main.FileListBox1.SelectedItem)
        Close()
    End Sub

    <Fact>
    Public Sub J6_AnalysedCaptureWithReport_SavesTheReportAsShown()
        Start(Probe, WithSpot(EndFace(), 331, 237, 3, 3))
        AnalyseOn()
        Customize()
        Dim f6 = Forms.Form6
        Using b As New Bitmap(Path.Combine(Images, "CON0001.bmp"))
            Assert.Equal(f6.ClientSize, b.Size)
            ' The fibre's grey in the picture, and the red FAIL in the verdict table.
            Dim p = f6.PF.Parent.PointToScreen(f6.PF.Location) - New Size(f6.PointToScreen(Point.Empty))
            Dim pixels = Function(r As Rectangle) Enumerable.Range(r.Left, r.Width).SelectMany(Function(x) Enumerable.Range(r.Top, r.Height).Select(Function(y) b.GetPixel(x, y)))
            Assert.Contains(pixels(New Rectangle(f6.PictureBox1.Width \ 2, f6.PictureBox1.Height \ 2 - 40, 1, 20)), Function(c) c.R = c.G And c.R < 130)
            Assert.Contains(pixels(New Rectangle(p, f6.PF.Size)), Function(c) c.R > 200 And c.G < 60)
        End Using
        Close()
    End Sub

    <Fact>
    Public Sub J7_OpenSummary_StartsItAsCopyOfTemplate()
        Start(Probe, EndFace())
        Try
            Main.OpenAnalysisSuToolStripMenuItem.PerformClick()
        Catch ex As ComponentModel.Win32Exception
            ' No program here opens a .txt file.
        End Try
        Assert.Equal(File.ReadAllText(Path.Combine(Work, "Template.txt")), File.ReadAllText(Main.sumFile))
        Close()
    End Sub

    <Fact>
    Public Sub J10_ImageExplorer_ListsImages_AndShowsTheSelectedOne()
        Start(Probe, EndFace())
        Customize()
        Customize()
        Main.ImageExplorerOffToolStripMenuItem.PerformClick()
        Pump(300)
        Assert.Equal(140, Main.GroupBox1.Width)
        Assert.Equal({"CON0001.bmp", "CON0002.bmp"}, Main.FileListBox1.Items.Cast(Of String).ToArray())
        ' The thumbnail lies under the list, inside the group box.
        Assert.InRange(Main.PictureBox2.Top, Main.FileListBox1.Bottom, Main.GroupBox1.Height - Main.PictureBox2.Height)
        Main.FileListBox1.SelectedItem = "CON0001.bmp"
        Assert.EndsWith("CON0001.bmp", Main.ToolStripStatusLabel1.Text)
        Assert.NotNull(Main.PictureBox2.Image)
        Raise(Main.PictureBox2, "OnClick", EventArgs.Empty)
        Assert.Equal(PictureBoxSizeMode.Zoom, Main.PictureBox1.SizeMode)
        Assert.True(Main.PictureBox1.Visible)
        Close()
    End Sub

    <Fact>
    Public Sub J20_ProbeButton_FreezesOnNextTick_AndAdapterRemovalAsks()
        Start(Probe, EndFace())
        SaveSetting("Tele", "Paras", "Snap", "1")
        Pump(500)
        Assert.Equal("Frozen image", Main.ToolStripStatusLabel1.Text)
        Assert.Equal("0", GetSetting("Tele", "Paras", "Snap"))
        Dim seen = Answer(DialogResult.No)
        SaveSetting("Tele", "Paras", "Snap", "2")
        Pump(1800)
        Assert.Contains("has been removed", seen(0))
        Assert.True(Main.Visible)
        Assert.Equal(Probe, Forms.Options.lbVideoDevice.Text)
        Close()
    End Sub
    <Fact>
    Public Sub J11_SetImageFolder_ListsTheChosenFolder()
        Start(Probe, EndFace())
        Dim other = Path.Combine(Work, "other")
        Directory.CreateDirectory(other)
        File.WriteAllText(Path.Combine(other, "X0001.png"), "")
        Main.filePath = other
        Answer(DialogResult.OK)
        Main.SetImageFolderToolStripMenuItem.PerformClick()
        Assert.Equal(other, Main.FileListBox1.Path)
        Assert.Equal({"X0001.png"}, Main.FileListBox1.Items.Cast(Of String).ToArray())
        Close()
    End Sub
End Class
