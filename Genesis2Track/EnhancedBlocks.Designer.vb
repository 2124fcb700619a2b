Partial Class EnhancedBlocks
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private cboInput(2, 3) As System.Windows.Forms.ComboBox
    Private chkSetMask(2, 7) As System.Windows.Forms.CheckBox
    Private chkSetPattern(2, 7) As System.Windows.Forms.CheckBox
    Private chkClearMask(2, 7) As System.Windows.Forms.CheckBox
    Private chkClearPattern(2, 7) As System.Windows.Forms.CheckBox
    Private chkQualMask(2, 7) As System.Windows.Forms.CheckBox
    Private chkQualPattern(2, 7) As System.Windows.Forms.CheckBox
    Private chkDelay(2, 7) As System.Windows.Forms.CheckBox
    Private cboOutput(2, 3) As System.Windows.Forms.ComboBox
    Private chkOutput(2, 7) As System.Windows.Forms.CheckBox
    Private chkFlags(2, 7) As System.Windows.Forms.CheckBox
    Private Timer(2) As System.Windows.Forms.TextBox
    Private grpInput(2) As System.Windows.Forms.GroupBox
    Private grpSetMask(2) As System.Windows.Forms.GroupBox
    Private grpSetPattern(2) As System.Windows.Forms.GroupBox
    Private grpClearMask(2) As System.Windows.Forms.GroupBox
    Private grpClearPattern(2) As System.Windows.Forms.GroupBox
    Private grpQualMask(2) As System.Windows.Forms.GroupBox
    Private grpQualPattern(2) As System.Windows.Forms.GroupBox
    Private grpDelayPattern(2) As System.Windows.Forms.GroupBox
    Private grpOutput(2) As System.Windows.Forms.GroupBox
    Private grpOutputData(2) As System.Windows.Forms.GroupBox
    Private grpFlags(2) As System.Windows.Forms.GroupBox
    Private txtInput(2, 1) As System.Windows.Forms.TextBox
    Private txtSetMask(2) As System.Windows.Forms.TextBox
    Private txtSetPattern(2) As System.Windows.Forms.TextBox
    Private txtClearMask(2) As System.Windows.Forms.TextBox
    Private txtClearPattern(2) As System.Windows.Forms.TextBox
    Private txtQualMask(2) As System.Windows.Forms.TextBox
    Private txtQualPattern(2) As System.Windows.Forms.TextBox
    Private txtDelay(2) As System.Windows.Forms.TextBox
    Private txtOutput(2, 1) As System.Windows.Forms.TextBox
    Private txtOutputData(2) As System.Windows.Forms.TextBox
    Private txtFlags(2) As System.Windows.Forms.TextBox
    Private txtTimer(2) As System.Windows.Forms.TextBox
    Private tabblock(2) As System.Windows.Forms.TabPage

    Private valInput(2, 1) As Integer
    Private valOutput(2, 1) As Integer
    Private valSetMask(2) As Integer
    Private valSetPattern(2) As Integer
    Private valClearMask(2) As Integer
    Private ValClearPattern(2) As Integer
    Private valQualMask(2) As Integer
    Private valQualPattern(2) As Integer
    Private valDelay(2) As Integer
    Private valOutputData(2) As Integer
    Private valFlags(2) As Integer
    Private valTimer(2) As Integer
    Private IOPButtonColor As System.Drawing.Color = Color.Transparent
    Private cboIDMask(7) As System.Windows.Forms.ComboBox
    Private cboID(7) As System.Windows.Forms.ComboBox

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
