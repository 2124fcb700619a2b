Public Class frmDiffuse
    ' DiffuseSensitivity is stored 0 to 15 and shown one higher, as the main form shows it.
    Private Sub frmDiffuse_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.nudDiffuse.Value = Genesis.EditController.G3Parameters.DiffuseSensitivity + 1
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Genesis.EditController.G3Parameters.DiffuseSensitivity = Me.nudDiffuse.Value - 1
        ' The caller does not refill the main form, so it is done here.
        Genesis.RefillFormParameters()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
