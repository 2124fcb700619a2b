''' <summary>
''' Drives dialogs of the program that need no controller: refusals on start-up and on password
''' entry, an edit through a label double-click, and IOP settings kept offline. Each test queues
''' answers with Answer or Start before the action that opens the modal dialog, since that action
''' blocks until the dialog closes. Reflection through Invoke raises the protected key and
''' double-click handlers, which no public member reaches.
''' </summary>
Public Class FormTests
    <Fact>
    Public Sub StartupDialogRefusesOkWithoutAModel()
        Dim refusal As String = Nothing
        ' OK with no model chosen brings up a refusal, which the third action records and
        ' dismisses; the fourth then picks a model, so the start can finish.
        Dim g = Start(Reply(DialogResult.No),
                      Press(Function(f) CType(f, StartupDialog).OK_Button),
                      Sub(f)
                          refusal = f.Text
                          f.DialogResult = DialogResult.OK
                      End Sub,
                      Sub(f)
                          CType(f, StartupDialog).cboModels.SelectedIndex = 0
                          f.DialogResult = DialogResult.OK
                      End Sub)
        Assert.Equal("No Model Chosen", refusal)
        Assert.True(g.Visible)
    End Sub

    <Fact>
    Public Sub DiffuseSensitivityIsEditedOneToSixteen()
        Dim g = StartOffline()
        g.btn_Edit.PerformClick()
        Answer(Sub(f)
                   CType(f, frmDiffuse).nudDiffuse.Value = 16
                   CType(f, frmDiffuse).OK_Button.PerformClick()
               End Sub)
        ' The label's double-click handler is protected, so it is raised by reflection.
        Invoke(g.lbl_Diffuse, "OnDoubleClick", EventArgs.Empty)
        ' 16 entered in the dialog is stored as 15, while the label still shows 16.
        Assert.Equal(15, g.EditController.G3Parameters.DiffuseSensitivity)
        Assert.Contains("16", g.lbl_Diffuse.Text)
    End Sub

    <Fact>
    Public Sub IopConfigurationOfflineKeepsTheEditedChannels()
        Dim g = StartOffline()
        Answer(Sub(f)
                   CType(f, IOPEdit).cbo_IOP1.SelectedIndex = 4
                   CType(f, IOPEdit).OK_Button.PerformClick()
               End Sub)
        g.IOPConfigurationToolStripMenuItem.PerformClick()
        Assert.Equal(4, g.MyZoneController.Configuration.IOP(0))
    End Sub

    <Fact>
    Public Sub PasswordRefusesEveryEntryAndTheMenuStaysHidden()
        Dim g = StartOffline()
        Dim refusal As String = Nothing
        Answer(Sub(f)
                   CType(f, frmPassword).txtPassword.Text = "password"
                   ' The OK click goes through BeginInvoke, so the refusal it opens is answered by
                   ' the next queued action; the final Cancel closes the password dialog.
                   f.BeginInvoke(New MethodInvoker(AddressOf CType(f, frmPassword).OK_Button.PerformClick))
               End Sub,
               Sub(f)
                   refusal = f.Text
                   f.DialogResult = DialogResult.OK
               End Sub,
               Reply(DialogResult.Cancel))
        ' Ctrl+Alt+Shift+H on key-up opens the password dialog.
        Invoke(g, "OnKeyUp", New KeyEventArgs(Keys.H Or Keys.Control Or Keys.Alt Or Keys.Shift))
        Assert.Equal("Password", refusal)
        Assert.False(g.Password)
        Assert.False(g.LorririaToolStripMenuItem.Visible)
    End Sub
End Class
