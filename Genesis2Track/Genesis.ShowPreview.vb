Partial Public Class Genesis
    ''' <summary>
    ''' Shows or hides the preview side (Panel1) and its Accept and Cancel buttons, widening the
    ''' form to its designed width for it or narrowing it to Panel1's left edge. lblIOPPreview keeps
    ''' the visibility its caller gave it.
    ''' </summary>
    Public Sub ShowPreview(ByVal Show As Boolean)
        Panel1.Visible = Show
        btn_AcceptPreview.Visible = Show
        btn_CancelPreview.Visible = Show
        Me.ClientSize = New Size(If(Show, 711, 437), Me.ClientSize.Height)
    End Sub
End Class
