' Designer-generated partial Windows form whose shown part holds only state: a public timeout
' flag, a returned byte buffer and a constant, plus private HexMode, zone, speed, ID, mask, IOP
' and channel polarity values.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EnhancedBlocks
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region


    Public ReadTimeOut As Boolean
    Public ReturnBytesNew As Byte()
    Public Const LOCALTIMEERROR As Byte = 130

    Private HexMode As Boolean

    ' Tab Page
    Private valZoneLength As Integer
    Private valSpeedCode As Integer
    Private valIDMask As Double
    Private valID As Double
    Private valForceIOP As Integer
    Private valIOPOperationMode As Integer
    Private LastIOPMode As Integer

    Private valChanAPolarity As Integer
    Private valChanBPolarity As Integer


End Class
