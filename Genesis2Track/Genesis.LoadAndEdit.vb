' Drives the main form's startup and its edit cycle. Edit switches between viewing and editing:
' entering edit copies MyZoneController's values into EditController and redraws the form from
' them. Leaving edit compares the two copies. With a controller connected, only the groups that
' changed are written, then parameters and configuration are read back so MyZoneController again
' mirrors the device. With no controller, the edited values are copied back into MyZoneController
' instead. Form load builds the menus and port list, asks whether a controller is attached, and
' then reads its identity and settings or enters the preview path, where a model or configuration
' file supplies the values.
Imports System.IO
Imports System.Threading
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Genesis
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    'Public Variables

    'Form controls


#End Region

#Region "Various Commandbutton_Click Routines (Edit/Done, Cancel)"
    ''' <summary>
    ''' Works as an Edit/Done toggle keyed on EditMode, so the same button both opens and commits an
    ''' edit session.
    ''' </summary>
    Private Sub btn_Edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Edit.Click
        If EditMode = False Then
            'Edit mode was off; now turning on
            '-- Turn on edit mode
            EditMode = True
            'First copy MyZoneController settings to Editcontroller
            CopyParametersToEditController()
            'Now put the editcontroller settings in the form
            RefillFormParameters()
            ' Configuration controls are refilled as well as parameters, so every section shows
            ' EditController values while editing; both exit paths refill these sections again.
            RefillFormConfig()
            '-- Change buttons, etc.
            btn_Edit.Text = "Done"
            btn_Cancel.Visible = True
            'Turn-on timers mode selection
            Dim lbl As Label
            ' Every control in pnl_ParmLabels is iterated as a Label, so the panel must hold only
            ' labels. The white, sunken look marks them as editable and is undone by both Done and
            ' Cancel.
            For Each lbl In pnl_ParmLabels.Controls
                lbl.BackColor = Color.White
                lbl.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
            Next
            ' The timings menu is usable only while editing; Done and Cancel both disable it
            ' again.
            TimingsToolStripMenuItem.Enabled = True
        Else
            'Edit Mode was ON and now EDIT is being DISABLED
            '-- Turn off edit mode
            btn_Edit.Text = "Edit"
            TimingsToolStripMenuItem.Enabled = False
            btn_Cancel.Visible = False
            Dim lbl As Label
            For Each lbl In pnl_ParmLabels.Controls
                lbl.BackColor = Color.Transparent
                lbl.BorderStyle = Windows.Forms.BorderStyle.None
            Next
            'Only do a write IF: A. a controller is connected and
            '   B. current settings differ from original.
            If ZoneController.ControllerConnected = True Then
                ' WriteParameters is compared element by element. The first difference triggers a
                ' single WriteParameterInfo for the whole block, and Exit For stops further
                ' checks, so the block is written at most once. Identical arrays skip the write.
                For x = 0 To MyZoneController.G3Parameters.WriteParameters.GetUpperBound(0)
                    If MyZoneController.G3Parameters.WriteParameters(x) <> EditController.G3Parameters.WriteParameters(x) Then
                        WriteParameterInfo()
                        Exit For
                    End If
                Next
                ' Enhanced logic is compared and written only for tracking controllers, which
                ' matches CopyParametersToEditController filling the extended fields only when
                ' tracking or offline.
                If IsTracking = True Then
                    For x = 0 To MyZoneController.EnhancedLogic.WriteELogic.GetUpperBound(0)
                        If MyZoneController.EnhancedLogic.WriteELogic(x) <> EditController.EnhancedLogic.WriteELogic(x) Then
                            WriteTrackingParameterInfo()
                            Exit For
                        End If
                    Next
                End If
                ' Each configuration field has its own write routine, so only the fields that
                ' differ are sent, with one call per changed field.
                If MyZoneController.Configuration.AuxInMode <> EditController.Configuration.AuxInMode Then WriteAuxInModeInfo()
                If MyZoneController.Configuration.ZoneStopPolarity <> EditController.Configuration.ZoneStopPolarity Then WriteZoneStopPolarityInfo()
                If MyZoneController.Configuration.AuxOutMode <> EditController.Configuration.AuxOutMode Then WriteAuxOutModeInfo()
                If MyZoneController.Configuration.AuxOutPolarity <> EditController.Configuration.AuxOutPolarity Then WriteAuxOutPolarityInfo()
                If MyZoneController.Configuration.TransOutPolarity <> EditController.Configuration.TransOutPolarity Then WriteTransOutPolarityInfo()
                If MyZoneController.Configuration.BlockedStoppedPolarity <> EditController.Configuration.BlockedStoppedPolarity Then WriteBlockedStoppedPolarityInfo()
                If MyZoneController.Configuration.LogicOutPolarity <> EditController.Configuration.LogicOutPolarity Then WriteLogicOutPolarityInfo()
                ' The four divert IDs, and below them the eight IOP entries, are each sent as one
                ' block when any entry differs, using the same first-difference pattern as the
                ' parameter array.
                For x = 0 To 3
                    If MyZoneController.Configuration.DivertID(x) <> EditController.Configuration.DivertID(x) Then
                        WriteDivertID()
                        Exit For
                    End If
                Next
                For x = 0 To 7
                    If MyZoneController.Configuration.IOP(x) <> EditController.Configuration.IOP(x) Then
                        WriteIOPInfo()
                        Exit For
                    End If
                Next
                'Now get updated copy (to keep original G3parameters structure 'mint condition')
                GetParameterInfo()
                'Now get updated copy (to keep original Configuration structure 'mint condition')
                GetConfigInfo()

                ' Tracking values are read back only for tracking controllers, after all the
                ' writes above have been issued.
                If IsTracking = True Then
                    GetTrackingParameterInfo()
                End If

            Else

                'No controller connected... so just rewrite form controls
                CopyParametersToMyZoneController()
                ' The form is redrawn from the values just copied back. The tracking section is
                ' refilled when the controller is tracking or whenever no controller is connected.
                RefillFormParameters()
                RefillFormConfig()
                If IsTracking = True Or ZoneController.ControllerConnected = False Then RefillFormTracking()

            End If

            ' EditMode is cleared only after the writes and read-backs finish, and the form is
            ' refilled once more with it off.
            EditMode = False
            RefillFormParameters()
            If IsTracking = True Or ZoneController.ControllerConnected = False Then RefillFormTracking()

        End If

    End Sub

    ''' <summary>
    ''' Cancel discards the session with no write and no copy into MyZoneController. It applies the
    ''' same visual reset as Done, then refills the form sections with EditMode already False.
    ''' </summary>
    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click
        '-- Turn off edit mode
        EditMode = False
        btn_Edit.Text = "Edit"
        TimingsToolStripMenuItem.Enabled = False
        btn_Cancel.Visible = False
        Dim lbl As Label
        For Each lbl In pnl_ParmLabels.Controls
            lbl.BackColor = Color.Transparent
            lbl.BorderStyle = Windows.Forms.BorderStyle.None
        Next
        RefillFormParameters()
        RefillFormConfig()
        If IsTracking = True Or ZoneController.ControllerConnected = False Then RefillFormTracking()
    End Sub

