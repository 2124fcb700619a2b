''' <summary>
''' Shows itself for one timer interval: loading starts the ResetLocal timer, and its first tick
''' closes the form.
''' </summary>
Public Class ResetToLocalAddress
    Private Sub ResetToLocalAddres_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ResetLocal.Enabled = True
    End Sub

    Private Sub ResetLocal_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetLocal.Tick
        ' The timer is disabled first so that this handler runs only once.
        Me.ResetLocal.Enabled = False
        Me.Close()
    End Sub
End Class
