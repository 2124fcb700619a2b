''' <summary>
''' The jobs of a connected session, each started as a person would: Yes to the connection
''' question, then the menu item or button, against the controller chain of the stand-in
''' (default 3 controllers, the local one at address 2050). What a job writes is read back
''' through a fresh object of the program's own classes.
''' </summary>
Public Class ConnectedTests
    ''' <summary>
    ''' Shared answers reused by many steps: each one queued through Answer closes the next modal
    ''' dialog with that result, so Yes accepts the connection question or a confirmation, and OK
    ''' dismisses a notice.
    ''' </summary>
    Private Shared ReadOnly Yes As Action(Of Form) = Reply(DialogResult.Yes)
    Private Shared ReadOnly OK As Action(Of Form) = Reply(DialogResult.OK)

    ''' <summary>Reads the parameter block of the controller at an address, as the program does.</summary>
    Private Shared Function Params(ByVal address As Integer) As G3Parameters
        Dim p As New G3Parameters
        ' Any address other than the local 2050 is read through the local controller with
        ' RemoteMode on. RemoteMode is switched off again before returning, so the next step
        ' starts local whatever address was read. A failed read fails the test at once through
        ' Assert.True rather than returning an empty block.
        ZoneController.RemoteMode = address <> 2050
        Assert.True(p.GetParameterInfo(2050, address))
        ZoneController.RemoteMode = False
        Return p
    End Function

    ''' <summary>
    ''' Reads a configuration block the same way Params reads a parameter block: RemoteMode on for
    ''' any address but 2050, the read must succeed, and RemoteMode is off again on return.
    ''' </summary>
    Private Shared Function Config(ByVal address As Integer) As Configuration
        Dim c As New Configuration
        ZoneController.RemoteMode = address <> 2050
        Assert.True(c.GetConfigInfo(2050, address))
        ZoneController.RemoteMode = False
        Return c
    End Function

    <Fact>
    Public Sub StartFindsTheControllerAndRefreshRereadsIt()
        ' Start(Yes) answers only the connection question, so any other modal dialog at start-up
        ' would be left waiting in the queue.
        Dim g = Start(Yes)
        Assert.True(ZoneController.ControllerConnected)
        Assert.Equal("032.508", g.lbl_ModelNumber.Text)
        Assert.Equal("2.05", g.lbl_firmwareRevision.Text)
        Assert.Equal("Tracking", g.lbl_ControllerType.Text)
        Assert.Equal("Local Address:  2", g.tsl_LocalAddress.Text)
        Assert.True(g.IsTracking)
        ' The label is blanked first so that the next assert proves Refresh wrote it again, rather
        ' than finding the text left from start-up.
        g.lbl_SleepTimer.Text = ""
        g.RefreshToolStripButton.PerformClick()
        ' Str puts a leading space before a non-negative number, so a timer of 30 is expected as "
        ' 30 Seconds", the same form the program writes.
        Assert.Equal(Str(g.MyZoneController.G3Parameters.SleepTimer) & " Seconds", g.lbl_SleepTimer.Text)
        Assert.Equal(2050, g.MyZoneController.Configuration.DeviceAddress)
        Assert.NotEqual("", g.lbl_ZoneLength.Text)
        ' Exit must both close and dispose the main form; IsDisposed checks the second part.
        g.ExitToolStripMenuItem.PerformClick()
        Assert.True(g.IsDisposed)
    End Sub

    <Fact>
    Public Sub DoneWritesOnlyTheChangedBlocksAndCancelDropsTheEdits()
        Dim g = Start(Yes)
        Dim sleep = g.MyZoneController.G3Parameters.SleepTimer
        ' Edit, change, Cancel: nothing reaches the controller.
        g.btn_Edit.PerformClick()
        ' The edit goes to EditController, a separate copy from MyZoneController, so Cancel can
        ' drop it without touching what the program shows or the controller holds.
        g.EditController.G3Parameters.SleepTimer = sleep + 1
        g.btn_Cancel.PerformClick()
        Assert.Equal(sleep, Params(2050).SleepTimer)
        Assert.Equal(Str(sleep) & " Seconds", g.lbl_SleepTimer.Text)
        ' The aux input mode is changed on the controller behind the program's back: Done must
        ' not write its old value over it, since only the sleep timer was edited.
        Dim aux = Config(2050)
        ' (x + 1) Mod 4 always gives a different value in the range 0 to 3; for example 3 becomes
        ' 0 and 1 becomes 2.
        aux.AuxInMode = (aux.AuxInMode + 1) Mod 4
        ' The new mode is written straight to the controller, bypassing the form, so the program's
        ' own Configuration still holds the old mode when Done runs below.
        Assert.True(aux.WriteAuxInModeInfo(2050, 2050))
        g.btn_Edit.PerformClick()
        g.EditController.G3Parameters.SleepTimer = sleep + 1
        ' Queued before Done so that the notice the write raises is dismissed; the second btn_Edit
        ' click is Done, since the button toggles.
        Answer(OK)
        g.btn_Edit.PerformClick()
        Assert.Equal(sleep + 1, Params(2050).SleepTimer)
        Assert.Equal(aux.AuxInMode, Config(2050).AuxInMode)
        Assert.Equal(sleep + 1, g.MyZoneController.G3Parameters.SleepTimer)
        Assert.Equal("Edit", g.btn_Edit.Text)
        g.Close()
    End Sub

    <Fact>
    Public Sub ClonesCloneProtectionAndAutoConfigureChangeTheChain()
        Dim g = Start(Yes)
        ' A sleep timer that only the local controller has, then clone it upstream (to 2051).
        Dim sleep = (g.MyZoneController.G3Parameters.SleepTimer Mod 100) + 7
        g.btn_Edit.PerformClick()
        g.EditController.G3Parameters.SleepTimer = sleep
        Answer(OK)
        g.btn_Edit.PerformClick()
        ' Answers the clone confirmation. Without it, the clone would wait on an unanswered
        ' dialog.
        Answer(Yes)
        g.CloneUpstreamToolStripMenuItem.PerformClick()
        Assert.Equal(sleep, Params(2051).SleepTimer)
        ' The downstream controller 2049 must still differ after the upstream clone, which shows
        ' that the upstream clone wrote in one direction only.
        Assert.NotEqual(sleep, Params(2049).SleepTimer)
        Answer(Yes)
        g.CloneDownstreamToolStripMenuItem.PerformClick()
        Assert.Equal(sleep, Params(2049).SleepTimer)
        ' Clone protection is written to the controller and shown checked.
        Dim wasProtected = g.EnableCloneProtectionToolStripMenuItem.Checked
        g.EnableCloneProtectionToolStripMenuItem.PerformClick()
        ' The click toggles protection, so the controller must now hold the opposite state: 0 if
        ' it had been protected, 1 if not.
        Assert.Equal(If(wasProtected, 0, 1), Config(2050).CloneProtection)
        Assert.NotEqual(wasProtected, g.EnableCloneProtectionToolStripMenuItem.Checked)
        ' If protection has just been switched on, a second click switches it off again. The
        ' assert below then holds in both cases, and the controller is left unprotected for the
        ' steps that follow.
        If Not wasProtected Then g.EnableCloneProtectionToolStripMenuItem.PerformClick()
        Assert.Equal(0, Config(2050).CloneProtection)
        ' Auto Configure takes the downstream neighbour's block; both directions sends it back.
        Dim other As New ZoneController
        ' A second ZoneController writes a new sleep timer to 2049 directly, so that Auto
        ' Configure has a block that differs from the local one to copy.
        ZoneController.RemoteMode = True
        other.G3Parameters.GetParameterInfo(2050, 2049)
        other.G3Parameters.SleepTimer = sleep + 1
        ' Dismisses the notice that WriteParameterInfo raises; the write runs on this thread, so
        ' the answer has to be queued before it.
        Answer(OK)
        Assert.True(other.G3Parameters.WriteParameterInfo(2050, 2049))
        ZoneController.RemoteMode = False
        Answer(Yes)
        g.AutoConfigureToolStripMenuItem.PerformClick()
        ' After Auto Configure, both the program's copy and the label must show 2049's timer,
        ' sleep + 1.
        Assert.Equal(sleep + 1, g.MyZoneController.G3Parameters.SleepTimer)
        Assert.Equal(Str(sleep + 1) & " Seconds", g.lbl_SleepTimer.Text)
        Answer(Yes)
        g.CloneBothDirectionsToolStripMenuItem.PerformClick()
        ' Clone both directions must carry the value that Auto Configure fetched up to 2051.
        Assert.Equal(sleep + 1, Params(2051).SleepTimer)
        g.Close()
    End Sub

    ''' <summary>
    ''' Reads a diagnostics block with the same RemoteMode switching and success check as Params and
    ''' Config.
    ''' </summary>
    Private Shared Function Diagnostics(ByVal address As Integer) As ReadDiagnostics
        Dim d As New ReadDiagnostics
        ZoneController.RemoteMode = address <> 2050
        Assert.True(d.GetDiagnosticInfo(2050, address))
        ZoneController.RemoteMode = False
        Return d
    End Function

    <Fact>
    Public Sub DiagnosticsAreReadClearedSavedAndResetAlongTheChain()
        Dim g = Start(Yes)
        Dim report = Path.Combine(Path.GetTempPath(), "diagnostics.txt")
        ' The report is deleted first, so the Contains check can only pass on a file written by
        ' this run.
        File.Delete(report)
        Dim before As String = "", after As String = ""
        ' The answers run in order on the diagnostics form. First it records the power-up count
        ' and clicks Clear, then Yes confirms the clear. Next it records the count again, points
        ' the save dialog at the report and clicks Save to Text. PickFile then presses Save in the
        ' file dialog, and the last Press closes the form. Press clicks through BeginInvoke, so
        ' each dialog a click opens is answered by the next queued action.
        Answer(Press(Function(f)
                         before = CType(f, frmDiagnostics).lblNumberOfPowerUps.Text
                         Return CType(f, frmDiagnostics).btnClear
                     End Function), Yes,
               Press(Function(f)
                         after = CType(f, frmDiagnostics).lblNumberOfPowerUps.Text
                         CType(f, frmDiagnostics).SaveDiagnosticsDialog.FileName = report
                         Return CType(f, frmDiagnostics).btnSaveToText
                     End Function), PickFile(),
               Press(Function(f) CType(f, frmDiagnostics).btnClose))
        g.DiagnosticInformationToolStripMenuItem.PerformClick()
        ' The main form must be enabled again once the diagnostics form is closed.
        Assert.True(g.Enabled)
        ' The count read before Clear must be 5, and the count read after it 0.
        Assert.Equal("5", before)
        Assert.Equal("0", after)
        Assert.Contains("Model Number: 032.508", File.ReadAllText(report))
        ' Lifetime power-on stays; the upstream reset clears 2051 only, then downstream 2049.
        Assert.Equal(0, Diagnostics(2050).NumberOfPowerOnResets)
        Assert.NotEqual(0, Diagnostics(2050).LifetimePowerOn)
        ' 2051 still has resets after the local Clear, which the upstream reset below then clears.
        Assert.NotEqual(0, Diagnostics(2051).NumberOfPowerOnResets)
        Answer(Yes)
        g.ResetDiagnosticsUpstreamToolStripMenuItem.PerformClick()
        Assert.Equal(0, Diagnostics(2051).NumberOfPowerOnResets)
        ' The upstream reset must leave downstream 2049 untouched.
        Assert.NotEqual(0, Diagnostics(2049).NumberOfPowerOnResets)
        Answer(Yes)
        g.ResetDiagnosticsDownstreamToolStripMenuItem.PerformClick()
        Assert.Equal(0, Diagnostics(2049).NumberOfPowerOnResets)
        Answer(Yes)
        g.ResetDiagnosticsBothDirectionsToolStripMenuItem.PerformClick()
        ' After the both-directions reset, the brown-out count at 2049 is checked as well as the
        ' power-on count.
        Assert.Equal(0, Diagnostics(2049).NumberOfBrownOutResets)
        g.Close()
    End Sub

    <Fact>
    Public Sub MonitorShowsTheLocalZoneByHandAndByTimer()
        Dim g = Start(Yes)
        Dim title As String = "", shown As String = "", timed As String = ""
        Dim m As frmMonitor = Nothing
        ' All four actions work on the one modal monitor form. The first records the caption, the
        ' line voltage and the first reply text, then clicks Refresh. The second appends the reply
        ' from that Refresh and turns on auto-refresh. The third waits for the timer, and the
        ' fourth takes the timed reply and closes. Blanking lblReply between steps makes each new
        ' reply text come from a fresh read.
        Answer(Press(Function(f)
                         m = f
                         title = m.Text
                         shown = m.lvwStatus.Items("Line voltage").SubItems(1).Text & "|" & m.lblReply.Text
                         m.lblReply.Text = ""
                         Return m.btnRefresh
                     End Function),
               Sub(f)
                   shown &= "|" & m.lblReply.Text
                   m.lblReply.Text = ""
                   m.chkAutoRefresh.Checked = True
               End Sub,
               Sub(f)
                   Dim t = Now
                   ' The wait pumps messages with DoEvents rather than sleeping, because a blocked
                   ' thread would keep tmrRefresh from ticking and rewriting lblReply.
                   Do While (Now - t).TotalSeconds < 1.5
                       Application.DoEvents()
                   Loop
               End Sub,
               Press(Function(f)
                         timed = m.lblReply.Text
                         Return m.btnClose
                     End Function))
        g.ZoneStatusMonitorToolStripMenuItem.PerformClick()
        Assert.Equal("Zone Status Monitor - Local Controller", title)
        ' Three parts joined by "|" are expected: the voltage "24.0 V", the reply shown on
        ' opening, and a second "Read at" reply from the Refresh.
        Assert.Matches("^24\.0 V\|Read at .+\|Read at ", shown)
        Assert.StartsWith("Read at ", timed)
        ' Closing the monitor must stop its refresh timer.
        Assert.False(m.tmrRefresh.Enabled)
        g.Close()
    End Sub

    Private Shared Function ConnectToList(ByVal g As Genesis) As String
        Dim items As New List(Of String)
        ' Joins the drop-down captions with "|" so the whole Connect To list, in order, is
        ' compared as one string.
        For Each item As ToolStripItem In g.ConnectToToolStripMenuItem.DropDownItems
            items.Add(item.Text)
        Next
        Return String.Join("|", items)
    End Function

    <Fact>
    Public Sub AddressingNumbersTheChainAndMappingListsIt()
        Dim g = Start(Yes)
        ' The upstream controller gets a stray number first, as after a rewiring.
        ZoneController.Addressing.StartingAddress = 2060
        ZoneController.SendReceive.QueryDevice(ZoneController.Addressing.InitializeAddressingUpstream)
        Assert.Equal(2060, Config(2050 + 10).DeviceAddress)
        ' Initialize Addressing must number the chain again from the local 2050 and give 2051 back
        ' to the upstream controller.
        g.InitializeAddressingToolStripMenuItem.PerformClick()
        Assert.Equal(2050, g.LocalAddress)
        Assert.Equal(2051, Config(2051).DeviceAddress)
        ' "Other Address..." comes first, then one entry per controller by its short number, with
        ' the local one marked and each one's type shown.
        Assert.Equal("Other Address...| 1 (Tracking)| 2 (Local) (Tracking)| 3 (Tracking)", ConnectToList(g))
        g.MapDeviceChainToolStripMenuItem.PerformClick()
        ' Map Device Chain rebuilds the list to the same contents and leaves the remote status
        ' text empty.
        Assert.Equal("Other Address...| 1 (Tracking)| 2 (Local) (Tracking)| 3 (Tracking)", ConnectToList(g))
        Assert.Equal("", g.tsl_RemoteStatus.Text)
        g.Close()
    End Sub

    <Fact>
    Public Sub RemoteControllerIsShownEditedAndLeftForTheLocalOne()
        ' Controller 1 (position 0) is a standard one.
        Environment.SetEnvironmentVariable("GENESIS_STANDARD", "0")
        Dim g = Start(Yes)
        ' The variable is cleared right after Start, so later steps and tests start with a default
        ' chain.
        Environment.SetEnvironmentVariable("GENESIS_STANDARD", Nothing)
        Dim localSleep = g.MyZoneController.G3Parameters.SleepTimer
        Dim remote = Params(2051)
        remote.SleepTimer = localSleep + 3
        ZoneController.RemoteMode = True
        Answer(OK)
        ' 2051 gets a timer 3 above the local one, so the label shows whose block is on screen; OK
        ' dismisses the write notice.
        Assert.True(remote.WriteParameterInfo(2050, 2051))
        ZoneController.RemoteMode = False
        ' Item 3 of the address menu selects the controller that Params(2051) reads, and puts the
        ' program into remote mode.
        g.AddressMenuItem(3).PerformClick()
        Assert.True(ZoneController.RemoteMode)
        Assert.Equal("Remote Address:  3", g.tsl_RemoteAddress.Text)
        Assert.Equal(Str(localSleep + 3) & " Seconds", g.lbl_SleepTimer.Text)
        ' An edit while remote goes to the remote controller only.
        g.btn_Edit.PerformClick()
        g.EditController.G3Parameters.SleepTimer = localSleep + 4
        Answer(OK)
        g.btn_Edit.PerformClick()
        Assert.Equal(localSleep + 4, Params(2051).SleepTimer)
        ' The edit made while remote reaches 2051 only; the local timer stays as it was.
        Assert.Equal(localSleep, Params(2050).SleepTimer)
        Assert.Equal(Str(localSleep + 4) & " Seconds", g.lbl_SleepTimer.Text)
        ' Clicking the local address label leaves remote mode and reads the local block again.
        g.tsl_LocalAddress.PerformClick()
        Assert.False(ZoneController.RemoteMode)
        Assert.Equal("", g.tsl_RemoteAddress.Text)
        Assert.Equal(Str(localSleep) & " Seconds", g.lbl_SleepTimer.Text)
        ' Other Address... cancelled stays local.
        Answer(Reply(DialogResult.Cancel))
        ' Item 0 is Other Address...; cancelling its dialog must change nothing.
        g.AddressMenuItem(0).PerformClick()
        Assert.False(ZoneController.RemoteMode)
        Assert.Equal("", g.tsl_RemoteAddress.Text)
        ' A typed number of a standard controller: it can only be watched in the status monitor.
        Dim seen As New List(Of String)
        ' The first action types address 1 and confirms. The second answers the "not enhanced"
        ' question with Yes, which leads to the status monitor, and the third closes that monitor.
        ' Each caption is recorded so their order can be checked.
        Answer(Sub(f)
                   CType(f, frmOtherAddress).nudAddress.Value = 1
                   f.DialogResult = DialogResult.OK
               End Sub, Sub(f)
                            seen.Add(f.Text)
                            f.DialogResult = DialogResult.Yes
                        End Sub, Press(Function(f)
                                           seen.Add(f.Text)
                                           Return CType(f, frmMonitor).btnClose
                                       End Function))
        g.AddressMenuItem(0).PerformClick()
        Assert.Equal({"Controller is not enhanced", "Zone Status Monitor - Address 1"}, seen)
        Assert.False(ZoneController.RemoteMode)
        ' After the monitor closes, the program is local again with the local block on screen.
        Assert.Equal(2050, g.MyZoneController.Configuration.DeviceAddress)
        Assert.Equal(Str(localSleep) & " Seconds", g.lbl_SleepTimer.Text)
        g.Close()
    End Sub

    <Fact>
    Public Sub IopSettingsAreWrittenAndMappedAlongTheChain()
        Dim g = Start(Yes)
        ' (channel + 1) Mod 6 always picks a different channel in the range 0 to 5; channel 5
        ' becomes 0.
        Dim channel1 = (Config(2050).IOP(0) + 1) Mod 6
        ' 1 - polarity flips 0 to 1 and 1 to 0.
        Dim auxOut = 1 - Config(2050).AuxOutPolarity
        Answer(Press(Function(f)
                         Dim e = CType(f, IOPEdit)
                         e.cbo_IOP1.SelectedIndex = channel1
                         e.chk_AuxOutPolarity.Checked = auxOut = 1
                         Return e.OK_Button
                     End Function))
        g.IOPConfigurationToolStripMenuItem.PerformClick()
        Assert.Equal(channel1, Config(2050).IOP(0))
        Assert.Equal(auxOut, Config(2050).AuxOutPolarity)
        ' Map IOP lists the chain with the local controller's new channel 1.
        g.MapIOPToolStripMenuItem.PerformClick()
        ' The map form is reached through the My.Forms default instance, because its buttons are
        ' clicked directly here and not through Answer.
        Dim map = Global.Genesis2Track.My.MyProject.Forms.MapIOP
        map.btnMapIOP.PerformClick()
        ' One row per controller. Row 1, the middle one, is the local controller, whose column 2
        ' must show channel 1's new text.
        Assert.Equal(3, map.IOPGrid.RowCount)
        Assert.Equal(map.IOPText(channel1), map.IOPGrid.Rows(1).Cells(2).Value)
        map.IOPGrid.Rows(2).Cells(3).Value = "Logic Input"
        map.btnWriteIOP.PerformClick()
        ' Row 2 column 3 set to "Logic Input" is written as 4 into IOP(1) of controller 2051.
        Assert.Equal(4, Config(2051).IOP(1))
        ' Saved to a file, changed, and loaded back.
        Dim csv = Path.Combine(Path.GetTempPath(), "iopmap.csv")
        File.Delete(csv)
        map.SaveDataDialog.FileName = csv
        Answer(PickFile())
        map.btnSaveFile.PerformClick()
        ' The saved file must hold row 2's edited "Logic Input" setting.
        Assert.Contains("3,0,Disabled,False,False,Logic Input,", File.ReadAllText(csv))
        ' The cell is changed away from the saved value, so a reload that restores "Logic Input"
        ' proves the file was read.
        map.IOPGrid.Rows(2).Cells(3).Value = "Disabled"
        map.OpenDataDialog.FileName = csv
        Answer(PickFile())
        map.btnLoadIOP.PerformClick()
        Assert.Equal("Logic Input", map.IOPGrid.Rows(2).Cells(3).Value)
        map.Dispose()
        g.Close()
    End Sub

    ''' <summary>
    ''' Reads the tracking block of the local controller only, so RemoteMode is not touched.
    ''' </summary>
    Private Shared Function Tracking() As EnhancedLogic
        Dim t As New EnhancedLogic
        Assert.True(t.GetTrackingParameterInfo(2050, 2050))
        Return t
    End Function

    <Fact>
    Public Sub AcceptedModelOrFileIsWrittenToTheController()
        Dim g = Start(Yes)
        ' Values that neither the model nor the file below holds, saved to a file.
        g.btn_Edit.PerformClick()
        g.EditController.G3Parameters.SleepTimer = 77
        g.EditController.EnhancedLogic.ZoneLength = 40
        Dim auxOutPolarity = 1 - g.EditController.Configuration.AuxOutPolarity
        g.EditController.Configuration.AuxOutPolarity = auxOutPolarity
        ' Two notices are queued for Done after edits to three blocks: the sleep timer, the zone
        ' length and the aux out polarity.
        Answer(OK, OK)
        g.btn_Edit.PerformClick()
        Dim saved = Path.Combine(Path.GetTempPath(), "saved.ezd")
        File.Delete(saved)
        g.SaveFileDialog1.FileName = saved
        Answer(PickFile())
        g.SaveToolStripMenuItem.PerformClick()
        ' Load Model Defaults, Accept: both changed blocks are written (two notices).
        g.LoadModelToolStripMenuItem.DropDownItems(0).PerformClick()
        Assert.True(g.btn_AcceptPreview.Visible)
        Answer(OK, OK)
        g.btn_AcceptPreview.PerformClick()
        Assert.False(g.btn_AcceptPreview.Visible)
        ' ConfigFiles holds the model defaults just loaded; after Accept the controller and the
        ' label must match them.
        Assert.Equal(g.ConfigFiles.SleepTimer, Params(2050).SleepTimer)
        Assert.Equal(g.ConfigFiles.ZoneLength, Tracking().ZoneLength)
        Assert.Equal(Str(g.ConfigFiles.SleepTimer) & " Seconds", g.lbl_SleepTimer.Text)
        Assert.Equal(g.ConfigFiles.AuxOutPolarity, Config(2050).AuxOutPolarity)
        ' Open Configuration, Accept: the saved values go back.
        g.OpenFileDialog1.FileName = saved
        Answer(PickFile())
        g.OpenToolStripMenuItem.PerformClick()
        Answer(OK, OK)
        g.btn_AcceptPreview.PerformClick()
        Assert.Equal(77, Params(2050).SleepTimer)
        Assert.Equal(40, Tracking().ZoneLength)
        Assert.Equal(auxOutPolarity, Config(2050).AuxOutPolarity)
        g.Close()
    End Sub

    <Fact>
    Public Sub WithoutTheAdapterTheStartGoesOfflineUntilRefreshFindsIt()
        ' The Finally clears GENESIS_CHAIN even if an assert fails, so no other test starts with
        ' it set.
        Environment.SetEnvironmentVariable("GENESIS_CHAIN", "0")
        Try
            ' One "no data" notice per serial port tried, then the program says so and offers
            ' the offline start.
            Dim answers As New List(Of Action(Of Form)) From {Yes}
            ' One OK per serial port name is queued, so the count follows the ports present on the
            ' machine running the test.
            For Each port In My.Computer.Ports.SerialPortNames
                answers.Add(OK)
            Next
            ' One more OK for the "not found" notice, then the start-up dialog picks the first
            ' model for an offline start.
            answers.Add(OK)
            answers.Add(Sub(f)
                            CType(f, StartupDialog).rdoModel.Checked = True
                            CType(f, StartupDialog).cboModels.SelectedIndex = 0
                            f.DialogResult = DialogResult.OK
                        End Sub)
            Dim g = Start(answers.ToArray())
            Assert.False(ZoneController.ControllerConnected)
            Assert.False(ZoneController.SendReceive.AdapterIsUSB)
            Assert.Equal("No Zone Controller Connected", g.lbl_ModelNumber.Text)
            Assert.False(g.ControllerToolStripMenuItem.Enabled)
            ' Plugged in later, Refresh searches again and connects.
            Environment.SetEnvironmentVariable("GENESIS_CHAIN", Nothing)
            g.RefreshToolStripButton.PerformClick()
            Assert.True(ZoneController.ControllerConnected)
            Assert.Equal("032.508", g.lbl_ModelNumber.Text)
            Assert.Equal("Local Address:  2", g.tsl_LocalAddress.Text)
            Assert.True(g.ControllerToolStripMenuItem.Enabled)
            g.Close()
        Finally
            Environment.SetEnvironmentVariable("GENESIS_CHAIN", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub AnAddressOffTheChainTimesOutAndGoesBackToTheLocalController()
        Dim g = Start(Yes)
        Dim notice As Form = Nothing
        Answer(Sub(f)
                   ' Address 5 is beyond a chain of three controllers, so the read fails and a
                   ' message box follows, which the second action dismisses.
                   CType(f, frmOtherAddress).nudAddress.Value = 5
                   f.DialogResult = DialogResult.OK
               End Sub, Sub(f)
                            notice = f
                            f.DialogResult = DialogResult.OK
                        End Sub)
        g.AddressMenuItem(0).PerformClick()
        ' "Couldn't reach zone controller.", then the local controller is read again.
        Assert.Equal("MessageBoxForm", notice.GetType().Name)
        Assert.False(ZoneController.RemoteMode)
        Assert.Equal("Local Address:  2", g.tsl_LocalAddress.Text)
        Assert.Equal("", g.tsl_RemoteAddress.Text)
        Assert.Equal(2050, g.MyZoneController.Configuration.DeviceAddress)
        ' A remote controller that no longer answers a Refresh: the local one is read again.
        g.AddressMenuItem(3).PerformClick()
        ' RemoteMode is off for the query so that it goes out from the local controller; setting
        ' it on again leaves the program in remote mode while 2051 is renumbered away.
        ZoneController.RemoteMode = False
        ZoneController.Addressing.StartingAddress = 2060
        ZoneController.SendReceive.QueryDevice(ZoneController.Addressing.InitializeAddressingUpstream)
        ZoneController.RemoteMode = True
        ' Dismisses the notice the failed Refresh raises before the program falls back to local.
        Answer(OK)
        g.RefreshToolStripButton.PerformClick()
        Assert.False(ZoneController.RemoteMode)
        Assert.Equal("032.508", g.lbl_ModelNumber.Text)
        ' After the fallback, the program's configuration reports 2060, the number given by the
        ' renumbering above.
        Assert.Equal(2060, g.MyZoneController.Configuration.DeviceAddress)
        Assert.Equal("", g.tsl_RemoteStatus.Text)
        ZoneController.Addressing.StartingAddress = 2050
        ZoneController.SendReceive.QueryDevice(ZoneController.Addressing.InitializeAddressingUpstream)
        g.Close()
    End Sub
End Class
