Imports QUARIVIO

<Collection("ui")>
Public Class AnalysisTests

    <Fact>
    Public Sub J5_J9_FreezeAnalysesEndFaceAndReportsVerdict()
        Start(Probe, EndFace())
        AnalyseOn()
        Freeze()
        Assert.InRange(Main.xc, 238, 242)
        Assert.InRange(Main.yc, 318, 322)
        Assert.InRange(Main.Zsize, 196, 204)
        Assert.True(Forms.Form6.Visible)
        Assert.Equal("PASS", Forms.Form6.PF.Text)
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
End Class
