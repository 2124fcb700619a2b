' Routes main-menu clicks to dialogs, help files and clone-tracking routines; the two logic-block
' items share one frm_LogicBlock instance and act only while EditMode is True.
Partial Public Class Genesis
    Inherits System.Windows.Forms.Form

    ''----------------------------------------------------------------------------
    ''  EDIT MODE
    ''

#Region "MENU"
#Region "EDIT"
    ''' <summary>
    ''' Sets up the shared frm_LogicBlock for the unprotected Special Logic view and shows it
    ''' modally; because the timers item reconfigures the same form, every property it changes
    ''' (AutoSize, AutoSizeMode, Size, Protect, Text) is set again here before ShowDialog.
    ''' </summary>
    Private Sub SpecialLogicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpecialLogicToolStripMenuItem.Click
        If EditMode = False Then Exit Sub
        frm_LogicBlock.AutoSize = True
        ' With AutoSize on, GrowOnly lets the form expand past 320x538 to fit its controls but
        ' never shrink below that size.
        frm_LogicBlock.AutoSizeMode = AutoSizeMode.GrowOnly
        frm_LogicBlock.Size = New System.Drawing.Size(320, 538)

        frm_LogicBlock.Text = "Special Logic"
        frm_LogicBlock.Protect = False
        frm_LogicBlock.ShowDialog()
    End Sub
#End Region

#Region "HELP"
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmAbout.ShowDialog()
    End Sub
#End Region

#Region "CLONE TRACKING"
    ''' <summary>
    ''' The three clone-tracking items forward directly, with no EditMode check, unlike the
    ''' logic-block items.
    ''' </summary>
    Private Sub CloneTrackingUpstreamToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloneTrackingUpstreamToolStripMenuItem.Click
        TrackCloneUpstream()
    End Sub
    Private Sub CloneTrackingDownstreamToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloneTrackingDownstreamToolStripMenuItem.Click
        TrackCloneDownstream()
    End Sub
    Private Sub CloneTrackingBothDirectionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloneTrackingBothDirectionsToolStripMenuItem.Click
        TrackCloneBothDirections()
    End Sub
#End Region
    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click
        Help.ShowHelp(Me, "Genesis Help.chm")
    End Sub
    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        ' Opens the same help file as Contents, but on its index.
        Help.ShowHelpIndex(Me, "genesis Help.chm")
    End Sub
#End Region
    ''' <summary>
    ''' Timers view of the same dialog: AutoSize off keeps it at 320x200 whatever its content, and
    ''' Protect is True, where the Special Logic item sets it False.
    ''' </summary>
    Private Sub TimingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimingsToolStripMenuItem.Click
        If EditMode = False Then Exit Sub
        frm_LogicBlock.AutoSize = False
        frm_LogicBlock.AutoSizeMode = AutoSizeMode.GrowAndShrink
        frm_LogicBlock.Size = New System.Drawing.Size(320, 200)
        frm_LogicBlock.Protect = True
        frm_LogicBlock.Text = "Special Logic Timers"
        frm_LogicBlock.ShowDialog()
    End Sub
End Class
