Imports QUARIVIO

<Collection("ui")>
Public Class AnalysisTests

    <Fact>
    Public Sub J5_FreezeLocatesZonesAndReportsVerdict()
        Start(Probe, EndFace())
        AnalyseOn()
        Freeze()
        Assert.Equal(0, Main.ErrCode)
        Assert.InRange(Main.xc, 238, 242)
        Assert.InRange(Main.yc, 318, 322)
        Assert.InRange(Main.Zsize, 196, 204)
        Assert.True(Forms.Form6.Visible)
        Assert.Equal("PASS", Forms.Form6.PF.Text)
        Close()
    End Sub

    <Fact>
    Public Sub J5_WithoutReport_StampsVerdictOnTheImage()
        Start(Probe, WithSpot(EndFace(), 331, 237, 3, 3))
        Main.Report = False
        AnalyseOn()
        Freeze()
        Assert.False(Forms.Form6.Visible)
        Assert.True(Main.PictureBox1.Visible)
        Using b As New Bitmap(Main.PictureBox1.Image)
            ' The red FAIL near (530, 10) and the rings drawn on the fibre.
            Assert.Equal(Color.FromArgb(255, 0, 0), b.GetPixel(331, 237))
            Assert.Contains(Enumerable.Range(530, 100).Select(Function(x) b.GetPixel(x, 30)), Function(c) c.R > 200 And c.G < 60)
        End Using
        ' The mouse over the defect shows its size and zone.
        Dim scale As Double = 640 / Main.PictureBox1.Width
        Raise(Main.PictureBox1, "OnMouseMove", Mouse(Math.Round(332 / scale), Math.Round(238 / scale)))
        Assert.Equal("Diameter=1.8µm Width=1µm Zone=A", Main.ToolStripStatusLabel1.Text)
        Close()
    End Sub

    Public Shared ReadOnly Property Frames As TheoryData(Of String, Integer, Integer)
        Get
            ' name, lowest and highest ErrCode expected
            Return New TheoryData(Of String, Integer, Integer) From {{"empty", 31, 31}, {"busy", 32, 34}, {"blurred", 31, 37}}
        End Get
    End Property

    <Theory, MemberData(NameOf(Frames))>
    Public Sub ZoneLocation_FailsOnUnclearFrames_AndFallsBackToFindC(ByVal name As String, ByVal low As Integer, ByVal high As Integer)
        Dim b As Bitmap
        Select Case name
            Case "empty"
                b = New Bitmap(640, 480)
                Using g As Graphics = Graphics.FromImage(b)
                    g.Clear(Color.FromArgb(200, 200, 200))
                    For y As Integer = 150 To 300 Step 2
                        g.DrawLine(New Pen(Color.FromArgb(216, 216, 216)), 300, y, 350, y)
                    Next
                End Using
            Case "busy"
                b = EndFace()
                Using g As Graphics = Graphics.FromImage(b)
                    For x As Integer = 0 To 639 Step 8
                        g.DrawLine(Pens.Black, x, 0, x, 479)
                    Next
                End Using
            Case Else
                ' The fibre's edge spread over 40 pixels.
                b = New Bitmap(640, 480)
                Using g As Graphics = Graphics.FromImage(b)
                    g.Clear(Color.FromArgb(220, 220, 220))
                    For r As Integer = 120 To 80 Step -1
                        Dim v As Integer = 100 + 3 * (r - 80)
                        g.FillEllipse(New SolidBrush(Color.FromArgb(v, v, v)), 320 - r, 240 - r, 2 * r, 2 * r)
                    Next
                End Using
        End Select
        Start(Probe, b)
        AnalyseOn()
        Main.xc = 0 : Main.yc = 0
        Freeze()
        Assert.InRange(Main.ErrCode, low, high)
        ' FindC placed the zone where the picture is darkest.
        Assert.True(Main.xc > 0 And Main.yc > 0)
        If name = "blurred" Then Assert.InRange(Main.xc, 220, 260)
        Close()
    End Sub

    ''' <summary>
    ''' One defect in each zone of a fibre of rc = 100 (Zone A within 20 pixels of the centre,
    ''' Zone B within 96, Zone D from 104 to 200), with its size (span * 125 / rc / 2; on the
    ''' ferrule the pixels beside the defect count too).
    ''' </summary>
    <Theory>
    <InlineData(331, 237, 3, 3, "TAD1", "A", "1.8", "1")>
    <InlineData(356, 196, 5, 1, "TBD2", "B", "2.5", "1")>
    <InlineData(430, 150, 17, 1, "TDD2", "D", "11.3", "1.3")>
    Public Sub J9_DefectsAreCountedInTheirZone_AndShownOnMouseOver(ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer, ByVal cell As String, ByVal zone As String, ByVal dia As String, ByVal width As String)
        Start(Probe, WithSpot(EndFace(), x, y, w, h))
        AnalyseOn()
        Freeze()
        Dim f6 = Forms.Form6
        For Each c In {"TAD1", "TAD2", "TBD1", "TBD2", "TBD3", "TDD1", "TDD2"}
            Assert.Equal(If(c = cell, "1", "0"), f6.Panel1.Controls(c).Text)
        Next
        Assert.Equal("FAIL".Equals(f6.PF.Text), cell <> "TBD2")
        ' The report scales the mouse position by 640 / the picture's width.
        Dim scale As Double = 640 / f6.PictureBox1.Width
        Dim onPicture = Function(v As Integer) Enumerable.Range(0, 1000).First(Function(p) Math.Round(p * scale, 0) = v + 1)
        Raise(f6.PictureBox1, "OnMouseMove", Mouse(onPicture(x), onPicture(y) - If(h = 1, 1, 0)))
        Assert.Equal("Diameter=" & dia & "µm Width=" & width & "µm Zone=" & zone, f6.Status.Text)
        Close()
    End Sub

    <Fact>
    Public Sub ZoneBDefectOfExactly5_IsCountedOnceAndPasses()
        ' 9 pixels in a row span 8 pixels: 8 * 125 / rc / 2 = 5.0 at rc = 100, in Zone B.
        Start(Probe, WithSpot(EndFace(), 356, 196, 9, 1))
        AnalyseOn()
        Freeze()
        Assert.Equal("0 200", Main.ErrCode & " " & Main.Zsize)
        Assert.Equal("1", Forms.Form6.TBD2.Text)
        Assert.Equal("0", Forms.Form6.TBD3.Text)
        Assert.Equal("PASS", Forms.Form6.PF.Text)
        Close()
    End Sub

    ''' <summary>
    ''' A Zone B defect of 2.5 against the limit of Zone B defects of 2-5 (index 26 for single-mode
    ''' fibre, 52 for multi-mode); a Zone D defect of 10 against index 32 or 58. A count fails
    ''' only above its limit.
    ''' </summary>
    <Theory>
    <InlineData(0, 5, 26, "1", "PASS")>
    <InlineData(0, 5, 26, "0", "FAIL")>
    <InlineData(0, 5, 26, "No Limit", "PASS")>
    <InlineData(1, 5, 52, "0", "FAIL")>
    <InlineData(1, 5, 52, "1", "PASS")>
    <InlineData(0, 17, 32, "1", "PASS")>
    <InlineData(1, 17, 58, "0", "FAIL")>
    <InlineData(1, 17, 58, "No Limit", "PASS")>
    Public Sub Verdict_AtAndAroundEachLimit(ByVal mode As Integer, ByVal size As Integer, ByVal index As Integer, ByVal limit As String, ByVal verdict As String)
        Start(Probe, If(size = 5, WithSpot(EndFace(), 356, 196, 5, 1), WithSpot(EndFace(), 430, 150, 17, 1)))
        Main.MMode = mode
        iCriteria(index) = limit
        AnalyseOn()
        Freeze()
        Assert.Equal(verdict, Forms.Form6.PF.Text)
        Assert.Equal(If(mode = 1, "Fiber Type: Multi-Mode", "Fiber Type: Single Mode"), Forms.Form6.Mode.Text)
        Assert.Equal(If(mode = 1, "Scratches (width > 5µm)", "Scratches (width > 3µm)"), Forms.Form6.IB2.Text)
        Close()
    End Sub

    ''' <summary>
    ''' A thin dark line of 80 pixels (50 at rc = 100) is a scratch: in Zone B (row 180) for both
    ''' fibre types, in Zone A of multi-mode fibre (row 225). It is judged against its own limit
    ''' (14 and 38 Zone B, 34 Zone A), on the report or stamped on the image.
    ''' </summary>
    <Theory>
    <InlineData(0, 180, "TBS1", 14, "No Limit", True, "PASS")>
    <InlineData(0, 180, "TBS1", 14, "0", True, "FAIL")>
    <InlineData(1, 180, "TBS1", 38, "No Limit", False, "PASS")>
    <InlineData(1, 225, "TAS1", 34, "No Limit", True, "PASS")>
    Public Sub Scratch_IsCountedAsScratch_AndJudgedAgainstItsLimit(ByVal mode As Integer, ByVal row As Integer, ByVal cell As String, ByVal index As Integer, ByVal limit As String, ByVal report As Boolean, ByVal verdict As String)
        Start(Probe, WithSpot(EndFace(), 280, row, 80, 1))
        Main.MMode = mode
        Main.Report = report
        iCriteria(index) = limit
        AnalyseOn()
        Freeze()
        If report Then
            Assert.Equal("1", Forms.Form6.Panel1.Controls(cell).Text)
            Assert.Equal(verdict, Forms.Form6.PF.Text)
        Else
            Using b As New Bitmap(Main.PictureBox1.Image)
                Dim stamp = Enumerable.Range(530, 100).Select(Function(x) b.GetPixel(x, 30))
                Assert.Contains(stamp, If(verdict = "FAIL", Function(c As Color) c.R > 200 And c.B < 60, Function(c As Color) c.B > 200 And c.R < 60))
            End Using
        End If
        Close()
    End Sub

    <Fact>
    Public Sub ZoneLocation_BrightLineAcrossTheFrame_StillFindsTheFibre()
        Dim b = EndFace()
        Using g As Graphics = Graphics.FromImage(b)
            g.FillRectangle(Brushes.White, 20, 40, 601, 2)
        End Using
        Start(Probe, b)
        AnalyseOn()
        Freeze()
        Assert.Equal(0, Main.ErrCode)
        Assert.InRange(Main.xc, 238, 242)
        Assert.True(Forms.Form6.Visible)
        Close()
    End Sub

    <Fact>
    Public Sub BitmapBytes_UnlockWritesTheArrayBackIntoTheBitmap()
        For Each pf In {Imaging.PixelFormat.Format32bppArgb, Imaging.PixelFormat.Format8bppIndexed}
            Using b As New Bitmap(640, 480, pf)
                Dim bytes As New BitmapBytes(b)
                bytes.LockBitmap()
                bytes.MyBmpArray(10, 20) = 255
                bytes.UnlockBitmap()
                Assert.Equal(If(pf = Imaging.PixelFormat.Format8bppIndexed, b.Palette.Entries(255), Color.White).ToArgb(), b.GetPixel(20, 10).ToArgb())
                Assert.Equal(b.GetPixel(21, 10).ToArgb(), b.GetPixel(20, 11).ToArgb())
            End Using
        Next
    End Sub

    <Fact>
    Public Sub J8_CloseAnalysis_ClosesTheReport()
        Start(Probe, EndFace())
        AnalyseOn()
        Freeze()
        Assert.True(Main.CloseAnaToolStripMenuItem.Enabled)
        Main.CloseAnaToolStripMenuItem.PerformClick()
        Assert.False(Forms.Form6.Visible)
        Assert.False(Main.CloseAnaToolStripMenuItem.Enabled)
        Close()
    End Sub
End Class
