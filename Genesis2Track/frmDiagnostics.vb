''' <summary>
''' Shows, clears and saves a zone controller's diagnostic counters. On Load and on the Read button,
''' GetDiagnosticInfo asks Genesis.MyZoneController.ReadDiagnostics to read the controller at
''' Genesis.LocalAddress and Genesis.RemoteAddress. Only when that read returns True does
''' FillInDiagnosticInfo turn the minute counts and totals into label text; otherwise the form
''' closes and disposes itself. The Clear button asks Yes/No, sends a reset command and then reads
''' again. Saving builds a text report from the controller identity, the settings shown on the main
''' Genesis form, the logic slots, IOP and tracking data and this form's own labels, then writes it
''' to a file picked in SaveDiagnosticsDialog.
''' </summary>
Public Class frmDiagnostics

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        ' Closed, then disposed: this instance cannot be shown again afterwards.
        Me.Close()
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Reads the diagnostic block from the controller and refreshes the labels only on success.
    ''' Load, the Read button and a successful reset all call it, so a failed read from any of them
    ''' closes the form.
    ''' </summary>
    Private Sub GetDiagnosticInfo()

        Dim RetVal As Boolean
        ' FillInDiagnosticInfo takes every value from ReadDiagnostics' properties, so it runs only
        ' after this call returns True.
        RetVal = Genesis.MyZoneController.ReadDiagnostics.GetDiagnosticInfo(Genesis.LocalAddress, Genesis.RemoteAddress)
        If RetVal Then
            'fill in the fields
            FillInDiagnosticInfo()
        Else
            ' On a failed read the form closes and disposes itself whichever caller started the
            ' read, and no message is shown here.
            Me.Close()
            Me.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Converts the values held by ReadDiagnostics into display text: five durations, each a count
    ''' of minutes, become "d days h hrs m mins" strings, and eight counters become plain numbers.
    ''' All labels are set from these locals only after every value has been read.
    ''' </summary>
    Private Sub FillInDiagnosticInfo()

        'set variables and strings to values
        Dim MinutesBetweenUpErrors As Integer
        Dim HoursBetweenUpErrors As Integer
        Dim DaysBetweenUpErrors As Integer
        Dim strTimeBetweenUpErrors As String
        Dim MinutesBetweenDownErrors As Integer
        Dim HoursBetweenDownErrors As Integer
        Dim DaysBetweenDownErrors As Integer
        Dim strTimeBetweenDownErrors As String
        Dim MinutesBetweenShorts As Integer
        Dim HoursBetweenShorts As Integer
        Dim DaysBetweenShorts As Integer
        Dim strTimeBetweenShorts As String
        Dim strNumberOfActuations As String
        Dim strNumberofUpReceiveErrors As String
        Dim strNumberOfUpTransmitErrors As String
        Dim strNumberOfDownReceiveErrors As String
        Dim strNumberOfDownTransmitErrors As String
        Dim strNumberOfShorts As String
        Dim strNumberOfPowerUps As String
        Dim strNumberOfBrownOuts As String
        Dim MinutesPoweredUp As Integer
        Dim HoursPoweredUp As Integer
        Dim DaysPoweredUp As Integer
        Dim strSinceReset As String
        Dim MinutesSinceReset As Integer
        Dim HoursSinceReset As Integer
        Dim DaysSinceReset As Integer
        Dim strPoweredUp As String

        ' Every property below comes from the ReadDiagnostics object that the last successful
        ' GetDiagnosticInfo call filled.
        With Genesis.MyZoneController.ReadDiagnostics

            'Calculate the time powered up (lifetime)
            DaysPoweredUp = .LifetimePowerOn \ 1440
            ' Each time counter is in minutes, with 1440 per day and 60 per hour. For example 1565
            ' gives 1 day, then 125 left gives 2 hrs, then 5 mins.
            HoursPoweredUp = (.LifetimePowerOn - (DaysPoweredUp * 1440)) \ 60
            ' The minute part is what remains after whole days and hours are removed, so for a
            ' non-negative count it always lies between 0 and 59.
            MinutesPoweredUp = Int(.LifetimePowerOn - (DaysPoweredUp * 1440) - (HoursPoweredUp * 60))
            strPoweredUp = DaysPoweredUp.ToString & " days " & HoursPoweredUp.ToString & " hrs " & MinutesPoweredUp.ToString & " mins"

            'Calculate the time since last reset occurred
            DaysSinceReset = .TimeSinceLastReset \ 1440
            ' The split into days, hours and minutes is the same as above.
            HoursSinceReset = (.TimeSinceLastReset - (DaysSinceReset * 1440)) \ 60
            MinutesSinceReset = Int(.TimeSinceLastReset - (DaysSinceReset * 1440) - (HoursSinceReset * 60))
            strSinceReset = DaysSinceReset.ToString & " days " & HoursSinceReset.ToString & " hrs " & MinutesSinceReset.ToString & " mins"

            'Calculate the difference in time between upstream communication errors 
            DaysBetweenUpErrors = .TimeSinceLastUpstreamError \ 1440
            ' Same split, for example 3000 minutes gives 2 days (2880), then 120 left gives 2 hrs
            ' and 0 mins.
            HoursBetweenUpErrors = (.TimeSinceLastUpstreamError - (DaysBetweenUpErrors * 1440)) \ 60
            MinutesBetweenUpErrors = Int(.TimeSinceLastUpstreamError - (DaysBetweenUpErrors * 1440) - (HoursBetweenUpErrors * 60))
            strTimeBetweenUpErrors = DaysBetweenUpErrors.ToString & " days " & HoursBetweenUpErrors.ToString & " hrs " & MinutesBetweenUpErrors.ToString & " mins"

            'Calculate the difference in time between downstream communication errors 
            DaysBetweenDownErrors = .TimeSinceLastDownstreamError \ 1440
            HoursBetweenDownErrors = (.TimeSinceLastDownstreamError - (DaysBetweenDownErrors * 1440)) \ 60
            MinutesBetweenDownErrors = Int(.TimeSinceLastDownstreamError - (DaysBetweenDownErrors * 1440) - (HoursBetweenDownErrors * 60))
            strTimeBetweenDownErrors = DaysBetweenDownErrors.ToString & " days " & HoursBetweenDownErrors.ToString & " hrs " & MinutesBetweenDownErrors.ToString & " mins"

            'Calculate the difference in time between short circuit tripping 
            DaysBetweenShorts = .TimeSinceLastShortCircuit \ 1440
            ' A count under one hour keeps zero days and hours, for example 59 gives "0 days 0 hrs
            ' 59 mins".
            HoursBetweenShorts = (.TimeSinceLastShortCircuit - (DaysBetweenShorts * 1440)) \ 60
            MinutesBetweenShorts = Int(.TimeSinceLastShortCircuit - (DaysBetweenShorts * 1440) - (HoursBetweenShorts * 60))
            strTimeBetweenShorts = DaysBetweenShorts.ToString & " days " & HoursBetweenShorts.ToString & " hrs " & MinutesBetweenShorts.ToString & " mins"

            ' Counters are shown in plain ToString form, with no grouping or units.
            strNumberOfActuations = .NumberOfZoneActuations.ToString
            strNumberofUpReceiveErrors = .NumberOfUpstreamReceiveErrors.ToString
            strNumberOfUpTransmitErrors = .NumberOfUpstreamTransmitErrors.ToString
            strNumberOfDownReceiveErrors = .NumberOfDownstreamReceiveErrors.ToString
            strNumberOfDownTransmitErrors = .NumberOfDownstreamTransmitErrors.ToString
            strNumberOfShorts = .NumberOfShortCircuits.ToString
            strNumberOfPowerUps = .NumberOfPowerOnResets.ToString
            strNumberOfBrownOuts = .NumberOfBrownOutResets.ToString

        End With

        'pass info to form objects
        lblLifetimePowerUp.Text = strPoweredUp
        ' CreateDiagnosticReport reads these labels back for its Diagnostics section, so the saved
        ' report repeats what the form shows.
        lblLastReset.Text = strSinceReset
        lblLastUpError.Text = strTimeBetweenUpErrors
        lblLastDownError.Text = strTimeBetweenDownErrors
        lblLastShort.Text = strTimeBetweenShorts
        lblNumberOfActuations.Text = strNumberOfActuations
        lblNumberUpRecvErr.Text = strNumberofUpReceiveErrors
        lblNumberUpTransErr.Text = strNumberOfUpTransmitErrors
        lblNumberDownRecvErr.Text = strNumberOfDownReceiveErrors
        lblNumberDownTransErr.Text = strNumberOfDownTransmitErrors
        lblNumberOfShorts.Text = strNumberOfShorts
        lblNumberOfPowerUps.Text = strNumberOfPowerUps
        lblNumberOfBrownOuts.Text = strNumberOfBrownOuts

    End Sub

    ''' <summary>
    ''' Asks the controller to clear its diagnostic counters, then reads them again so the labels
    ''' show the cleared values.
    ''' </summary>
    Private Sub ResetDiagnosticInfo()

        'reset values to zero
        Dim RetVal As Boolean
        ' The reset goes through ZoneController.Commands with the same address pair used for
        ' reading. If it returns False nothing else happens, and the labels keep the values from
        ' the previous read.
        RetVal = ZoneController.Commands.ResetDiagnosticInfo(Genesis.LocalAddress, Genesis.RemoteAddress)
        If RetVal Then
            'Get info (which should have been reset to zero)
            GetDiagnosticInfo()
        End If

    End Sub

    Private Sub frmDiagnostics_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The save dialog starts in the user's Documents folder. This is set before the first
        ' read, so it is in place whatever that read returns.
        SaveDiagnosticsDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments

        ' The first read happens inside Load. If it fails, the form closes and disposes itself
        ' from within this handler.
        GetDiagnosticInfo()


    End Sub

    ''' <summary>
    ''' Reads the controller again on demand. A failed read closes the form, just as it does during
    ''' Load.
    ''' </summary>
    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click

        'Get info
        GetDiagnosticInfo()

    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click

        Dim msgAnswer As DialogResult
        ' The prompt tells the user which two values survive a clear. Only a Yes answer sends the
        ' reset.
        msgAnswer = MessageBox.Show("This will clear all the diagnostic information from this controller except for TIME POWERED UP (LIFETIME)" & vbCrLf & "and NUMBER OF ZONE ACTUATIONS(LIFETIME). Are you sure you want to do this?", "Clear Diagnostic Information", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        If msgAnswer = DialogResult.Yes Then ResetDiagnosticInfo()

    End Sub

    Private Sub btnSaveToText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveToText.Click
        'save info in a log file
        Dim strReport As String
        ' The report is built before the dialog opens, so its Date line records the click, not the
        ' moment the file is written.
        strReport = CreateDiagnosticReport()

        Dim strFilename As String
        If SaveDiagnosticsDialog.ShowDialog() = DialogResult.OK Then
            strFilename = SaveDiagnosticsDialog.FileName
        Else
            ' Cancelling the dialog leaves the file name empty, and the empty name skips writing.
            strFilename = ""
        End If
        If strFilename <> "" Then
            ' A StreamWriter created from a path replaces any existing file rather than appending,
            ' and writes UTF-8 text.
            Dim objStreamW As New System.IO.StreamWriter(strFilename)
            ' WriteLine adds one line break after the closing "*** End of Report ***" marker.
            objStreamW.WriteLine(strReport)
            objStreamW.Close()
        End If

    End Sub

    ''' <summary>
    ''' Builds the whole report by appending to the function's own name, which serves as the return
    ''' value. With no declared type it returns Object, which the caller stores in a String.
    ''' Sections come in a fixed order: header, controller, configuration, special logic, IOP
    ''' (enhanced only), tracking (tracking only) and diagnostics, with each line ending in vbCrLf.
    ''' </summary>
    Private Function CreateDiagnosticReport()

        'Create the report
        CreateDiagnosticReport = "**********************************************" & vbCrLf
        'This is the Genesis version
        CreateDiagnosticReport = CreateDiagnosticReport & "Genesis version: " & My.Application.Info.Version.ToString & vbCrLf
        'insert date
        CreateDiagnosticReport = CreateDiagnosticReport & "Date: " & Now & vbCrLf & vbCrLf
        ' The model number, revisions, date of manufacture and type in this section all come from
        ' MyZoneController.Whois.
        CreateDiagnosticReport = CreateDiagnosticReport & "*** Controller Information:" & vbCrLf & vbCrLf
        'Get controller model no.
        CreateDiagnosticReport = CreateDiagnosticReport & "Model Number: " & Genesis.MyZoneController.Whois.ModelNumber & vbCrLf
        'Get controller firmware rev
        CreateDiagnosticReport = CreateDiagnosticReport & "Firmware Revision: " & Genesis.MyZoneController.Whois.FirmwareRevision & vbCrLf
        'Get controller hardware rev
        CreateDiagnosticReport = CreateDiagnosticReport & "Hardware Revision: " & Genesis.MyZoneController.Whois.HardwareRevision & vbCrLf
        'Get controller DOM
        CreateDiagnosticReport = CreateDiagnosticReport & "Date of Manufacture: " & Genesis.MyZoneController.Whois.DOM & vbCrLf
        'Get controller type
        If Genesis.MyZoneController.Whois.IsEnhanced Then
            ' An enhanced controller is reported as Tracking when Genesis.IsTracking is set and as
            ' Enhanced otherwise. A controller that is not enhanced is Standard whatever
            ' IsTracking holds.
            If Genesis.IsTracking Then
                CreateDiagnosticReport = CreateDiagnosticReport & "Controller Type: Tracking" & vbCrLf & vbCrLf
            Else
                CreateDiagnosticReport = CreateDiagnosticReport & "Controller Type: Enhanced" & vbCrLf & vbCrLf
            End If
        Else
            CreateDiagnosticReport = CreateDiagnosticReport & "Controller Type: Standard" & vbCrLf & vbCrLf
        End If

        'Get controller info
        CreateDiagnosticReport = CreateDiagnosticReport & "*** Configuration Information:" & vbCrLf & vbCrLf
        'Sleep Timer
        CreateDiagnosticReport = CreateDiagnosticReport & "Sleep Timer: " & Genesis.lbl_SleepTimer.Text & vbCrLf
        'Singulate Slug
        CreateDiagnosticReport = CreateDiagnosticReport & "Singulate/Slug: " & Genesis.lbl_SingulateSlug.Text & vbCrLf
        'Output Mode
        CreateDiagnosticReport = CreateDiagnosticReport & "Zone Output Mode: " & Genesis.lbl_ZoneOutMode.Text & vbCrLf
        'Jam protection
        CreateDiagnosticReport = CreateDiagnosticReport & "Jam Protection Status: " & Genesis.lbl_JamProtection.Text & vbCrLf
        'Diffuse Range
        CreateDiagnosticReport = CreateDiagnosticReport & "Diffuse Range Setting: " & Genesis.lbl_Diffuse.Text & vbCrLf
        'Zone Operating Mode
        CreateDiagnosticReport = CreateDiagnosticReport & "Zone Operating Mode: " & Genesis.lbl_ZoneOperatingMode.Text & vbCrLf
        'Sensor Operating Mode
        CreateDiagnosticReport = CreateDiagnosticReport & "Sensor Configuration: " & Genesis.lbl_SensorConfig.Text & vbCrLf
        'Accumulation Delay
        CreateDiagnosticReport = CreateDiagnosticReport & "Accumulation Delay: " & Genesis.lbl_AccumDelay.Text & vbCrLf
        'Loading Zone Function
        CreateDiagnosticReport = CreateDiagnosticReport & "Loading Zone Function: " & Genesis.lbl_LoadZone.Text & vbCrLf
        'Unloading Zone Function
        CreateDiagnosticReport = CreateDiagnosticReport & "Unloading Zone Function: " & Genesis.lbl_UnloadZone.Text & vbCrLf
        'Aux. Input Function
        CreateDiagnosticReport = CreateDiagnosticReport & "Auxillary Input Mode: " & Genesis.lbl_AuxInMode.Text & vbCrLf
        'Aux. Output Function
        CreateDiagnosticReport = CreateDiagnosticReport & "Auxillary Ouput Mode: " & Genesis.lbl_AuxOutMode.Text & vbCrLf

        ' The configuration values above are copied from the text of labels on the main Genesis
        ' form, so they match what that form currently displays.
        CreateDiagnosticReport = CreateDiagnosticReport & vbCrLf
        'get logic
        Dim tmpString As String
        Dim intMaxLogic As Integer
        Dim intLoadedLogic As Integer
        ' When no special logic is current, the header line ends in "Empty". Otherwise it ends
        ' bare, and the loaded slots follow one per line, each indented three spaces.
        CreateDiagnosticReport = CreateDiagnosticReport & "Special Logic: "
        If Genesis.LogicMethods.IdentifyCurrentLogic = "Empty" Then
            CreateDiagnosticReport = CreateDiagnosticReport & "Empty" & vbCrLf
        Else
            CreateDiagnosticReport = CreateDiagnosticReport & vbCrLf
        End If


        If Genesis.MyZoneController.Whois.IsEnhanced Then
            ' An enhanced controller has four logic slots (0 to 3) to list; any other controller
            ' lists only slot 0.
            intMaxLogic = 3
        Else
            intMaxLogic = 0
        End If
        ' The slot list prints only when the current logic is not "Empty", which matches the
        ' header choice above.
        If Genesis.LogicMethods.IdentifyCurrentLogic <> "Empty" Then
            For intLoadedLogic = 0 To intMaxLogic
                ' Slots holding "Empty" or "DoNotDisplay" are left out, so a controller with
                ' current logic may still list no slots.
                If Genesis.LogicMethods.LoadedLogic(intLoadedLogic) <> "Empty" And _
                   Genesis.LogicMethods.LoadedLogic(intLoadedLogic) <> "DoNotDisplay" Then
                    tmpString = Genesis.LogicMethods.LoadedLogic(intLoadedLogic)
                    CreateDiagnosticReport = CreateDiagnosticReport & "   " & tmpString & vbCrLf
                End If
            Next
        End If

        'Get IOP data if Genesis.MyZoneController.Whois.IsEnhanced = True
        If Genesis.MyZoneController.Whois.IsEnhanced Then

            CreateDiagnosticReport = CreateDiagnosticReport & vbCrLf
            CreateDiagnosticReport = CreateDiagnosticReport & "*** IOP Information:" & vbCrLf & vbCrLf

            Dim intIOPCounter As Integer
            ' There are eight IOP entries, indexes 0 to 7, printed as IOP 1 to IOP 8.
            For intIOPCounter = 0 To 7
                CreateDiagnosticReport = CreateDiagnosticReport & "IOP " & CStr(intIOPCounter + 1) & ": "
                With Genesis.MyZoneController.Configuration
                    ' Each code matches at most one of these lines. A code none of them lists,
                    ' such as 6, 7 or anything above 15, adds nothing after the "IOP n: " prefix.
                    If .IOP(intIOPCounter) = 0 Then CreateDiagnosticReport = CreateDiagnosticReport & "Disabled" & vbCrLf
                    If .IOP(intIOPCounter) = 1 Then CreateDiagnosticReport = CreateDiagnosticReport & "Zone Stop Input" & vbCrLf
                    If .IOP(intIOPCounter) = 2 Then CreateDiagnosticReport = CreateDiagnosticReport & "Slug Control Input" & vbCrLf
                    If .IOP(intIOPCounter) = 3 Then CreateDiagnosticReport = CreateDiagnosticReport & "Wake-Up Input" & vbCrLf
                    If .IOP(intIOPCounter) = 4 Then CreateDiagnosticReport = CreateDiagnosticReport & "Logic Input" & vbCrLf
                    If .IOP(intIOPCounter) = 5 Then CreateDiagnosticReport = CreateDiagnosticReport & "Directional Input" & vbCrLf
                    If .IOP(intIOPCounter) = 8 Then CreateDiagnosticReport = CreateDiagnosticReport & "Transducer Output" & vbCrLf
                    If .IOP(intIOPCounter) = 9 Then CreateDiagnosticReport = CreateDiagnosticReport & "Blocked/Stopped" & vbCrLf
                    If .IOP(intIOPCounter) = 10 Then CreateDiagnosticReport = CreateDiagnosticReport & "Directional Output" & vbCrLf
                    If .IOP(intIOPCounter) = 11 Then CreateDiagnosticReport = CreateDiagnosticReport & "Logic Output" & vbCrLf
                    If .IOP(intIOPCounter) = 12 Then CreateDiagnosticReport = CreateDiagnosticReport & "Jam Detected" & vbCrLf
                    If .IOP(intIOPCounter) = 13 Then CreateDiagnosticReport = CreateDiagnosticReport & "Short Circuit" & vbCrLf
                    If .IOP(intIOPCounter) = 14 Then CreateDiagnosticReport = CreateDiagnosticReport & "Low Voltage" & vbCrLf
                    If .IOP(intIOPCounter) = 15 Then CreateDiagnosticReport = CreateDiagnosticReport & "Over Current" & vbCrLf
                End With
            Next
        End If

        'Get Tracking data if Genesis.IsTracking = True
        If Genesis.IsTracking Then

            ' The tracking section depends only on Genesis.IsTracking, separately from the
            ' IsEnhanced test that guards the IOP section.
            CreateDiagnosticReport = CreateDiagnosticReport & vbCrLf
            CreateDiagnosticReport = CreateDiagnosticReport & "*** Tracking Information:" & vbCrLf & vbCrLf

            ' Zone length and speed come from EnhancedLogic. The length is written as stored,
            ' followed by the word inches.
            With Genesis.MyZoneController.EnhancedLogic

                'Zone Length
                CreateDiagnosticReport = CreateDiagnosticReport & "Zone Length: " & .ZoneLength & " inches" & vbCrLf

                'Conveyor speed
                Dim intSpeed As Integer
                Dim strSpeed As String
                ' Converts SpeedCode to feet per minute. For SpeedCode 25: (25+15)*0.00125 = 0.05,
                ' 1/0.05 = 20, times 60 is 1200, divided by 12 is 100, giving "100 FPM".
                ' Math.Round sends halves to the nearest even number before the result is stored
                ' as an Integer.
                intSpeed = System.Math.Round((1 / ((.SpeedCode + 15) * 0.00125)) * 60 / 12)
                strSpeed = intSpeed.ToString & " FPM"
                CreateDiagnosticReport = CreateDiagnosticReport & "Conveyor Speed: " & strSpeed & vbCrLf

            End With

            'get tracking logic
            CreateDiagnosticReport = CreateDiagnosticReport & "Tracking Logic: "
            If Genesis.TrackLogicMethods.IdentifyCurrentLogic() = "Empty" Then
                CreateDiagnosticReport = CreateDiagnosticReport & "Empty" & vbCrLf
            Else
                CreateDiagnosticReport = CreateDiagnosticReport & vbCrLf
            End If
            If Genesis.TrackLogicMethods.IdentifyCurrentLogic <> "Empty" Then
                ' Follows the same header and skip rules as the special logic list, but over three
                ' tracking slots, 0 to 2.
                For intLoadedLogic = 0 To 2
                    If Genesis.TrackLogicMethods.LoadedLogic(intLoadedLogic) <> "Empty" And _
                       Genesis.TrackLogicMethods.LoadedLogic(intLoadedLogic) <> "DoNotDisplay" Then
                        tmpString = Genesis.TrackLogicMethods.LoadedLogic(intLoadedLogic)
                        CreateDiagnosticReport = CreateDiagnosticReport & "   " & tmpString & vbCrLf
                    End If
                Next
            End If

            'get divert ID
            With Genesis.MyZoneController.Configuration
                Dim dblDivert As Double
                ' Joins four entries as a little-endian number: for DivertID {1, 2, 0, 0} the
                ' result is 1 + 2*256 = 513. Double arithmetic holds sums beyond the Integer
                ' range; a top entry of 128 alone gives 2147483648.
                dblDivert = CDbl(.DivertID(0)) + CDbl(.DivertID(1)) * 256 + CDbl(.DivertID(2)) * 65536 + CDbl(.DivertID(3)) * 16777216
                CreateDiagnosticReport = CreateDiagnosticReport & "Divert ID: " & dblDivert.ToString & vbCrLf
            End With

        End If

        ''Diagnostic Information
        CreateDiagnosticReport = CreateDiagnosticReport & vbCrLf
        ' Each line below pairs a caption label on this form (Label3 to Label15) with the value
        ' label set by FillInDiagnosticInfo, so the section shows the values from the last
        ' successful read.
        CreateDiagnosticReport = CreateDiagnosticReport & "*** Diagnostics Information:" & vbCrLf & vbCrLf
        'Lifetime power up time
        CreateDiagnosticReport = CreateDiagnosticReport & Label3.Text & " " & lblLifetimePowerUp.Text & vbCrLf
        'Time since last reset
        CreateDiagnosticReport = CreateDiagnosticReport & Label4.Text & " " & lblLastReset.Text & vbCrLf
        'Upstream Error
        CreateDiagnosticReport = CreateDiagnosticReport & Label5.Text & " " & lblLastUpError.Text & vbCrLf
        'Downstream Error
        CreateDiagnosticReport = CreateDiagnosticReport & Label6.Text & " " & lblLastDownError.Text & vbCrLf
        'Time since last short
        CreateDiagnosticReport = CreateDiagnosticReport & Label7.Text & " " & lblLastShort.Text & vbCrLf
        'Number of zone actuations
        CreateDiagnosticReport = CreateDiagnosticReport & Label8.Text & " " & lblNumberOfActuations.Text & vbCrLf
        'Number of upstream communication receive errors
        CreateDiagnosticReport = CreateDiagnosticReport & Label9.Text & " " & lblNumberUpRecvErr.Text & vbCrLf
        'Number of upstream communication transmit errors
        CreateDiagnosticReport = CreateDiagnosticReport & Label10.Text & " " & lblNumberUpTransErr.Text & vbCrLf
        'Number of downstream communication receive errors
        CreateDiagnosticReport = CreateDiagnosticReport & Label11.Text & " " & lblNumberDownRecvErr.Text & vbCrLf
        'Number of downstream communication transmit errors
        CreateDiagnosticReport = CreateDiagnosticReport & Label12.Text & " " & lblNumberDownTransErr.Text & vbCrLf
        'Number of times short circuit protection was tripped
        CreateDiagnosticReport = CreateDiagnosticReport & Label13.Text & " " & lblNumberOfShorts.Text & vbCrLf
        'Number of power ups
        CreateDiagnosticReport = CreateDiagnosticReport & Label14.Text & " " & lblNumberOfPowerUps.Text & vbCrLf
        'Number of "brown out" resets
        CreateDiagnosticReport = CreateDiagnosticReport & Label15.Text & " " & lblNumberOfBrownOuts.Text & vbCrLf

        'End of file
        CreateDiagnosticReport = CreateDiagnosticReport & vbCrLf & "*** End of Report ***"

    End Function

End Class
