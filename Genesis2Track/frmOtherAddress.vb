Public Class frmOtherAddress
    Private Sub frmOtherAddress_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Callers run ConnectToAddress whatever the result, so any close but OK leaves
        ' RemoteAddress at LocalAddress and the connection stays local. Stored addresses are the
        ' controller number plus 2048; the box allows 1 to 800, as the Connect to... entries.
        If Me.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Genesis.RemoteAddress = Me.nudAddress.Value + 2048
        Else
            Genesis.RemoteAddress = Genesis.LocalAddress
        End If
    End Sub
End Class
