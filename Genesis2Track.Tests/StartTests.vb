''' <summary>
''' Checks an offline start. Twenty-one copies of the shipped tracking template are placed beside
''' it, and the form is started on the second model. The test then compares the tracking count, the
''' model menu and the main form's labels.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub OfflineStartListsTheModelsAndShowsTheChosenOne()
        ' With 21 more tracking templates than the one shipped, the start lists all 22.
        Dim tracking = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "logic", "Tracking")
        Dim copies = Enumerable.Range(1, 21).Select(Function(i) Path.Combine(tracking, i & ".tlb")).ToArray()
        For Each c In copies
            File.Copy(Path.Combine(tracking, "DivertOnID.tlb"), c, True)
        Next
        Dim g As Genesis
        Try
            g = StartOffline(1)
        Finally
            ' The copies are removed in the Finally, even when the start fails, so they stay out
            ' of other tests.
            Array.ForEach(copies, AddressOf File.Delete)
        End Try
        Assert.Equal(22, g.TrackLogicMethods.NumberOfFiles)
        Dim titles = g.ConfigFiles.ModelTitle
        ' An upper bound of 2 means two models, at indexes 1 and 2, matched by menu items 0 and 1.
        Assert.Equal(2, titles.GetUpperBound(0))
        Assert.Equal(titles(1), g.LoadModelToolStripMenuItem.DropDownItems(0).Text)
        Assert.Equal(titles(2), g.LoadModelToolStripMenuItem.DropDownItems(1).Text)
        ' The second model's values are on the main form.
        Assert.Equal(g.ConfigFiles.SleepTimer, g.EditController.G3Parameters.SleepTimer)
        Assert.Equal("No Zone Controller Connected", g.lbl_ModelNumber.Text)
        Assert.True(g.Visible)
    End Sub
End Class
