Public Class frmPassword
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The program holds no expected password, so every entry is refused and Genesis.Password
        ' stays False.
        MessageBox.Show("Incorrect password.", "Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.txtPassword.Text = ""
        Me.txtPassword.Focus()
    End Sub
End Class
