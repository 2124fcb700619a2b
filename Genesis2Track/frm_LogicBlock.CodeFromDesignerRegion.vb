Option Strict On


Partial Public Class frm_LogicBlock
    Inherits System.Windows.Forms.Form

#Region "--Code From Designer--"


#End Region

End Class
