''' <summary>
''' Loading the form first paints it, then records Genesis.CheckForController's result in
''' ZoneController.ControllerConnected.
''' </summary>
Public Class CheckComPorts

    Private Sub CheckComPorts_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Painting here makes the form visible before the check starts.
        Me.Show()
        Me.Refresh()
        FireCheckProcess()

    End Sub

    Private Sub FireCheckProcess()
        ZoneController.ControllerConnected = Genesis.CheckForController
    End Sub


End Class
