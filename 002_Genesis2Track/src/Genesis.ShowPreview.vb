Partial Public Class Genesis
    ''' <summary>
    ''' Shows or hides the preview side (Panel1) and its Accept and Cancel buttons. lblIOPPreview
    ''' keeps the visibility its caller gave it.
    ''' </summary>
    Public Sub ShowPreview(ByVal Show As Boolean)
        Panel1.Visible = Show
        btn_AcceptPreview.Visible = Show
        btn_CancelPreview.Visible = Show
    End Sub
End Class
