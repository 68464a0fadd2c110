Public Class StartTests

    ' J1: the program starts as a user starts it, on a fresh registry, shows the trial notice and then the
    ' main window as a trial.
    <Fact>
    Public Sub StartsAsTrial()
        Dim p = Launch(TempDir())
        Try
            Dim box = FindWindow("^Trial$")
            Assert.NotEqual("", box)
            PressEnter(box)
            Assert.NotEqual("", FindWindow("^ValleRio v1\.4b \(TRIAL\)$", 30))
        Finally
            p.Kill()
        End Try
        Assert.Equal("ValleRio v1.4b (TRIAL)", Run(Function() F1.Text))
        Assert.False(Run(Function() F1.SaveGCodeToolStripMenuItem.Enabled))
        Assert.False(Run(Function() F1.ToolStripButton2.Enabled))
        Assert.Contains(Boxes, Function(b) b.StartsWith("Trial"))
    End Sub

End Class
