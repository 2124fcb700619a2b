Public Class MapIOP
    Public MapController As New ZoneController
    Public EditController As New ZoneController
    Public TrackLogicMethods As New TrackLogicMethods
    'MapController sets up communication between the Genesis and the various classes associated with Genesis
    Public LocalAddress, RemoteAddress, Address, MaxAddress As Integer


    Public FormFirstLoaded As Boolean
    Public DivertIDValue(100) As String
    Public IOPOperationMode(100) As Integer
    Public IOP(100, 7) As Integer ' (Zone address, IOP number) as value of input/output function
    Public IOPText(15) As String ' Defines text associated with each value of IOP 
    Public ModeText(4) As String ' Defines text associated with each value of IOPOperationMode
    Public GridIsLoading As Boolean
    Public FileIsLoading As Boolean
    Public SettingsAtAddressAreModified(100) As Boolean ' Identifies which device addresses have a change that is unwritten to the device
    Public TrackIOPIn(100, 7) As Boolean
    Public TrackIOPOut(100, 7) As Boolean
    Public TrackFunction(100) As String

    'MapControllerChain() moves data from the class properties to the corresponding class variables.
    '   Outer loop goes through all zones (links) on a circuit, using remote mode to retrieve class variables
    '   Inner loop retrieves values for class variables
    Private Sub MapControllerChain()
        Dim LocalDivertIDValue As Double
        Dim j As Integer
        Dim LocalDirectionState As Integer
        Dim NodeText As String

        LocalDirectionState = 0

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        tsl_ActionStatus.Text = "Beginning Mapping..."
        ' The walk runs on the UI thread, so the status text only appears if the form is repainted
        ' here. The Sleep calls below also block the UI thread, which keeps each message on screen
        ' for two seconds.
        Refresh()


        'Reads values for ZoneIsInfeed, ZoneIsDischarge, and DeviceAddress from local Genesis and defines it as LocalAddress
        'Reads values for Standard/Enhanced and Direction Logic State from local Genesis
        'Reads values for DivertID and IOP values from local Genesis
        GetDeviceStatus()
        GetConfigInfo()

        With MapController

            Dim LocalIsDischarge As Integer = .DeviceStatus.ZoneIsDischarge
            Dim LocalIsInfeed As Integer = .DeviceStatus.ZoneIsInfeed
            LocalDirectionState = .DeviceStatus.DirectionState
            With .Configuration
                LocalAddress = CInt(.DeviceAddress)
                ' Device addresses are zone numbers plus 2048. Device 2051 is zone 3, which is
                ' array index 3 and grid row 2. The arrays have an upper bound of 100, so zone
                ' numbers must stay within 1 to 100.
                Address = LocalAddress - 2048


                'Pushes IOP values for this address from class properties to class variables

                For j = 0 To 7
                    IOP(Address, j) = .IOP(j)
                Next

                'Pushes DivertID from class properties to class variables as an array of digits
                LocalDivertIDValue = (.DivertID(0) + (.DivertID(1) * 256) + (.DivertID(2) * (256 ^ 2)) + (.DivertID(3) * (256 ^ 3)))
                ' DivertID holds the ID low byte first. Bytes 1, 2, 0, 0 give 1 + 2 * 256 = 513.
                ' ToString gives the decimal text that the grid edit check and
                ' WriteControllerChain parse back.
                If LocalDivertIDValue = &HFFFFFFFFL Then
                    DivertIDValue(Address) = "NA"
                Else
                    DivertIDValue(Address) = LocalDivertIDValue.ToString
                    IOPOperationMode(Address) = .IOPOperationMode
                    ' GetTrackingParameterInfo must come before CheckLogicForIOP, which reads the
                    ' EnhancedLogic it fills. IdentifyCurrentLogic is called on the
                    ' TrackLogicMethods of the default Genesis form, not on the field of the same
                    ' name declared here.
                    GetTrackingParameterInfo()
                    CheckLogicForIOP()
                    TrackFunction(Address) = My.Forms.Genesis.TrackLogicMethods.IdentifyCurrentLogic()
                End If



            End With

            ' The first walk goes toward lower addresses. It runs only if the local zone is not
            ' already the end in that direction. With DirectionState 0 that end is the discharge
            ' zone, otherwise it is the infeed zone.
            RemoteAddress = LocalAddress
            ' RemoteMode is set on the type and is set back to False once both walks are done.
            ZoneController.RemoteMode = True

            ' Units are chained up
            If (LocalDirectionState = 0 And LocalIsDischarge = 0) Or (LocalDirectionState <> 0 And LocalIsInfeed = 0) Then

                While True
                    NodeText = ""
                    RemoteAddress -= 1
                    Address = RemoteAddress - 2048
                    'Read values for device status from the remote Genesis
                    'Read values for Config info (divert id, IOP values, etc) from remote Genesis 
                    GetDeviceStatus()
                    If ZoneController.SendReceive.RemoteTimeOut Then
                        MessageBox.Show("Remote timed out")
                        Exit While
                    End If

                    With MapController.DeviceStatus
                        If .DirectionNode <> 0 Then NodeText = " (Dir Input)"
                        If .SlugNode <> 0 Then NodeText &= " (Slug Input)"

                        ' For a Standard zone, IOP, IOPOperationMode and TrackFunction at this
                        ' Address keep whatever values they held before.
                        If .StandardEnhanced = 0 Then
                            ' Standard zone - set divert ID to Standard and don't attempt to get any other data
                            DivertIDValue(Address) = "Standard"
                        Else
                            GetConfigInfo()
                            If (ZoneController.SendReceive.RemoteTimeOut) Then
                                MessageBox.Show("Remote timed out")
                                Exit While
                            End If

                            With MapController.Configuration

                                'Writes IOP information from class properties back into class variables
                                For j = 0 To 7
                                    IOP(Address, j) = .IOP(j)
                                Next

                                'Writes Divert ID information from class properties back into class variables
                                'Writes value of .DivertID into LocalDivertIDValue
                                LocalDivertIDValue = (.DivertID(0) + (.DivertID(1) * 256) + (.DivertID(2) * (256 ^ 2)) + (.DivertID(3) * (256 ^ 3)))
                                If LocalDivertIDValue = &HFFFFFFFFL Then
                                    DivertIDValue(Address) = "NA"
                                Else
                                    DivertIDValue(Address) = LocalDivertIDValue.ToString
                                    IOPOperationMode(Address) = .IOPOperationMode
                                    GetTrackingParameterInfo()
                                    CheckLogicForIOP()
                                    TrackFunction(Address) = My.Forms.Genesis.TrackLogicMethods.IdentifyCurrentLogic()
                                End If


                            End With

                        End If

                    End With

                    'Status message in the windows interface identifies which address is currently being tested.

                    tsl_ActionStatus.Text = "Found number " & CInt(RemoteAddress - 2048)
                    Refresh()

                    'Checks the remote unit's status to see whether we've hit the end of the chain.
                    With MapController.DeviceStatus

                        ' This mirrors the start test above: the walk stops after reading the zone
                        ' that is the end in this direction.
                        If (.DirectionState = 0 And .ZoneIsDischarge <> 0) Or ((.DirectionState <> 0 And .ZoneIsInfeed <> 0)) Then
                            Exit While
                        End If

                    End With

                End While

            End If

            RemoteAddress = LocalAddress


            'Repeats same process, except in the down direction instead of up.

            If (LocalDirectionState = 0 And LocalIsInfeed = 0) Or (LocalDirectionState <> 0 And LocalIsDischarge = 0) Then
                ' The second walk goes toward higher addresses until it reaches the infeed zone
                ' (DirectionState 0) or the discharge zone. When the local zone is already that
                ' end, the Else branch only reports it.
                While True

                    NodeText = ""
                    RemoteAddress += 1
                    Address = RemoteAddress - 2048
                    GetDeviceStatus()
                    ' After a timeout here, Address is moved back to the last zone that was read,
                    ' and MaxAddress is taken from it below.
                    If (ZoneController.SendReceive.RemoteTimeOut) Then
                        MessageBox.Show("Remote timed out")
                        Address -= 1
                        Exit While
                    End If

                    With MapController.DeviceStatus
                        If .DirectionNode <> 0 Then NodeText = " (Dir Input)"
                        If .SlugNode <> 0 Then NodeText &= " (Slug Input)"

                        If .StandardEnhanced = 0 Then
                            ' Standard zone - set divert ID to Standard and don't attempt to get any other data
                            DivertIDValue(Address) = "Standard"
                        Else
                            GetConfigInfo()
                            If (ZoneController.SendReceive.RemoteTimeOut) Then
                                MessageBox.Show("Remote timed out")
                                Address -= 1
                                Exit While
                            End If


                            With MapController.Configuration
                                For j = 0 To 7
                                    IOP(Address, j) = .IOP(j)
                                Next

                                LocalDivertIDValue = (.DivertID(0) + (.DivertID(1) * 256) + (.DivertID(2) * (256 ^ 2)) + (.DivertID(3) * (256 ^ 3)))

                                If LocalDivertIDValue = &HFFFFFFFFL Then
                                    DivertIDValue(Address) = "NA"
                                Else
                                    DivertIDValue(Address) = LocalDivertIDValue.ToString
                                    IOPOperationMode(Address) = .IOPOperationMode
                                    GetTrackingParameterInfo()
                                    CheckLogicForIOP()
                                    TrackFunction(Address) = My.Forms.Genesis.TrackLogicMethods.IdentifyCurrentLogic()
                                End If


                            End With

                        End If


                    End With

                    tsl_ActionStatus.Text = "Found number " & CInt(RemoteAddress - 2048)
                    Refresh()

                    'Checks the remote unit's status to see whether we've reached the infeed.
                    With MapController.DeviceStatus

                        If ((.DirectionState = 0 And .ZoneIsInfeed <> 0) Or ((.DirectionState <> 0 And .ZoneIsDischarge <> 0))) Then
                            tsl_ActionStatus.Text = "Found infeed"
                            Refresh()
                            Threading.Thread.Sleep(2000)
                            Exit While
                        End If

                    End With
                End While
            Else
                tsl_ActionStatus.Text = "Connected to infeed"
                Refresh()
                Threading.Thread.Sleep(2000)
            End If

            ZoneController.RemoteMode = False

            ' Rows run from zone 1 to MaxAddress. When the local zone is the end of the downward
            ' walk, it is the last row. Otherwise the last Address the walk reached is the last
            ' row.
            If (LocalDirectionState = 0 And LocalIsInfeed <> 0) Or (LocalDirectionState <> 0 And LocalIsDischarge <> 0) Then

                'MaxAddress is the local address when the local unit is the last in the chain
                MaxAddress = (LocalAddress - 2048)

            Else
                'MaxAddress is last address found above in the down direction
                MaxAddress = Address

            End If

            ' Every row now holds values just read from the devices. Any edits flagged before the
            ' remap are dropped from the write list.
            For j = 1 To MaxAddress
                SettingsAtAddressAreModified(j) = False
            Next

        End With

        tsl_ActionStatus.Text = "Mapping complete"
        Refresh()
        Threading.Thread.Sleep(2000)
        System.Windows.Forms.Cursor.Current = Cursors.Default
        tsl_ActionStatus.Text = ""


    End Sub

    'Updates TrackIOPIn and TrackIOPOut based on the values in the Enhanced Logic Class.
    Public Sub CheckLogicForIOP()

        ' Results go to the row given by the Address field, so the caller must set Address to the
        ' zone just read. GetTrackingParameterInfo must run first to fill EnhancedLogic. Flags for
        ' Address are cleared first, so only ports named by the current registers stay set.
        Dim IOPValue As Integer
        Dim i As Integer
        Dim j As Integer
        For j = 0 To 7
            TrackIOPIn(Address, j) = False
            TrackIOPOut(Address, j) = False
        Next
        With MapController.EnhancedLogic

            For i = 0 To 2
                'Look in InputSelectRegister1 in case TrackLogicMethods is using channel A
                IOPValue = .InputSelectRegister1(i)
                ' Bit 3 (value 8) turns channel A on, and the low three bits pick its port, 0 to
                ' 7. Bit 7 (value 128) turns channel B on, and bits 4 to 6 pick its port. For a
                ' register value of 155, channel A gives port 155 And 7 = 3 and channel B gives
                ' port (155 And 112) / 16 = 1.
                If (IOPValue And 8) Then
                    IOPValue = IOPValue And 7
                    For j = 0 To 7
                        If IOPValue = j Then TrackIOPIn(Address, j) = True
                    Next
                End If

                'Look in InputSelectRegister1 in case TrackLogicMethods is using channel B
                IOPValue = .InputSelectRegister1(i)
                If (IOPValue And 128) Then
                    IOPValue = (IOPValue And 112) / 16
                    For j = 0 To 7
                        If IOPValue = j Then TrackIOPIn(Address, j) = True
                    Next
                End If

                'Look in InputSelectRegister2 in case TrackLogicMethods is using channel A
                IOPValue = .InputSelectRegister2(i)
                If (IOPValue And 8) Then
                    IOPValue = IOPValue And 7
                    For j = 0 To 7
                        If IOPValue = j Then TrackIOPIn(Address, j) = True
                    Next
                End If

                'Look in InputSelectRegister2 in case TrackLogicMethods is using channel B
                IOPValue = .InputSelectRegister2(i)
                If (IOPValue And 128) Then
                    IOPValue = (IOPValue And 112) / 16
                    For j = 0 To 7
                        If IOPValue = j Then TrackIOPIn(Address, j) = True
                    Next
                End If

                'Look in OutputSelectRegister1 in case TrackLogicMethods is using channel A 
                IOPValue = .OutputSelectRegister1(i)
                If (IOPValue And 8) Then
                    IOPValue = IOPValue And 7
                    For j = 0 To 7
                        If IOPValue = j Then TrackIOPOut(Address, j) = True
                    Next
                End If

                'Look in OutputSelectRegister1 in case TrackLogicMethods is using channel B
                IOPValue = .OutputSelectRegister1(i)
                If (IOPValue And 128) Then
                    IOPValue = (IOPValue And 112) / 16
                    For j = 0 To 7
                        If IOPValue = j Then TrackIOPOut(Address, j) = True
                    Next
                End If

                'Look in OutputSelectRegister2 in case TrackLogicMethods is using channel A
                IOPValue = .OutputSelectRegister2(i)
                If (IOPValue And 8) Then
                    IOPValue = IOPValue And 7
                    For j = 0 To 7
                        If IOPValue = j Then TrackIOPOut(Address, j) = True
                    Next
                End If

                'Look in OutputSelectRegister2 in case TrackLogicMethods is using channel B
                IOPValue = .OutputSelectRegister2(i)
                If (IOPValue And 128) Then
                    IOPValue = (IOPValue And 112) / 16
                    For j = 0 To 7
                        If IOPValue = j Then TrackIOPOut(Address, j) = True
                    Next
                End If
            Next


        End With

    End Sub

    'Retrieves device status info from the Genesis for the main form
    Function GetDeviceStatus() As Boolean


        ' The Boolean result is not used by the callers here. Timeouts are detected through
        ' SendReceive.RemoteTimeOut instead.
        Return MapController.DeviceStatus.GetDeviceStatus(LocalAddress, RemoteAddress)

    End Function

    'Retrieves config info from the Genesis for the main form
    Private Sub GetConfigInfo()

        MapController.Configuration.GetConfigInfo(LocalAddress, RemoteAddress)

    End Sub

    Public Sub GetTrackingParameterInfo()

        MapController.EnhancedLogic.GetTrackingParameterInfo(LocalAddress, RemoteAddress)

    End Sub

    'This form is on a Form.Show, instead of a Form.showdialog.  This allows the main form of 
    'GSTrack to generate this instance of the form, but allows it to be left open as both 
    'forms can still be used.  
    'This code hides the mapping form instead of closing it when the user closes the form.
    Private Sub MapIOP_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is turned into a hide. Other close reasons close the form.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            ' Clearing FormFirstLoaded makes the next VisibleChanged ask whether this is the same
            ' conveyor.
            FormFirstLoaded = False
            Me.Hide()
        End If

    End Sub

    'Sets initial conditions for mapIOP form.
    Private Sub MapIOP_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GridIsLoading = True

        ' The index is the IOP function value. The order must match the Items list of the IOP1 to
        ' IOP8 columns, because grid text and file text are turned back into values by position in
        ' this array.
        IOPText(0) = "Disabled"
        IOPText(1) = "Zone Stop Input"
        IOPText(2) = "Slug Control Input"
        IOPText(3) = "Zone Wake-Up Input"
        IOPText(4) = "Logic Input"
        IOPText(5) = "Directional Control Input"
        IOPText(6) = "Channel A"
        IOPText(7) = "Channel B"
        IOPText(8) = "Transducer Output"
        IOPText(9) = "Blocked/Stopped Output"
        IOPText(10) = "Directional Output"
        IOPText(11) = "Logic Output"
        IOPText(12) = "Jam Detected Output"
        IOPText(13) = "Shorted Circuit Output"
        IOPText(14) = "Low Voltage Output"
        IOPText(15) = "Over-Current Output"

        ' The index is the IOPOperationMode value. The order must match the Items of the IOPMode
        ' column.
        ModeText(0) = "Standard"
        ModeText(1) = "2X"
        ModeText(2) = "4X"
        ModeText(3) = "Bridge Mode"
        ModeText(4) = "Master Mode"

        If Not (ZoneController.ControllerConnected) Then
            btnMapIOP.Enabled = False
            btnWriteIOP.Enabled = False
        End If

        GridIsLoading = False
        FileIsLoading = False
        FormFirstLoaded = True
    End Sub

    'Fills the grid on the Map IOP form with the values stored for each zone address,
    'either by MapControllerChain() or by loading a file.
    Private Sub MapIOPSettings()

        ' GridIsLoading makes CellValueChanged ignore the values written here, so filling the grid
        ' flags no zone as modified.
        GridIsLoading = True
        ' Row r - 1 holds zone r. Columns are: 0 zone, 1 divert ID, 2 to 9 IOP ports 0 to 7, 10
        ' mode, and 11 tracking function.
        IOPGrid.RowCount = MaxAddress

        For CurrentRow As Integer = 1 To MaxAddress

            For CurrentCell As Integer = 0 To 10
                Dim GridCell As Object = IOPGrid.Rows(CurrentRow - 1).Cells(CurrentCell)
                ' A reused row keeps the state of the zone shown in it before, so it starts clear.
                If CurrentCell > 0 Then GridCell.ReadOnly = False
                GridCell.Style.ForeColor = Color.Empty
                GridCell.Style.BackColor = Color.Empty

                If TypeOf (GridCell) Is DataGridViewTextBoxCell Then
                    If CurrentCell = 0 Then
                        GridCell.value = CurrentRow.ToString
                    ElseIf CurrentCell = 1 Then
                        GridCell.value = DivertIDValue(CurrentRow)

                        'Make cell read-only if data is not received (keeps zone address from being grayed out in nonredundant systems) 
                        If ((DivertIDValue(CurrentRow) = "Standard") Or (DivertIDValue(CurrentRow) = "NA")) Then
                            GridCell.readonly = True
                        End If
                    End If

                ElseIf TypeOf (GridCell) Is DataGridViewComboBoxCell Then
                    If CurrentCell < 10 Then

                        ' Standard rows get blank read-only port cells. NA rows still show their
                        ' port functions but no mode.
                        If (DivertIDValue(CurrentRow) <> "Standard") Then

                            'Prints value as information corresponding with each value of IOP at every address. 
                            GridCell.value = IOPText(IOP(CurrentRow, CurrentCell - 2))

                            'Sets font color to blue if relavant Non-Standard IOP settings are configured
                            If Not IOP(CurrentRow, CurrentCell - 2) = 0 Then
                                IOPGrid.Rows(CurrentRow - 1).Cells(CurrentCell).Style.ForeColor = Color.Blue
                            End If

                            If TrackIOPIn(CurrentRow, CurrentCell - 2) Then IOPGrid.Rows(CurrentRow - 1).Cells(CurrentCell).Style.BackColor = Color.LightGreen

                            ' This runs after the LightGreen line, so a port flagged both as input
                            ' and output shows Pink.
                            If TrackIOPOut(CurrentRow, CurrentCell - 2) Then IOPGrid.Rows(CurrentRow - 1).Cells(CurrentCell).Style.BackColor = Color.Pink
                        Else
                            'Make empty cell in grid 
                            GridCell.readonly = True
                        End If

                    Else
                        If Not (DivertIDValue(CurrentRow) = "Standard") And Not (DivertIDValue(CurrentRow) = "NA") Then
                            GridCell.Value = ModeText(IOPOperationMode(CurrentRow))
                            If Not (IOPOperationMode(CurrentRow) = 0) Then
                                IOPGrid.Rows(CurrentRow - 1).Cells(10).Style.ForeColor = Color.Blue
                            End If

                        Else
                            'Make cell read-only if data is not received
                            GridCell.readonly = True
                        End If

                    End If
                End If

                If Not (DivertIDValue(CurrentRow) = "Standard") And Not (DivertIDValue(CurrentRow) = "NA") Then
                    IOPGrid.Rows(CurrentRow - 1).Cells(11).Value = TrackFunction(CurrentRow)

                End If

            Next

        Next

        IOPGrid.Rows(0).Cells(0).Selected = False

        If ZoneController.ControllerConnected Then
            ' The local zone row is marked red. This needs the local zone number to be within 1 to
            ' MaxAddress.
            IOPGrid.Rows((LocalAddress - 2048) - 1).Cells(0).Style.BackColor = System.Drawing.Color.Red
            tsl_Update.Text = "Settings are current"
            tsl_Update.ForeColor = System.Drawing.SystemColors.ControlText
        End If

        GridIsLoading = False
    End Sub

    'Copies values from the Form to the class variables.  If a value has been changed from IOPInfo 
    'the corresponding array position of SettingsAtAddressAreModified is changed to True so the 
    'settings for that address are updated when WriteControllerChain() is called.
    Private Sub ReadDataFromGrid()

        Dim i As Integer
        Dim IOPNumber As Integer
        Dim IOPTextIntegerValue As Integer


        For i = 1 To IOPGrid.RowCount
            ' The cell text is kept as is, including "Standard" and "NA". The write step decides
            ' on IsNumeric whether to send it.
            DivertIDValue(i) = IOPGrid.Rows(i - 1).Cells(1).Value
            For IOPNumber = 0 To 7
                For IOPTextIntegerValue = 0 To 15

                    ' Text that matches no IOPText entry leaves IOP at its previous value.
                    If IOPGrid.Rows(i - 1).Cells(IOPNumber + 2).Value = IOPText(IOPTextIntegerValue) Then
                        IOP(i, IOPNumber) = IOPTextIntegerValue
                        Exit For
                    End If

                Next
            Next

            '".value" should be ".selectedindex" but the dropdown list is set to be read only

            For IOPTextIntegerValue = 0 To 4
                If (IOPGrid.Rows(i - 1).Cells(10).Value = ModeText(IOPTextIntegerValue)) Then
                    IOPOperationMode(i) = IOPTextIntegerValue
                    Exit For
                End If
            Next
        Next

    End Sub

    'Concatiniates data arrays
    Private Function ArrayConcat(ByVal x As Byte(), ByVal y As Byte()) As Byte()
        ' The result holds x followed by y. Two empty inputs give an upper bound of -1, which is
        ' an empty array.
        Dim arrConcat(x.Length + y.Length - 1) As Byte
        x.CopyTo(arrConcat, 0)
        y.CopyTo(arrConcat, x.Length)
        Return arrConcat
    End Function

    'When map IOP is pressed, the code runs MapControllChain() and MapIOPSettings().
    'MapControllerChain() pushes values from the class properties to class variables.
    'MapIOPSettings interprets the values pushed to class variables in MapControllerChain and 
    'interprets what text should be displayed on the datagridview.
    Private Sub btnMapIOP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMapIOP.Click
        MapControllerChain()
        MapIOPSettings()
    End Sub

    'Builds the map data as comma separated text and writes it to the file chosen in the save dialog.
    Private Sub btnSaveFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveFile.Click

        Dim MapData As String

        ' The text is built before the dialog opens, so it reflects the arrays at the moment of
        ' the click and not any later change.
        MapData = SaveMapData()
        If SaveDataDialog.ShowDialog() <> DialogResult.OK Then Exit Sub

        If (SaveDataDialog.FileName <> "") Then
            ' This StreamWriter constructor replaces an existing file rather than appending to it.
            Dim sw As New System.IO.StreamWriter(SaveDataDialog.FileName)
            sw.WriteLine(MapData)
            sw.Close()
        End If

    End Sub

    'A changed cell is colored red and SettingsAtAddressAreModified is set to True as it has been modified since the last writing.
    Private Sub IOPGrid_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles IOPGrid.CellValueChanged
        ' While GridIsLoading is set, this branch is empty and none of the others run.
        If GridIsLoading Then
        ElseIf FileIsLoading Then
            Exit Sub
        ElseIf (e.RowIndex < 0) Then
            Exit Sub
        Else
            Dim GridCell As Object = IOPGrid.Rows(e.RowIndex).Cells(e.ColumnIndex)

            If (TypeOf (GridCell) Is DataGridViewTextBoxCell) Then
                Dim NewValue As String = IOPGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value

                ' Only the Divert ID column reaches this check as editable text, because Zone
                ' Address and Tracking are read-only. Signs and decimal points are refused even
                ' where IsNumeric accepts them, as in "+7" or "1.5".
                If Not (IsNumeric(NewValue)) OrElse (NewValue.Contains("-")) OrElse (NewValue.Contains(".")) OrElse (NewValue.Contains("+")) Then
                    MessageBox.Show("This value must be a numeric, positive integer.", "Invalid Entry", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Restoring the old value raises this event again. The value then equals
                    ' DivertIDValue and leaves at the next test.
                    IOPGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = DivertIDValue(e.RowIndex + 1)
                    Exit Sub
                ElseIf (NewValue = DivertIDValue(e.RowIndex + 1)) Then
                    Exit Sub
                End If

            End If

            IOPGrid.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.ForeColor = System.Drawing.Color.Red
            ' This flag alone decides whether WriteControllerChain sends the zone.
            SettingsAtAddressAreModified(e.RowIndex + 1) = True
            tsl_Update.Text = "New setting(s) not yet written to controller(s)"
            tsl_Update.ForeColor = System.Drawing.Color.Red
        End If

    End Sub

    'When btnWriteIOP is pushed, writeControlChain() is run.  All cells in the grid are 
    'reset to the font color black and then recolored blue.
    Private Sub btnWriteIOP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteIOP.Click

        WriteControllerChain()

        ' Rows still flagged were not written, so they keep their red markers.
        Dim AllSettingsWritten As Boolean = True
        For CurrentRow As Integer = 0 To IOPGrid.RowCount - 1
            If SettingsAtAddressAreModified(CurrentRow + 1) Then
                AllSettingsWritten = False
                Continue For
            End If
            For CurrentCell As Integer = 0 To 10
                IOPGrid.Rows(CurrentRow).Cells(CurrentCell).Style.ForeColor = System.Drawing.Color.Black

                ' After a write, port cells that are not "Disabled" and modes that are not
                ' "Standard" go back to blue, matching how MapIOPSettings colors non-default
                ' settings.
                If ((CurrentCell > 1) And (CurrentCell < 10)) And (IOPGrid.Rows(CurrentRow).Cells(CurrentCell).Value <> "Disabled") Then
                    IOPGrid.Rows(CurrentRow).Cells(CurrentCell).Style.ForeColor = System.Drawing.Color.Blue
                End If
            Next

            If (IOPGrid.Rows(CurrentRow).Cells(10).Value <> "Standard") Then
                IOPGrid.Rows(CurrentRow).Cells(10).Style.ForeColor = System.Drawing.Color.Blue
            End If

        Next

        If AllSettingsWritten Then
            tsl_Update.Text = "Settings are current"
            tsl_Update.ForeColor = System.Drawing.SystemColors.ControlText
        End If

    End Sub

    'Brings information from the WriteControllerChain() routine into the write class.  This line 
    'is needed for local, non-chained textwrites.
    Private Sub WriteIOPInfo()
        MapController.Configuration.WriteIOPInfo(LocalAddress, RemoteAddress)
    End Sub

    'Brings information from the WriteControllerChain() routine into the write class.  This line 
    'is needed for local, non-chained textwrites.
    Private Sub WriteDivertID()
        MapController.Configuration.WriteDivertIDInfo(LocalAddress, RemoteAddress)
    End Sub

    'Brings information from WriteControllerChain() routine into the write class.  This line is 
    'needed for local textwrites.
    Private Sub WriteIOPOperationMode()
        MapController.Configuration.WriteIOPOperationModeInfo(LocalAddress, RemoteAddress)
    End Sub

    'WriteControllerChain() is called by btnWriteIOP_Click above and is strikingly similar to the 
    'routine MapControllerChain() described above.
    Private Sub WriteControllerChain()
        Dim LocalIsDischarge, LocalIsInfeed, LocalDirectionState, i As Integer

        'WRITING SECTION - Writes chained Controllers if changes have been made

        LocalDirectionState = 0
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        ' The grid is copied into the arrays first so that the writes below send the edited
        ' values.
        ReadDataFromGrid()
        GetDeviceStatus()
        ' The local configuration is read before three of its fields are overwritten, so the other
        ' fields of Configuration keep the values just read.
        GetConfigInfo()

        With MapController

            LocalIsDischarge = .DeviceStatus.ZoneIsDischarge
            LocalIsInfeed = .DeviceStatus.ZoneIsInfeed
            LocalDirectionState = .DeviceStatus.DirectionState

            With .Configuration
                Address = LocalAddress - 2048

                ' IOP Function
                For i = 0 To 7
                    .IOP(i) = IOP(Address, i)
                Next

                If IsNumeric(DivertIDValue(Address)) Then
                    ' This reverses the packing done when mapping. For 513, byte 0 is 513 And 255
                    ' = 1 and byte 1 is (513 And 65280) / 256 = 2.
                    .DivertID(0) = CLng(DivertIDValue(Address)) And 255
                    .DivertID(1) = (CLng(DivertIDValue(Address)) And 65280) / 256
                    .DivertID(2) = (CLng(DivertIDValue(Address)) And 16711680) / (256 ^ 2)
                    .DivertID(3) = (CLng(DivertIDValue(Address)) And &HFF000000) / (256 ^ 3)

                End If

                .IOPOperationMode = IOPOperationMode(Address)
            End With

            ' IOP functions are written whenever the zone is flagged. Divert ID and mode are
            ' written only when the Divert ID text is numeric, so rows holding "Standard" or "NA"
            ' never send them.
            If (SettingsAtAddressAreModified(Address)) Then
                If (IsNumeric(DivertIDValue(Address))) Then
                    WriteDivertID()
                    WriteIOPOperationMode()
                End If
                WriteIOPInfo()
                SettingsAtAddressAreModified(Address) = False
            End If

            RemoteAddress = LocalAddress
            ZoneController.RemoteMode = True

            If (LocalDirectionState = 0 And LocalIsDischarge = 0) Or (LocalDirectionState <> 0 And LocalIsInfeed = 0) Then
                While True

                    ' Units are chained up
                    RemoteAddress -= 1
                    Address = RemoteAddress - 2048
                    ' Zones that are not flagged are skipped without being queried. For those
                    ' zones the end-of-chain test cannot run, and the bounds at zone 1 and
                    ' MaxAddress end the walk instead.
                    If Address < 1 Then Exit While

                    If (SettingsAtAddressAreModified(Address)) Then
                        GetDeviceStatus()
                        If ZoneController.SendReceive.RemoteTimeOut Then
                            MessageBox.Show("Remote timed out")
                            Exit While
                        End If

                        With MapController.DeviceStatus
                            If .StandardEnhanced = 0 Then
                                If (DivertIDValue(Address) <> "Standard") Then
                                    ' On a mismatch nothing is written, and the flag is still
                                    ' cleared below.
                                    MessageBox.Show("Zone type mismatch")
                                End If
                            Else
                                With MapController.Configuration

                                    For i = 0 To 7
                                        .IOP(i) = IOP(Address, i)
                                    Next

                                    If IsNumeric(DivertIDValue(Address)) Then

                                        .DivertID(0) = CLng(DivertIDValue(Address)) And 255
                                        .DivertID(1) = (CLng(DivertIDValue(Address)) And 65280) / 256
                                        .DivertID(2) = (CLng(DivertIDValue(Address)) And 16711680) / (256 ^ 2)
                                        .DivertID(3) = (CLng(DivertIDValue(Address)) And &HFF000000) / (256 ^ 3)

                                    End If

                                    .IOPOperationMode = IOPOperationMode(Address)

                                End With

                                If IsNumeric(DivertIDValue(Address)) Then
                                    WriteDivertID()
                                    ' A timeout exits before the flag is cleared, so this zone
                                    ' stays flagged for the next write.
                                    If ZoneController.SendReceive.RemoteTimeOut Then
                                        MessageBox.Show("Remote timed out")
                                        Exit While
                                    End If
                                    WriteIOPOperationMode()
                                    If ZoneController.SendReceive.RemoteTimeOut Then
                                        MessageBox.Show("Remote timed out")
                                        Exit While
                                    End If
                                End If

                                WriteIOPInfo()

                                If ZoneController.SendReceive.RemoteTimeOut Then
                                    MessageBox.Show("Remote timed out")
                                    Exit While
                                End If
                            End If

                            SettingsAtAddressAreModified(Address) = False

                            If (.DirectionState = 0 And .ZoneIsDischarge <> 0) Or (.DirectionState <> 0 And .ZoneIsInfeed <> 0) Then
                                'Check for end of the chain on the remote unit
                                Exit While
                            End If

                        End With

                    End If
                End While
            End If

            RemoteAddress = LocalAddress

            ' Units are chained down

            If (LocalDirectionState = 0 And LocalIsInfeed = 0) Or (LocalDirectionState <> 0 And LocalIsDischarge = 0) Then
                While True

                    RemoteAddress += 1
                    Address = RemoteAddress - 2048
                    ' The downward walk is bounded by the last mapped or loaded row.
                    If Address > MaxAddress Then Exit While

                    If (SettingsAtAddressAreModified(Address)) Then
                        GetDeviceStatus()
                        If (ZoneController.SendReceive.RemoteTimeOut) Then
                            MessageBox.Show("Remote timed out")
                            Exit While
                        End If

                        With MapController.DeviceStatus
                            If .StandardEnhanced = 0 Then
                                If (DivertIDValue(Address) <> "Standard") Then
                                    MessageBox.Show("Zone type mismatch")
                                End If
                            Else
                                With MapController.Configuration
                                    For i = 0 To 7
                                        .IOP(i) = IOP(Address, i)
                                    Next

                                    If IsNumeric(DivertIDValue(Address)) Then

                                        .DivertID(0) = CLng(DivertIDValue(Address)) And 255
                                        .DivertID(1) = (CLng(DivertIDValue(Address)) And 65280) / 256
                                        .DivertID(2) = (CLng(DivertIDValue(Address)) And 16711680) / (256 ^ 2)
                                        .DivertID(3) = (CLng(DivertIDValue(Address)) And &HFF000000) / (256 ^ 3)

                                    End If

                                    .IOPOperationMode = IOPOperationMode(Address)

                                End With

                                If IsNumeric(DivertIDValue(Address)) Then
                                    WriteDivertID()
                                    If (ZoneController.SendReceive.RemoteTimeOut) Then
                                        MessageBox.Show("Remote timed out")
                                        Exit While
                                    End If
                                    WriteIOPOperationMode()
                                    If (ZoneController.SendReceive.RemoteTimeOut) Then
                                        MessageBox.Show("Remote timed out")
                                        Exit While
                                    End If
                                End If

                                WriteIOPInfo()

                                If (ZoneController.SendReceive.RemoteTimeOut) Then
                                    MessageBox.Show("Remote timed out")
                                    Exit While
                                End If

                            End If

                            SettingsAtAddressAreModified(Address) = False

                            If (.DirectionState = 0 And .ZoneIsInfeed <> 0) Or (.DirectionState <> 0 And .ZoneIsDischarge <> 0) Then
                                'Check for end of the chain on the remote unit
                                Exit While
                            End If

                        End With
                    End If
                End While
            End If

        End With

        ZoneController.RemoteMode = False
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    Private Sub MapIOP_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged

        If Me.Visible Then
            If Not FormFirstLoaded Then
                Dim btnReply As DialogResult

                btnWriteIOP.Enabled = True

                btnReply = MessageBox.Show("Are you connected to the same conveyor you mapped the last time?", "Is this the same conveyor?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If btnReply = DialogResult.Yes Then
                    btnMapIOP.Enabled = True

                    ' The local address is read again because a different zone may now be
                    ' connected. The loop below covers the rows the grid holds now.
                    GetConfigInfo()
                    For CurrentAddress As Integer = 0 To (IOPGrid.RowCount - 1)
                        IOPGrid.Rows(CurrentAddress).Cells(0).Style.BackColor = System.Drawing.Color.White
                    Next

                    LocalAddress = CInt(MapController.Configuration.DeviceAddress)
                    If (LocalAddress - 2048) >= 1 AndAlso (LocalAddress - 2048) <= IOPGrid.RowCount Then
                        IOPGrid.Rows((LocalAddress - 2048) - 1).Cells(0).Style.BackColor = System.Drawing.Color.Red
                    End If


                Else
                    btnReply = MessageBox.Show("Genesis is about to clear the map table. Are you sure you want to proceed?", "OK to clear table?", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)

                    'OK/Cancel toggle also available for grid deletion if there is a need to cancel out of deleting the rows
                    If btnReply = DialogResult.OK Then
                        ' This removes only the rows. The arrays and MaxAddress keep their values.
                        IOPGrid.Rows.Clear()
                        btnMapIOP.Enabled = True
                    Else
                        btnWriteIOP.Enabled = False
                    End If
                End If
            End If
        End If

    End Sub


    Private Function SaveMapData() As String
        Dim MapData As String
        Dim CurrentRow, CurrentIOP As Integer

        ' The header has 28 fields, matching the StoredStrings layout used by the loader. Its
        ' first field, "Zone Address", is what marks a valid file.
        MapData = "Zone Address,Divert ID,IOP 1,Track In,Track Out,IOP 2,Track In,Track Out,IOP 3,Track In,Track Out,IOP 4,Track In,Track Out,IOP 5,Track In,Track Out,IOP 6,Track In,Track Out,IOP 7,Track In,Track Out,IOP 8,Track In,Track Out,IOP Mode,Tracking Function (view only)," & vbCrLf

        For CurrentRow = 1 To MaxAddress
            MapData = MapData & CurrentRow.ToString & "," & DivertIDValue(CurrentRow) & ","
            ' Standard rows carry only address and "Standard". NA rows carry port data but no mode
            ' or tracking function. The Booleans concatenate as "True" or "False", which CBool
            ' reads back on load.
            If Not (DivertIDValue(CurrentRow) = "Standard") Then
                For CurrentIOP = 0 To 7
                    MapData = MapData & IOPText(IOP(CurrentRow, CurrentIOP)) & "," & TrackIOPIn(CurrentRow, CurrentIOP) & "," & TrackIOPOut(CurrentRow, CurrentIOP) & ","
                Next

                If Not (DivertIDValue(CurrentRow) = "NA") Then
                    MapData = MapData & ModeText(IOPOperationMode(CurrentRow)) & ","
                    MapData = MapData & TrackFunction(CurrentRow) & ","
                End If
            End If

            ' The trailing comma leaves an empty last field, which the loader treats as the end of
            ' the row.
            MapData = MapData & vbCrLf
        Next

        Return MapData

    End Function

    'btnLoadIOP_Click() reads the file chosen in the open dialog into a string array and maps it to the dataGridView
    Private Sub btnLoadIOP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadIOP.Click


        Dim FileName As String

        Dim RowNumber As Integer = 0
        Dim ColumnNumber As Integer = 0
        ' Column layout matches SaveMapData. Port n has its function at n*3+2, Track In at n*3+3
        ' and Track Out at n*3+4, mode is at 26 and tracking function at 27. For IOP 3 (n = 2) the
        ' fields are 8, 9 and 10. Rows 0 to 100 fit.
        Dim StoredStrings(100, 27) As String ' Zone Address, Divert ID,[IOP,IOP In, IOP Out] x 8, IOP Mode, Tracking Function ()
        Dim FirstIteration As Boolean = True

        Dim DialogResult As System.Windows.Forms.DialogResult
        DialogResult = OpenDataDialog.ShowDialog()
        FileName = OpenDataDialog.FileName

        If (DialogResult = Windows.Forms.DialogResult.Cancel) Then
            Exit Sub
        End If

        FileIsLoading = True

        Using MyParser As New Microsoft.VisualBasic.FileIO.TextFieldParser(FileName)

            MyParser.TextFieldType = FileIO.FieldType.Delimited
            MyParser.SetDelimiters(",")

            While Not MyParser.EndOfData
                Try
                    Dim currentRow As String() = MyParser.ReadFields()
                    For Each currentField As String In currentRow
                        ' The header sets RowNumber to -1 so that the += 1 below makes the first
                        ' data row 0. A header line seen later restarts the rows at 0. If the
                        ' first field of the file is anything else, the file is rejected.
                        If (currentField = "Zone Address") Then ' Ignore Header
                            RowNumber = -1
                            FirstIteration = False
                            Exit For
                        ElseIf FirstIteration Then
                            MessageBox.Show("The file you are trying to load is not a valid IOP Map file.", "Invalid File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' Leaving the Using block still disposes the parser. FirstIteration
                            ' stays True, so the check after the block returns without touching
                            ' the map.
                            GoTo DoneWithFile
                        ElseIf (currentField = "") Then 'Exits the for loop if we find a newline
                            Exit For
                        Else
                            StoredStrings(RowNumber, ColumnNumber) = currentField
                            ColumnNumber += 1
                        End If
                    Next
                    RowNumber += 1
                    ColumnNumber = 0
                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    MsgBox("Line " & ex.Message & "is not valid and will be skipped.")

                End Try

            End While
DoneWithFile:
        End Using

        If (FirstIteration) Then
            FileIsLoading = False
            Exit Sub
        End If
        ' MaxAddress becomes the number of data rows. Zone numbers come from row position, not
        ' from the Zone Address column, so row n of the file always becomes zone n.
        MaxAddress = RowNumber

        For RowNumber = 0 To (MaxAddress - 1)
            DivertIDValue(RowNumber + 1) = StoredStrings(RowNumber, 1)
            For ColumnNumber = 0 To 7
                For j As Integer = 0 To 15
                    ' Text that matches no IOPText entry leaves the value that IOP held before the
                    ' load.
                    If (StoredStrings(RowNumber, (ColumnNumber * 3) + 2) = IOPText(j)) Then
                        IOP(RowNumber + 1, ColumnNumber) = j
                    End If
                Next

                ' Standard rows store no port fields, so their Track In and Track Out flags keep
                ' their earlier values.
                If Not (StoredStrings(RowNumber, (ColumnNumber * 3) + 3) Is Nothing) Then
                    TrackIOPIn(RowNumber + 1, ColumnNumber) = CBool(StoredStrings(RowNumber, (ColumnNumber * 3) + 3))
                    TrackIOPOut(RowNumber + 1, ColumnNumber) = CBool(StoredStrings(RowNumber, (ColumnNumber * 3) + 4))
                End If
            Next
            For j As Integer = 0 To 4
                ' A row with no mode field (Standard or NA) keeps its earlier IOPOperationMode.
                If (StoredStrings(RowNumber, 26) = ModeText(j)) Then IOPOperationMode(RowNumber + 1) = j
            Next

            TrackFunction(RowNumber + 1) = StoredStrings(RowNumber, 27)

        Next
        FileIsLoading = False

        ' The local address is read again so the red marker lands on the zone now connected.
        ' Loading leaves SettingsAtAddressAreModified as it was.
        GetConfigInfo()
        LocalAddress = CInt(MapController.Configuration.DeviceAddress)
        MapIOPSettings()
    End Sub
End Class
