Public Class StartupDialog
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' With no model chosen the caller would load ModelFilename(0), which is empty, so OK is
        ' refused and the dialog stays open.
        If Me.rdoModel.Checked And Me.cboModels.SelectedIndex = -1 Then
            MessageBox.Show("Please choose a model.", "No Model Chosen", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cboModels_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboModels.SelectedIndexChanged
        Me.rdoModel.Checked = True
    End Sub
End Class