#End Region

#Region "KeyUp/KeyDown Routines"


    ''' <summary>
    ''' Collapses or expands the description group, using the button's ImageIndex as the state: 0
    ''' means collapsed and 1 means expanded.
    ''' </summary>
    Private Sub btn_ControllerDescription_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ControllerDescription.Click
        With btn_ControllerDescription
            If .ImageIndex = 0 Then
                .ImageIndex = 1
                pnl_Description.Visible = True
                gbx_ControllerDescription.Height = 130
                gbx_ControllerDescription.BackColor = SystemColors.Info
            Else
                .ImageIndex = 0
                pnl_Description.Visible = False
                ' The collapsed height is 57 - 13 = 44 pixels, against 130 when expanded.
                gbx_ControllerDescription.Height = 57 - 13
                gbx_ControllerDescription.BackColor = SystemColors.Control
            End If
        End With
    End Sub
#End Region

#Region "Genesis Form Edit, Cancel, Closing,KeyUp buttons"
    ''' <summary>
    ''' The USB link is closed on every form close, whether or not a controller was ever connected.
    ''' </summary>
    Private Sub Genesis_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Close the port if it is open
        ZoneController.SendReceive.CloseUSB()
    End Sub

    Private Sub Genesis_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Alt+F7 toggles the Advanced menu. Ctrl+Alt+Shift+H toggles the Lorriria menu once
        ' Password is True, and before that shows the password dialog instead.
        If e.Alt = True And e.Control = False And e.KeyCode = Keys.F7 Then
            AdvancedToolStripMenuItem.Visible = Not (AdvancedToolStripMenuItem.Visible)
        ElseIf e.Control = True And e.Alt = True And e.Shift = True And e.KeyCode = Keys.H Then
            If Password = True Then
                LorririaToolStripMenuItem.Visible = Not (LorririaToolStripMenuItem.Visible)
            Else
                frmPassword.ShowDialog()
            End If
        End If


    End Sub


#End Region

#Region "Genesis Form Initialization, firstload"

    ''' <summary>
    ''' Right-aligns each caption to the right edge of lblDivertIDLabel by setting its Left to that
    ''' edge minus its own width. Example: a divert label at Left 20 with Width 100 gives an edge of
    ''' 120, so a 45-pixel label gets Left 75.
    ''' </summary>
    Private Function ReAlignLabels()
        Dim temp As Integer
        temp = lblDivertIDLabel.Left + lblDivertIDLabel.Width
        'Patch up some label positions
        lbl_SleepLabel.Left = temp - lbl_SleepLabel.Width
        lbl_SlugLabel.Left = temp - lbl_SlugLabel.Width
        lbl_ZoneOutputLabel.Left = temp - lbl_ZoneOutputLabel.Width
        lbl_JamLabel.Left = temp - lbl_JamLabel.Width
        lbl_DiffuseLabel.Left = temp - lbl_DiffuseLabel.Width
        lbl_ZoneModeLabel.Left = temp - lbl_ZoneModeLabel.Width
        lbl_SensorLabel.Left = temp - lbl_SensorLabel.Width
        Lbl_StopModeLabel.Left = temp - Lbl_StopModeLabel.Width
        lbl_AccumDelayLabel.Left = temp - lbl_AccumDelayLabel.Width
        lbl_LoadingLabel.Left = temp - lbl_LoadingLabel.Width
        lbl_UnloadingLabel.Left = temp - lbl_UnloadingLabel.Width
        lbl_SpecialLabel.Left = temp - lbl_SpecialLabel.Width
        lbl_AuxInLabel.Left = temp - lbl_AuxInLabel.Width
        lbl_AuxOutLabel.Left = temp - lbl_AuxOutLabel.Width
        lblZoneLengthLabel.Left = temp - lblZoneLengthLabel.Width
        lblSpeedLabel.Left = temp - lblSpeedLabel.Width
        lblTrackLogicLabel.Left = temp - lblTrackLogicLabel.Width
    End Function


    ''' <summary>
    ''' Runs the full startup sequence. GenesisFirstLoad stays True until a controller has been read
    ''' successfully, and NoControllerConnected uses that flag to show its startup dialog only from
    ''' here.
    ''' </summary>
    Private Sub Genesis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim btn As Control

        'ReAlign the controls
        ReAlignLabels()

        GenesisFirstLoad = True 'This just says don't rewrite
        ShowPreview(False)

        'Clear the current form controls
        Dim lbl As Label
        ' Value labels are blanked so nothing stale shows before a controller or file fills them.
        For Each lbl In pnl_ParmLabels.Controls
            lbl.Text = ""
        Next
        'Clear description
        For Each btn In Me.gbx_ControllerDescription.Controls
            ' Only controls whose current text starts with "lbl_" are blanked; any other caption
            ' in the group is left untouched.
            If Mid(btn.Text, 1, 4) = "lbl_" Then btn.Text = ""
        Next

        'Set up dynamic array of address menu items
        Dim LoadIndex As Integer
        ' Creates 801 menu items, indexes 0 through 800, each tagged with its index and wired to
        ' AddressMenuItem_Click. AddressMenuItem must already hold index 800, or this loop throws.
        For LoadIndex = 0 To 800
            AddressMenuItem(LoadIndex) = New System.Windows.Forms.ToolStripMenuItem
            AddressMenuItem(LoadIndex).Tag = LoadIndex
            AddHandler AddressMenuItem(LoadIndex).Click, AddressOf Me.AddressMenuItem_Click
        Next
        ' Item 0 is retagged 9999 and labelled "Other Address...", and it is the only item added
        ' to the Connect To menu here.
        AddressMenuItem(0).Text = "Other Address..."
        AddressMenuItem(0).Tag = 9999
        ConnectToToolStripMenuItem.DropDownItems.Add(AddressMenuItem(0))

        lbl_ModelNumber.Text = "Searching..."
        PreviewMode = False
        'Place the cursor on My Documents for open configuration file dialog box
        OpenFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        SaveFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments

        'Set up default 
        ZoneController.SendReceive.ComPort.PortName = "COM1"
        'Set up combo box of com ports
        For m = 0 To My.Computer.Ports.SerialPortNames.Count - 1
            cbo_ComPort.Items.Add(My.Computer.Ports.SerialPortNames.Item(m))
        Next
        'Set up combo box to show currently connected com port
        cbo_ComPort.Sorted = True
        ' With the list sorted, the default COM1 is selected only if it is among the detected
        ' ports; otherwise the combo text stays empty.
        For i = 0 To cbo_ComPort.Items.Count - 1
            If ZoneController.SendReceive.ComPort.PortName = cbo_ComPort.Items(i) Then cbo_ComPort.Text = cbo_ComPort.Items(i)
        Next
        cbo_ComPort.Visible = False

        'Start with Description panel hidden
        pnl_Description.Visible = False

        'No edits right now
        EditMode = False

        'First Time Connection
        ZoneController.RemoteMode = False

        'Set up available logics
        LogicMethods.GetLogicNames()
        TrackLogicMethods.GetLogicNames()
        LogicMethods.ReadLogicNames()
        TrackLogicMethods.ReadLogicNames()

        'Get a gander at what configuration files are available in the defaults folder
        ConfigFiles.GetConfigFileNames()
        ConfigFiles.ReadModelNames()

        'Now put defaults/preset models into submenu "load model"
        Dim loadmodel As ToolStripMenuItem
        Dim x As Integer
        ' The loop starts at index 1, so element 0 of ModelTitle is never offered. This 1-based
        ' numbering is why NoControllerConnected adds 1 to the combo index: the first combo entry,
        ' index 0, maps to ModelFilename(1).
        For x = 1 To ConfigFiles.ModelTitle.GetUpperBound(0)
            loadmodel = New ToolStripMenuItem
            loadmodel.Text = ConfigFiles.ModelTitle(x)
            loadmodel.Tag = ConfigFiles.ModelFilename(x)
            ' Each item carries its file name in Tag, which ModelItem_Click reads back.
            AddHandler loadmodel.Click, AddressOf ModelItem_Click
            LoadModelToolStripMenuItem.DropDownItems.Add(loadmodel)
            'And if the startup option panel is available then add list of models as alternate startup.
            StartupDialog.cboModels.Items.Add(ConfigFiles.ModelTitle(x))
        Next

        'Ask user if this is an active session, if not then just load standard template
        Dim Response As DialogResult
        Response = MessageBox.Show("Are you currently connected to an active EZLogic zone controller?", "Connection Status", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
        ' Yes opens the CheckComPorts dialog, and ControllerConnected is checked after it closes.
        ' No forces ControllerConnected to False, so the preview path runs.
        If Response = Windows.Forms.DialogResult.Yes Then
            'Zone Controller is connected
            CheckComPorts.ShowDialog()
            If ZoneController.ControllerConnected = False Then
                MessageBox.Show("No zone controller was detected", "No Zone Controller", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
            End If
        Else
            'No Zone Controller connected, so get a model file, or load a config file.
            ZoneController.ControllerConnected = False
        End If

        ' The form is shown and repainted before the controller is queried, so the window is
        ' visible during the reads or the startup dialog.
        Me.Show()
        Me.Refresh()

        If ZoneController.ControllerConnected = False Then
            'No zone controller was found so set up the form as such.
            NoControllerConnected()
        ElseIf GetWhoIsInfo() = True Then
            'ok, populate the form controls with parameter and configration information
            GetParameterInfo()
            GetConfigInfo()
            ' IsTracking and IsEnhanced come from the WhoIs reply, and tracking parameters are
            ' read only when the controller reports tracking.
            IsTracking = MyZoneController.Whois.IsTracking
            If IsTracking = True Then
                GetTrackingParameterInfo()
            End If

            IsEnhanced = MyZoneController.Whois.IsEnhanced
            If IsEnhanced = False Then EnhancedToolStripMenuItem.Enabled = False

            'Turn off advanced mode
            AdvancedToolStripMenuItem.Visible = False
            'Turn on tracking configuration if available/selected
            ToggleTrackingView()
            ' GenesisFirstLoad is cleared only on this successful path.
            GenesisFirstLoad = False
        Else
            ' GetWhoIsInfo has already handled the failed WhoIs as no controller (StartupDialog
            ' once); the flag is reset so later checks take the preview paths.
            ZoneController.ControllerConnected = False

        End If

    End Sub

    ''' <summary>
    ''' Marks the form as offline. Only during startup, it then repeats the startup dialog until a
    ''' model or configuration file is loaded or the dialog is cancelled. Finally it disables or
    ''' hides every controller-only menu item and button.
    ''' </summary>
    Private Sub NoControllerConnected()

        lbl_ModelNumber.Text = "No Zone Controller Connected"
        lbl_ModelNumber.ForeColor = Color.Red

        'If this if from the Form Load then set up the dialog options
        'Otherwise don't
        If GenesisFirstLoad = False Then Exit Sub


