Partial Public Class Genesis
    Inherits System.Windows.Forms.Form

    'File Handling
    Sub SaveConfigurationFile(ByVal ModelSave As Boolean)
        Dim dr As DialogResult
        Dim strFile As String
        Dim l_VersionString As String

        If ModelSave = True Then
            ' Model files default to the defaults folder beside the program and to the model name
            ' as the file name.
            SaveFileDialog2.InitialDirectory = My.Application.Info.DirectoryPath & "\defaults\"
            SaveFileDialog2.FileName = ConfigFiles.Model
            dr = SaveFileDialog2.ShowDialog
            strFile = SaveFileDialog2.FileName

        Else
            dr = SaveFileDialog1.ShowDialog
            strFile = SaveFileDialog1.FileName
        End If

        'check that user did not cancel
        If dr = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        'check for null file path
        If strFile = "" Then
            Exit Sub
        End If

        ' Header fields are fixed before SaveData builds the bytes. Only the type varies.
        l_VersionString = My.Application.Info.Version.ToString
        ConfigFiles.MajorVersion = 2
        ConfigFiles.MinorVersion = 0
        ConfigFiles.DataLength = &H0
        ConfigFiles.EOHPtr = &H5
        ConfigFiles.Checksum = &H0

        ' A tracking controller or an offline session saves as type &H5 for a model file or &H4
        ' for a plain file. A connected non-tracking controller saves as type &H0.
        If (IsTracking = True) Or (ZoneController.ControllerConnected = False) Then
            If ModelSave Then
                ConfigFiles.Type = &H5
            Else
                ConfigFiles.Type = &H4
            End If
        Else
            ConfigFiles.Type = &H0
        End If

        ' In edit mode the file holds the edited copy. Otherwise it holds what was last read from
        ' the controller.
        If EditMode = True Then

            With EditController.G3Parameters

                ConfigFiles.SleepTimer = .SleepTimer
                ConfigFiles.SingulateSlug = .SingulateSlug
                ConfigFiles.ZoneOutputMode = .ZoneOutputMode
                ConfigFiles.JamProtection = .JamProtection
                ConfigFiles.DiffuseSensitivity = .DiffuseSensitivity
                ConfigFiles.ZoneOperatingMode = .ZoneOperatingMode
                ConfigFiles.SensorConfiguration = .SensorConfiguration
                ConfigFiles.ZoneStopMode = .ZoneStopMode
                ConfigFiles.AccumulationDelay = .AccumulationDelay
                ConfigFiles.LoadingTimer = .LoadingTimer
                ConfigFiles.UnloadingTimer = .UnloadingTimer

                Dim j As Integer = 0
                ' There are 4 logic entries, 8 IOP entries, 4 divert IDs and 3 tracking entries.
                ' The ConfigFiles arrays must be at least this large.
                For j = 0 To 3
                    ConfigFiles.SetMask(j) = .SetMask(j)
                    ConfigFiles.SetPattern(j) = .SetPattern(j)
                    ConfigFiles.ClearMask(j) = .ClearMask(j)
                    ConfigFiles.ClearPattern(j) = .ClearPattern(j)
                    ConfigFiles.StateMask(j) = .StateMask(j)
                    ConfigFiles.StatePattern(j) = .StatePattern(j)
                    ConfigFiles.OutDelay(j) = .OutDelay(j)
                    ConfigFiles.OutState(j) = .OutState(j)
                    ConfigFiles.Flags(j) = .Flags(j)
                    ConfigFiles.Timer(j) = .Timer(j)
                Next
            End With


            With EditController.Configuration
                ConfigFiles.AuxInMode = .AuxInMode
                ConfigFiles.AuxOutMode = .AuxOutMode
                ConfigFiles.TransOutPolarity = .TransOutPolarity
                ConfigFiles.BlockedStoppedPolarity = .BlockedStoppedPolarity
                ConfigFiles.LogicOutPolarity = .LogicOutPolarity
                ConfigFiles.AuxOutPolarity = .AuxOutPolarity
                ConfigFiles.ZoneStopPolarity = .ZoneStopPolarity

                Dim j As Integer = 0
                For j = 0 To 7
                    ConfigFiles.IOP(j) = .IOP(j)
                Next
                For j = 0 To 3
                    ConfigFiles.DivertID(j) = .DivertID(j)
                Next

                ConfigFiles.IOPOperationMode = .IOPOperationMode
                ConfigFiles.ForceIOP = .ForceIOP
                ConfigFiles.ChanAPolarity = .ChanAPolarity
                ConfigFiles.ChanBPolarity = .ChanBPolarity
            End With


            With EditController.EnhancedLogic
                ConfigFiles.ZoneLength = .ZoneLength
                ConfigFiles.SpeedCode = .SpeedCode

                Dim j As Integer = 0
                For j = 0 To 3
                    ConfigFiles.DivertIDMask(j) = .DivertIDMask(j)
                Next

                For j = 0 To 2
                    ConfigFiles.InputSelectRegister1(j) = .InputSelectRegister1(j)
                    ConfigFiles.InputSelectRegister2(j) = .InputSelectRegister2(j)
                    ConfigFiles.OutputSelectRegister1(j) = .OutputSelectRegister1(j)
                    ConfigFiles.OutputSelectRegister2(j) = .OutputSelectRegister2(j)
                    ConfigFiles.TSetMask(j) = .SetMask(j)
                    ConfigFiles.TSetPattern(j) = .SetPattern(j)
                    ConfigFiles.TClearMask(j) = .ClearMask(j)
                    ConfigFiles.TClearPattern(j) = .ClearPattern(j)
                    ' The tracking qualifier mask and pattern are stored in the TState fields of
                    ' the file.
                    ConfigFiles.TStateMask(j) = .QualifierMask(j)
                    ConfigFiles.TStatePattern(j) = .QualifierPattern(j)
                    ConfigFiles.TOutDelay(j) = .OutDelay(j)
                    ConfigFiles.TOutState(j) = .OutState(j)
                    ConfigFiles.TFlags(j) = .Flags(j)
                    ConfigFiles.TTimer(j) = .Timer(j)
                Next

            End With

        Else

            With MyZoneController.G3Parameters

                ConfigFiles.SleepTimer = .SleepTimer
                ConfigFiles.SingulateSlug = .SingulateSlug
                ConfigFiles.ZoneOutputMode = .ZoneOutputMode
                ConfigFiles.JamProtection = .JamProtection
                ConfigFiles.DiffuseSensitivity = .DiffuseSensitivity
                ConfigFiles.ZoneOperatingMode = .ZoneOperatingMode
                ConfigFiles.SensorConfiguration = .SensorConfiguration
                ConfigFiles.ZoneStopMode = .ZoneStopMode
                ConfigFiles.AccumulationDelay = .AccumulationDelay
                ConfigFiles.LoadingTimer = .LoadingTimer
                ConfigFiles.UnloadingTimer = .UnloadingTimer

                Dim j As Integer = 0
                For j = 0 To 3
                    ConfigFiles.SetMask(j) = .SetMask(j)
                    ConfigFiles.SetPattern(j) = .SetPattern(j)
                    ConfigFiles.ClearMask(j) = .ClearMask(j)
                    ConfigFiles.ClearPattern(j) = .ClearPattern(j)
                    ConfigFiles.StateMask(j) = .StateMask(j)
                    ConfigFiles.StatePattern(j) = .StatePattern(j)
                    ConfigFiles.OutDelay(j) = .OutDelay(j)
                    ConfigFiles.OutState(j) = .OutState(j)
                    ConfigFiles.Flags(j) = .Flags(j)
                    ConfigFiles.Timer(j) = .Timer(j)
                Next
            End With


            With MyZoneController.Configuration
                ConfigFiles.AuxInMode = .AuxInMode
                ConfigFiles.AuxOutMode = .AuxOutMode
                ConfigFiles.TransOutPolarity = .TransOutPolarity
                ConfigFiles.BlockedStoppedPolarity = .BlockedStoppedPolarity
                ConfigFiles.LogicOutPolarity = .LogicOutPolarity
                ConfigFiles.AuxOutPolarity = .AuxOutPolarity
                ConfigFiles.ZoneStopPolarity = .ZoneStopPolarity

                Dim j As Integer = 0
                For j = 0 To 7
                    ConfigFiles.IOP(j) = .IOP(j)
                Next
                For j = 0 To 3
                    ConfigFiles.DivertID(j) = .DivertID(j)
                Next

                ConfigFiles.IOPOperationMode = .IOPOperationMode
                ConfigFiles.ForceIOP = .ForceIOP
                ConfigFiles.ChanAPolarity = .ChanAPolarity
                ConfigFiles.ChanBPolarity = .ChanBPolarity
            End With


            With MyZoneController.EnhancedLogic
                ConfigFiles.ZoneLength = .ZoneLength
                ConfigFiles.SpeedCode = .SpeedCode

                Dim j As Integer = 0
                For j = 0 To 3
                    ConfigFiles.DivertIDMask(j) = .DivertIDMask(j)
                Next

                For j = 0 To 2
                    ConfigFiles.InputSelectRegister1(j) = .InputSelectRegister1(j)
                    ConfigFiles.InputSelectRegister2(j) = .InputSelectRegister2(j)
                    ConfigFiles.OutputSelectRegister1(j) = .OutputSelectRegister1(j)
                    ConfigFiles.OutputSelectRegister2(j) = .OutputSelectRegister2(j)
                    ConfigFiles.TSetMask(j) = .SetMask(j)
                    ConfigFiles.TSetPattern(j) = .SetPattern(j)
                    ConfigFiles.TClearMask(j) = .ClearMask(j)
                    ConfigFiles.TClearPattern(j) = .ClearPattern(j)
                    ConfigFiles.TStateMask(j) = .QualifierMask(j)
                    ConfigFiles.TStatePattern(j) = .QualifierPattern(j)
                    ConfigFiles.TOutDelay(j) = .OutDelay(j)
                    ConfigFiles.TOutState(j) = .OutState(j)
                    ConfigFiles.TFlags(j) = .Flags(j)
                    ConfigFiles.TTimer(j) = .Timer(j)
                Next

            End With

        End If

        Dim ByteData() As Byte

        ByteData = ConfigFiles.SaveData()
        ' Passing False overwrites any existing file instead of appending.
        My.Computer.FileSystem.WriteAllBytes(strFile, ByteData, False)

        ' The form is refilled from the controller data after saving, so the display matches what
        ' was written.
        RefillFormParameters()
        RefillFormConfig()

    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SaveConfigurationFile(False)
    End Sub


    Private Sub OtherAddressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmOtherAddress.ShowDialog()
        ConnectToAddress()
    End Sub

    Private Sub tsl_RemoteAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsl_RemoteAddress.Click
        frmOtherAddress.ShowDialog()
        ConnectToAddress()
    End Sub

    Private Sub tsl_LocalAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsl_LocalAddress.Click
        'Disconnect remote, connect to local sensor
        ZoneController.RemoteMode = False
        ' If the local controller does not answer Whois, it is marked as not connected and no
        ' settings are read.
        If GetWhoIsInfo() = True Then
            GetParameterInfo()
            GetConfigInfo()

            IsTracking = MyZoneController.Whois.IsTracking
            If IsTracking Then
                ' Tracking parameters are read only from tracking controllers.
                GetTrackingParameterInfo()
            End If

            IsEnhanced = MyZoneController.Whois.IsEnhanced
            ToggleTrackingView()

        Else
            ZoneController.ControllerConnected = False
            NoControllerConnected()
            Exit Sub
        End If

    End Sub

    Function GetDeviceStatus() As Boolean

        ' Status is updated both before and after the query, so the status bar shows the state
        ' during and after the request.
        UpdateStatus()
        GetDeviceStatus = MyZoneController.DeviceStatus.GetDeviceStatus(LocalAddress, RemoteAddress)
        UpdateStatus()

    End Function

    Private Sub InitializeAddressing()
        Dim mArray() As Byte
        Dim ZoneHasInfeed = False

        ' All of addressing runs on the UI thread. Each status change is followed by Refresh so
        ' the text is painted before the blocking sends and sleeps.
        Cursor.Current = Cursors.WaitCursor
        tsl_RemoteStatus.Text = "Beginning addressing"
        Me.Refresh()

        ZoneController.RemoteMode = False

        'Initialize the addressing process downstream, then send it upstream to get an address range
        ZoneController.Addressing.StartingAddress = 2548
        ' The first downstream pass uses a fixed start address. It only needs to give the local
        ' controller a number that GetConfigInfo can read back.
        mArray = ZoneController.Addressing.InitializeAddressingDownstream
        ZoneController.SendReceive.ReturnBytesNew = ZoneController.SendReceive.QueryDevice(mArray)
        ' A failed send is reported, but addressing carries on with the later steps.
        If ZoneController.SendReceive.ReadTimeOut = False Then

        Else
            MessageBox.Show("Unable to send addressing command.")
        End If

        'Get what the local controller's number was so we can loop the remote appropriately
        GetConfigInfo()
        ' The search below starts at the local number that was just read and counts down from it.
        RemoteAddress = LocalAddress

        'Check to see if we are the furthest device downstream but not terminating the addressing chain, and if so, loop around to connect to one that is
        GetDeviceStatus()
        If MyZoneController.DeviceStatus.DirectionState = 0 Then
            ZoneHasInfeed = False
        Else
            ZoneHasInfeed = True
        End If
        ' The local zone is the discharge end in two cases: it is flagged discharge with direction
        ' state 0, or it is flagged infeed with a nonzero direction state. Only then can
        ' addressing start at 2049 without walking the chain.
        If (((MyZoneController.DeviceStatus.ZoneIsDischarge <> 0) And (ZoneHasInfeed = False)) Or ((MyZoneController.DeviceStatus.ZoneIsInfeed <> 0) And (ZoneHasInfeed = True))) Then
            ZoneController.Addressing.StartingAddress = 2049
            tsl_RemoteStatus.Text = "Connected to discharge"
            Me.Refresh()
        Else
            ZoneController.RemoteMode = True
            tsl_RemoteStatus.Text = "Looking for discharge..."
            Me.Refresh()

            ' Steps down one address at a time. The loop ends only on a remote timeout or when a
            ' zone passes the same end test as above. There is no step limit.
            While 1
                RemoteAddress -= 1

                GetDeviceStatus()
                If ZoneController.SendReceive.RemoteTimeOut Then
                    MessageBox.Show("Remote timed out")
                    Exit While
                End If

                If MyZoneController.DeviceStatus.DirectionState = 0 Then
                    ZoneHasInfeed = False
                Else
                    ZoneHasInfeed = True
                End If

                If (((MyZoneController.DeviceStatus.ZoneIsDischarge <> 0) And (ZoneHasInfeed = False)) Or ((MyZoneController.DeviceStatus.ZoneIsInfeed <> 0) And (ZoneHasInfeed = True))) Then
                    ' Example: local 2053 and discharge found at 2050 give 2053 - 2050 + 1 + 2048
                    ' = 2052. That is 2048 plus the number of controllers from the discharge up to
                    ' the local one, counting both ends. When the local zone is itself the
                    ' discharge this gives 2049, the value set above.
                    ZoneController.Addressing.StartingAddress = LocalAddress - RemoteAddress + 1 + 2048
                    tsl_RemoteStatus.Text = "Found discharge"
                    Me.Refresh()
                    System.Threading.Thread.Sleep(2000)
                    Exit While
                End If:
            End While

            ' Remote mode must be off again before GetConfigInfo, so the read below goes to the
            ' local controller.
            ZoneController.RemoteMode = False

        End If

        'Set a new number for the next remote zone downstream (the first remote) to ensure we didn't pick up the old number accidentally
        GetConfigInfo()

        tsl_RemoteStatus.Text = "Addressing downstream"
        Me.Refresh()
        System.Threading.Thread.Sleep(2000)
        mArray = ZoneController.Addressing.InitializeAddressingDownstream
        ZoneController.SendReceive.ReturnBytesNew = ZoneController.SendReceive.QueryDevice(mArray)
        If ZoneController.SendReceive.ReadTimeOut = False Then

        Else
            MessageBox.Show("Unable to send addressing command.")
        End If

        ' The upstream pass and the mapping both start from the new local number.
        RemoteAddress = LocalAddress

        tsl_RemoteStatus.Text = "Addressing upstream"
        Me.Refresh()
        System.Threading.Thread.Sleep(2000)
        ' Upstream addressing is sent last, after the downstream pass has set the local number.
        mArray = ZoneController.Addressing.InitializeAddressingUpstream
        ZoneController.SendReceive.ReturnBytesNew = ZoneController.SendReceive.QueryDevice(mArray)
        If ZoneController.SendReceive.ReadTimeOut = False Then

        Else
            MessageBox.Show("Unable to send addressing command.")
        End If

        GetConfigInfo()
        tsl_RemoteStatus.Text = "Addressing complete"
        Me.Refresh()

        'Now map the new chain
        MapControllerChain()
        Cursor.Current = Cursors.Default
        tsl_RemoteStatus.Text = ""

    End Sub

    Private Sub ConnectToAddress()
        Dim sDeviceState As String = ""
        Dim d As DeviceStatus

        Dim Msg As String
        Dim Response As DialogResult

        Cursor.Current = Cursors.WaitCursor

        'Connect to [RemoteAddress], which has taken on the new value
        'If it is actually local, only send to the physical layer, otherwise send to the network layer with the source and destination
        'addresses from the RemoteAddress variable
        If RemoteAddress = LocalAddress Then
            ZoneController.RemoteMode = False
        Else
            ' The local configuration is read over the physical link before remote mode is
            ' switched on. Remote messages then go out with current local data.
            ZoneController.RemoteMode = False
            GetConfigInfo()
            ZoneController.RemoteMode = True
        End If

        GetDeviceStatus()

        ' A second reply byte of REMOTETIMEERROR is treated as no answer, and the tool falls
        ' back to the local controller.
        If ZoneController.SendReceive.ReturnBytesNew(1) = REMOTETIMEERROR Then
            MessageBox.Show("Couldn't reach zone controller.")
            ResetToLocal()
        Else
            d = MyZoneController.DeviceStatus
            If d.DirectionNode <> 0 Then
                sDeviceState = " (Dir Input)"
            End If
            If d.SlugNode <> 0 Then
                sDeviceState = sDeviceState & " (Slug Input)"
            End If

            If d.StandardEnhanced = 0 Then
                'this is a standard controller
                'standard controllers don't support the network layer so we encapsulate messages very differently and the standard 
                'controller must be connected to locally and physically one at a time. Therefore, we will never except a CB response back
                Msg = "The zone controller you are trying to access remotely is not an" & vbNewLine & "enhanced controller, so you cannot view or alter any settings. Would" & vbNewLine & "you like to view the current status of the zone controller?"
                Response = MessageBox.Show(Msg, "Controller is not enhanced", MessageBoxButtons.YesNo)
                If Response = Windows.Forms.DialogResult.No Then

                    ' Declining still records the standard controller in the menu, then drops back
                    ' to local mode without viewing it.
                    Call AddControllerToMenu("Standard", sDeviceState)
                    ZoneController.RemoteMode = False
                    Exit Sub
                Else
                    Call AddControllerToMenu("Standard", sDeviceState)

                    frmMonitor.ShowDialog()
                    ResetToLocal()
                End If

            Else
                'this is an enhanced controller
                'we can except a CB response back
                Call AddControllerToMenu("Enhanced", sDeviceState)

                GetWhoIsInfo()
                GetParameterInfo()
                GetConfigInfo()

                IsTracking = MyZoneController.Whois.IsTracking
                If IsTracking Then
                    GetTrackingParameterInfo()
                End If
                ' Only enhanced controllers reach this branch, so IsEnhanced is set directly
                ' instead of read from the Whois data.
                IsEnhanced = True
                ToggleTrackingView()

            End If
            d = Nothing
            Cursor.Current = Cursors.Default
        End If

    End Sub

    Private Sub MapControllerChain()
        Dim ZoneHasInfeed As Integer = 0
        Dim ZoneIsInfeed As Integer
        Dim LocalIsDischarge As Integer
        Dim sDeviceState As String

        'Connect to a list of addresses. To change the maximum number of devices on the chain change the for to reflect more addresses
        'This function connects to each zone, records information about it in the address menu, then
        'moves to the next address and connects. When it finds the infeed again, it breaks out of the function.
        '
        'Discharge address = local address - number of controllers downstream+1+2048
        'Infeed address = local address + number of controllers upstream+2048

        Cursor.Current = Cursors.WaitCursor

        'First back to local address for local device status
        RemoteAddress = LocalAddress

        'Clear menu
        Dim i = 1
        ' Clears every slot except the local controller's, so the local entry survives a remap.
        ' Index 0 is not cleared here.
        For i = 1 To 800
            If i <> LocalAddress - 2048 Then
                AddressMenuItem(i).Text = String.Empty
                AddressMenuItem(i).Enabled = True
            End If
        Next


        tsl_RemoteStatus.Text = "Beginning mapping..."
        Me.Refresh()
        GetDeviceStatus()
        LocalIsDischarge = MyZoneController.DeviceStatus.ZoneIsDischarge
        ZoneIsInfeed = MyZoneController.DeviceStatus.ZoneIsInfeed
        ZoneHasInfeed = MyZoneController.DeviceStatus.DirectionState

        'Determine which devices to connect to

        ZoneController.RemoteMode = True
        ' Walk downstream unless the local zone is already the discharge end for its direction.
        ' LocalIsDischarge holds the ZoneIsDischarge flag.
        If ((ZoneHasInfeed = 0) And (LocalIsDischarge = 0)) Or ((ZoneHasInfeed <> 0) And (ZoneIsInfeed = 0)) Then

            While 1
                sDeviceState = ""

                RemoteAddress -= 1
                GetDeviceStatus()
                If ZoneController.SendReceive.RemoteTimeOut Then
                    MessageBox.Show("Remote timed out")
                    Exit While
                End If

                With MyZoneController.DeviceStatus
                    If .DirectionNode <> 0 Then
                        sDeviceState = " (Dir Input)"
                    End If
                    If .SlugNode <> 0 Then
                        sDeviceState = sDeviceState & " (Slug Input)"
                    End If

                    If .StandardEnhanced = 0 Then
                        Call AddControllerToMenu("Standard", sDeviceState)
                    Else
                        GetWhoIsForMapping()

                        If MyZoneController.Whois.IsTracking = True Then
                            sDeviceState = sDeviceState & " (Tracking)"
                        End If

                        Call AddControllerToMenu("Enhanced", sDeviceState)

                    End If

                    tsl_RemoteStatus.Text = "Found number " & (RemoteAddress - 2048)
                    Me.Refresh()


                    'If the direction state is downstream, then we're looking for a discharge, otherwise the direction state is upstream, and
                    'we're looking for an infeed
                    If ((.DirectionState = 0) And (.ZoneIsDischarge <> 0)) Or
                        ((.DirectionState <> 0) And (.ZoneIsInfeed <> 0)) Then
                        Exit While
                    End If
                End With
            End While
        End If

        RemoteAddress = LocalAddress
        ' Walk upstream unless the local zone is already the infeed end. The downstream walk above
        ' leaves RemoteAddress at the far end, so it is reset to local first.
        If ((ZoneHasInfeed = 0) And (ZoneIsInfeed = 0)) Or ((ZoneHasInfeed <> 0) And (LocalIsDischarge = 0)) Then

            While 1
                sDeviceState = ""

                RemoteAddress += 1
                GetDeviceStatus()
                If ZoneController.SendReceive.RemoteTimeOut Then
                    MessageBox.Show("Remote timed out")
                    Exit While
                End If

                With MyZoneController.DeviceStatus
                    If .DirectionNode <> 0 Then
                        sDeviceState = " (Dir Input)"
                    End If
                    If .SlugNode <> 0 Then
                        sDeviceState = sDeviceState & " (Slug Input)"

                    End If

                    If .StandardEnhanced = 0 Then
                        Call AddControllerToMenu("Standard", sDeviceState)
                    Else
                        GetWhoIsForMapping()
                        If MyZoneController.Whois.IsTracking = True Then
                            sDeviceState = sDeviceState & " (Tracking)"
                        End If

                        Call AddControllerToMenu("Enhanced", sDeviceState)

                    End If

                    tsl_RemoteStatus.Text = "Found number " & (RemoteAddress - 2048)
                    Me.Refresh()

                    ' This test is the mirror of the downstream one: infeed with direction state
                    ' 0, or discharge with a nonzero direction state, marks the upstream end.
                    If ((.DirectionState = 0) And (.ZoneIsInfeed <> 0)) Or _
                        ((.DirectionState <> 0) And (.ZoneIsDischarge <> 0)) Then
                        tsl_RemoteStatus.Text = "Found infeed"
                        Me.Refresh()
                        System.Threading.Thread.Sleep(2000)
                        Exit While
                    End If
                End With

            End While

        Else
            tsl_RemoteStatus.Text = "Connected to infeed"
            Me.Refresh()
            System.Threading.Thread.Sleep(2000)
        End If

        ZoneController.RemoteMode = False

        ' The local slot is checked after the walks, so the local controller stays marked even
        ' when it was not visited.
        Me.AddressMenuItem(LocalAddress - 2048).Checked = True
        tsl_RemoteStatus.Text = "Mapping complete"
        Me.Refresh()
        System.Threading.Thread.Sleep(2000)
        Cursor.Current = Cursors.Default
        tsl_RemoteStatus.Text = ""

    End Sub

    Private Sub AddControllerToMenu(ControllerType As String, MapString As String)
        ' Addresses map to menu slots by subtracting 2048, so 2051 fills AddressMenuItem(3).
        ' AddressMenuItem must hold at least 801 entries, because the rebuild below reads index 0
        ' to 800.
        Dim addressNum As Integer = RemoteAddress - 2048

        ' Str puts a leading space before a non-negative number, so the text reads " 3 (Dir
        ' Input)".
        Dim numString As String = Str(addressNum)
        AddressMenuItem(addressNum).Text = numString + MapString

        If ControllerType = "Standard" Then
            ' Standard controllers cannot be viewed or changed remotely, so their entry is shown
            ' but cannot be clicked.
            AddressMenuItem(addressNum).Enabled = False
        End If

        'add the controllers I saved under the object for that address to the addressing dropdown
        ConnectToToolStripMenuItem.DropDownItems.Clear()
        Dim i As Integer = 0
        For i = 0 To 800
            If AddressMenuItem(i).Text <> "" Then
                ConnectToToolStripMenuItem.DropDownItems.Add(AddressMenuItem(i))
            End If
        Next
    End Sub

    Private Sub MapDeviceChainToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapDeviceChainToolStripMenuItem.Click
        MapControllerChain()
    End Sub

    Private Sub AddressMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'Change the remote address to be the number of the tag selected, then connect
        If sender.tag = 9999 Then
            frmOtherAddress.ShowDialog()
            ConnectToAddress()
        Else
            RemoteAddress = sender.tag + 2048
            ConnectToAddress()
        End If
    End Sub

    Private Sub InitializeAddressingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InitializeAddressingToolStripMenuItem.Click
        InitializeAddressing()
    End Sub

    Sub ResetToLocal()

        ' Remote mode and the remote timeout flag are both cleared before the local reads, so a
        ' previous remote failure does not fail them.
        ResetToLocalAddress.ShowDialog()
        ZoneController.RemoteMode = False
        ZoneController.SendReceive.RemoteTimeOut = False
        If GetWhoIsInfo() = True Then
            GetParameterInfo()
            GetConfigInfo()
            IsTracking = MyZoneController.Whois.IsTracking
            If IsTracking Then
                GetTrackingParameterInfo()
            End If
            IsEnhanced = MyZoneController.Whois.IsEnhanced
            ToggleTrackingView()
        Else
            ZoneController.ControllerConnected = False
            NoControllerConnected()
            Exit Sub
        End If

    End Sub

    Private Sub TrackingLogicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackingLogicToolStripMenuItem.Click
        ' Tracking logic opens only in edit mode.
        If (EditMode = False) Then
            Exit Sub
        End If

        EnhancedBlocks.Show()

    End Sub


    Private Sub MapIOPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapIOPToolStripMenuItem.Click
        MapIOP.Show()
    End Sub

    Private Sub ToggleTrackingView()
        ' lblPreview takes the description box's old top before that box is moved. Changing this
        ' order moves the label.
        Static TrackingConfigHeight As Integer = gbx_Configuration.Height
        lblPreview.Top = gbx_ControllerDescription.Top
        gbx_Configuration.Top = 110
        gbx_ControllerDescription.Top = 56
        gbx_ControllerDescription.Height = 44
        If IsTracking = True Then
            Me.Height = 660
            gbx_Configuration.Height = TrackingConfigHeight
            TrackCloneUpToolStripButton.Visible = True
            TrackCloneDownToolStripButton.Visible = True
            TrackCloneBothToolStripButton.Visible = True
            CloneTrackingUpstreamToolStripMenuItem.Visible = True
            CloneTrackingDownstreamToolStripMenuItem.Visible = True
            CloneTrackingBothDirectionsToolStripMenuItem.Visible = True
            AdvancedSettingsMenuItem.Enabled = True
            TrackingLogicToolStripMenuItem.Enabled = True
        Else
            Me.Height = 550
            ' The non-tracking layout shortens the configuration box. The tracking layout
            ' restores the height the box had when the view was first toggled.
            gbx_Configuration.Height = 315
            TrackCloneUpToolStripButton.Visible = False
            TrackCloneDownToolStripButton.Visible = False
            TrackCloneBothToolStripButton.Visible = False
            CloneTrackingUpstreamToolStripMenuItem.Visible = False
            CloneTrackingDownstreamToolStripMenuItem.Visible = False
            CloneTrackingBothDirectionsToolStripMenuItem.Visible = False
            AdvancedSettingsMenuItem.Enabled = False
            TrackingLogicToolStripMenuItem.Enabled = False
        End If
        ' Mono moves only visible anchored controls with the form, so the hidden ones take Edit's row.
        btn_Cancel.Top = btn_Edit.Top
        btn_AcceptPreview.Top = btn_Edit.Top
        btn_CancelPreview.Top = btn_Edit.Top

    End Sub
    Private Sub lbl_ZoneLength_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_ZoneLength.DoubleClick

        ' The wizards open only in edit mode, so library changes never reach live monitor data.
        If (EditMode = False) Then
            Exit Sub
        End If

        WizardTrack.Clear()

        ' Each label loads its own logic library from the logic folder beside the program.
        Dim add As String = My.Application.Info.DirectoryPath & "/logic/ZoneLength.tlb"

        WizardTrack.Add = add
        WizardTrack.ShowDialog()

    End Sub

    Private Sub lbl_Speed_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_Speed.DoubleClick

        If (EditMode = False) Then
            Exit Sub
        End If

        WizardTrack.Clear()

        Dim add As String = My.Application.Info.DirectoryPath & "/logic/Speed.tlb"

        WizardTrack.Add = add
        WizardTrack.ShowDialog()

    End Sub

    Private Sub lbl_DivertID_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_DivertID.DoubleClick

        If (EditMode = False) Then
            Exit Sub
        End If

        WizardTrack.Clear()

        Dim add As String = My.Application.Info.DirectoryPath & "/logic/DivertID.tlb"

        WizardTrack.Add = add
        WizardTrack.ShowDialog()

    End Sub

    Private Sub lbl_TrackFunction_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_TrackFunction.DoubleClick

        If (EditMode = False) Then
            Exit Sub
        End If

        SpecialWizardTracking.ShowDialog()

    End Sub

    Private Sub TrackCloneUpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackCloneUpToolStripButton.Click
        TrackCloneUpstream()
    End Sub

    Private Sub TrackCloneDownToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackCloneDownToolStripButton.Click
        TrackCloneDownstream()
    End Sub

    Private Sub TrackCloneBothToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackCloneBothToolStripButton.Click
        TrackCloneBothDirections()
    End Sub

    Private Sub AdvancedSettingsMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdvancedSettingsMenuItem.Click
        'copy monitor parameters to edit form so they can be compared 
        CopyParametersToEditController()
        AdvancedTracking.ShowDialog()
    End Sub

    Private Sub SaveModelDefaultsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveModelDefaultsToolStripMenuItem.Click
        SaveModelDefaults.ShowDialog()
    End Sub

    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
        SaveConfigurationFile(False)
    End Sub

End Class
