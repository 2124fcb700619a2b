Partial Public Class frm_LogicBlock
    Inherits System.Windows.Forms.Form

#Region "TYPE_DECL"

#Region  "CLASS DECLARATIONS"
#End Region

#End Region

#Region "WINDOWS_CODE"
#Region " Windows Form Designer generated code "

#End Region
#End Region


End Class
