Partial Class frm_LogicBlock
    Inherits System.Windows.Forms.Form

End Class