' This label is the retry target. A LoadConfigurationFile that returns False jumps back here and
' the dialog reappears, so the loop ends only when a model is chosen, a file loads, or the dialog
' is cancelled.
NoControlyNoModelSelected:
        'No Zone Controller so get a model number or quit.
        Dim response As DialogResult
        response = StartupDialog.ShowDialog
        If response = Windows.Forms.DialogResult.OK Then
            If StartupDialog.rdoModel.Checked = True Then
                ' cboModels was filled from ModelTitle starting at index 1, so SelectedIndex + 1
                ' picks the matching file name. With nothing selected, SelectedIndex is -1 and
                ' index 0 is used.
                LoadModelFile(ConfigFiles.ModelFilename(StartupDialog.cboModels.SelectedIndex + 1))
                AcceptPreview()
            Else
                If LoadConfigurationFile() = True Then
                    AcceptPreview()
                Else
                    GoTo NoControlyNoModelSelected
                End If

            End If
        Else
            ' Cancelling the dialog closes the form, but the statements below still run in this
            ' call.
            Me.Close()
        End If
        'Disable Menu Items and Toolbuttons
        ConnectToToolStripMenuItem.Enabled = False
        InitializeAddressingToolStripMenuItem.Enabled = False
        MapDeviceChainToolStripMenuItem.Enabled = False
        ControllerToolStripMenuItem.Enabled = False
        CloneUpToolStripButton.Enabled = False
        CloneDownToolStripButton.Enabled = False
        CloneBothToolStripButton.Enabled = False
        MonitorToolStripButton.Enabled = False
        btn_ControllerDescription.Enabled = False
        AdvancedToolStripMenuItem.Visible = False
        TrackCloneUpToolStripButton.Visible = False
        TrackCloneDownToolStripButton.Visible = False
        TrackCloneBothToolStripButton.Visible = False
        StatusStrip1.Visible = False

    End Sub

    Private Sub ModelItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Reload a new version of the form with a new configuration file.
        Dim FileName As String
        ' Tag holds the file name stored when the menu item was created; sender is read late-bound
        ' here.
        FileName = sender.tag
        LoadModelFile(FileName)
    End Sub

    Private Sub LoadModelFile(ByVal ModelFileName As String)
        ' The model is read from the defaults folder under the application directory into
        ' MyFileBytes. The form then switches to preview: Edit and Cancel are hidden and
        ' PreviewMode is set.
        MyFileBytes = ConfigFiles(My.Application.Info.DirectoryPath & "\defaults\" & ModelFileName)
        btn_Cancel.Visible = False
        btn_Edit.Visible = False
        'Turn off IOP until app file detected
        lblIOPPreview.Visible = False
        ' lblIOPPreview is shown when at least one of the eight IOP entries is above zero; if all
        ' eight are zero it stays hidden.
        For x = 0 To 7
            If ConfigFiles.IOP(x) > 0 Then
                'App file detected... turning on IOP
                lblIOPPreview.Visible = True
            End If
        Next
        ' PreviewMode and ShowPreview(True) are set before RefillFormPreview, so the redraw
        ' happens in preview layout.
        PreviewMode = True
        ShowPreview(True)
        RefillFormPreview()
    End Sub

#End Region

#Region "Sub Routines"
    ''' <summary>
    ''' Copies every field an edit session can change from MyZoneController into EditController, so
    ''' Done can compare the two. The base parameters, the four-entry logic arrays, and the basic
    ''' configuration with its eight IOP entries are always copied.
    ''' </summary>
    Private Sub CopyParametersToEditController()
        'Set Edit Controller to startup current values
        EditController.G3Parameters.SizeByte = MyZoneController.G3Parameters.SizeByte
        EditController.G3Parameters.SingulateSlug = MyZoneController.G3Parameters.SingulateSlug
        EditController.G3Parameters.AccumulationDelay = MyZoneController.G3Parameters.AccumulationDelay
        EditController.G3Parameters.ZoneOutputMode = MyZoneController.G3Parameters.ZoneOutputMode
        EditController.G3Parameters.JamProtection = MyZoneController.G3Parameters.JamProtection
        EditController.G3Parameters.SensorConfiguration = MyZoneController.G3Parameters.SensorConfiguration
        EditController.G3Parameters.ZoneOperatingMode = MyZoneController.G3Parameters.ZoneOperatingMode
        EditController.G3Parameters.DiffuseSensitivity = MyZoneController.G3Parameters.DiffuseSensitivity
        EditController.G3Parameters.SleepTimer = MyZoneController.G3Parameters.SleepTimer
        EditController.G3Parameters.UnloadingTimer = MyZoneController.G3Parameters.UnloadingTimer
        EditController.G3Parameters.ZoneStopMode = MyZoneController.G3Parameters.ZoneStopMode
        EditController.G3Parameters.LoadingTimer = MyZoneController.G3Parameters.LoadingTimer
        For x = 0 To 3
            EditController.G3Parameters.SetMask(x) = MyZoneController.G3Parameters.SetMask(x)
            EditController.G3Parameters.SetPattern(x) = MyZoneController.G3Parameters.SetPattern(x)
            EditController.G3Parameters.ClearMask(x) = MyZoneController.G3Parameters.ClearMask(x)
            EditController.G3Parameters.ClearPattern(x) = MyZoneController.G3Parameters.ClearPattern(x)
            EditController.G3Parameters.StateMask(x) = MyZoneController.G3Parameters.StateMask(x)
            EditController.G3Parameters.StatePattern(x) = MyZoneController.G3Parameters.StatePattern(x)
            EditController.G3Parameters.OutDelay(x) = MyZoneController.G3Parameters.OutDelay(x)
            EditController.G3Parameters.OutState(x) = MyZoneController.G3Parameters.OutState(x)
            EditController.G3Parameters.Flags(x) = MyZoneController.G3Parameters.Flags(x)
            EditController.G3Parameters.Timer(x) = MyZoneController.G3Parameters.Timer(x)
        Next
        'Set Configuration values
        EditController.Configuration.SizeByte = MyZoneController.Configuration.SizeByte
        EditController.Configuration.DeviceAddress = MyZoneController.Configuration.DeviceAddress
        EditController.Configuration.AuxOutMode = MyZoneController.Configuration.AuxOutMode
        EditController.Configuration.ZoneStopPolarity = MyZoneController.Configuration.ZoneStopPolarity
        EditController.Configuration.CloneProtection = MyZoneController.Configuration.CloneProtection
        EditController.Configuration.AuxInMode = MyZoneController.Configuration.AuxInMode
        EditController.Configuration.AuxOutPolarity = MyZoneController.Configuration.AuxOutPolarity
        EditController.Configuration.TransOutPolarity = MyZoneController.Configuration.TransOutPolarity
        EditController.Configuration.BlockedStoppedPolarity = MyZoneController.Configuration.BlockedStoppedPolarity
        EditController.Configuration.LogicOutPolarity = MyZoneController.Configuration.LogicOutPolarity
        For x = 0 To 7
            EditController.Configuration.IOP(x) = MyZoneController.Configuration.IOP(x)
        Next
        EditController.Configuration.AppCodeByte = MyZoneController.Configuration.AppCodeByte
        ' For a connected, non-tracking controller the copy stops here. Channel polarities, divert
        ' IDs, IOP mode and enhanced logic in EditController stay as they were. Offline or
        ' tracking sessions copy them too.
        If ZoneController.ControllerConnected = True AndAlso IsTracking = False Then Exit Sub 'cause we don't need the extended config settings
        EditController.Configuration.ChanAPolarity = MyZoneController.Configuration.ChanAPolarity
        EditController.Configuration.ChanBPolarity = MyZoneController.Configuration.ChanBPolarity
        For x = 0 To 3
            EditController.Configuration.DivertID(x) = MyZoneController.Configuration.DivertID(x)
        Next
        EditController.Configuration.ForceIOP = MyZoneController.Configuration.ForceIOP
        EditController.Configuration.IOPOperationMode = MyZoneController.Configuration.IOPOperationMode

        'Set Enhanced Logic values
        EditController.EnhancedLogic.ZoneLength = MyZoneController.EnhancedLogic.ZoneLength
        EditController.EnhancedLogic.SpeedCode = MyZoneController.EnhancedLogic.SpeedCode
        'Copy the Divert ID options
        For x = 0 To 3
            EditController.EnhancedLogic.DivertIDMask(x) = MyZoneController.EnhancedLogic.DivertIDMask(x)
        Next
        'Copy the I/O logic parameters
        For x = 0 To 2
            EditController.EnhancedLogic.InputSelectRegister1(x) = MyZoneController.EnhancedLogic.InputSelectRegister1(x)
            EditController.EnhancedLogic.InputSelectRegister2(x) = MyZoneController.EnhancedLogic.InputSelectRegister2(x)
            EditController.EnhancedLogic.OutputSelectRegister1(x) = MyZoneController.EnhancedLogic.OutputSelectRegister1(x)
            EditController.EnhancedLogic.OutputSelectRegister2(x) = MyZoneController.EnhancedLogic.OutputSelectRegister2(x)
            EditController.EnhancedLogic.SetMask(x) = MyZoneController.EnhancedLogic.SetMask(x)
            EditController.EnhancedLogic.SetPattern(x) = MyZoneController.EnhancedLogic.SetPattern(x)
            EditController.EnhancedLogic.ClearMask(x) = MyZoneController.EnhancedLogic.ClearMask(x)
            EditController.EnhancedLogic.ClearPattern(x) = MyZoneController.EnhancedLogic.ClearPattern(x)
            EditController.EnhancedLogic.QualifierMask(x) = MyZoneController.EnhancedLogic.QualifierMask(x)
            EditController.EnhancedLogic.QualifierPattern(x) = MyZoneController.EnhancedLogic.QualifierPattern(x)
            EditController.EnhancedLogic.OutDelay(x) = MyZoneController.EnhancedLogic.OutDelay(x)
            EditController.EnhancedLogic.OutState(x) = MyZoneController.EnhancedLogic.OutState(x)
            EditController.EnhancedLogic.Flags(x) = MyZoneController.EnhancedLogic.Flags(x)
            EditController.EnhancedLogic.Timer(x) = MyZoneController.EnhancedLogic.Timer(x)
        Next
    End Sub

#End Region

End Class
