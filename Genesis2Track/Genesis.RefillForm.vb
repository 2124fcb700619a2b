' Copies edited settings into the live controller model and redraws the form's labels, menus and
' status bar from either the edit copy or the controller copy. RefillFormWhoIs reads the
' controller's identity and sets the form-level IsTracking flag. CopyParametersToMyZoneController,
' RefillFormConfig and RefillFormTracking then read that flag, so each sees the value from the
' most recent RefillFormWhoIs call. Each RefillForm routine picks its source with EditMode, turns
' numeric codes into text, and paints a label red when its value differs from MyZoneController.
' AddressItem_Click reverses the address numbering that RefillFormConfig writes into the Connect
' To menu items.
Option Explicit On
Imports System.Threading
Imports System.IO.Ports
Partial Public Class Genesis
    Inherits System.Windows.Forms.Form
#Region "Helper Routines"

    ''' <summary>
    ''' Copies field by field from EditController into MyZoneController. Afterwards every copied
    ''' value matches, so the red/black comparisons in the RefillForm routines show those labels
    ''' black. Arrays are copied element by element: four G3Parameters logic slots and eight IOP
    ''' entries. The target arrays are filled in place rather than replaced.
    ''' </summary>
    Public Sub CopyParametersToMyZoneController()
        MyZoneController.G3Parameters.SizeByte = EditController.G3Parameters.SizeByte
        MyZoneController.G3Parameters.SingulateSlug = EditController.G3Parameters.SingulateSlug
        MyZoneController.G3Parameters.AccumulationDelay = EditController.G3Parameters.AccumulationDelay
        MyZoneController.G3Parameters.ZoneOutputMode = EditController.G3Parameters.ZoneOutputMode
        MyZoneController.G3Parameters.JamProtection = EditController.G3Parameters.JamProtection
        MyZoneController.G3Parameters.SensorConfiguration = EditController.G3Parameters.SensorConfiguration
        MyZoneController.G3Parameters.ZoneOperatingMode = EditController.G3Parameters.ZoneOperatingMode
        MyZoneController.G3Parameters.DiffuseSensitivity = EditController.G3Parameters.DiffuseSensitivity
        MyZoneController.G3Parameters.SleepTimer = EditController.G3Parameters.SleepTimer
        MyZoneController.G3Parameters.UnloadingTimer = EditController.G3Parameters.UnloadingTimer
        MyZoneController.G3Parameters.ZoneStopMode = EditController.G3Parameters.ZoneStopMode
        MyZoneController.G3Parameters.LoadingTimer = EditController.G3Parameters.LoadingTimer
        For x As Integer = 0 To 3
            MyZoneController.G3Parameters.SetMask(x) = EditController.G3Parameters.SetMask(x)
            MyZoneController.G3Parameters.SetPattern(x) = EditController.G3Parameters.SetPattern(x)
            MyZoneController.G3Parameters.ClearMask(x) = EditController.G3Parameters.ClearMask(x)
            MyZoneController.G3Parameters.ClearPattern(x) = EditController.G3Parameters.ClearPattern(x)
            MyZoneController.G3Parameters.StateMask(x) = EditController.G3Parameters.StateMask(x)
            MyZoneController.G3Parameters.StatePattern(x) = EditController.G3Parameters.StatePattern(x)
            MyZoneController.G3Parameters.OutDelay(x) = EditController.G3Parameters.OutDelay(x)
            MyZoneController.G3Parameters.OutState(x) = EditController.G3Parameters.OutState(x)
            MyZoneController.G3Parameters.Flags(x) = EditController.G3Parameters.Flags(x)
            MyZoneController.G3Parameters.Timer(x) = EditController.G3Parameters.Timer(x)
        Next
        MyZoneController.Configuration.SizeByte = EditController.Configuration.SizeByte
        MyZoneController.Configuration.DeviceAddress = EditController.Configuration.DeviceAddress
        MyZoneController.Configuration.AuxOutMode = EditController.Configuration.AuxOutMode
        MyZoneController.Configuration.ZoneStopPolarity = EditController.Configuration.ZoneStopPolarity
        MyZoneController.Configuration.CloneProtection = EditController.Configuration.CloneProtection
        MyZoneController.Configuration.AuxInMode = EditController.Configuration.AuxInMode
        MyZoneController.Configuration.AuxOutPolarity = EditController.Configuration.AuxOutPolarity
        MyZoneController.Configuration.TransOutPolarity = EditController.Configuration.TransOutPolarity
        MyZoneController.Configuration.BlockedStoppedPolarity = EditController.Configuration.BlockedStoppedPolarity
        MyZoneController.Configuration.LogicOutPolarity = EditController.Configuration.LogicOutPolarity
        For x As Integer = 0 To 7
            MyZoneController.Configuration.IOP(x) = EditController.Configuration.IOP(x)
        Next
        MyZoneController.Configuration.AppCodeByte = EditController.Configuration.AppCodeByte
        ' The channel polarities, divert ID, IOP force/mode and all EnhancedLogic fields are
        ' copied only for tracking firmware, or when no controller is connected. Otherwise
        ' MyZoneController keeps its own values for these fields. Both operands of Or are always
        ' evaluated.
        If IsTracking Or ZoneController.ControllerConnected = False Then
            MyZoneController.Configuration.ChanAPolarity = EditController.Configuration.ChanAPolarity
            MyZoneController.Configuration.ChanBPolarity = EditController.Configuration.ChanBPolarity
            For x As Integer = 0 To 3
                MyZoneController.Configuration.DivertID(x) = EditController.Configuration.DivertID(x)
            Next
            MyZoneController.Configuration.ForceIOP = EditController.Configuration.ForceIOP
            MyZoneController.Configuration.IOPOperationMode = EditController.Configuration.IOPOperationMode
            MyZoneController.EnhancedLogic.ZoneLength = EditController.EnhancedLogic.ZoneLength
            MyZoneController.EnhancedLogic.SpeedCode = EditController.EnhancedLogic.SpeedCode
            For x As Integer = 0 To 3
                MyZoneController.EnhancedLogic.DivertIDMask(x) = EditController.EnhancedLogic.DivertIDMask(x)
            Next
            ' EnhancedLogic holds three logic slots (indices 0 to 2), while G3Parameters above
            ' holds four.
            For x As Integer = 0 To 2
                MyZoneController.EnhancedLogic.InputSelectRegister1(x) = EditController.EnhancedLogic.InputSelectRegister1(x)
                MyZoneController.EnhancedLogic.InputSelectRegister2(x) = EditController.EnhancedLogic.InputSelectRegister2(x)
                MyZoneController.EnhancedLogic.OutputSelectRegister1(x) = EditController.EnhancedLogic.OutputSelectRegister1(x)
                MyZoneController.EnhancedLogic.OutputSelectRegister2(x) = EditController.EnhancedLogic.OutputSelectRegister2(x)
                MyZoneController.EnhancedLogic.SetMask(x) = EditController.EnhancedLogic.SetMask(x)
                MyZoneController.EnhancedLogic.SetPattern(x) = EditController.EnhancedLogic.SetPattern(x)
                MyZoneController.EnhancedLogic.ClearMask(x) = EditController.EnhancedLogic.ClearMask(x)
                MyZoneController.EnhancedLogic.ClearPattern(x) = EditController.EnhancedLogic.ClearPattern(x)
                MyZoneController.EnhancedLogic.QualifierMask(x) = EditController.EnhancedLogic.QualifierMask(x)
                MyZoneController.EnhancedLogic.QualifierPattern(x) = EditController.EnhancedLogic.QualifierPattern(x)
                MyZoneController.EnhancedLogic.OutDelay(x) = EditController.EnhancedLogic.OutDelay(x)
                MyZoneController.EnhancedLogic.OutState(x) = EditController.EnhancedLogic.OutState(x)
                MyZoneController.EnhancedLogic.Flags(x) = EditController.EnhancedLogic.Flags(x)
                MyZoneController.EnhancedLogic.Timer(x) = EditController.EnhancedLogic.Timer(x)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Reads the Whois block into locals, then writes them to the identity labels. It also sets
    ''' IsTracking, which later routines use to choose menu text and which fields to copy, so it
    ''' should run before them.
    ''' </summary>
    Private Sub RefillFormWhoIs()
        Dim modelnum As String
        Dim rev As String
        Dim hwrev As String
        ' The placeholder date is always replaced by Whois.DOM a few lines below.
        Dim myDom As String = "00/00/0000"
        Dim ControllerIsEnhanced As Boolean
        With MyZoneController.Whois
            modelnum = .ModelNumber
            rev = .FirmwareRevision
            hwrev = .HardwareRevision
            myDom = .DOM
            ControllerIsEnhanced = .IsEnhanced
            IsTracking = .IsTracking
        End With
        ' Turns off the WinForms cross-thread check. This is a shared Control property, so it
        ' applies to all controls. Label assignments made from a non-UI thread then no longer
        ' raise InvalidOperationException under the debugger.
        CheckForIllegalCrossThreadCalls = False
        lbl_ModelNumber.Text = modelnum
        lbl_ModelNumber.ForeColor = Color.Black
        lbl_firmwareRevision.Text = rev
        lbl_HardwareRevision.Text = hwrev
        lbl_DOM.Text = myDom
        ' Enhanced plus tracking shows "Tracking", and enhanced alone shows "Enhanced". Any
        ' non-enhanced controller shows "Standard" and loses the Enhanced menu, even if IsTracking
        ' is set.
        If ControllerIsEnhanced Then
            If IsTracking Then
                lbl_ControllerType.Text = "Tracking"
                EnhancedToolStripMenuItem.Enabled = True
            Else
                lbl_ControllerType.Text = "Enhanced"
                EnhancedToolStripMenuItem.Enabled = True
            End If
        Else
            lbl_ControllerType.Text = "Standard"
            EnhancedToolStripMenuItem.Enabled = False
        End If
        ' The Advanced menu is only ever hidden here, never re-shown, so it stays hidden until
        ' something else makes it visible.
        If IsTracking Then
        Else
            AdvancedToolStripMenuItem.Visible = False ' If controller is not running tracking firmware, remove tracking menu from form

        End If
        ' Blanking the label makes sure RefillFormConfig writes a fresh clone-protection status.
        lbl_CloneProtection.Text = "" 'allows indicator to update status when controller is connected
    End Sub
    ''' <summary>
    ''' Shows the G3 zone parameters. In edit mode it reads EditController; otherwise it reads
    ''' MyZoneController. Each label is then compared with MyZoneController, so outside edit mode
    ''' every value is compared with itself and shows black.
    ''' </summary>
    Public Sub RefillFormParameters()
        Dim SingulateSlug As Integer
        Dim AccumulationDelay As Integer
        Dim ZoneOutputMode As Integer
        Dim JamProtection As Integer
        Dim SensorConfiguration As Integer
        Dim ZoneOperatingMode As Integer
        Dim DiffuseSensitivity As Integer
        Dim SleepTimer As Integer
        Dim UnloadingTimer As Integer
        Dim ZoneStopMode As Integer
        Dim LoadingTimer As Integer

        Dim Accumulation As String
        Dim DiffuseSen As String
        Dim JamProt As String
        Dim LoadZone As String
        Dim OutputMode As String
        Dim SensorConfig As String
        Dim SleepTimerText As String
        Dim MenuText As String
        Dim UnloadZone As String
        Dim SingulateSlugText As String

        Dim ZoneOperatingModeText As String
        Dim ZoneStopModeText As String
        Dim specialLogicDetailText As String = ""

        If EditMode Then
            With EditController.G3Parameters
                SingulateSlug = .SingulateSlug
                AccumulationDelay = .AccumulationDelay
                ZoneOutputMode = .ZoneOutputMode
                JamProtection = .JamProtection
                SensorConfiguration = .SensorConfiguration
                ZoneOperatingMode = .ZoneOperatingMode
                DiffuseSensitivity = .DiffuseSensitivity
                SleepTimer = .SleepTimer
                UnloadingTimer = .UnloadingTimer
                ZoneStopMode = .ZoneStopMode
                LoadingTimer = .LoadingTimer
            End With
        Else
            With MyZoneController.G3Parameters
                SingulateSlug = .SingulateSlug
                AccumulationDelay = .AccumulationDelay
                ZoneOutputMode = .ZoneOutputMode
                JamProtection = .JamProtection
                SensorConfiguration = .SensorConfiguration
                ZoneOperatingMode = .ZoneOperatingMode
                DiffuseSensitivity = .DiffuseSensitivity
                SleepTimer = .SleepTimer
                UnloadingTimer = .UnloadingTimer
                ZoneStopMode = .ZoneStopMode
                LoadingTimer = .LoadingTimer
            End With
        End If


        ' Any code other than 0 or 1 falls to the last text. For example, SingulateSlug 2 or 7
        ' both show "Slug Only". The same catch-all pattern is used for the other multi-way codes
        ' below.
        If SingulateSlug = 0 Then
            SingulateSlugText = "Follow External Signal"
        ElseIf SingulateSlug = 1 Then
            SingulateSlugText = "Singulate Only"
        Else
            SingulateSlugText = "Slug Only"
        End If
        lbl_SingulateSlug.Text = SingulateSlugText
        If AccumulationDelay = 0 Then
            Accumulation = "Disabled"
        ElseIf AccumulationDelay = 1 Then
            Accumulation = "Delay Zone Accumulation"
        Else
            Accumulation = "Delay During Transport Only"
        End If
        lbl_AccumDelay.Text = Accumulation
        If ZoneOutputMode = 0 Then
            OutputMode = "Off To Stop"
        Else
            OutputMode = "On To Stop"
        End If
        lbl_ZoneOutMode.Text = OutputMode
        If JamProtection = 0 Then
            JamProt = "Jam Protection Disabled"
        Else
            JamProt = "Jam Protection Enabled"
        End If
        lbl_JamProtection.Text = JamProt
        If SensorConfiguration = 0 Then
            SensorConfig = "Sensor #1 Only"
        ElseIf SensorConfiguration = 1 Then
            SensorConfig = "Sensor #2 Only"
        ElseIf SensorConfiguration = 2 Then
            SensorConfig = "Sensor #1 AND #2"
        Else
            SensorConfig = "Sensor #1 OR #2"
        End If
        lbl_SensorConfig.Text = SensorConfig
        If ZoneOperatingMode = 0 Then
            ZoneOperatingModeText = "Fixed Zone Length"
        Else
            ZoneOperatingModeText = "Dynamic Zone Length"
        End If
        lbl_ZoneOperatingMode.Text = ZoneOperatingModeText
        ' Sensitivity is shown one-based. Str puts a leading space before non-negative numbers, so
        ' a stored 0 shows as " 1".
        DiffuseSen = Str(DiffuseSensitivity + 1)
        lbl_Diffuse.Text = DiffuseSen
        If SleepTimer = 0 Then
            SleepTimerText = "Disabled"
        Else
            ' A nonzero timer shows its raw count with Str's leading space, e.g. 30 becomes " 30
            ' Seconds". Zero means disabled. The unloading and loading timers below work the same
            ' way.
            SleepTimerText = Str(SleepTimer) & " Seconds"
        End If
        lbl_SleepTimer.Text = SleepTimerText
        If UnloadingTimer = 0 Then
            UnloadZone = "Disabled"
        Else
            UnloadZone = Str(UnloadingTimer) & " Seconds"
        End If
        lbl_UnloadZone.Text = UnloadZone
        If ZoneStopMode = 0 Then
            ZoneStopModeText = "Static"
        Else
            ' A nonzero stop mode is shown as a count, e.g. 2 gives " 2 Box Release". Zero is
            ' static.
            ZoneStopModeText = Str(ZoneStopMode) & " Box Release"
        End If
        lbl_ZoneStopMode.Text = ZoneStopModeText
        If LoadingTimer = 0 Then
            LoadZone = "Disabled"
        Else
            LoadZone = Str(LoadingTimer) & " Seconds"
        End If
        lbl_LoadZone.Text = LoadZone
        ' The identified logic name goes into EditSpecialLogicText or MySpecialLogicText depending
        ' on the mode. The colour test at the end compares the two. In this code
        ' MySpecialLogicText changes only on a non-edit refill, so in edit mode it holds the
        ' controller's text from the last non-edit call.
        If EditMode Then
            EditSpecialLogicText = LogicMethods.IdentifyCurrentLogic
            lbl_SpecialLogic.Text = EditSpecialLogicText
        Else
            MySpecialLogicText = LogicMethods.IdentifyCurrentLogic
            lbl_SpecialLogic.Text = MySpecialLogicText
        End If
        ' Only for "Multiple..." does the tooltip list each of the four loaded logic slots, one
        ' per line, skipping "Empty" and "DoNotDisplay". In every other case the tooltip is set to
        ' an empty string, which clears any earlier list.
        If LogicMethods.IdentifyCurrentLogic = "Multiple..." Then
            For x As Integer = 0 To 3
                If LogicMethods.LoadedLogic(x) <> "Empty" And LogicMethods.LoadedLogic(x) <> "DoNotDisplay" Then
                    MenuText = LogicMethods.LoadedLogic(x)
                    specialLogicDetailText = specialLogicDetailText & MenuText & vbNewLine
                End If
            Next
        End If
        ToolTip1.SetToolTip(lbl_SpecialLogic, specialLogicDetailText)

        ' A red label marks a value that differs from what the connected controller holds, i.e. a
        ' pending edit.
        If SingulateSlug <> MyZoneController.G3Parameters.SingulateSlug Then
            lbl_SingulateSlug.ForeColor = Color.Red
        Else
            lbl_SingulateSlug.ForeColor = Color.Black
        End If

        If AccumulationDelay <> MyZoneController.G3Parameters.AccumulationDelay Then
            lbl_AccumDelay.ForeColor = Color.Red
        Else
            lbl_AccumDelay.ForeColor = Color.Black
        End If

        If ZoneOutputMode <> MyZoneController.G3Parameters.ZoneOutputMode Then
            lbl_ZoneOutMode.ForeColor = Color.Red
        Else
            lbl_ZoneOutMode.ForeColor = Color.Black
        End If

        If JamProtection <> MyZoneController.G3Parameters.JamProtection Then
            lbl_JamProtection.ForeColor = Color.Red
        Else
            lbl_JamProtection.ForeColor = Color.Black
        End If

        If SensorConfiguration <> MyZoneController.G3Parameters.SensorConfiguration Then
            lbl_SensorConfig.ForeColor = Color.Red
        Else
            lbl_SensorConfig.ForeColor = Color.Black
        End If

        If ZoneOperatingMode <> MyZoneController.G3Parameters.ZoneOperatingMode Then
            lbl_ZoneOperatingMode.ForeColor = Color.Red
        Else
            lbl_ZoneOperatingMode.ForeColor = Color.Black
        End If

        If DiffuseSensitivity <> MyZoneController.G3Parameters.DiffuseSensitivity Then
            lbl_Diffuse.ForeColor = Color.Red
        Else
            lbl_Diffuse.ForeColor = Color.Black
        End If

        If SleepTimer <> MyZoneController.G3Parameters.SleepTimer Then
            lbl_SleepTimer.ForeColor = Color.Red
        Else
            lbl_SleepTimer.ForeColor = Color.Black
        End If

        If UnloadingTimer <> MyZoneController.G3Parameters.UnloadingTimer Then
            lbl_UnloadZone.ForeColor = Color.Red
        Else
            lbl_UnloadZone.ForeColor = Color.Black
        End If

        If ZoneStopMode <> MyZoneController.G3Parameters.ZoneStopMode Then
            lbl_ZoneStopMode.ForeColor = Color.Red
        Else
            lbl_ZoneStopMode.ForeColor = Color.Black
        End If

        If LoadingTimer <> MyZoneController.G3Parameters.LoadingTimer Then
            lbl_LoadZone.ForeColor = Color.Red
        Else
            lbl_LoadZone.ForeColor = Color.Black
        End If
        ' Special logic is compared by its identified name rather than by the raw masks and
        ' patterns. Two logic sets that identify as the same text therefore show black.
        If EditMode = True Then
            If MySpecialLogicText = EditSpecialLogicText Then
                lbl_SpecialLogic.ForeColor = Color.Black
            Else
                lbl_SpecialLogic.ForeColor = Color.Red
            End If
        Else
            lbl_SpecialLogic.ForeColor = Color.Black

        End If


    End Sub
    ''' <summary>
    ''' Shows the configuration block: aux output and input modes with polarity suffixes, clone
    ''' protection and divert ID. It also rebuilds the address menu and status bar for local or
    ''' remote mode. Values come from EditController in edit mode, otherwise from MyZoneController,
    ''' and are compared with MyZoneController for the red/black colouring.
    ''' </summary>
    Public Sub RefillFormConfig()
        Dim AuxOutMode As Integer
        Dim AuxInMode As Integer
        Dim CloneProtection As Integer
        Dim ZoneStopPolarity As Integer
        Dim AuxOutPolarity As Integer
        Dim TransOutPolarity As Integer
        Dim BlockedStoppedPolarity As Integer
        Dim LogicOutPolarity As Integer
        Dim DivertID As String
        Dim VerboseDivertID As String
        Dim IOP As Integer()
        Dim AppCodeByte As Byte()
        Dim DivertIDDec As Double
        Dim ControllerDivertID As Double
        Dim DeviceAddress As Long
        Dim DeviceAddressText As String
        Dim AuxOutModeText As String
        Dim AuxInModeText As String
        Dim AuxOutPolarityText As String
        Dim TransOutPolarityText As String
        Dim BlockedStoppedPolarityText As String
        Dim LogicOutPolarityText As String
        Dim DivertIDLabel As String
        Dim AppCodeByteFWRev As String
        Dim CloneProt As String
        ReDim IOP(7)

        ReDim AppCodeByte(1)
        If EditMode Then
            With EditController.Configuration
                DeviceAddress = .DeviceAddress
                AuxOutMode = .AuxOutMode
                ZoneStopPolarity = .ZoneStopPolarity
                CloneProtection = .CloneProtection
                AuxInMode = .AuxInMode
                AuxOutPolarity = .AuxOutPolarity
                TransOutPolarity = .TransOutPolarity
                BlockedStoppedPolarity = .BlockedStoppedPolarity
                LogicOutPolarity = .LogicOutPolarity
                IOP = .IOP
                ' The four divert ID bytes are combined low byte first. For example, bytes {1, 2,
                ' 0, 0} give 1 + 2*256 = 513.
                DivertIDDec = .DivertID(0) + (.DivertID(1) * 256) + (.DivertID(2) * 65536) + (.DivertID(3) * 16777216)
                AppCodeByte = .AppCodeByte
            End With
        Else
            With MyZoneController.Configuration
                DeviceAddress = .DeviceAddress
                AuxOutMode = .AuxOutMode
                ZoneStopPolarity = .ZoneStopPolarity
                CloneProtection = .CloneProtection
                AuxInMode = .AuxInMode
                AuxOutPolarity = .AuxOutPolarity
                TransOutPolarity = .TransOutPolarity
                BlockedStoppedPolarity = .BlockedStoppedPolarity
                LogicOutPolarity = .LogicOutPolarity
                IOP = .IOP
                DivertIDDec = .DivertID(0) + (.DivertID(1) * 256) + (.DivertID(2) * 65536) + (.DivertID(3) * 16777216)
                AppCodeByte = .AppCodeByte
            End With
        End If



        ' The controller's own divert ID is always computed, so the edited value has something to
        ' be compared with.
        With MyZoneController.Configuration
            ControllerDivertID = .DivertID(0) + (.DivertID(1) * 256) + (.DivertID(2) * 65536) + (.DivertID(3) * 16777216)
        End With
        ' Polarity code 0 gives " (NO)" and any other value gives " (NC)". Only the suffix
        ' belonging to the chosen aux output mode is appended; "Direction of Flow" gets none.
        If TransOutPolarity = 0 Then
            TransOutPolarityText = " (NO)"

        Else
            TransOutPolarityText = " (NC)"
        End If

        If BlockedStoppedPolarity = 0 Then
            BlockedStoppedPolarityText = " (NO)"
        Else
            BlockedStoppedPolarityText = " (NC)"
        End If

        If LogicOutPolarity = 0 Then
            LogicOutPolarityText = " (NO)"
        Else
            LogicOutPolarityText = " (NC)"
        End If

        If AuxOutMode = 0 Then
            AuxOutModeText = "Photo-eye Beam Status" & TransOutPolarityText
        ElseIf AuxOutMode = 1 Then
            AuxOutModeText = "Zone Blocked and Stopped" & BlockedStoppedPolarityText
        ElseIf AuxOutMode = 2 Then
            AuxOutModeText = "Direction of Flow"
        Else
            AuxOutModeText = "Configurable Logic Output" & LogicOutPolarityText
        End If
        lbl_AuxOutMode.Text = AuxOutModeText
        ' The label turns red if the mode or any of the three output polarities differs. This
        ' includes a polarity that the current mode does not display.
        If AuxOutMode <> MyZoneController.Configuration.AuxOutMode Or TransOutPolarity <> MyZoneController.Configuration.TransOutPolarity Or BlockedStoppedPolarity <> MyZoneController.Configuration.BlockedStoppedPolarity Or LogicOutPolarity <> MyZoneController.Configuration.LogicOutPolarity Then
            lbl_AuxOutMode.ForeColor = Color.Red
        Else
            lbl_AuxOutMode.ForeColor = Color.Black
        End If

        ' With a controller connected, the zone-stop polarity suffix is shown only for firmware
        ' revisions above 1.97 or below 1. For example, "1.50" gets no suffix and "2.00" does.
        ' CSng parses the revision string using the current culture and throws
        ' InvalidCastException on non-numeric text. Without a connection the suffix is always
        ' shown.
        If ZoneController.ControllerConnected Then
            If CSng(MyZoneController.Whois.FirmwareRevision) > 1.97F Or CSng(MyZoneController.Whois.FirmwareRevision) < 1 Then
                If ZoneStopPolarity = 0 Then
                    AuxInModeText = " (Active to Stop)"
                Else
                    AuxInModeText = " (Active to Run)"
                End If
            Else
                AuxInModeText = ""
            End If
        Else
            If ZoneStopPolarity = 0 Then
                AuxInModeText = " (Active to Stop)"
            Else
                AuxInModeText = " (Active to Run)"
            End If
        End If


        ' Clone protection also sets the checkmark on its menu item, so the menu follows the
        ' displayed source rather than the last click.
        If CloneProtection = 0 Then
            CloneProt = "Disabled"
            EnableCloneProtectionToolStripMenuItem.Checked = False
        Else
            CloneProt = "Enabled"
            EnableCloneProtectionToolStripMenuItem.Checked = True
        End If
        lbl_CloneProtection.Text = CloneProt
        ' Only Zone Stop keeps the polarity suffix worked out above; the other modes overwrite it
        ' with fixed text. Codes above 3 show "Directional Input".
        If AuxInMode = 0 Then
            AuxInModeText = "Zone Stop" & AuxInModeText
        ElseIf AuxInMode = 1 Then
            AuxInModeText = "Slug Input"
        ElseIf AuxInMode = 2 Then
            AuxInModeText = "Wake-Up Input"
        ElseIf AuxInMode = 3 Then
            AuxInModeText = "Configurable Logic Input"
        Else
            AuxInModeText = "Directional Input"

        End If
        lbl_AuxInMode.Text = AuxInModeText
        If AuxInMode <> MyZoneController.Configuration.AuxInMode Or ZoneStopPolarity <> MyZoneController.Configuration.ZoneStopPolarity Then
            lbl_AuxInMode.ForeColor = Color.Red
        Else
            lbl_AuxInMode.ForeColor = Color.Black
        End If

        ' The combined divert ID is shown in decimal, e.g. 513.
        DivertIDLabel = DivertIDDec.ToString
        lbl_DivertID.Text = DivertIDLabel

        If DivertIDDec <> ControllerDivertID Then
            lbl_DivertID.ForeColor = Color.Red
        Else
            lbl_DivertID.ForeColor = Color.Black
        End If


        ' On the first load, the address read from the source becomes the remembered local
        ' address. That is the baseline for the local/remote tests below.
        If GenesisFirstLoad Then
            LocalAddress = DeviceAddress
        End If

        ' Clears the checkmarks on address items 1 to 800, so AddressMenuItem must hold at least
        ' 801 entries. Item 0 is not touched.
        For x = 1 To 800
            AddressMenuItem(x).Checked = False
        Next

        ' The clone, mapping and connect features are enabled only when connected. Nothing here
        ' disables them when the controller is not connected. In remote mode some are switched
        ' back off further down.
        If ZoneController.ControllerConnected Then
            CloneDownstreamToolStripMenuItem.Enabled = True
            CloneDownToolStripButton.Enabled = True

            CloneUpstreamToolStripMenuItem.Enabled = True
            CloneUpToolStripButton.Enabled = True

            CloneBothDirectionsToolStripMenuItem.Enabled = True
            CloneBothToolStripButton.Enabled = True

            btn_ControllerDescription.Enabled = True
            ConnectToToolStripMenuItem.Enabled = True
            MapDeviceChainToolStripMenuItem.Enabled = True
            InitializeAddressingToolStripMenuItem.Enabled = True
            CloneTrackingDownstreamToolStripMenuItem.Enabled = True
            CloneTrackingUpstreamToolStripMenuItem.Enabled = True
            CloneTrackingBothDirectionsToolStripMenuItem.Enabled = True
            TrackCloneDownToolStripButton.Enabled = True
            TrackCloneUpToolStripButton.Enabled = True
            TrackCloneBothToolStripButton.Enabled = True
        End If
        ' Menu and status addresses are DeviceAddress minus 2048. For example, 2053 shows as " 5"
        ' and uses AddressMenuItem(5). A DeviceAddress of 0 is shown as NA, and any other address
        ' below 2048 would give a negative menu index.
        If ZoneController.RemoteMode = False Then
            If LocalAddress = DeviceAddress Then
                If DeviceAddress = 0 Then
                    tsl_LocalAddress.Text = "Local Address: NA"
                Else
                    ' The text " 5 (Local)" is what AddressItem_Click later parses back to 2053.
                    ' Its first space-separated token after trimming must stay the number.
                    DeviceAddressText = Str(DeviceAddress - 2048)
                    tsl_LocalAddress.Text = "Local Address: " & DeviceAddressText

                    Dim topLevelText As String = DeviceAddressText & " (Local)"
                    If IsTracking Then
                        topLevelText = topLevelText & " (Tracking)"
                    End If
                    AddressMenuItem(CInt(DeviceAddress - 2048)).Text = topLevelText
                    ' The local item is added to the Connect To menu only on the first load. Later
                    ' calls with an unchanged address just relabel and re-check the item that is
                    ' already there.
                    If GenesisFirstLoad Then
                        ConnectToToolStripMenuItem.DropDownItems.Add(AddressMenuItem(CInt(DeviceAddress - 2048)))
                    End If
                    AddressMenuItem(CInt(DeviceAddress - 2048)).Checked = True
                End If
            Else
                ' When the local address has changed, the remembered address is updated and the
                ' drop-down is rebuilt with only item 0 and the new local item. Any other address
                ' items are dropped from the menu.
                LocalAddress = DeviceAddress
                ConnectToToolStripMenuItem.DropDownItems.Clear()

                ConnectToToolStripMenuItem.DropDownItems.Add(AddressMenuItem(0))
                If DeviceAddress = 0 Then
                    tsl_LocalAddress.Text = "Local Address: NA"
                Else
                    DeviceAddressText = Str(DeviceAddress - 2048)
                    tsl_LocalAddress.Text = "Local Address: " & DeviceAddressText

                    Dim topLevelText As String = DeviceAddressText & " (Local)"
                    If IsTracking Then
                        topLevelText = topLevelText & " (Tracking)"
                    End If
                    AddressMenuItem(CInt(DeviceAddress - 2048)).Text = topLevelText
                    ConnectToToolStripMenuItem.DropDownItems.Add(AddressMenuItem(CInt(DeviceAddress - 2048)))
                    AddressMenuItem(CInt(DeviceAddress - 2048)).Checked = True
                End If
            End If


            ' In local mode there is no remote address to show.
            tsl_RemoteAddress.Text = ""
        Else
            ' In remote mode, DeviceAddress belongs to the remote controller, so the local label
            ' uses the remembered LocalAddress instead. Both use the same 2048 offset.
            tsl_LocalAddress.Text = "Local Address: " + Str(LocalAddress - 2048)
            tsl_RemoteAddress.Text = "Remote Address: " + Str(DeviceAddress - 2048)
            AddressMenuItem(CInt(DeviceAddress - 2048)).Checked = True
            ' disable some features
            MapDeviceChainToolStripMenuItem.Enabled = False
            InitializeAddressingToolStripMenuItem.Enabled = False
            ' A remote controller at a higher address loses the downstream clone actions, and one
            ' at a lower address loses the upstream ones. An equal address keeps both. Cloning in
            ' both directions is always disabled in remote mode.
            If DeviceAddress > LocalAddress Then
                CloneDownstreamToolStripMenuItem.Enabled = False
                CloneDownToolStripButton.Enabled = False
                CloneTrackingDownstreamToolStripMenuItem.Enabled = False
                TrackCloneDownToolStripButton.Enabled = False
            ElseIf DeviceAddress < LocalAddress Then
                CloneUpstreamToolStripMenuItem.Enabled = False
                CloneUpToolStripButton.Enabled = False
                CloneTrackingUpstreamToolStripMenuItem.Enabled = False
                TrackCloneUpToolStripButton.Enabled = False
            End If

            CloneBothDirectionsToolStripMenuItem.Enabled = False
            CloneBothToolStripButton.Enabled = False
            CloneTrackingBothDirectionsToolStripMenuItem.Enabled = False
            TrackCloneBothToolStripButton.Enabled = False
        End If


        ' These last checks override the address text written above. A standard controller shows
        ' "Standard", and no connection shows "NA".
        If ZoneController.ControllerConnected Then
            If MyZoneController.Whois.IsEnhanced = False Then
                tsl_LocalAddress.Text = "Standard"
                tsl_RemoteAddress.Text = ""
            End If
        Else
            tsl_LocalAddress.Text = "NA"
            tsl_RemoteAddress.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Shows the tracking settings (zone length, belt speed and tracking logic) from EditController
    ''' in edit mode, otherwise from MyZoneController. It colours zone length, speed and logic name
    ''' against MyZoneController.
    ''' </summary>
    Public Sub RefillFormTracking()

        Dim DivertID As Double
        Dim MenuText As String
        Dim ZoneLength As Integer
        Dim SpeedCode As Integer
        Dim EnhancedDivertID As Double
        Dim MainDivertID As String
        Dim ZoneLengthText As String
        Dim SpeedText As String
        Dim TrackLogicDetailText As String = ""
        If EditMode Then
            With EditController.EnhancedLogic
                ZoneLength = .ZoneLength
                SpeedCode = .SpeedCode
                ' The divert ID mask bytes are combined low byte first, in the same way as the
                ' configuration divert ID.
                DivertID = .DivertIDMask(0) + (.DivertIDMask(1) * 256) + (.DivertIDMask(2) * 65536) + (.DivertIDMask(3) * 16777216)
            End With

        Else
            With MyZoneController.EnhancedLogic
                ZoneLength = .ZoneLength
                SpeedCode = .SpeedCode
                DivertID = .DivertIDMask(0) + (.DivertIDMask(1) * 256) + (.DivertIDMask(2) * 65536) + (.DivertIDMask(3) * 16777216)
            End With
        End If
        With MyZoneController.EnhancedLogic
            EnhancedDivertID = .DivertIDMask(0) + (.DivertIDMask(1) * 256) + (.DivertIDMask(2) * 65536) + (.DivertIDMask(3) * 16777216)
        End With

        ' ToString adds no leading space, unlike the Str calls used for the parameter labels.
        ZoneLengthText = ZoneLength.ToString & " inches"
        lbl_ZoneLength.Text = ZoneLengthText
        If SpeedCode = 0 Then
            SpeedText = "Tracking not active"
        Else
            ' A speed code gives feet per minute as 60 / ((code + 15) * 0.00125) / 12. For
            ' example, code 65 gives 80*0.00125 = 0.1, then 1/0.1 = 10, then 600/12 = 50 FPM.
            ' Assigning the Double to an Integer rounds to nearest rather than truncating.
            Dim SpeedCodeInt As Integer = ((1 / ((SpeedCode + 15) * 0.00125)) * 60) / 12

            SpeedText = SpeedCodeInt.ToString & " FPM"
        End If
        lbl_Speed.Text = SpeedText
        MainDivertID = DivertID.ToString
        If EditMode Then
            EditTrackingLogicText = TrackLogicMethods.IdentifyCurrentLogic
            lbl_TrackFunction.Text = EditTrackingLogicText
        Else
            MyTrackingLogicText = TrackLogicMethods.IdentifyCurrentLogic
            lbl_TrackFunction.Text = MyTrackingLogicText
        End If
        ' Tracking logic has three slots (0 to 2), one fewer than the four special logic slots
        ' listed in RefillFormParameters. The same "Empty" and "DoNotDisplay" filtering applies,
        ' and any other result clears the tooltip.
        If TrackLogicMethods.IdentifyCurrentLogic = "Multiple..." Then
            For x As Integer = 0 To 2
                If TrackLogicMethods.LoadedLogic(x) <> "Empty" And TrackLogicMethods.LoadedLogic(x) <> "DoNotDisplay" Then
                    MenuText = TrackLogicMethods.LoadedLogic(x)
                    TrackLogicDetailText = TrackLogicDetailText & MenuText & vbNewLine
                End If
            Next
        End If
        ToolTip1.SetToolTip(lbl_TrackFunction, TrackLogicDetailText)


        ' Only zone length, speed code and the identified logic name are coloured; the divert ID
        ' mask is not compared here.
        If ZoneLength <> MyZoneController.EnhancedLogic.ZoneLength Then
            lbl_ZoneLength.ForeColor = Color.Red
        Else
            lbl_ZoneLength.ForeColor = Color.Black
        End If

        If SpeedCode <> MyZoneController.EnhancedLogic.SpeedCode Then
            lbl_Speed.ForeColor = Color.Red
        Else
            lbl_Speed.ForeColor = Color.Black
        End If
        ' As with special logic, the tracking logic label compares names. Outside edit mode it is
        ' always black.
        If EditMode Then
            If MyTrackingLogicText = EditTrackingLogicText Then
                lbl_TrackFunction.ForeColor = Color.Black
            Else
                lbl_TrackFunction.ForeColor = Color.Red
            End If
        Else
            lbl_TrackFunction.ForeColor = Color.Black
        End If


    End Sub
    ''' <summary>
    ''' Handles a click on an address menu item by turning its text back into a device address and
    ''' connecting to it.
    ''' </summary>
    Private Sub AddressItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)


        ' The text is read late-bound and trimmed, and its first space-separated token is
        ' converted with CInt, then the 2048 offset is added back. For example, " 5 (Local)
        ' (Tracking)" gives "5", so RemoteAddress becomes 2053. A non-numeric first token makes
        ' CInt throw InvalidCastException.
        RemoteAddress = CInt(CStr(sender.text).Trim().Split(" "c)(0)) + 2048

        ConnectToAddress()
    End Sub
#End Region

End Class
