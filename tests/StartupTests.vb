Imports QUARIVIO

<Collection("ui")>
Public Class StartupTests

    <Fact>
    Public Sub J1_StartWithSupportedProbe_FindsDeviceAndShowsNoImageSaved()
        Start(Probe, EndFace())
        Assert.Equal(Probe, Forms.Options.lbVideoDevice.Text)
        Assert.True(GLB.b640)
        Assert.Equal(4, Main.AxVideoCap1.VideoFormat)
        Assert.Equal("No image saved.", Main.ToolStripStatusLabel1.Text)
        Assert.True(Main.OptionsToolStripMenuItem.Enabled)
        Assert.Equal("0", iCriteria(12))
        Close()
    End Sub
End Class
