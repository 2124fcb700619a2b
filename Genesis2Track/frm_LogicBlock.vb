' Windows form that sets up, for four indexes, eight-wide grids of check boxes, up-down controls,
' tab pages and integer fields. The constructor only runs the designer's setup, and Dispose
' releases the designer's components.
Partial Public Class frm_LogicBlock
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' VB array bounds are inclusive, so (3, 7) gives 4 rows by 8 columns, matching the four
    ''' entries (0 to 3) of each integer array below.
    ''' </summary>
    Private chkSetMask(3, 7) As System.Windows.Forms.CheckBox
    Private chkSetPattern(3, 7) As System.Windows.Forms.CheckBox
    Private chkClearMask(3, 7) As System.Windows.Forms.CheckBox
    Private chkClearPattern(3, 7) As System.Windows.Forms.CheckBox
    Private chkQualMask(3, 7) As System.Windows.Forms.CheckBox
    Private chkQualPattern(3, 7) As System.Windows.Forms.CheckBox
    Private chkDelay(3, 7) As System.Windows.Forms.CheckBox
    Private chkOutput(3, 7) As System.Windows.Forms.CheckBox
    Private chkFlags(3, 7) As System.Windows.Forms.CheckBox
    Private TimerUD(3) As System.Windows.Forms.NumericUpDown
    Private SetMask(3) As Integer
    Private SetPattern(3) As Integer
    Private ClrMask(3) As Integer
    Private ClrPattern(3) As Integer
    Private StateMask(3) As Integer
    Private StatePattern(3) As Integer
    Private OutDelayPattern(3) As Integer
    Private OutStatePattern(3) As Integer
    Private TimerFlags(3) As Integer
    Private Timer(3) As Integer
    Private tabblock(3) As System.Windows.Forms.TabPage
    Public Protect As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are freed only on an explicit Dispose, and only when a component
        ' container exists.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Base disposal runs in every case, after the components.
        MyBase.Dispose(disposing)
    End Sub

End Class
