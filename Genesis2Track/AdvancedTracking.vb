' Form for editing a 32-bit divert ID mask, a 32-bit divert ID, a force-IOP flag, an IOP operation
' mode and two channel polarity flags held by Genesis.EditController. On load it collects eight
' hex-digit combo boxes for each 32-bit value, LoadValues copies the stored bytes into the form's
' fields, and FillForm shows those fields on the controls. Control events keep the fields current.
' Each write button or checkbox click first copies every field back into EnhancedLogic and
' Configuration through SetValues, then calls the one write routine for its own group.
Imports System.Drawing
Imports System.Drawing.Imaging

Public Class AdvancedTracking
    ''' <summary>
    ''' The two 32-bit values are kept as Double, assembled with byte 0 as the least significant
    ''' byte.
    ''' </summary>
    Dim valIDMask As Double
    Dim valID As Double
    Dim valForceIOP As Integer
    Dim valIOPOperationMode As Integer
    ''' <summary>
    ''' Mode last loaded or written; RadioIOPOperation_Click compares against it to decide whether
    ''' btnSetIOPMode is highlighted.
    ''' </summary>
    Dim LastIOPMode As Integer
    Dim valChanAPolarity As Integer
    Dim valChanBPolarity As Integer
    ''' <summary>
    ''' Replaced at load by the button's own colour, so clearing the highlight restores the original
    ''' look.
    ''' </summary>
    Dim IOPButtonColor As Color = Color.Transparent

    ''' <summary>
    ''' One combo per hex digit, indices 0 to 7, where index 0 is the least significant nibble.
    ''' </summary>
    Dim cboIDMask(7) As ComboBox
    Dim cboID(7) As ComboBox


    Private Sub AdvancedTracking_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ctl As Control
        Dim idx As Integer

        For Each ctl In Me.Controls
            If TypeOf ctl Is ComboBox Then
                If ctl.Name.Contains("IDMask") Then
                    ' The slot comes from the last character of the control name, so a name ending
                    ' in 3 fills slot 3 (bits 12-15). Any combo whose name lacks "IDMask" is taken
                    ' as an ID digit.
                    idx = Val(Mid(ctl.Name, Len(ctl.Name), 1))   '' this assumes 10 IDMask controls ... 0 - 9
                    cboIDMask(idx) = ctl
                    ' The index is reset before AddHandler, so this reset does not fire the value
                    ' handlers.
                    cboIDMask(idx).SelectedIndex = 0
                    AddHandler cboIDMask(idx).SelectedIndexChanged, AddressOf cboIDMask_SelectedIndexChanged
                Else
                    idx = Val(Mid(ctl.Name, Len(ctl.Name), 1))   '' this assumes 10 IDMask controls ... 0 - 9
                    cboID(idx) = ctl
                    cboID(idx).SelectedIndex = 0
                    AddHandler cboID(idx).SelectedIndexChanged, AddressOf cboID_SelectedIndexChanged

                End If

            End If
        Next

        ' Only radio buttons inside gbxIOPOperation share the mode click handler.
        For Each ctl In gbxIOPOperation.Controls
            If TypeOf ctl Is RadioButton Then
                AddHandler ctl.Click, AddressOf RadioIOPOperation_Click
            End If
        Next

        ' Must be read before FillForm, which sets the button's colour from this field.
        IOPButtonColor = btnSetIOPMode.BackColor

        ' LoadValues must run first, because FillForm reads the fields it sets.
        LoadValues()
        FillForm()
    End Sub


    Private Sub cboIDMask_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cnt As Integer
        Dim strValue As String = ""

        ' Counting down puts the most significant digit first, e.g. digits 7..0 of "0000001A" give
        ' "0000001A".
        For cnt = 7 To 0 Step -1
            strValue += cboIDMask(cnt).SelectedItem
        Next
        ' The "&H" prefix makes the implicit string-to-Double conversion read the text as hex, so
        ' "&H0000001A" becomes 26.
        valIDMask = "&H" & strValue
        SetIDMaskLabelValue()
    End Sub
    Private Sub cboID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cnt As Integer
        Dim strValue As String = ""

        For cnt = 7 To 0 Step -1
            strValue += cboID(cnt).SelectedItem
        Next
        valID = "&H" & strValue
        SetIDLabelValue()
    End Sub

    Private Sub SetIDMaskLabelValue()
        Dim bitPos As Integer
        Dim strValue As String = ""

        ' Builds 32 binary digits, most significant first, with a space after every fourth bit
        ' including bit 0. For 26 the text ends "0001 1010 ".
        For bitPos = 31 To 0 Step -1
            If valIDMask And 2 ^ bitPos Then strValue += "1" Else strValue += "0"
            If (bitPos Mod 4) = 0 Then strValue += " "
        Next
        lblIDMask.Text = strValue
    End Sub
    Private Sub SetIDLabelValue()
        Dim bitPos As Integer
        Dim strValue As String = ""

        For bitPos = 31 To 0 Step -1
            If valID And 2 ^ bitPos Then strValue += "1" Else strValue += "0"
            If (bitPos Mod 4) = 0 Then strValue += " "
        Next
        lblID.Text = strValue
    End Sub


    Private Sub LoadValues()
        With Genesis.EditController.EnhancedLogic
            ' Little-endian assembly: bytes &H1A, 0, 0, &H80 give 26 + 128 * 16777216 =
            ' 2147483674. The Double multipliers keep the sum out of Integer arithmetic. The mask
            ' comes from EnhancedLogic, while the ID comes from Configuration.
            valIDMask = _
                .DivertIDMask(0) + _
                .DivertIDMask(1) * 256.0 + _
                .DivertIDMask(2) * 65536.0 + _
                .DivertIDMask(3) * 16777216.0

        End With

        With Genesis.EditController.Configuration
            valID = _
                .DivertID(0) + _
                .DivertID(1) * 256.0 + _
                .DivertID(2) * 65536.0 + _
                .DivertID(3) * 16777216.0

            valForceIOP = .ForceIOP
            valIOPOperationMode = .IOPOperationMode
            ' The loaded mode is the starting reference, so the set button begins unhighlighted.
            LastIOPMode = valIOPOperationMode
            valChanAPolarity = .ChanAPolarity
            valChanBPolarity = .ChanBPolarity

        End With

    End Sub

    Private Sub FillForm()
        Dim lval As Double

        ''' begin IDMask 
        lval = valIDMask
        ' Each digit is one nibble shifted down. For &H1A, combo 0 gets 10 and combo 1 gets 1.
        cboIDMask(0).SelectedIndex = (lval And &HF)
        cboIDMask(1).SelectedIndex = (lval And &HF0) / 16
        cboIDMask(2).SelectedIndex = (lval And &HF00) / 256
        cboIDMask(3).SelectedIndex = (lval And &HF000) / 4096
        cboIDMask(4).SelectedIndex = (lval And &HF0000) / 65536
        cboIDMask(5).SelectedIndex = (lval And &HF00000) / 1048576
        cboIDMask(6).SelectedIndex = (lval And &HF000000) / 16777216
        cboIDMask(7).SelectedIndex = (lval And &HF0000000) / 268435456

        ''' begin ID 
        lval = valID
        cboID(0).SelectedIndex = (lval And &HF)
        cboID(1).SelectedIndex = (lval And &HF0) / 16
        cboID(2).SelectedIndex = (lval And &HF00) / 256
        cboID(3).SelectedIndex = (lval And &HF000) / 4096
        cboID(4).SelectedIndex = (lval And &HF0000) / 65536
        cboID(5).SelectedIndex = (lval And &HF00000) / 1048576
        cboID(6).SelectedIndex = (lval And &HF000000) / 16777216
        cboID(7).SelectedIndex = (lval And &HF0000000) / 268435456
        ''' end ID 

        chkForceIOP.Checked = (valForceIOP <> 0)

        chkChanAPolarity.Checked = (valChanAPolarity <> 0)
        chkChanBPolarity.Checked = (valChanBPolarity <> 0)
        UpdateChanAPolarityButton()
        UpdateChanBPolarityButton()

        ' A mode outside 0 to 4 leaves the radio buttons as they were.
        Select Case valIOPOperationMode
            Case 0 : RadioIOPOperation0.Checked = True
            Case 1 : RadioIOPOperation1.Checked = True
            Case 2 : RadioIOPOperation2.Checked = True
            Case 3 : RadioIOPOperation3.Checked = True
            Case 4 : RadioIOPOperation4.Checked = True
        End Select

        btnSetIOPMode.BackColor = IOPButtonColor


    End Sub

    ''' <summary>
    ''' Every field is copied on each call, so a single write also stores unsent edits from other
    ''' groups locally without transmitting them.
    ''' </summary>
    Private Sub SetValues()

        '' Channel Access - IDMask
        With Genesis.EditController.EnhancedLogic
            ' Inverse of LoadValues: &H1234 gives byte 0 = &H34 and byte 1 = &H12.
            .DivertIDMask(0) = valIDMask And &HFF
            .DivertIDMask(1) = (valIDMask And &HFF00) / &H100
            .DivertIDMask(2) = (valIDMask And &HFF0000) / &H10000
            .DivertIDMask(3) = (valIDMask And &HFF000000) / &H1000000
        End With

        With Genesis.EditController.Configuration
            '' Channel Access - ID
            .DivertID(0) = valID And &HFF
            .DivertID(1) = (valID And &HFF00) / &H100
            .DivertID(2) = (valID And &HFF0000) / &H10000
            .DivertID(3) = (valID And &HFF000000) / &H1000000

            .ForceIOP = valForceIOP
            .IOPOperationMode = valIOPOperationMode
            .ChanAPolarity = valChanAPolarity
            .ChanBPolarity = valChanBPolarity
        End With

    End Sub

    Private Sub WriteEnhancedParameters()
        Dim SendStatus As Boolean
        SendStatus = Genesis.EditController.EnhancedLogic.WriteTrackingParameterInfo(Genesis.LocalAddress, Genesis.RemoteAddress)
        ' A False result counts as a failed send, and ResetToLocal runs only when it coincides
        ' with a remote timeout. This is the only write routine that checks its result.
        If SendStatus = 0 Then
            If ZoneController.SendReceive.RemoteTimeOut = True Then
                Genesis.ResetToLocal()
            End If
        End If
    End Sub
    Private Sub WriteDivertID()
        Dim SendStatus As Boolean
        SendStatus = Genesis.EditController.Configuration.WriteDivertIDInfo(Genesis.LocalAddress, Genesis.RemoteAddress)
    End Sub
    Private Sub WriteForceIOP()
        Dim SendStatus As Boolean
        SendStatus = Genesis.EditController.Configuration.WriteForceIOPInfo(Genesis.LocalAddress, Genesis.RemoteAddress)
    End Sub
    Private Sub WriteIOPOperationMode()
        Dim SendStatus As Boolean
        SendStatus = Genesis.EditController.Configuration.WriteIOPOperationModeInfo(Genesis.LocalAddress, Genesis.RemoteAddress)
    End Sub
    Private Sub WriteChannelAPolarity()
        Dim SendStatus As Boolean
        SendStatus = Genesis.EditController.Configuration.WriteChannelAPolarity(Genesis.LocalAddress, Genesis.RemoteAddress)
    End Sub
    Private Sub WriteChannelBPolarity()
        Dim SendStatus As Boolean
        SendStatus = Genesis.EditController.Configuration.WriteChannelBPolarity(Genesis.LocalAddress, Genesis.RemoteAddress)
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        SetValues()
        WriteEnhancedParameters()
    End Sub


    Private Sub btnWriteID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteID.Click
        SetValues()
        WriteDivertID()
    End Sub
    Private Sub chkForceIOP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkForceIOP.Click
        ' A checked box converts to -1 as a number, so negating it stores 1; an unchecked box
        ' stores 0.
        valForceIOP = -chkForceIOP.Checked
        SetValues()
        WriteForceIOP()
    End Sub

    Private Sub RadioIOPOperation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If RadioIOPOperation0.Checked Then
            valIOPOperationMode = 0
        ElseIf RadioIOPOperation1.Checked Then
            valIOPOperationMode = 1
        ElseIf RadioIOPOperation2.Checked Then
            valIOPOperationMode = 2
        ElseIf RadioIOPOperation3.Checked Then
            valIOPOperationMode = 3
        ElseIf RadioIOPOperation4.Checked Then
            valIOPOperationMode = 4
        End If

        ' Yellow marks a selection that differs from the mode last written. Choosing the written
        ' mode again clears the mark.
        If valIOPOperationMode <> LastIOPMode Then
            btnSetIOPMode.BackColor = Color.Yellow
        Else
            btnSetIOPMode.BackColor = IOPButtonColor
        End If
    End Sub

    Private Sub btnSetIOPMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetIOPMode.Click
        SetValues()
        WriteIOPOperationMode()
        btnSetIOPMode.BackColor = IOPButtonColor
        ' After the write, the chosen mode becomes the new reference for highlighting.
        LastIOPMode = valIOPOperationMode
    End Sub
    Private Sub UpdateChanAPolarityButton()
        If chkChanAPolarity.Checked = True Then
            chkChanAPolarity.Text = "Channel A Or'd Blocked"
        Else
            chkChanAPolarity.Text = "Channel A Or'd Empty"
        End If
    End Sub

    Private Sub UpdateChanBPolarityButton()
        If chkChanBPolarity.Checked = True Then
            chkChanBPolarity.Text = "Channel B Or'd Blocked"
        Else
            chkChanBPolarity.Text = "Channel B Or'd Empty"
        End If
    End Sub

    Private Sub chkChanAPolarity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChanAPolarity.Click
        ' The label is refreshed before the value is stored and sent.
        UpdateChanAPolarityButton()
        valChanAPolarity = -chkChanAPolarity.Checked
        SetValues()
        WriteChannelAPolarity()
    End Sub
    Private Sub chkChanBPolarity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChanBPolarity.Click
        UpdateChanBPolarityButton()
        valChanBPolarity = -chkChanBPolarity.Checked
        SetValues()
        WriteChannelBPolarity()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Close re-fetches tracking parameter and configuration info through Genesis before
        ' closing, whereas Cancel only closes.
        Genesis.GetTrackingParameterInfo()
        Genesis.GetConfigInfo()

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
