Public Class StartTests
    <Fact>
    Public Sub OfflineStartListsTheModelsAndShowsTheChosenOne()
        Dim g = StartOffline(1)
        Dim titles = g.ConfigFiles.ModelTitle
        Assert.Equal(2, titles.GetUpperBound(0))
        Assert.Equal(titles(1), g.LoadModelToolStripMenuItem.DropDownItems(0).Text)
        Assert.Equal(titles(2), g.LoadModelToolStripMenuItem.DropDownItems(1).Text)
        ' The second model's values are on the main form.
        Assert.Equal(g.ConfigFiles.SleepTimer, g.EditController.G3Parameters.SleepTimer)
        Assert.Equal("No Zone Controller Connected", g.lbl_ModelNumber.Text)
        Assert.True(g.Visible)
    End Sub
End Class
