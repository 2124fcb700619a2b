''' <summary>
''' Dialog that edits the function assigned to each of eight IO ports and five output polarity flags
''' held in Genesis.EditController.Configuration. On load it maps each port's stored function code
''' to a combo item, colours ports that enhanced-logic input or output selections already name, and
''' sets the polarity check boxes from the stored values. On OK it copies the combos and boxes back
''' into the configuration. With a controller connected it then writes the IOP and polarity settings
''' and calls Genesis.GetConfigInfo, keeping the dialog open if any write failed; without one it
''' copies the parameters to MyZoneController. WriteFailed gathers the write results within one OK
''' click.
''' </summary>
Public Class IOPEdit

    ''' <summary>
    ''' Set by any of the six write helpers whose write returns False, and never cleared by them;
    ''' OK_Button_Click resets it before the writes so a failure from an earlier click does not
    ''' carry over.
    ''' </summary>
    Private WriteFailed As Boolean

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' DialogResult is set before the copies and writes. It is cleared again below if a write
        ' fails, so the dialog stays open.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' Put read data into EditController and update checkbox statuses
        CopyIOPToEditController()
        CopyPolarityToEditController()

        ' The configuration has already been updated from the form at this point, so both branches
        ' work from the edited values.
        If ZoneController.ControllerConnected Then
            WriteFailed = False
            ' All six writes run even after one fails, because each helper only records the
            ' failure; the order is IOP first, then the five polarity flags.
            WriteIOPInfo()
            WriteAuxOutPolarityInfo()
            WriteTransOutPolarityInfo()
            WriteBlockedStoppedPolarityInfo()
            WriteLogicOutPolarityInfo()
            WriteZoneStopPolarityInfo()
            ' Update Parameters from EditController after write
            Genesis.GetConfigInfo()
            If WriteFailed Then
                MessageBox.Show("The settings could not be written to the controller.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Leaving before Me.Close keeps the edited values in the form, so the user can
                ' press OK again to retry or cancel.
                Me.DialogResult = System.Windows.Forms.DialogResult.None
                Exit Sub
            End If
        Else
            ' Nothing is written when no controller is connected; the edited parameters go to
            ' MyZoneController instead.
            Genesis.CopyParametersToMyZoneController()
        End If

        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub IOPEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Populate the IOP list boxes with the current configuration

        ' Declare variables for showing available outputs
        Dim IOPOutAllow(7) As Boolean, IOPOutState(7) As Boolean
        ' ZRs
        Dim ZR As Integer
        ' Current Config object
        Dim MyConfig As Configuration
        ' IOP list
        Dim IOPList(15) As Integer
        Dim ctl As Control
        Dim cbo As ComboBox
        Dim lbl As Label
        Dim cboName As String
        Dim IOPFunction As Integer
        ' EnhancedLogic object
        Dim MyEnhancedLogic As EnhancedLogic
        ' Output data
        Dim InputU7, OutputU7 As Integer
        ' Polarity settings
        Dim ZoneStopPolarity, AuxOutPolarity, TransOutPolarity, BlockedStoppedPolarity, LogicOutPolarity As Integer
        ' Counters
        Dim i As Integer
        Dim J11 As Integer

        ' 10-12-2014
        ' Check Firmware version and enable the ZoneStopPolarity box accordingly

        If ZoneController.ControllerConnected Then
            ' Revisions above 1.97 or below 1.0 get the zone stop polarity group and the taller
            ' form, so "2.00" shows it and "1.50" hides it. With no controller connected neither
            ' branch runs, and the form keeps its designer height and group visibility.
            If CSng(Genesis.MyZoneController.Whois.FirmwareRevision) > 1.97F Or CSng(Genesis.MyZoneController.Whois.FirmwareRevision) < 1.0F Then
                Me.Height = 364
                Me.gbx_ZoneStopPolarity.Visible = True
            Else
                Me.Height = 290
                Me.gbx_ZoneStopPolarity.Visible = False
            End If
        End If

        ' Set IOP control lists
        IOPList(0) = 0
        ' IOPList maps a stored function code (the index) to a combo item index. Codes 0–5 map to
        ' themselves and codes 8–15 to items 6–13, so code 10 shows item 8. Codes 6 and 7 are not
        ' set, stay 0 and show item 0. CopyIOPToEditController holds the inverse table.
        IOPList(1) = 1
        IOPList(2) = 2
        IOPList(3) = 3
        IOPList(4) = 4
        IOPList(5) = 5
        IOPList(8) = 6
        IOPList(9) = 7
        IOPList(10) = 8
        IOPList(11) = 9
        IOPList(12) = 10
        IOPList(13) = 11
        IOPList(14) = 12
        IOPList(15) = 13

        ' Set the IOP polarity

        MyConfig = Genesis.EditController.Configuration
        With MyConfig
            ZoneStopPolarity = .ZoneStopPolarity
            AuxOutPolarity = .AuxOutPolarity
            TransOutPolarity = .TransOutPolarity
            BlockedStoppedPolarity = .BlockedStoppedPolarity
            LogicOutPolarity = .LogicOutPolarity
        End With
        MyConfig = Nothing

        ' 08-17-2013

        ' Disable any unavailable inputs AND outputs in the combo box
        ' If not tracking, unavailable outputs are only those that conflict with Input Selections
        If Genesis.IsTracking Or Not ZoneController.ControllerConnected Then

            ' For each of the three ZRs (0–2), every select register holds two selections, one per
            ' nibble. Bit &H8 enables the low one, with bits 0–2 as the port number. Bit &H80
            ' enables the high one, with bits 4–6. Input selections mark IOPOutAllow and output
            ' selections mark IOPOutState.
            MyEnhancedLogic = Genesis.EditController.EnhancedLogic
            For ZR = 0 To 2
                ' Input Settings
                InputU7 = MyEnhancedLogic.InputSelectRegister1(ZR)
                If (InputU7 And &H8) Then
                    InputU7 = InputU7 And &H7
                    ' Only the entry whose index equals the extracted number is set; after masking
                    ' the number is always 0–7.
                    For J11 = 0 To 7
                        If InputU7 = J11 Then
                            IOPOutAllow(J11) = True
                        End If
                    Next
                End If
                InputU7 = MyEnhancedLogic.InputSelectRegister1(ZR)
                If (InputU7 And &H80) Then
                    ' Masking with &H70 and dividing by 16 shifts bits 4–6 down, and the division
                    ' is exact because the masked value is a multiple of 16. Example: &H9C has
                    ' both enable bits set, giving port 4 from the low nibble and port 1 from the
                    ' high nibble.
                    InputU7 = (InputU7 And &H70) / 16

                    For J11 = 0 To 7
                        If InputU7 = J11 Then
                            IOPOutAllow(J11) = True
                        End If
                    Next
                End If
                InputU7 = MyEnhancedLogic.InputSelectRegister2(ZR)
                If (InputU7 And &H8) Then
                    InputU7 = InputU7 And &H7
                    For J11 = 0 To 7
                        If InputU7 = J11 Then
                            IOPOutAllow(J11) = True
                        End If
                    Next
                End If
                InputU7 = MyEnhancedLogic.InputSelectRegister2(ZR)
                If (InputU7 And &H80) Then
                    InputU7 = (InputU7 And &H70) / 16

                    For J11 = 0 To 7
                        If InputU7 = J11 Then
                            IOPOutAllow(J11) = True
                        End If
                    Next
                End If

                OutputU7 = MyEnhancedLogic.OutputSelectRegister1(ZR)
                If (OutputU7 And &H8) Then
                    OutputU7 = OutputU7 And &H7

                    For J11 = 0 To 7
                        If OutputU7 = J11 Then
                            IOPOutState(J11) = True
                        End If
                    Next
                End If
                OutputU7 = MyEnhancedLogic.OutputSelectRegister1(ZR)
                If (OutputU7 And &H80) Then
                    OutputU7 = (OutputU7 And &H70) / 16
                    For J11 = 0 To 7
                        If OutputU7 = J11 Then
                            IOPOutState(J11) = True
                        End If
                    Next
                End If
                OutputU7 = MyEnhancedLogic.OutputSelectRegister2(ZR)
                If (OutputU7 And &H8) Then
                    OutputU7 = OutputU7 And &H7

                    For J11 = 0 To 7
                        If OutputU7 = J11 Then
                            IOPOutState(J11) = True
                        End If
                    Next
                End If
                OutputU7 = MyEnhancedLogic.OutputSelectRegister2(ZR)
                If (OutputU7 And &H80) Then
                    OutputU7 = (OutputU7 And &H70) / 16
                    For J11 = 0 To 7
                        If OutputU7 = J11 Then
                            IOPOutState(J11) = True
                        End If
                    Next
                End If

            Next

            MyEnhancedLogic = Nothing
        End If
        '*****************************

        For i = 0 To 7
            ' Only controls placed directly on the form are searched. The last character of each
            ' ComboBox name is parsed as a number and matched to i + 1, so a combo ending in 3
            ' shows port index 2. Every such ComboBox must end in a digit or CDbl throws, and a
            ' name ending in 0 or 9 matches no port.
            For Each ctl In Me.Controls
                If TypeOf ctl Is ComboBox Then
                    cbo = CType(ctl, ComboBox)
                    cboName = cbo.Name
                    If CDbl(Microsoft.VisualBasic.Mid(cboName, Len(cboName), 1)) = i + 1 Then
                        IOPFunction = GENESIS.EditController.Configuration.IOP(i)
                        ' IOPList turns the stored function code into the item whose text is
                        ' shown; a code above 15 would fall outside the table.
                        cbo.Text = cbo.Items(IOPList(IOPFunction))
                        ' A port named by an input selection shows green even if an output
                        ' selection also names it; red marks ports used only by output selections.
                        If IOPOutAllow(i) = True Then
                            cbo.ForeColor = Color.Green
                        ElseIf IOPOutState(i) = True Then
                            cbo.ForeColor = Color.Red
                        Else
                            cbo.ForeColor = SystemColors.WindowText
                        End If
                    End If
                End If
            Next
        Next

        For i = 0 To 7
            ' Labels follow the same trailing-digit rule as the combos, so every Label directly on
            ' the form must end in a digit; their backgrounds use the matching lighter colours.
            For Each ctl In Me.Controls
                If TypeOf ctl Is Label Then
                    lbl = CType(ctl, Label)
                    cboName = lbl.Name
                    If CDbl(Microsoft.VisualBasic.Mid(cboName, Len(cboName), 1)) = i + 1 Then
                        If IOPOutAllow(i) = True Then
                            lbl.BackColor = Color.LightGreen
                        ElseIf IOPOutState(i) = True Then
                            lbl.BackColor = Color.Pink
                        Else
                            lbl.BackColor = SystemColors.Control
                        End If
                    End If
                End If
            Next
        Next

        ' Any nonzero stored polarity checks its box. Changing Checked raises the matching
        ' CheckedChanged handler below, which rewrites the caption.
        If ZoneStopPolarity = 0 Then
            Me.chk_ZoneStopPolarity.Checked = False
        Else
            Me.chk_ZoneStopPolarity.Checked = True
        End If

        If AuxOutPolarity = 0 Then
            Me.chk_AuxOutPolarity.Checked = False
        Else
            Me.chk_AuxOutPolarity.Checked = True
        End If

        If TransOutPolarity = 0 Then
            Me.chk_TransOutPolarity.Checked = False
        Else
            Me.chk_TransOutPolarity.Checked = True
        End If

        If BlockedStoppedPolarity = 0 Then
            Me.chk_BlockedStoppedPolarity.Checked = False
        Else
            Me.chk_BlockedStoppedPolarity.Checked = True
        End If

        If LogicOutPolarity = 0 Then
            Me.chk_LogicOutPolarity.Checked = False
        Else
            Me.chk_LogicOutPolarity.Checked = True
        End If

    End Sub

    Private Sub CopyIOPToEditController()

        Dim Combo As Control
        Dim cbo As ComboBox
        Dim cboName As String
        Dim i As Integer
        ' IOP list
        Dim IOPList(15) As Integer

        ' Set IOP control lists
        IOPList(0) = 0
        ' This is the inverse of the table in IOPEdit_Load, mapping combo item index to function
        ' code. Items 0–5 are unchanged and items 6–13 become codes 8–15, so item 8 stores code 10
        ' and reloads as item 8.
        IOPList(1) = 1
        IOPList(2) = 2
        IOPList(3) = 3
        IOPList(4) = 4
        IOPList(5) = 5
        IOPList(6) = 8
        IOPList(7) = 9
        IOPList(8) = 10
        IOPList(9) = 11
        IOPList(10) = 12
        IOPList(11) = 13
        IOPList(12) = 14
        IOPList(13) = 15

        ' Copy IOP info to the EditController

        For i = 0 To 7
            For Each Combo In Me.Controls
                If TypeOf Combo Is ComboBox Then
                    cbo = CType(Combo, ComboBox)
                    cboName = cbo.Name
                    If CDbl(Microsoft.VisualBasic.Mid(cboName, Len(cboName), 1)) = i + 1 Then
                        ' The port's combo is found with the same trailing-digit lookup as in
                        ' IOPEdit_Load. SelectedIndex must be 0 or more to index IOPList.
                        GENESIS.EditController.Configuration.IOP(i) = IOPList(cbo.SelectedIndex)
                    End If
                End If
            Next
        Next

    End Sub

    Private Sub CopyPolarityToEditController()

        ' Copy polarity info to the EditController

        With GENESIS.EditController.Configuration
            ' Each box is stored as 1 when checked and 0 when not; IOPEdit_Load reads the value
            ' back as zero or nonzero.
            If Me.chk_AuxOutPolarity.Checked Then
                .AuxOutPolarity = 1
            Else
                .AuxOutPolarity = 0
            End If

            If Me.chk_TransOutPolarity.Checked Then
                .TransOutPolarity = 1
            Else
                .TransOutPolarity = 0
            End If

            If Me.chk_BlockedStoppedPolarity.Checked Then
                .BlockedStoppedPolarity = 1
            Else
                .BlockedStoppedPolarity = 0
            End If

            If Me.chk_LogicOutPolarity.Checked Then
                .LogicOutPolarity = 1
            Else
                .LogicOutPolarity = 0
            End If

            ' Zone Stop Polarity

            If Me.chk_ZoneStopPolarity.Checked Then
                ' ZoneStopPolarity is copied even when its group box is hidden for firmware
                ' 1.0–1.97, so the value loaded from the configuration passes through unchanged.
                .ZoneStopPolarity = 1
            Else
                .ZoneStopPolarity = 0
            End If
        End With

    End Sub

    Private Sub WriteIOPInfo()
        Dim Result As Boolean

        ' Each write helper sends one part of EditController.Configuration to the controller
        ' addressed by Genesis.LocalAddress and Genesis.RemoteAddress. The helpers only ever set
        ' WriteFailed, so failures from several of them build up in the one flag.
        Result = GENESIS.EditController.Configuration.WriteIOPInfo(Genesis.LocalAddress, Genesis.RemoteAddress)
        If Not Result Then WriteFailed = True

    End Sub

    Private Sub WriteAuxOutPolarityInfo()
        Dim Result As Boolean

        Result = GENESIS.EditController.Configuration.WriteAuxOutPolarityInfo(Genesis.LocalAddress, Genesis.RemoteAddress)
        If Not Result Then WriteFailed = True

    End Sub

    Private Sub WriteTransOutPolarityInfo()
        Dim Result As Boolean

        Result = GENESIS.EditController.Configuration.WriteTransOutPolarityInfo(Genesis.LocalAddress, Genesis.RemoteAddress)
        If Not Result Then WriteFailed = True

    End Sub

    Private Sub WriteBlockedStoppedPolarityInfo()
        Dim Result As Boolean

        Result = GENESIS.EditController.Configuration.WriteBlockedStoppedPolarityInfo(Genesis.LocalAddress, Genesis.RemoteAddress)
        If Not Result Then WriteFailed = True

    End Sub

    Private Sub WriteLogicOutPolarityInfo()
        Dim Result As Boolean

        Result = GENESIS.EditController.Configuration.WriteLogicOutPolarityInfo(Genesis.LocalAddress, Genesis.RemoteAddress)
        If Not Result Then WriteFailed = True

    End Sub
    Private Sub WriteZoneStopPolarityInfo()
        Dim Result As Boolean

        Result = GENESIS.EditController.Configuration.WriteZoneStopPolarityInfo(Genesis.LocalAddress, Genesis.RemoteAddress)
        If Not Result Then WriteFailed = True

    End Sub
    ''' <summary>
    ''' The caption states what the checked value means; checked is stored as 1 by
    ''' CopyPolarityToEditController.
    ''' </summary>
    Private Sub chk_ZoneStopPolarity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_ZoneStopPolarity.CheckedChanged
        If chk_ZoneStopPolarity.Checked Then
            Me.chk_ZoneStopPolarity.Text = "Zone Stop" & vbCrLf & "Active to Run"
        Else
            Me.chk_ZoneStopPolarity.Text = "Zone Stop" & vbCrLf & "Active to Stop"
        End If
    End Sub

    Private Sub chk_AuxOutPolarity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_AuxOutPolarity.CheckedChanged
        ' Checked means the aux output state is inverted and is stored as AuxOutPolarity 1.
        If chk_AuxOutPolarity.Checked Then
            Me.chk_AuxOutPolarity.Text = "Aux Out State" & vbCrLf & "Inverted"
        Else
            Me.chk_AuxOutPolarity.Text = "Aux Out State" & vbCrLf & "Normal"
        End If
    End Sub

    Private Sub chk_TransOutPolarity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_TransOutPolarity.CheckedChanged
        ' Checked makes the PE output active when empty and unchecked when full, matching
        ' TransOutPolarity 1 and 0.
        If chk_TransOutPolarity.Checked Then
            Me.chk_TransOutPolarity.Text = "PE Output" & vbCrLf & "Active When" & vbCrLf & "Empty"
        Else
            Me.chk_TransOutPolarity.Text = "PE Output" & vbCrLf & "Active when" & vbCrLf & "Full"
        End If
    End Sub

    Private Sub chk_BlockedStoppedPolarity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_BlockedStoppedPolarity.CheckedChanged
        ' Checked makes the blocked/stopped output active when FALSE and is stored as
        ' BlockedStoppedPolarity 1.
        If chk_BlockedStoppedPolarity.Checked Then
            Me.chk_BlockedStoppedPolarity.Text = "Blkd/Stopped" & vbCrLf & "Active When" & vbCrLf & "FALSE"
        Else
            Me.chk_BlockedStoppedPolarity.Text = "Blkd/Stopped" & vbCrLf & "Active When" & vbCrLf & "TRUE"
        End If
    End Sub

    Private Sub chk_LogicOutPolarity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_LogicOutPolarity.CheckedChanged
        ' Checked means the logic output is ON when idle and is stored as LogicOutPolarity 1.
        If chk_LogicOutPolarity.Checked Then
            Me.chk_LogicOutPolarity.Text = "Logic Out ON" & vbCrLf & "When Idle"
        Else
            Me.chk_LogicOutPolarity.Text = "Logic Out OFF" & vbCrLf & "When Idle"
        End If
    End Sub
End Class
