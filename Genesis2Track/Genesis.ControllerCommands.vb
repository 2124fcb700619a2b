' Wires the main form's toolbar buttons, menu items and label double-clicks to controller
' commands, configuration wizards and the configuration-file preview. Reading a controller
' (Refresh) fills MyZoneController and the IsTracking and IsEnhanced flags, and most later
' branches depend on those flags. Wizards only open in EditMode, and their values are held in
' EditController. Opening a file switches the form into preview mode. AcceptPreview copies the
' file's values into EditController and then, outside edit mode, either writes every differing
' block to the connected controller and reads it back, or copies the values into MyZoneController
' when no controller is connected.
Partial Public Class Genesis
    Inherits System.Windows.Forms.Form

    Private Sub SendTrackCloneBothDirections()
        ' Status is refreshed before and after the command, so the status strip shows the state
        ' both while the request is in flight and once the controller has answered; the four
        ' wrappers below follow the same pattern.
        UpdateStatus()
        Dim CommandSent As Boolean = ZoneController.Commands.SendTrackCloneBothDirections()
        UpdateStatus()
    End Sub

    Private Sub ExecuteAutoConfigure()
        UpdateStatus()
        Dim CommandSent As Boolean = ZoneController.Commands.ExecuteAutoConfigure()
        UpdateStatus()
    End Sub

    Private Sub SendResetDiagnosticsUpstream()
        UpdateStatus()
        Dim CommandSent As Boolean = ZoneController.Commands.SendResetDiagnosticsUpstream()
        UpdateStatus()
    End Sub

    Private Sub SendResetDiagnosticsDownstream()
        UpdateStatus()
        Dim CommandSent As Boolean = ZoneController.Commands.SendResetDiagnosticsDownstream()
        UpdateStatus()
    End Sub

    Private Sub SendResetDiagnosticsBothDirections()
        UpdateStatus()
        Dim CommandSent As Boolean = ZoneController.Commands.SendResetDiagnosticsBothDirections()
        UpdateStatus()
    End Sub

    Private Sub RefreshToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshToolStripButton.Click
        ' With no connection, the port dialog gives the user one chance to connect. If the
        ' controller is still absent afterwards, the handler stops before touching any menus or
        ' reading data.
        If (Not ZoneController.ControllerConnected) Then
            CheckComPorts.ShowDialog()
            If (Not ZoneController.ControllerConnected) Then
                Return
            Else
                ' A connection made just now counts as a first load, so the reads below treat it
                ' like an initial fill; the flag is cleared again only after a successful WhoIs.
                GenesisFirstLoad = True
            End If
        End If

        ' These controls are enabled before the WhoIs is attempted, so they stay enabled even when
        ' the query below fails.
        ControllerToolStripMenuItem.Enabled = True
        MonitorToolStripButton.Enabled = True
        StatusStrip1.Visible = True
        ' Reads follow a fixed order: WhoIs first, because it supplies the IsTracking and
        ' IsEnhanced flags; then parameters and configuration; then tracking parameters, but only
        ' on a tracking controller. ToggleTrackingView runs last, so the layout reflects the fresh
        ' flags.
        If (GetWhoIsInfo()) Then
            GetParameterInfo()
            GetConfigInfo()
            IsTracking = MyZoneController.Whois.IsTracking
            If IsTracking Then GetTrackingParameterInfo()
            IsEnhanced = MyZoneController.Whois.IsEnhanced
            ToggleTrackingView()
            GenesisFirstLoad = False
        Else
            ' A failed WhoIs marks the controller as disconnected, so the next Refresh goes
            ' through the port dialog again.
            ZoneController.ControllerConnected = False
        End If
    End Sub

    Private Sub IOPConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IOPConfigurationToolStripMenuItem.Click
        ' The dialog edits EditController, so it is first loaded from the current parameters.
        CopyParametersToEditController()
        IOPEdit.ShowDialog()
    End Sub

    Private Sub lbl_SleepTimer_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_SleepTimer.DoubleClick
        ' Every label wizard in this form does nothing outside edit mode. Each one empties the
        ' wizard's script list, adds one .elb script from the logic folder beside the executable,
        ' and shows it modally.
        If (Not EditMode) Then Return
        WizardNew.Clear()
        WizardNew.Add = My.Application.Info.DirectoryPath & "/logic/SleepTimer.elb"
        WizardNew.ShowDialog()
    End Sub

    Private Sub lbl_SingulateSlug_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_SingulateSlug.DoubleClick
        If (Not EditMode) Then Return
        WizardNew.Clear()
        WizardNew.Add = My.Application.Info.DirectoryPath & "/logic/SlugChange.elb"
        WizardNew.ShowDialog()
    End Sub

    Private Sub lbl_ZoneOutMode_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_ZoneOutMode.DoubleClick
        If (Not EditMode) Then Return
        WizardNew.Clear()
        WizardNew.Add = My.Application.Info.DirectoryPath & "/logic/SolenoidChange.elb"
        WizardNew.ShowDialog()
    End Sub

    Private Sub lbl_JamProtection_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_JamProtection.DoubleClick
        If (Not EditMode) Then Return
        WizardNew.Clear()
        WizardNew.Add = My.Application.Info.DirectoryPath & "/logic/JamChange.elb"
        WizardNew.ShowDialog()
    End Sub

    Private Sub lbl_ZoneOperatingMode_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_ZoneOperatingMode.DoubleClick
        If (Not EditMode) Then Return
        WizardNew.Clear()
        WizardNew.Add = My.Application.Info.DirectoryPath & "/logic/ZoneModeChange.elb"
        WizardNew.ShowDialog()
    End Sub

    Private Sub lbl_SensorConfig_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_SensorConfig.DoubleClick
        If (Not EditMode) Then Return
        WizardNew.Clear()
        WizardNew.Add = My.Application.Info.DirectoryPath & "/logic/TranModeChange.elb"
        WizardNew.ShowDialog()
    End Sub

    Private Sub lbl_ZoneStopMode_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_ZoneStopMode.DoubleClick
        If (Not EditMode) Then Return
        WizardNew.Clear()
        WizardNew.Add = My.Application.Info.DirectoryPath & "/logic/StopMode.elb"
        WizardNew.ShowDialog()
    End Sub

    Private Sub lbl_AccumDelay_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_AccumDelay.DoubleClick
        If (Not EditMode) Then Return
        WizardNew.Clear()
        WizardNew.Add = My.Application.Info.DirectoryPath & "/logic/OffDelayChange.elb"
        WizardNew.ShowDialog()
    End Sub

    Private Sub lbl_LoadZone_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_LoadZone.DoubleClick
        ' The ten arrays take a snapshot of all four logic slots (0 to 3), made before the wizard
        ' can change EditController. After the wizard closes, that snapshot is used to move the
        ' older functions between slots.
        Dim ZoneSetMask(3) As Integer
        Dim ZoneSetPattern(3) As Integer
        Dim ZoneClearMask(3) As Integer
        Dim ZoneClearPattern(3) As Integer
        Dim ZoneStateMask(3) As Integer
        Dim ZoneStatePattern(3) As Integer
        Dim ZoneOutDelay(3) As Integer
        Dim ZoneOutState(3) As Integer
        Dim ZoneFlags(3) As Integer
        Dim ZoneTimer(3) As Integer
        Dim j As Integer
        ' The state is captured before the wizard runs, so the branches below can tell whether the
        ' Loading Zone was being added or was already present.
        Dim LoadingZoneLoaded As Boolean = LogicMethods.LoadingZoneLoaded
        If (Not EditMode) Then Return
        WizardNew.Clear()
        Dim WizardPath = My.Application.Info.DirectoryPath & "/logic/LoadZone.elb"
        ' An offline session is handled like an enhanced controller, the same assumption made for
        ' the special-logic wizard below.
        If IsEnhanced Or (Not ZoneController.ControllerConnected) Then
            For j = 0 To 3
                With EditController.G3Parameters
                    ZoneSetMask(j) = .SetMask(j)
                    ZoneSetPattern(j) = .SetPattern(j)
                    ZoneClearMask(j) = .ClearMask(j)
                    ZoneClearPattern(j) = .ClearPattern(j)
                    ZoneStateMask(j) = .StateMask(j)
                    ZoneStatePattern(j) = .StatePattern(j)
                    ZoneOutDelay(j) = .OutDelay(j)
                    ZoneOutState(j) = .OutState(j)
                    ZoneFlags(j) = .Flags(j)
                    ZoneTimer(j) = .Timer(j)
                End With
            Next
            ' Fewer than three used locations leaves at least two of the four slots free, which
            ' matches the requirement stated in the error message of the final branch.
            If (LogicMethods.TotalLocationsUsed < 3) Then
                WizardNew.Add = WizardPath
                WizardNew.ShowDialog()
                If (WizardExitStatus) Then
                    ' The move happens only when the wizard succeeded and the Loading Zone is new.
                    ' The functions that sat in slots 0 and 1 before the wizard move to slots 2
                    ' and 3, and the wizard's results stay in slots 0 and 1.
                    If Not LoadingZoneLoaded Then
                        For j = 0 To 1
                            With EditController.G3Parameters
                                .SetMask(j + 2) = ZoneSetMask(j)
                                .SetPattern(j + 2) = ZoneSetPattern(j)
                                .ClearMask(j + 2) = ZoneClearMask(j)
                                .ClearPattern(j + 2) = ZoneClearPattern(j)
                                ' The state mask and pattern are multiplied by &H10, which shifts
                                ' them four bits left when they move up two slots. For example, a
                                ' mask of &H03 becomes &H30.
                                .StateMask(j + 2) = ZoneStateMask(j) * &H10
                                .StatePattern(j + 2) = ZoneStatePattern(j) * &H10
                                .OutDelay(j + 2) = ZoneOutDelay(j)
                                .OutState(j + 2) = ZoneOutState(j)
                                .Flags(j + 2) = ZoneFlags(j)
                                .Timer(j + 2) = ZoneTimer(j)
                            End With
                        Next
                    End If
                End If
            ElseIf LoadingZoneLoaded Then
                WizardNew.Add = WizardPath
                WizardNew.ShowDialog()
                ' This branch applies only when the Loading Zone is already installed and at least
                ' three locations are used. A LoadingTimer of 0 after a successful wizard is the
                ' trigger for moving slots 2 and 3 back down to 0 and 1.
                If WizardExitStatus And EditController.G3Parameters.LoadingTimer = 0 Then
                    With EditController.G3Parameters
                        For j = 2 To 3
                            .SetMask(j - 2) = ZoneSetMask(j)
                            .SetPattern(j - 2) = ZoneSetPattern(j)
                            .ClearMask(j - 2) = ZoneClearMask(j)
                            .ClearPattern(j - 2) = ZoneClearPattern(j)
                            ' This reverses the multiply above. In VB, / is floating-point
                            ' division, and values whose low four bits are zero divide exactly.
                            ' For example, &H30 / &H10 = 3.
                            .StateMask(j - 2) = ZoneStateMask(j) / &H10
                            .StatePattern(j - 2) = ZoneStatePattern(j) / &H10
                            .OutDelay(j - 2) = ZoneOutDelay(j)
                            .OutState(j - 2) = ZoneOutState(j)
                            .Flags(j - 2) = ZoneFlags(j)
                            .Timer(j - 2) = ZoneTimer(j)
                            ' The vacated upper slots are reset to zeros, except OutState, which
                            ' is set to &HF0, the same value every cleared slot receives here.
                            .SetMask(j) = 0
                            .SetPattern(j) = 0
                            .ClearMask(j) = 0
                            .ClearPattern(j) = 0
                            .StateMask(j) = 0
                            .StatePattern(j) = 0
                            .OutDelay(j) = 0
                            .OutState(j) = &HF0
                            .Flags(j) = 0
                            .Timer(j) = 0
                        Next
                    End With
                End If
            Else
                MessageBox.Show("Two free logic locations are required to enable the Loading Zone function." & vbCrLf & _
                            "More room can be created by removing one or more installed functions" & vbCrLf & _
                            "using the SPECIAL LOGIC FUNCTION wizard.", "Not enough free space", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        ElseIf (LogicMethods.TotalLocationsUsed <> 0) Then
            If LoadingZoneLoaded Then
                WizardNew.Add = WizardPath
                WizardNew.ShowDialog()
            Else
                MessageBox.Show("You already have a special logic function loaded. The Loading Zone" & vbCrLf & _
                                "function uses the special logic memory to operate. To use the Loading Zone" & vbCrLf & _
                                "function, delete the special function using the SPECIAL FUNCTION wizard.", "A special function is already loaded", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            ' With no locations in use, the wizard can run without any slot moves.
            WizardNew.Add = WizardPath
            WizardNew.ShowDialog()
        End If

    End Sub

    Private Sub lbl_UnloadZone_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_UnloadZone.DoubleClick
        If (Not EditMode) Then Return
        WizardNew.Clear()
        WizardNew.Add = My.Application.Info.DirectoryPath & "/logic/OnDelayChange.elb"
        WizardNew.ShowDialog()
    End Sub

    Private Sub lbl_SpecialLogic_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_SpecialLogic.DoubleClick
        If (Not EditMode) Then Return
        ' This uses the same enhanced-or-offline test as the Loading Zone handler to choose
        ' between the two special-logic wizards.
        If IsEnhanced Or (Not ZoneController.ControllerConnected) Then
            SpecialWizardEnhanced.ShowDialog()
        Else
            SpecialWizardStandard.ShowDialog()
        End If
    End Sub

    Private Sub lbl_AuxInMode_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_AuxInMode.DoubleClick
        If (Not EditMode) Then Return
        WizardNew.Clear()
        WizardNew.Add = My.Application.Info.DirectoryPath & "/logic/AuxInChange.elb"
        WizardNew.ShowDialog()
    End Sub

    Private Sub lbl_AuxOutMode_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_AuxOutMode.DoubleClick
        If (Not EditMode) Then Return
        WizardNew.Clear()
        WizardNew.Add = My.Application.Info.DirectoryPath & "/logic/AuxOutChange.elb"
        WizardNew.ShowDialog()
    End Sub

    Private Sub lbl_Diffuse_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_Diffuse.DoubleClick
        If (Not EditMode) Then Return
        ' Diffuse sensitivity is edited in a dedicated dialog, not through an .elb wizard script.
        frmDiffuse.ShowDialog()
    End Sub

    Private Sub CloneUpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloneUpToolStripButton.Click
        ' The toolbar buttons and the matching menu items below call the same clone routines, so
        ' each direction behaves the same from either control.
        CloneUpstream()
    End Sub

    Private Sub CloneDownToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloneDownToolStripButton.Click
        CloneDownstream()
    End Sub

    Private Sub CloneBothToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloneBothToolStripButton.Click
        CloneBothDirections()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub CloneUpstreamToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloneUpstreamToolStripMenuItem.Click
        CloneUpstream()
    End Sub

    Private Sub CloneDownstreamToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloneDownstreamToolStripMenuItem.Click
        CloneDownstream()
    End Sub

    Private Sub CloneBothDirectionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloneBothDirectionsToolStripMenuItem.Click
        CloneBothDirections()
    End Sub

    Private Sub EnableCloneProtectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnableCloneProtectionToolStripMenuItem.Click
        ' The setting toggles on the live MyZoneController copy, not EditController. Any nonzero
        ' value counts as enabled and is turned off.
        If (MyZoneController.Configuration.CloneProtection = 0) Then
            MyZoneController.Configuration.CloneProtection = 1
            EnableCloneProtectionToolStripMenuItem.Checked = True
        Else
            MyZoneController.Configuration.CloneProtection = 0
            EnableCloneProtectionToolStripMenuItem.Checked = False
        End If
        ' After writing, the configuration is read back, so the stored value reflects what the
        ' controller reports.
        WriteCloneProtectionInfo()
        GetConfigInfo()
    End Sub

    Private Sub AutoConfigureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoConfigureToolStripMenuItem.Click
        Call AutoConfigure()
    End Sub

    Private Sub ResetDiagnosticsUpstreamToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetDiagnosticsUpstreamToolStripMenuItem.Click
        Call ResetDiagnosticsUpstream()
    End Sub

    Private Sub ResetDiagnosticsDownstreamToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetDiagnosticsDownstreamToolStripMenuItem.Click
        Call ResetDiagnosticsDownstream()
    End Sub

    Private Sub ResetDiagnosticsBothDirectionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetDiagnosticsBothDirectionsToolStripMenuItem.Click
        Call ResetDiagnosticsBothDirections()
    End Sub

    Private Sub DiagnosticInformationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiagnosticInformationToolStripMenuItem.Click
        frmDiagnostics.ShowDialog()
    End Sub

    Private Sub MonitorToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MonitorToolStripButton.Click
        ' The toolbar button and the Zone Status Monitor menu item open the same monitor form.
        frmMonitor.ShowDialog()
    End Sub

    Private Sub ZoneStatusMonitorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZoneStatusMonitorToolStripMenuItem.Click
        frmMonitor.ShowDialog()
    End Sub

    Private Sub OpenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click
        LoadConfigurationFile()
    End Sub

    Private Function LoadConfigurationFile() As Boolean
        Dim FileOpenStatus As DialogResult = New DialogResult
        ' Both a cancelled dialog and an empty file name return False, and the form's mode is left
        ' unchanged.
        FileOpenStatus = OpenFileDialog1.ShowDialog()
        Dim FileOpen As String = OpenFileDialog1.FileName
        If FileOpenStatus = Windows.Forms.DialogResult.Cancel Then Return False
        If (FileOpen <> "") Then
            ' The file's bytes are parsed through ConfigFiles. The preview is then filled from
            ' ConfigFiles, not from either controller copy.
            MyFileBytes = ConfigFiles(FileOpen)
            ' Edit and Cancel are hidden while previewing, so the only ways out of preview are the
            ' Accept and Cancel Preview buttons.
            btn_Cancel.Visible = False
            btn_Edit.Visible = False
            PreviewMode = True
            ShowPreview(PreviewMode)
            lblIOPPreview.Visible = False
            Dim k As Integer
            ' The IOP preview label appears when any of the eight IOP entries in the file is
            ' greater than zero.
            For k = 0 To 7
                If ConfigFiles.IOP(k) > 0 Then
                    lblIOPPreview.Visible = True
                End If
            Next
            RefillFormPreview()
        Else
            Return False
        End If
        Return True
    End Function

    Private Sub btn_CancelPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_CancelPreview.Click
        ' This leaves preview and restores the same buttons AcceptPreview restores, without
        ' copying anything from the file. Cancel is shown again only in edit mode.
        PreviewMode = False
        ShowPreview(PreviewMode)
        btn_Edit.Visible = True
        If EditMode Then btn_Cancel.Visible = True
    End Sub

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click
        LoadConfigurationFile()
    End Sub

    Private Sub btn_AcceptPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AcceptPreview.Click
        AcceptPreview()
    End Sub

    Private Sub AcceptPreview()
        ' EditController is first filled from the current parameters. Any field the file does not
        ' overwrite, such as DivertID on a connected non-tracking controller, therefore keeps its
        ' current value.
        CopyParametersToEditController()
        Dim j, k, l, m, k1, k2, k3 As Integer
        With EditController.G3Parameters
            .SleepTimer = ConfigFiles.SleepTimer
            .SingulateSlug = ConfigFiles.SingulateSlug
            .ZoneOutputMode = ConfigFiles.ZoneOutputMode
            .JamProtection = ConfigFiles.JamProtection
            .DiffuseSensitivity = ConfigFiles.DiffuseSensitivity
            .ZoneOperatingMode = ConfigFiles.ZoneOperatingMode
            .SensorConfiguration = ConfigFiles.SensorConfiguration
            .ZoneStopMode = ConfigFiles.ZoneStopMode
            .AccumulationDelay = ConfigFiles.AccumulationDelay
            .LoadingTimer = ConfigFiles.LoadingTimer
            .UnloadingTimer = ConfigFiles.UnloadingTimer
            For j = 0 To 3
                .SetMask(j) = ConfigFiles.SetMask(j)
                .SetPattern(j) = ConfigFiles.SetPattern(j)
                .ClearMask(j) = ConfigFiles.ClearMask(j)
                .ClearPattern(j) = ConfigFiles.ClearPattern(j)
                .StateMask(j) = ConfigFiles.StateMask(j)
                .StatePattern(j) = ConfigFiles.StatePattern(j)
                .OutDelay(j) = ConfigFiles.OutDelay(j)
                .OutState(j) = ConfigFiles.OutState(j)
                .Flags(j) = ConfigFiles.Flags(j)
                .Timer(j) = ConfigFiles.Timer(j)
            Next
        End With
        With EditController.Configuration
            .AuxInMode = ConfigFiles.AuxInMode
            .AuxOutMode = ConfigFiles.AuxOutMode
            .TransOutPolarity = ConfigFiles.TransOutPolarity
            .BlockedStoppedPolarity = ConfigFiles.BlockedStoppedPolarity
            .LogicOutPolarity = ConfigFiles.LogicOutPolarity
            .AuxOutPolarity = ConfigFiles.AuxOutPolarity
            .ZoneStopPolarity = ConfigFiles.ZoneStopPolarity
            For k = 0 To 7
                .IOP(k) = ConfigFiles.IOP(k)
            Next
            ' Divert IDs are taken from the file only for a tracking controller or when offline,
            ' the same condition used for refilling the tracking view at the end.
            If IsTracking Or (Not ZoneController.ControllerConnected) Then
                For l = 0 To 3
                    .DivertID(l) = ConfigFiles.DivertID(l)
                Next
            End If
            .IOPOperationMode = ConfigFiles.IOPOperationMode
            .ForceIOP = ConfigFiles.ForceIOP
            .ChanAPolarity = ConfigFiles.ChanAPolarity
            .ChanBPolarity = ConfigFiles.ChanBPolarity
        End With
        With EditController.EnhancedLogic
            .ZoneLength = ConfigFiles.ZoneLength
            .SpeedCode = ConfigFiles.SpeedCode
            For m = 0 To 3
                .DivertIDMask(m) = ConfigFiles.DivertIDMask(m)
            Next
            For k1 = 0 To 2
                .InputSelectRegister1(k1) = ConfigFiles.InputSelectRegister1(k1)
                .InputSelectRegister2(k1) = ConfigFiles.InputSelectRegister2(k1)
                .OutputSelectRegister1(k1) = ConfigFiles.OutputSelectRegister1(k1)
                .OutputSelectRegister2(k1) = ConfigFiles.OutputSelectRegister2(k1)
                .SetMask(k1) = ConfigFiles.TSetMask(k1)
                .SetPattern(k1) = ConfigFiles.TSetPattern(k1)
                .ClearMask(k1) = ConfigFiles.TClearMask(k1)
                .ClearPattern(k1) = ConfigFiles.TClearPattern(k1)
                ' The file's TStateMask and TStatePattern fill the enhanced logic's qualifier mask
                ' and pattern. The other T-prefixed arrays map onto the members with the same
                ' names, for slots 0 to 2.
                .QualifierMask(k1) = ConfigFiles.TStateMask(k1)
                .QualifierPattern(k1) = ConfigFiles.TStatePattern(k1)
                .OutDelay(k1) = ConfigFiles.TOutDelay(k1)
                .OutState(k1) = ConfigFiles.TOutState(k1)
                .Flags(k1) = ConfigFiles.TFlags(k1)
                .Timer(k1) = ConfigFiles.TTimer(k1)
            Next
        End With
        ' In edit mode nothing is written here: the accepted values stay in EditController only.
        If (Not EditMode) Then ' if we are not in edit mode, we need to write this info to the controller as soon as the user clicks "Accept", IF we have a controller connected.
            If (ZoneController.ControllerConnected) Then
                Dim n, o As Integer
                ' The packed parameter arrays are compared element by element. The first
                ' difference triggers one write of the whole block, and Exit For keeps the block
                ' from being written twice. The tracking block, the divert IDs and the IOP entries
                ' are handled the same way.
                For n = 0 To MyZoneController.G3Parameters.WriteParameters.GetUpperBound(0)
                    If Not MyZoneController.G3Parameters.WriteParameters(n) = EditController.G3Parameters.WriteParameters(n) Then
                        WriteParameterInfo()
                        Exit For
                    End If
                Next
                ' The tracking block is compared only when the controller's WhoIs reported
                ' tracking support.
                If MyZoneController.Whois.IsTracking Then
                    For o = 0 To MyZoneController.EnhancedLogic.WriteELogic.GetUpperBound(0)
                        If Not MyZoneController.EnhancedLogic.WriteELogic(o) = EditController.EnhancedLogic.WriteELogic(o) Then
                            WriteTrackingParameterInfo()
                            Exit For
                        End If
                    Next
                End If
                ' Each configuration field is written on its own and only when it differs, so an
                ' unchanged field is not sent.
                If (Not MyZoneController.Configuration.AuxInMode = EditController.Configuration.AuxInMode) Then WriteAuxInModeInfo()
                If (Not MyZoneController.Configuration.ZoneStopPolarity = EditController.Configuration.ZoneStopPolarity) Then WriteZoneStopPolarityInfo()
                If (Not MyZoneController.Configuration.AuxOutMode = EditController.Configuration.AuxOutMode) Then WriteAuxOutModeInfo()
                If (Not MyZoneController.Configuration.AuxOutPolarity = EditController.Configuration.AuxOutPolarity) Then WriteAuxOutPolarityInfo()
                If (Not MyZoneController.Configuration.TransOutPolarity = EditController.Configuration.TransOutPolarity) Then WriteTransOutPolarityInfo()
                If (Not MyZoneController.Configuration.BlockedStoppedPolarity = EditController.Configuration.BlockedStoppedPolarity) Then WriteBlockedStoppedPolarityInfo()
                If (Not MyZoneController.Configuration.LogicOutPolarity = EditController.Configuration.LogicOutPolarity) Then WriteLogicOutPolarityInfo()
                For k2 = 0 To 3
                    If (Not MyZoneController.Configuration.DivertID(k2) = EditController.Configuration.DivertID(k2)) Then
                        WriteDivertID()
                        Exit For
                    End If
                Next
                For k3 = 0 To 7
                    If (Not MyZoneController.Configuration.IOP(k3) = EditController.Configuration.IOP(k3)) Then
                        WriteIOPInfo()
                        Exit For
                    End If
                Next
                ' After the writes, everything is read back from the controller, so
                ' MyZoneController holds what the controller actually accepted rather than what
                ' was sent.
                GetParameterInfo()
                GetConfigInfo()
                If IsTracking Then GetTrackingParameterInfo()
            Else
                ' With no controller connected, the accepted values become the live copy directly.
                CopyParametersToMyZoneController()
            End If
        End If
        ' The form is refilled from the updated parameters before preview is closed. The tracking
        ' section is refilled only for a tracking controller or when offline.
        RefillFormParameters()
        RefillFormConfig()
        If IsTracking Or (Not ZoneController.ControllerConnected) Then RefillFormTracking()
        PreviewMode = False
        ShowPreview(PreviewMode)
        btn_Edit.Visible = True
        If EditMode Then btn_Cancel.Visible = True
    End Sub

    Private Sub SaveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        ' Passing False selects the non-Save-As path of SaveConfigurationFile.
        Dim SaveAsMode As Boolean = False
        SaveConfigurationFile(SaveAsMode)
    End Sub

End Class
