' Drives the main form's controller view. It turns a loaded configuration (ConfigFiles) into
' preview label text and, while a controller is connected, marks in red each setting that differs
' from what the controller last reported. It also locates a controller over USB or by probing
' serial ports, and wraps the read, write, clone and diagnostics-reset requests. Most requests
' call UpdateStatus once before and once after, so the "Waiting for response..." line appears and
' clears in pairs. Reads fill MyZoneController's cached blocks and refill the form on success,
' while most writes send the edited copy held in EditController. Network-wide actions wait for a
' Yes in a confirmation dialog before the matching Send routine runs.
Imports System.IO.Ports

Partial Public Class Genesis
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the preview in three passes. It copies the loaded configuration into locals, turns
    ''' each code into label text, and then, only while connected, colors each label against the
    ''' controller's cached values. A code outside the listed cases falls into its Case Else text,
    ''' so an unexpected value shows as the last option rather than raising an error. It reads both
    ''' ConfigFiles and MyZoneController, so call it again after either of them changes.
    ''' </summary>
    Public Sub RefillFormPreview()

        Dim AccumulationDelayPreview As Integer
        Dim AccumulationDelayPreviewText As String
        Dim AuxInModePreview As Integer
        Dim AuxInModePreviewText As String
        Dim AuxOutModePreview As Integer
        Dim AuxOutModePreviewText As String
        Dim AuxOutPolarityPreview As Integer
        Dim BlockedStoppedPolarityPreview As Integer
        Dim BlockedStoppedPolarityPreviewText As String
        Dim DiffusePreview As Integer
        Dim DiffusePreviewText As String
        ' The divert IDs are assembled from four bytes into a Double. A Double holds the full
        ' unsigned 32-bit range, which an Integer would overflow above 2147483647.
        Dim DivertIDPreview As Double
        Dim ConnectedDivertID As Double
        Dim DivertIDMaskPreview As Double
        Dim DivertIDMaskPreviewText As String
        Dim DivertIDPreviewText As String
        ' Eight channel function codes, indexed 0 to 7 here and labelled Ch1 to Ch8 in the tooltip
        ' built further down.
        Dim IOP(7) As Integer
        Dim JamProtectionPreview As Integer
        Dim JamProtectionPreviewText As String
        Dim LoadZonePreview As Integer
        Dim LoadZonePreviewText As String
        Dim LogicOutPolarityPreview As Integer
        Dim LogicOutPolarityPreviewText As String
        Dim SensorConfigurationPreview As Integer
        Dim SensorConfigurationPreviewText As String
        Dim SingulateSlugPreview As Integer
        Dim SingulateSlugPreviewText As String
        Dim SleepTimerPreview As Integer
        Dim SleepTimerPreviewText As String
        Dim SpeedCodePreview As Integer
        Dim SpeedPreviewText As String
        Dim TransOutPolarityPreview As Integer
        Dim TransOutPolarityPreviewText As String
        Dim UnloadZonePreview As Integer
        Dim UnloadZonePreviewText As String
        Dim ZoneLengthPreview As Integer
        Dim ZoneLengthPreviewText As String
        Dim ZoneOperatingModePreview As Integer
        Dim ZoneOperatingModePreviewText As String
        Dim ZoneOutputModePreview As Integer
        Dim ZoneOutputModePreviewText As String
        Dim ZoneStopModePreview As Integer
        Dim ZoneStopModePreviewText As String
        Dim ZoneStopPolarityPreview As Integer
        Dim IOPCycleCounter As Integer

        'save off the configuration for cloning
        With ConfigFiles
            SingulateSlugPreview = .SingulateSlug
            AccumulationDelayPreview = .AccumulationDelay
            ZoneOutputModePreview = .ZoneOutputMode
            JamProtectionPreview = .JamProtection
            SensorConfigurationPreview = .SensorConfiguration
            ZoneOperatingModePreview = .ZoneOperatingMode
            DiffusePreview = .DiffuseSensitivity
            SleepTimerPreview = .SleepTimer
            UnloadZonePreview = .UnloadingTimer
            ZoneStopModePreview = .ZoneStopMode
            LoadZonePreview = .LoadingTimer
            AuxOutModePreview = .AuxOutMode
            ZoneStopPolarityPreview = .ZoneStopPolarity
            AuxInModePreview = .AuxInMode

            AuxOutPolarityPreview = .AuxOutPolarity
            TransOutPolarityPreview = .TransOutPolarity
            BlockedStoppedPolarityPreview = .BlockedStoppedPolarity
            LogicOutPolarityPreview = .LogicOutPolarity


            IOP = .IOP

            ZoneLengthPreview = .ZoneLength
            SpeedCodePreview = .SpeedCode


            ' Byte 0 is the least significant. For example, bytes 1, 2, 0, 0 give 1 + 2*256 = 513,
            ' and four bytes of 255 give 4294967295.
            DivertIDMaskPreview = .DivertIDMask(0) _
                  + .DivertIDMask(1) * 256.0 _
                  + .DivertIDMask(2) * 65536.0 _
                  + .DivertIDMask(3) * 16777216.0

            DivertIDPreview = .DivertID(0) _
                    + .DivertID(1) * 256.0 _
                    + .DivertID(2) * 65536.0 _
                    + .DivertID(3) * 16777216.0


        End With

        'the controller can change while in edit mode
        With MyZoneController.Configuration
            ' Uses the same byte order as the file values, so the two Doubles can be compared
            ' directly when the divert ID label is colored.
            ConnectedDivertID = .DivertID(0) _
                + .DivertID(1) * 256.0 _
                + .DivertID(2) * 65536.0 _
                + .DivertID(3) * 16777216.0
        End With

        'start updating the screen
        '******************************************************

        'update the group box name
        If (ConfigFiles.Type = 1) Or (ConfigFiles.Type = 5) Then
            ' Types 1 and 5 title the group box with the model name. Every other type shows the
            ' name of the file last chosen in OpenFileDialog1.
            Me.gbxPreview.Text = ConfigFiles.Model
        Else
            With OpenFileDialog1
                ' LastIndexOf is zero-based and Mid is one-based, so adding 2 starts just past the
                ' final backslash. For C:\x\y.cfg the backslash is at index 4, Mid starts at
                ' position 6, and the result is y.cfg. With no backslash the start is 1, so the
                ' whole name is kept.
                Me.gbxPreview.Text = Mid(.FileName, .FileName.LastIndexOf("\") + 2, Len(.FileName))
            End With
        End If

        'update the singulate slug box
        Select Case SingulateSlugPreview
            ' Codes 0 and 1 have their own text. A value of 2, or anything higher, reads as Slug
            ' Only.
            Case 0
                SingulateSlugPreviewText = "Follow External Signal"
            Case 1
                SingulateSlugPreviewText = "Singulate Only"
            Case Else
                SingulateSlugPreviewText = "Slug Only"
        End Select
        lblSingulateSlugPreview.Text = SingulateSlugPreviewText

        'update the accumulation box
        Select Case AccumulationDelayPreview
            Case 0
                AccumulationDelayPreviewText = "Disabled"
            Case 1
                AccumulationDelayPreviewText = "Delay Zone Accumulation"
            Case Else
                AccumulationDelayPreviewText = "Delay During Transport Only"
        End Select
        lblAccumDelayPreview.Text = AccumulationDelayPreviewText

        'update the zone output mode box
        Select Case ZoneOutputModePreview
            Case 0
                ZoneOutputModePreviewText = "Off To Stop"
            Case Else
                ZoneOutputModePreviewText = "On To Stop"
        End Select
        lblZoneOutModePreview.Text = ZoneOutputModePreviewText

        'update the jam protection box
        Select Case JamProtectionPreview
            Case 0
                JamProtectionPreviewText = "Jam Protection Disabled"
            Case Else
                JamProtectionPreviewText = "Jam Protection Enabled"
        End Select
        lblJamProtectionPreview.Text = JamProtectionPreviewText

        'update the sensor configuration box
        Select Case SensorConfigurationPreview
            Case 0
                SensorConfigurationPreviewText = "Sensor #1 Only"
            Case 1
                SensorConfigurationPreviewText = "Sensor #2 Only"
            Case 2
                SensorConfigurationPreviewText = "Sensor #1 AND #2"
            Case Else
                SensorConfigurationPreviewText = "Sensor #1 OR #2"
        End Select
        lblSensorConfigPreview.Text = SensorConfigurationPreviewText

        'update the zone operating mode box
        Select Case ZoneOperatingModePreview
            Case 0
                ZoneOperatingModePreviewText = "Fixed Zone Length"
            Case Else
                ZoneOperatingModePreviewText = "Dynamic Zone Length"
        End Select
        lblZoneOperatingModePreview.Text = ZoneOperatingModePreviewText

        'update the diffuse sensitivity box
        DiffusePreviewText = Str(DiffusePreview + 1)
        ' The sensitivity is stored zero-based and shown one-based, so a stored 0 displays as
        ' level 1. Str puts a leading space before non-negative numbers, so the label reads " 1".
        lblDiffusePreview.Text = DiffusePreviewText

        'update the sleep timer box
        Select Case SleepTimerPreview
            Case 0
                SleepTimerPreviewText = "Disabled"
            Case Else
                ' Zero means the timer is off. Any other value is shown in seconds, with Str's
                ' leading space, so 30 becomes " 30 Seconds". The unload and load timers below
                ' follow the same rule.
                SleepTimerPreviewText = Str(SleepTimerPreview) + " Seconds"
        End Select
        lblSleepTimerPreview.Text = SleepTimerPreviewText

        'update the unload zone after timer box
        Select Case UnloadZonePreview
            Case 0
                UnloadZonePreviewText = "Disabled"
            Case Else
                UnloadZonePreviewText = Str(UnloadZonePreview) + " Seconds"
        End Select
        lblUnloadZonePreview.Text = UnloadZonePreviewText

        'update the zone stop mode box
        Select Case ZoneStopModePreview
            Case 0
                ZoneStopModePreviewText = "Static"
            Case Else
                ' A nonzero stop mode is shown as a box count, so 2 gives " 2 Box Release".
                ZoneStopModePreviewText = Str(ZoneStopModePreview) + " Box Release"
        End Select
        lblZoneStopModePreview.Text = ZoneStopModePreviewText

        'update the load zone after timer box
        Select Case LoadZonePreview
            Case 0
                LoadZonePreviewText = "Disabled"
            Case Else
                LoadZonePreviewText = Str(LoadZonePreview) + " Seconds"
        End Select
        lblLoadZonePreview.Text = LoadZonePreviewText

        'update the special logic box
        PreviewSpecialLogicText = LogicMethods.IdentifyCurrentLogic()
        ' The identified logic text is kept in a form-level field so the color check below can
        ' compare it with the edit-mode text or the controller's text.
        lblSpecialLogicPreview.Text = PreviewSpecialLogicText

        Dim TempString As String
        Dim SpecialLogicCounter As Integer
        Dim SpecialLogicTooltipString As String = ""

        'update the special logic tooltip box
        If (LogicMethods.IdentifyCurrentLogic() = "Multiple...") Then
            ' The tooltip lists the individual logic names only when IdentifyCurrentLogic reports
            ' "Multiple...". In that case the four slots are scanned, the placeholders Empty and
            ' DoNotDisplay are left out, and each name ends with CR LF. Otherwise the tooltip is
            ' set to an empty string, which replaces any text left from an earlier refresh.
            For SpecialLogicCounter = 0 To 3
                If ((Not (LogicMethods.LoadedLogic(SpecialLogicCounter) = "Empty")) And (Not (LogicMethods.LoadedLogic(SpecialLogicCounter) = "DoNotDisplay"))) Then
                    TempString = LogicMethods.LoadedLogic(SpecialLogicCounter)
                    SpecialLogicTooltipString = SpecialLogicTooltipString + TempString + Chr(13) + Chr(10)
                End If
            Next
        End If
        ToolTip1.SetToolTip(lblSpecialLogicPreview, SpecialLogicTooltipString)

        'update the Aux Out mode box
        Select Case TransOutPolarityPreview
            ' The polarity suffixes are built first and then attached only to the aux out modes
            ' that use them. Beam status takes the transducer polarity, blocked/stopped takes its
            ' own polarity, configurable logic takes the logic polarity, and direction of flow
            ' takes none. Zero reads as NO and any other value as NC.
            Case Is = 0
                TransOutPolarityPreviewText = " (NO)"
            Case Else
                TransOutPolarityPreviewText = " (NC)"
        End Select

        Select Case BlockedStoppedPolarityPreview
            Case Is = 0
                BlockedStoppedPolarityPreviewText = " (NO)"
            Case Else
                BlockedStoppedPolarityPreviewText = " (NC)"
        End Select

        Select Case LogicOutPolarityPreview
            Case Is = 0
                LogicOutPolarityPreviewText = " (NO)"
            Case Else
                LogicOutPolarityPreviewText = " (NC)"
        End Select

        Dim ZoneStopPolarityPreviewText As String

        ' With no controller connected, the zone stop polarity suffix is always shown.
        If ZoneController.ControllerConnected = False Then
            Select Case ZoneStopPolarityPreview
                Case Is = 0
                    ZoneStopPolarityPreviewText = " (Active to Stop)"
                Case Else
                    ZoneStopPolarityPreviewText = " (Active to Run)"
            End Select
        Else
            ' While connected, the suffix shows only for a firmware revision above 1.97 or below
            ' 1. Revisions from 1 through 1.97 get an empty suffix, so 1.5 shows a plain "Zone
            ' Stop" while 1.98 shows " (Active to Stop)" or " (Active to Run)".
            If (CSng(MyZoneController.Whois.FirmwareRevision) > 1.97F) Or (CSng(MyZoneController.Whois.FirmwareRevision) < 1) Then
                Select Case ZoneStopPolarityPreview
                    Case Is = 0
                        ZoneStopPolarityPreviewText = " (Active to Stop)"
                    Case Else
                        ZoneStopPolarityPreviewText = " (Active to Run)"
                End Select
            Else
                ZoneStopPolarityPreviewText = ""
            End If
        End If


        ' Codes 0, 1 and 2 have their own text. A value of 3 or anything higher reads as
        ' Configurable Logic Output with the logic polarity suffix.
        Select Case AuxOutModePreview
            Case Is = 0
                AuxOutModePreviewText = "Photo-eye Beam Status" + TransOutPolarityPreviewText
            Case Is = 1
                AuxOutModePreviewText = "Zone Blocked and Stopped" + BlockedStoppedPolarityPreviewText
            Case Is = 2
                AuxOutModePreviewText = "Direction of Flow"
            Case Else
                AuxOutModePreviewText = "Configurable Logic Output" + LogicOutPolarityPreviewText
        End Select
        lblAuxOutModePreview.Text = AuxOutModePreviewText

        ' Codes 0 to 3 have their own text and any value from 4 up reads as Directional Input.
        ' Only Zone Stop carries the polarity suffix worked out above.
        Select Case AuxInModePreview
            Case Is = 0
                AuxInModePreviewText = "Zone Stop" + ZoneStopPolarityPreviewText
            Case Is = 1
                AuxInModePreviewText = "Slug Input"
            Case Is = 2
                AuxInModePreviewText = "Wake-Up Input"
            Case Is = 3
                AuxInModePreviewText = "Configurable Logic Input"
            Case Else
                AuxInModePreviewText = "Directional Input"
        End Select
        lblAuxInModePreview.Text = AuxInModePreviewText

        'Identify IOP functions
        SpecialLogicTooltipString = ""
        ' The tooltip string is cleared and reused here for the I/O point summary, after the
        ' special logic tooltip has already been set. Each nonzero channel adds a "ChN: function"
        ' line, with N counted from 1. For example, code &H1 at index 0 and &HB at index 7 give
        ' "Ch1: Zone Stop Input" and "Ch8: Logic Output". Codes 6, 7 and values above &HF match no
        ' case, so those channels add no line.
        For IOPCycleCounter = 0 To 7
            If Not (IOP(IOPCycleCounter) = &H0) Then

                'update the io point function box
                Select Case IOP(IOPCycleCounter)
                    Case Is = &H1
                        SpecialLogicTooltipString = SpecialLogicTooltipString + "Ch" + (IOPCycleCounter + 1).ToString + ": " + "Zone Stop Input" + Chr(13) + Chr(10)
                    Case Is = &H2
                        SpecialLogicTooltipString = SpecialLogicTooltipString + "Ch" + (IOPCycleCounter + 1).ToString + ": " + "Slug Control Input" + Chr(13) + Chr(10)
                    Case Is = &H3
                        SpecialLogicTooltipString = SpecialLogicTooltipString + "Ch" + (IOPCycleCounter + 1).ToString + ": " + "Zone Wake-Up Input" + Chr(13) + Chr(10)
                    Case Is = &H4
                        SpecialLogicTooltipString = SpecialLogicTooltipString + "Ch" + (IOPCycleCounter + 1).ToString + ": " + "Logic Input" + Chr(13) + Chr(10)
                    Case Is = &H5
                        SpecialLogicTooltipString = SpecialLogicTooltipString + "Ch" + (IOPCycleCounter + 1).ToString + ": " + "Directional Control Input" + Chr(13) + Chr(10)
                    Case Is = &H8
                        SpecialLogicTooltipString = SpecialLogicTooltipString + "Ch" + (IOPCycleCounter + 1).ToString + ": " + "Transducer Output" + Chr(13) + Chr(10)
                    Case Is = &H9
                        SpecialLogicTooltipString = SpecialLogicTooltipString + "Ch" + (IOPCycleCounter + 1).ToString + ": " + "Blocked/Stopped Output" + Chr(13) + Chr(10)
                    Case Is = &HA
                        SpecialLogicTooltipString = SpecialLogicTooltipString + "Ch" + (IOPCycleCounter + 1).ToString + ": " + "Directional Output" + Chr(13) + Chr(10)
                    Case Is = &HB
                        SpecialLogicTooltipString = SpecialLogicTooltipString + "Ch" + (IOPCycleCounter + 1).ToString + ": " + "Logic Output" + Chr(13) + Chr(10)
                    Case Is = &HC
                        SpecialLogicTooltipString = SpecialLogicTooltipString + "Ch" + (IOPCycleCounter + 1).ToString + ": " + "Jam Detected Output" + Chr(13) + Chr(10)
                    Case Is = &HD
                        SpecialLogicTooltipString = SpecialLogicTooltipString + "Ch" + (IOPCycleCounter + 1).ToString + ": " + "Short Circuit Output" + Chr(13) + Chr(10)
                    Case Is = &HE
                        SpecialLogicTooltipString = SpecialLogicTooltipString + "Ch" + (IOPCycleCounter + 1).ToString + ": " + "Low Voltage Output" + Chr(13) + Chr(10)
                    Case Is = &HF
                        SpecialLogicTooltipString = SpecialLogicTooltipString + "Ch" + (IOPCycleCounter + 1).ToString + ": " + "Over-Current Output" + Chr(13) + Chr(10)
                End Select
            End If
        Next
        ' A configuration with every channel at zero leaves this tooltip empty.
        ToolTip1.SetToolTip(lblIOPPreview, SpecialLogicTooltipString)

        'update the zonelength box
        ZoneLengthPreviewText = (ZoneLengthPreview.ToString) + " inches"
        ' The zone length is shown in whole inches using ToString, so no leading space is added,
        ' unlike the Str-based labels.
        lblZoneLengthPreview.Text = ZoneLengthPreviewText

        'update the Speed box
        If SpeedCodePreview = 0 Then
            SpeedPreviewText = "Tracking not active"
        Else
            ' A speed code of 0 means tracking is off. Otherwise the figure is 60 / (12 * (code +
            ' 15) * 0.00125), rounded by CInt. For example, code 65 gives 80 * 0.00125 = 0.1, then
            ' 1 / 0.1 = 10, times 60 = 600, divided by 12 = 50, shown as "50 FPM". Larger codes
            ' give lower speeds, and CInt rounds halves to the even integer.
            SpeedPreviewText = CInt((1 / ((SpeedCodePreview + 15) * 0.00125) * 60) / 12).ToString + " FPM"
        End If
        lblSpeedPreview.Text = SpeedPreviewText

        'update the divert box
        DivertIDMaskPreviewText = DivertIDMaskPreview.ToString
        'update the track function box
        PreviewTrackingLogictext = TrackLogicMethods.IdentifyCurrentLogic()
        ' The track function text is kept in a form-level field for the edit-mode and controller
        ' comparison further down.
        lblTrackFunctionPreview.Text = PreviewTrackingLogictext

        Dim TrackFunctionCounter As Integer
        Dim TrackFunctionTooltipString As String = ""
        Dim TrackFunctionName As String

        'update the track function tooltip box
        If (TrackLogicMethods.IdentifyCurrentLogic() = "Multiple...") Then
            ' This follows the same tooltip pattern as special logic, but over three track slots
            ' (0 to 2). A single function or none leaves the tooltip empty.
            For TrackFunctionCounter = 0 To 2
                If ((Not (TrackLogicMethods.LoadedLogic(TrackFunctionCounter) = "Empty")) And (Not (TrackLogicMethods.LoadedLogic(TrackFunctionCounter) = "DoNotDisplay"))) Then
                    TrackFunctionName = TrackLogicMethods.LoadedLogic(TrackFunctionCounter)
                    TrackFunctionTooltipString = TrackFunctionTooltipString + TrackFunctionName + Chr(13) + Chr(10)
                End If
            Next
        End If
        ' This runs even for configuration types whose tracking labels are blanked at the end, so
        ' a hidden label can still carry a tooltip.
        ToolTip1.SetToolTip(lblTrackFunctionPreview, TrackFunctionTooltipString)

        DivertIDPreviewText = DivertIDPreview.ToString
        lblDivertIDPreview.Text = DivertIDPreviewText
        ' Colors are changed only while connected. When disconnected, each label keeps whatever
        ' color the last connected refresh gave it. The first group compares against
        ' MyZoneController.G3Parameters, so these colors are only as current as the last
        ' GetParameterInfo read.
        If ZoneController.ControllerConnected = True Then

            'turn red text on for anything that is different from what's in the controller
            If SingulateSlugPreview <> MyZoneController.G3Parameters.SingulateSlug Then
                Me.lblSingulateSlugPreview.ForeColor = Color.Red
            Else
                Me.lblSingulateSlugPreview.ForeColor = Color.Black
            End If
            If AccumulationDelayPreview <> MyZoneController.G3Parameters.AccumulationDelay Then
                Me.lblAccumDelayPreview.ForeColor = Color.Red
            Else
                Me.lblAccumDelayPreview.ForeColor = Color.Black
            End If
            If ZoneOutputModePreview <> MyZoneController.G3Parameters.ZoneOutputMode Then
                Me.lblZoneOutModePreview.ForeColor = Color.Red
            Else
                Me.lblZoneOutModePreview.ForeColor = Color.Black
            End If
            If JamProtectionPreview <> MyZoneController.G3Parameters.JamProtection Then
                Me.lblJamProtectionPreview.ForeColor = Color.Red
            Else
                Me.lblJamProtectionPreview.ForeColor = Color.Black
            End If
            If SensorConfigurationPreview <> MyZoneController.G3Parameters.SensorConfiguration Then
                Me.lblSensorConfigPreview.ForeColor = Color.Red
            Else
                Me.lblSensorConfigPreview.ForeColor = Color.Black
            End If
            If ZoneOperatingModePreview <> MyZoneController.G3Parameters.ZoneOperatingMode Then
                Me.lblZoneOperatingModePreview.ForeColor = Color.Red
            Else
                Me.lblZoneOperatingModePreview.ForeColor = Color.Black
            End If
            If DiffusePreview <> MyZoneController.G3Parameters.DiffuseSensitivity Then
                Me.lblDiffusePreview.ForeColor = Color.Red
            Else
                Me.lblDiffusePreview.ForeColor = Color.Black
            End If
            If SleepTimerPreview <> MyZoneController.G3Parameters.SleepTimer Then
                Me.lblSleepTimerPreview.ForeColor = Color.Red
            Else
                Me.lblSleepTimerPreview.ForeColor = Color.Black
            End If
            If UnloadZonePreview <> MyZoneController.G3Parameters.UnloadingTimer Then
                Me.lblUnloadZonePreview.ForeColor = Color.Red
            Else
                Me.lblUnloadZonePreview.ForeColor = Color.Black
            End If

            If ZoneStopModePreview <> MyZoneController.G3Parameters.ZoneStopMode Then
                Me.lblZoneStopModePreview.ForeColor = Color.Red
            Else
                Me.lblZoneStopModePreview.ForeColor = Color.Black
            End If
            If LoadZonePreview <> MyZoneController.G3Parameters.LoadingTimer Then
                Me.lblLoadZonePreview.ForeColor = Color.Red
            Else
                Me.lblLoadZonePreview.ForeColor = Color.Black
            End If
            ' In edit mode, the special logic text is compared with the text being edited, so a
            ' change turns the label red while the user works. Outside edit mode it is compared
            ' with the text recorded for the controller.
            If EditMode Then
                'live update
                If PreviewSpecialLogicText = EditSpecialLogicText Then
                    Me.lblSpecialLogicPreview.ForeColor = Color.Black
                Else
                    Me.lblSpecialLogicPreview.ForeColor = Color.Red
                End If
            Else
                If PreviewSpecialLogicText = MySpecialLogicText Then
                    Me.lblSpecialLogicPreview.ForeColor = Color.Black
                Else
                    Me.lblSpecialLogicPreview.ForeColor = Color.Red
                End If
            End If
            ' The aux out label turns red if the mode or any of the three output polarities
            ' differs. This includes polarities that the current mode's text does not show, so a
            ' hidden polarity difference still flags the label.
            If (AuxOutModePreview <> MyZoneController.Configuration.AuxOutMode) Or (TransOutPolarityPreview <> MyZoneController.Configuration.TransOutPolarity) Or (BlockedStoppedPolarityPreview <> MyZoneController.Configuration.BlockedStoppedPolarity) Or (LogicOutPolarityPreview <> MyZoneController.Configuration.LogicOutPolarity) Then
                Me.lblAuxOutModePreview.ForeColor = Color.Red
            Else
                Me.lblAuxOutModePreview.ForeColor = Color.Black
            End If
            ' Aux in likewise flags a zone stop polarity difference even when the firmware check
            ' above left the suffix empty.
            If (AuxInModePreview <> MyZoneController.Configuration.AuxInMode) Or (ZoneStopPolarityPreview <> MyZoneController.Configuration.ZoneStopPolarity) Then
                Me.lblAuxInModePreview.ForeColor = Color.Red
            Else
                Me.lblAuxInModePreview.ForeColor = Color.Black
            End If
            ' Zone length, speed code and track function are compared with EnhancedLogic, which
            ' GetTrackingParameterInfo fills.
            If ZoneLengthPreview <> MyZoneController.EnhancedLogic.ZoneLength Then
                Me.lblZoneLengthPreview.ForeColor = Color.Red
            Else
                Me.lblZoneLengthPreview.ForeColor = Color.Black
            End If
            If SpeedCodePreview <> MyZoneController.EnhancedLogic.SpeedCode Then
                Me.lblSpeedPreview.ForeColor = Color.Red
            Else
                Me.lblSpeedPreview.ForeColor = Color.Black
            End If
            If EditMode Then
                'live update
                If PreviewTrackingLogictext = EditTrackingLogicText Then
                    Me.lblTrackFunctionPreview.ForeColor = Color.Black
                Else
                    Me.lblTrackFunctionPreview.ForeColor = Color.Red
                End If
            Else
                If PreviewTrackingLogictext = MyTrackingLogicText Then
                    Me.lblTrackFunctionPreview.ForeColor = Color.Black
                Else
                    Me.lblTrackFunctionPreview.ForeColor = Color.Red
                End If
            End If
            ' Both values were assembled from four bytes at the top of the method, so a difference
            ' in any one byte turns this label red.
            If DivertIDPreview <> ConnectedDivertID Then
                Me.lblDivertIDPreview.ForeColor = Color.Red
            Else
                Me.lblDivertIDPreview.ForeColor = Color.Black
            End If

        End If
        ' Only types 4 and 5 show the tracking fields. For any other type the four tracking labels
        ' are blanked after their text and colors have been set, so the comparison above has no
        ' visible effect for them.
        If Not (ConfigFiles.Type = 4) And Not (ConfigFiles.Type = 5) Then
            lblZoneLengthPreview.Text = ""
            lblSpeedPreview.Text = ""
            lblTrackFunctionPreview.Text = ""
            lblDivertIDPreview.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Choosing a port from the list points the serial link at that port.
    ''' </summary>
    Private Sub cbo_ComPort_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbo_ComPort.DropDownClosed

        ' Closing the list with nothing selected leaves the current port name unchanged.
        If Not cbo_ComPort.Text = "" Then
            'used to find the com port
            ZoneController.SendReceive.ComPort.PortName = cbo_ComPort.Text
        End If


    End Sub
    ''' <summary>
    ''' Returns True when a controller answers a WhoIs sent with both addresses at 0. If
    ''' SI_GetNumDevices reports no devices, the serial path is taken: the port list is shown and
    ''' tried in order. Otherwise the list is hidden and the USB link is used for a single attempt.
    ''' </summary>
    Public Function CheckForController() As Boolean
        Dim GotWhoIs As Boolean
        Dim CheckCount As Integer
        Dim CheckTimer As Double

        CheckTimer = 0.5

        ' Any runtime error in the search jumps to the handler at the end of the function rather
        ' than propagating to the caller.
        On Error GoTo ErrHandler
        With ZoneController.SendReceive
            Status = SI_GetNumDevices(NumDevices)
            If NumDevices = 0 Then
                .AdapterIsUSB = False
            Else
                .AdapterIsUSB = True
            End If
            If Not .AdapterIsUSB Then
                cbo_ComPort.Visible = True
                ' Ports are tried in list order and the search stops at the first one that
                ' answers; that port is selected in the list. An empty list skips the loop, so
                ' GotWhoIs stays False.
                For CheckCount = 0 To cbo_ComPort.Items.Count - 1

                    .ComPort.PortName = cbo_ComPort.Items(CheckCount)

                    GotWhoIs = MyZoneController.Whois.GetWhoIsInfo(0, 0)

                    If GotWhoIs Then
                        cbo_ComPort.SelectedIndex = CheckCount
                        Exit For
                    End If
                    ' After a failed port, the name is set back to the first list item before the
                    ' next port is tried. If no port answers, the link is left on the first entry.
                    .ComPort.PortName = cbo_ComPort.Items(0)
                Next
            Else
                cbo_ComPort.Visible = False
                ' The USB link is closed and then opened again before the WhoIs is sent.
                .CloseUSB()
                .OpenCom()
                GotWhoIs = MyZoneController.Whois.GetWhoIsInfo(0, 0)
            End If
        End With

        ' CheckComPorts is closed both here and in the error handler, so it ends up closed
        ' whichever way the search finishes.
        CheckComPorts.Close()

        Return GotWhoIs

' Any runtime error above lands here. The message is shown, CheckComPorts is closed, and
' the function returns its default of False.
ErrHandler:
        MessageBox.Show("Error occurred during controller search.")
        CheckComPorts.Close()
    End Function

    ''' <summary>
    ''' A two-state toggle driven by MyMessageControl. The first call writes the waiting text, and
    ''' the next call clears it. Callers therefore call it once before and once after each request.
    ''' An unpaired call leaves the line showing or blank for the next request. When
    ''' MyMessageControl is False and the line already holds other text, nothing changes.
    ''' </summary>
    Private Sub UpdateStatus()
        'this updates the transmit line
        If MyMessageControl = True Then
            ' This is the second call of a pair: it clears the line and resets the flag, so the
            ' next call will show the message again.
            tsl_RemoteStatus.Text = ""
            MyMessageControl = False
        Else
            If tsl_RemoteStatus.Text = "" Then
                tsl_RemoteStatus.Text = "Waiting for response..."
                ' Refresh repaints the form at once, so the message is visible before the request
                ' that follows runs on this same thread.
                Refresh()
                MyMessageControl = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unlike the other read wrappers, this returns False without sending anything when no
    ''' controller is connected. On a failure that is not a remote timeout, it marks the controller
    ''' disconnected. On success, RefillFormWhoIs updates the form from the reply.
    ''' </summary>
    Private Function GetWhoIsInfo() As Boolean
        Dim GotIt As Boolean

        'this is used to connect
        If Not ZoneController.ControllerConnected Then Return False

        'put up the communicating box
        UpdateStatus()
        'starts the send and receive process
        GotIt = MyZoneController.Whois.GetWhoIsInfo(LocalAddress, RemoteAddress)

        'if we got a valid response then continue (else display error)
        If GotIt Then
            'update all the form information
            RefillFormWhoIs()

        Else
            ' A failed reply marks the controller disconnected. On a remote timeout the view falls
            ' back to the local controller instead; any other failure is handled as no controller
            ' connected.
            'reset to look at the last controller you actually got information back from
            If ZoneController.SendReceive.RemoteTimeOut Then
                ' UpdateStatus is called here because the early return skips the call at the end,
                ' which keeps the before-and-after calls paired.
                ResetToLocal()
                UpdateStatus()
                Return GotIt
            Else
                ' Clearing ControllerConnected also makes later calls to this function return
                ' False at once, until something sets the flag again.
                ZoneController.ControllerConnected = False
                NoControllerConnected()
            End If

        End If

        'take down the communicating box
        UpdateStatus()

        ' True only on a valid reply. A timeout returns False early, and other failures reach this
        ' point with False.
        Return GotIt
    End Function

    ''' <summary>
    ''' Sends a WhoIs without the status line, without a form refill and without any failure
    ''' handling.
    ''' </summary>
    Private Sub GetWhoIsForMapping()

        Dim GotIt As Boolean

        ' The Boolean result is not used here.
        GotIt = MyZoneController.Whois.GetWhoIsInfo(LocalAddress, RemoteAddress)

    End Sub

    ''' <summary>
    ''' Reads the parameter block into MyZoneController.G3Parameters and refills the form on
    ''' success. On failure, only a remote timeout triggers ResetToLocal. Other failures leave the
    ''' view unchanged, and the status line is cleared in both cases.
    ''' </summary>
    Private Sub GetParameterInfo()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process
        GotIt = MyZoneController.G3Parameters.GetParameterInfo(LocalAddress, RemoteAddress)

        'if we got a valid response then continue (else display error)
        If GotIt Then
            'update all the form information
            RefillFormParameters()

        Else
            'reset to look at the last controller you actually got information back from
            If ZoneController.SendReceive.RemoteTimeOut Then ResetToLocal()
        End If

        'take down the communicating box
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' Uses the same read pattern for the configuration block, which feeds RefillFormConfig and the
    ''' aux mode and polarity comparisons in the preview. AutoConfigure calls it right after
    ''' GetParameterInfo to read the results back.
    ''' </summary>
    Public Sub GetConfigInfo()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process
        GotIt = MyZoneController.Configuration.GetConfigInfo(LocalAddress, RemoteAddress)

        'if we got a valid response then continue (else display error)
        If GotIt Then
            'update all the form information
            RefillFormConfig()
        Else
            'reset to look at the last controller you actually got information back from
            If ZoneController.SendReceive.RemoteTimeOut Then ResetToLocal()
        End If

        'take down the communicating box
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' Uses the same read pattern for tracking data in EnhancedLogic, which RefillFormTracking and
    ''' the preview's zone length, speed and track comparisons read.
    ''' </summary>
    Public Sub GetTrackingParameterInfo()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process
        GotIt = MyZoneController.EnhancedLogic.GetTrackingParameterInfo(LocalAddress, RemoteAddress)

        'if we got a valid response then continue (else display error)
        If GotIt Then
            'update all the form information
            RefillFormTracking()
        Else
            'reset to look at the last controller you actually got information back from
            If ZoneController.SendReceive.RemoteTimeOut Then ResetToLocal()
        End If

        'take down the communicating box
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' The data comes from EditController, the edited copy, rather than MyZoneController. The
    ''' cached controller values used for the red/black preview therefore stay as last read until a
    ''' read follows. A failed write that timed out remotely returns the view to the local
    ''' controller.
    ''' </summary>
    Private Sub WriteParameterInfo()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process

        GotIt = EditController.G3Parameters.WriteParameterInfo(LocalAddress, RemoteAddress)

        'if we got a valid response then continue (else display error)
        If GotIt = False Then
            'reset to look at the last controller you actually got information back from
            If ZoneController.SendReceive.RemoteTimeOut Then ResetToLocal()
        End If

        'take down the communicating box
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' Same shape as the parameter write, sending EditController's tracking block.
    ''' </summary>
    Private Sub WriteTrackingParameterInfo()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process

        GotIt = EditController.EnhancedLogic.WriteTrackingParameterInfo(LocalAddress, RemoteAddress)

        'if we got a valid response then continue (else display error)
        If GotIt = False Then
            'reset to look at the last controller you actually got information back from
            If ZoneController.SendReceive.RemoteTimeOut Then ResetToLocal()
        End If

        'take down the communicating box
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' The configuration writes from here down share one shape: status on, one write from
    ''' EditController.Configuration, then status off. Unlike the parameter and tracking writes, no
    ''' timeout handling follows them.
    ''' </summary>
    Private Sub WriteAuxInModeInfo()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process

        GotIt = EditController.Configuration.WriteAuxInModeInfo(LocalAddress, RemoteAddress)

        'take down the communicating box
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' Sends the zone stop polarity on its own, separately from the aux in mode.
    ''' </summary>
    Private Sub WriteZoneStopPolarityInfo()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process

        GotIt = EditController.Configuration.WriteZoneStopPolarityInfo(LocalAddress, RemoteAddress)

        'take down the communicating box
        UpdateStatus()
    End Sub

    Private Sub WriteAuxOutModeInfo()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process

        GotIt = EditController.Configuration.WriteAuxOutModeInfo(LocalAddress, RemoteAddress)

        'take down the communicating box
        UpdateStatus()
    End Sub

    Private Sub WriteAuxOutPolarityInfo()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process

        GotIt = EditController.Configuration.WriteAuxOutPolarityInfo(LocalAddress, RemoteAddress)

        'take down the communicating box
        UpdateStatus()
    End Sub

    Private Sub WriteTransOutPolarityInfo()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process

        GotIt = EditController.Configuration.WriteTransOutPolarityInfo(LocalAddress, RemoteAddress)
        'take down the communicating box
        UpdateStatus()
    End Sub

    Private Sub WriteBlockedStoppedPolarityInfo()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process

        GotIt = EditController.Configuration.WriteBlockedStoppedPolarityInfo(LocalAddress, RemoteAddress)

        'take down the communicating box
        UpdateStatus()
    End Sub

    Private Sub WriteLogicOutPolarityInfo()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process

        GotIt = EditController.Configuration.WriteLogicOutPolarityInfo(LocalAddress, RemoteAddress)

        'take down the communicating box
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' Clone protection is written from MyZoneController rather than EditController, so the flag
    ''' sent is the one held in the connected controller's cached configuration.
    ''' </summary>
    Private Sub WriteCloneProtectionInfo()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process

        GotIt = MyZoneController.Configuration.WriteCloneProtectionInfo(LocalAddress, RemoteAddress)

        'take down the communicating box
        UpdateStatus()
    End Sub

    Private Sub WriteIOPInfo()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process
        GotIt = EditController.Configuration.WriteIOPInfo(LocalAddress, RemoteAddress)

        'take down the communicating box
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' Sends the divert ID bytes held in EditController's configuration, the same four bytes that
    ''' the preview assembles into a single number.
    ''' </summary>
    Private Sub WriteDivertID()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process

        GotIt = EditController.Configuration.WriteDivertIDInfo(LocalAddress, RemoteAddress)

        'take down the communicating box
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' Asks for Yes/No confirmation. Only Yes sends the upstream clone; No returns without
    ''' contacting any controller.
    ''' </summary>
    Private Sub CloneUpstream()
        Dim Response As DialogResult

        ' Chr(13) + Chr(10) puts each part of the warning on its own line in the dialog.
        Response = MessageBox.Show("This will replace the settings in all controllers" + Chr(13) + Chr(10) + _
        "upstream from this point with the settings in" + Chr(13) + Chr(10) + _
        "the currently-connected controller, except for" + Chr(13) + Chr(10) + _
        "controllers that have clone protection enabled." + Chr(13) + Chr(10) + _
        "Do you really want to do this?", "Clone settings upstream", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        If Response = DialogResult.Yes Then
            SendCloneUpstream()
        End If



    End Sub
    ''' <summary>
    ''' Same confirm-then-send pattern as the upstream clone, in the downstream direction.
    ''' </summary>
    Private Sub CloneDownstream()
        Dim Response As DialogResult

        Response = MessageBox.Show("This will replace the settings in all controllers" + Chr(13) + Chr(10) + _
        "downstream from this point with the settings in" + Chr(13) + Chr(10) + _
        "the currently-connected controller, except for" + Chr(13) + Chr(10) + _
        "controllers that have clone protection enabled." + Chr(13) + Chr(10) + _
        "Do you really want to do this?", "Clone settings downstream", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        If Response = DialogResult.Yes Then
            SendCloneDownstream()
        End If
    End Sub

    ''' <summary>
    ''' Same confirm-then-send pattern, covering both directions from the connected controller.
    ''' </summary>
    Private Sub CloneBothDirections()
        Dim Response As DialogResult

        Response = MessageBox.Show("This will replace the settings in all controllers" + Chr(13) + Chr(10) + _
        "in both directions from this point with the settings in" + Chr(13) + Chr(10) + _
        "the currently-connected controller, except for" + Chr(13) + Chr(10) + _
        "controllers that have clone protection enabled." + Chr(13) + Chr(10) + _
        "Do you really want to do this?", "Clone settings both directions", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        If Response = DialogResult.Yes Then
            SendCloneBothDirections()
        End If


    End Sub

    ''' <summary>
    ''' Pulls settings from a neighboring controller into this one after a Yes, then reads the
    ''' result back.
    ''' </summary>
    Private Sub AutoConfigure()
        Dim Response As DialogResult

        Response = MessageBox.Show("This will replace the settings in this controller" + Chr(13) + Chr(10) + _
        "with the settings in a neighboring controller." + Chr(13) + Chr(10) + _
        "Do you really want to do this?", "Auto Configure", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        If Response = DialogResult.Yes Then
            ' The half-second Thread.Sleep that follows blocks the UI thread, so the form does not
            ' respond or repaint until the read-back starts.
            ExecuteAutoConfigure()


            'now read the controller back to see that the values were set correctly
            System.Threading.Thread.Sleep(500)
            ' Parameters are read before configuration. Each read refills its own part of the form
            ' and runs its own status on/off pair.
            GetParameterInfo()
            GetConfigInfo()
        End If


    End Sub

    ''' <summary>
    ''' Resets diagnostics only after a Yes. The downstream and both-directions versions below
    ''' differ only in their wording and the Send routine they call.
    ''' </summary>
    Private Sub ResetDiagnosticsUpstream()
        Dim Response As DialogResult

        Response = MessageBox.Show("This will reset the diagnostics information in all zone controllers upstream from here." + Chr(13) + Chr(10) + _
        "Do you really want to do this?", "Reset Diagnostics Upstream", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        If Response = DialogResult.Yes Then
            SendResetDiagnosticsUpstream()
        End If


    End Sub

    Private Sub ResetDiagnosticsDownstream()
        Dim Response As DialogResult

        Response = MessageBox.Show("This will reset the diagnostics information in all zone controllers Downstream from here." + Chr(13) + Chr(10) + _
        "Do you really want to do this?", "Reset Diagnostics Downstream", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        If Response = DialogResult.Yes Then
            SendResetDiagnosticsDownstream()
        End If


    End Sub

    Private Sub ResetDiagnosticsBothDirections()
        Dim Response As DialogResult

        Response = MessageBox.Show("This will reset the diagnostics information in all zone controllers." + Chr(13) + Chr(10) + _
        "Do you really want to do this?", "Reset Diagnostics Both Directions", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        If Response = DialogResult.Yes Then
            SendResetDiagnosticsBothDirections()
        End If


    End Sub

    ''' <summary>
    ''' Sends the clone command addressed with the current local and remote addresses. The result is
    ''' not acted on, and only the status line is toggled around the call.
    ''' </summary>
    Private Sub SendCloneUpstream()
        Dim GotIt As Boolean

        'put up the communicating box

        UpdateStatus()

        'starts the send and receive process
        GotIt = ZoneController.Commands.SendCloneUpstream(LocalAddress, RemoteAddress)

        'take down the communicating box
        UpdateStatus()
    End Sub

    Private Sub SendCloneDownstream()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process
        GotIt = ZoneController.Commands.SendCloneDownstream(LocalAddress, RemoteAddress)

        'take down the communicating box
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' Unlike the one-direction clone commands, this send takes no address arguments.
    ''' </summary>
    Private Sub SendCloneBothDirections()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process
        GotIt = ZoneController.Commands.SendCloneBothDirections()

        'take down the communicating box
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' The tracking clones follow the same confirm-then-send pattern as the full clones, but the
    ''' dialog text limits them to tracking settings.
    ''' </summary>
    Private Sub TrackCloneUpstream()
        Dim Response As DialogResult

        Response = MessageBox.Show("This will replace the tracking settings in all controllers" + Chr(13) + Chr(10) + _
        "upstream from this point with the settings in" + Chr(13) + Chr(10) + _
        "the currently-connected controller, except for" + Chr(13) + Chr(10) + _
        "controllers that have clone protection enabled." + Chr(13) + Chr(10) + _
        "Do you really want to do this?", "Clone settings upstream", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        If Response = DialogResult.Yes Then
            SendTrackCloneUpstream()
        End If



    End Sub
    Private Sub TrackCloneDownstream()
        Dim Response As DialogResult

        Response = MessageBox.Show("This will replace the tracking settings in all controllers" + Chr(13) + Chr(10) + _
        "downstream from this point with the settings in" + Chr(13) + Chr(10) + _
        "the currently-connected controller, except for" + Chr(13) + Chr(10) + _
        "controllers that have clone protection enabled." + Chr(13) + Chr(10) + _
        "Do you really want to do this?", "Clone settings downstream", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        If Response = DialogResult.Yes Then
            SendTrackCloneDownstream()
        End If
    End Sub

    Private Sub TrackCloneBothDirections()
        Dim Response As DialogResult

        Response = MessageBox.Show("This will replace the tracking settings in all controllers" + Chr(13) + Chr(10) + _
        "in both directions from this point with the settings in" + Chr(13) + Chr(10) + _
        "the currently-connected controller, except for" + Chr(13) + Chr(10) + _
        "controllers that have clone protection enabled." + Chr(13) + Chr(10) + _
        "Do you really want to do this?", "Clone settings both directions", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        If Response = DialogResult.Yes Then
            SendTrackCloneBothDirections()
        End If


    End Sub

    ''' <summary>
    ''' Same send shape as SendCloneUpstream, using the tracking clone command with the current
    ''' address pair.
    ''' </summary>
    Private Sub SendTrackCloneUpstream()
        Dim GotIt As Boolean

        'put up the communicating box

        UpdateStatus()

        'starts the send and receive process
        GotIt = ZoneController.Commands.SendTrackCloneUpstream(LocalAddress, RemoteAddress)

        'take down the communicating box
        UpdateStatus()
    End Sub

    Private Sub SendTrackCloneDownstream()
        Dim GotIt As Boolean

        'put up the communicating box
        UpdateStatus()

        'starts the send and receive process
        GotIt = ZoneController.Commands.SendTrackCloneDownstream(LocalAddress, RemoteAddress)

        'take down the communicating box
        UpdateStatus()
    End Sub

End Class
