' Moves divert logic settings between the edit controller's EnhancedLogic and Configuration
' objects and this form's controls, using the val fields as a shared staging area between the two
' sides. Reading runs LoadValues, which copies controller to fields, and then FillForm, which
' copies fields to controls. Every write goes through SetValues, which copies fields to
' controller; the write buttons, the clear, the IOP mode button and the checkboxes that apply at
' once all call it. Each byte is shown as eight bit checkboxes, each select register as two nibble
' combo boxes, and each 32-bit ID as eight hex-digit combo boxes plus a binary label. The IOP mode
' button turns yellow while the chosen mode differs from LastIOPMode.
Partial Public Class EnhancedBlocks
    Inherits System.Windows.Forms.Form

    ' Enhanced Divert Logic Controls

    ' Enhanced Divert Logic Data

    Private Sub UpdateCheckBoxes()
        Dim x As Integer
        Dim y As Integer

        ' Parses the text boxes of all three logic blocks into the val fields. In hex mode the
        ' "&H" prefix makes Val read the text as hex, so "1F" gives 31 in hex mode and 1 in
        ' decimal mode, because Val stops at the first non-digit. Empty or non-numeric text gives
        ' 0.
        For x = 0 To 2
            If HexMode Then
                valInput(x, 0) = Val("&H" & txtInput(x, 0).Text)
                valInput(x, 1) = Val("&H" & txtInput(x, 1).Text)
                valSetMask(x) = Val("&H" & txtSetMask(x).Text)
                valSetPattern(x) = Val("&H" & txtSetPattern(x).Text)
                valClearMask(x) = Val("&H" & txtClearMask(x).Text)
                ValClearPattern(x) = Val("&H" & txtClearPattern(x).Text)
                valQualMask(x) = Val("&H" & txtQualMask(x).Text)
                valQualPattern(x) = Val("&H" & txtQualPattern(x).Text)
                valDelay(x) = Val("&H" & txtDelay(x).Text)
                valOutput(x, 0) = Val("&H" & txtOutput(x, 0).Text)
                valOutput(x, 1) = Val("&H" & txtOutput(x, 1).Text)
                valOutputData(x) = Val("&H" & txtOutputData(x).Text)
                valFlags(x) = Val("&H" & txtFlags(x).Text)
                valTimer(x) = Val("&H" & txtTimer(x).Text)
            Else
                valInput(x, 0) = Val(txtInput(x, 0).Text)
                valInput(x, 1) = Val(txtInput(x, 1).Text)
                valSetMask(x) = Val(txtSetMask(x).Text)
                valSetPattern(x) = Val(txtSetPattern(x).Text)
                valClearMask(x) = Val(txtClearMask(x).Text)
                ValClearPattern(x) = Val(txtClearPattern(x).Text)
                valQualMask(x) = Val(txtQualMask(x).Text)
                valQualPattern(x) = Val(txtQualPattern(x).Text)
                valDelay(x) = Val(txtDelay(x).Text)
                valOutput(x, 0) = Val(txtOutput(x, 0).Text)
                valOutput(x, 1) = Val(txtOutput(x, 1).Text)
                valOutputData(x) = Val(txtOutputData(x).Text)
                valFlags(x) = Val(txtFlags(x).Text)
                valTimer(x) = Val(txtTimer(x).Text)
            End If
        Next

        ' Redraws the bit checkboxes and nibble combo boxes from the values just parsed. Box y is
        ' ticked when bit y (value 2^y) is set, so a mask of &H05 ticks boxes 0 and 2.
        For x = 0 To 2
            For y = 0 To 7
                chkSetMask(x, y).Checked = valSetMask(x) And (2 ^ y)
                chkSetPattern(x, y).Checked = valSetPattern(x) And (2 ^ y)
                chkClearMask(x, y).Checked = valClearMask(x) And (2 ^ y)
                chkClearPattern(x, y).Checked = ValClearPattern(x) And (2 ^ y)
                chkQualMask(x, y).Checked = valQualMask(x) And (2 ^ y)
                chkQualPattern(x, y).Checked = valQualPattern(x) And (2 ^ y)
                chkDelay(x, y).Checked = valDelay(x) And (2 ^ y)
                chkOutput(x, y).Checked = valOutputData(x) And (2 ^ y)
                chkFlags(x, y).Checked = valFlags(x) And (2 ^ y)
            Next
            ' Each select byte feeds two combo boxes: the low nibble picks the first and the high
            ' nibble, divided by 16, picks the second. For example, &H3A selects index 10 and then
            ' index 3. Each index must exist in its combo box or the assignment throws.
            cboInput(x, 0).SelectedIndex = (valInput(x, 0) And (&HF))
            cboInput(x, 1).SelectedIndex = ((valInput(x, 0) And (&HF0)) / 16)
            cboInput(x, 2).SelectedIndex = (valInput(x, 1) And (&HF))
            cboInput(x, 3).SelectedIndex = ((valInput(x, 1) And (&HF0)) / 16)
            cboOutput(x, 0).SelectedIndex = (valOutput(x, 0) And (&HF))
            cboOutput(x, 1).SelectedIndex = ((valOutput(x, 0) And (&HF0)) / 16)
            cboOutput(x, 2).SelectedIndex = (valOutput(x, 1) And (&HF))
            cboOutput(x, 3).SelectedIndex = ((valOutput(x, 1) And (&HF0)) / 16)
        Next

    End Sub

    Private Sub txtZoneLength_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtZoneLength.Leave
        ' Val keeps only the leading number, so text such as "12ft" stores 12 and blank text
        ' stores 0.
        valZoneLength = Val(txtZoneLength.Text)
    End Sub

    Private Sub txtSpeed_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSpeed.Leave
        Dim feet As Integer
        ' Val reads the text as a number, and the result is held as a whole number of feet per
        ' minute.
        feet = Val(txtSpeed.Text)
        ' The speed box is read as feet per minute and turned into a code: divide by 60 and
        ' multiply by 12 for inches per second, take the reciprocal, divide by 0.00125 and
        ' subtract 15. For example, 60 gives 1 / 12 / 0.00125 - 15 = 51.67, which is stored as 52.
        ' A speed of 0 divides by zero, so the code is kept within 0 to 255.
        valSpeedCode = Math.Max(0, Math.Min(255, 1 / (feet / 60 * 12) / 0.00125 - 15))
        txtSpeedCode.Text = valSpeedCode.ToString()
    End Sub

    Private Sub cboIDMask_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim strTemp As String = ""
        For i = 7 To 0 Step -1
            ' Builds the hex string with combo box 7 first, so it becomes the most significant
            ' digit. For example, box 1 showing "1" and box 0 showing "F", with all others "0",
            ' gives &H1F = 31. FillForm selects these boxes by an index equal to the nibble value,
            ' while this handler reads the item text.
            strTemp += cboIDMask(i).SelectedItem
        Next
        valIDMask = CDbl("&H" & strTemp)
        SetIDMaskLabelValue()
    End Sub
    Private Sub cboID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim strTemp As String = ""
        For i = 7 To 0 Step -1
            ' Same digit order as the ID mask: combo box 7 is the top nibble of the 32-bit ID.
            strTemp += cboID(i).SelectedItem
        Next
        valID = CDbl("&H" & strTemp)
        SetIDLabelValue()
    End Sub

    Private Sub SetIDMaskLabelValue()
        Dim bitPos As Integer
        Dim strWork As String = ""

        ' Writes the 32 bits from bit 31 down to bit 0, with a space after every fourth bit,
        ' giving eight groups. For example, a value of 5 ends with "0000 0101 ", including the
        ' trailing space.
        For bitPos = 31 To 0 Step -1
            If (CLng(valIDMask) And (2 ^ bitPos)) Then
                strWork &= "1"
            Else
                strWork &= "0"
            End If
            If bitPos Mod 4 = 0 Then
                strWork &= " "
            End If
        Next
        lblIDMask.Text = strWork

    End Sub

    Private Sub SetIDLabelValue()
        Dim bitPos As Integer
        Dim strWork As String = ""

        For bitPos = 31 To 0 Step -1
            ' The same binary layout as the ID mask label, applied to the divert ID.
            If (CLng(valID) And (2 ^ bitPos)) Then
                strWork &= "1"
            Else
                strWork &= "0"
            End If
            If bitPos Mod 4 = 0 Then
                strWork &= " "
            End If
        Next
        lblID.Text = strWork

    End Sub

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        ' The order matters: the fields must be loaded from the controller before FillForm copies
        ' them into the controls.
        LoadValues()
        FillForm()
    End Sub

    Private Sub LoadValues()
        Dim i As Integer
        With Genesis.EditController.EnhancedLogic
            valZoneLength = .ZoneLength
            valSpeedCode = .SpeedCode
            ' Builds the mask from four bytes with byte 0 as the least significant. For example,
            ' bytes &H34, &H12, 0, 0 give &H1234 = 4660.
            valIDMask = .DivertIDMask(0) + .DivertIDMask(1) * 256 + .DivertIDMask(2) * 65536 + .DivertIDMask(3) * 2 ^ 24
            For i = 0 To 2
                valSetMask(i) = .SetMask(i)
                valSetPattern(i) = .SetPattern(i)
                valClearMask(i) = .ClearMask(i)
                ValClearPattern(i) = .ClearPattern(i)
                valQualMask(i) = .QualifierMask(i)
                valQualPattern(i) = .QualifierPattern(i)
                valDelay(i) = .OutDelay(i)
                valOutputData(i) = .OutState(i)
                valFlags(i) = .Flags(i)
                valInput(i, 0) = .InputSelectRegister1(i)
                valInput(i, 1) = .InputSelectRegister2(i)
                valOutput(i, 0) = .OutputSelectRegister1(i)
                valOutput(i, 1) = .OutputSelectRegister2(i)
                valTimer(i) = .Timer(i)
            Next
        End With
        With Genesis.EditController.Configuration
            ' The divert ID comes from Configuration rather than EnhancedLogic, but its four bytes
            ' are combined in the same order as the mask.
            valID = .DivertID(0) + .DivertID(1) * 256 + .DivertID(2) * 65536 + .DivertID(3) * 2 ^ 24
            valForceIOP = .ForceIOP
            valIOPOperationMode = .IOPOperationMode
            ' Records the loaded mode as the baseline, so RadioIOPOperation_Click highlights the
            ' button only when the user picks a different mode.
            LastIOPMode = valIOPOperationMode
            valChanAPolarity = .ChanAPolarity
            valChanBPolarity = .ChanBPolarity
        End With
    End Sub

    Private Sub FillForm()
        Dim x As Integer
        Dim y As Integer
        Dim lTemp As Long
        Dim dTemp As Double

        txtZoneLength.Text = valZoneLength.ToString
        txtSpeedCode.Text = valSpeedCode.ToString
        ' Inverts the speed code formula so the box shows feet per minute. For example, code 52
        ' gives 1 / (67 × 0.00125) × 5 ≈ 59.7, so an entered 60 comes back slightly lower because
        ' the code is rounded. Code 0 shows about 266.7.
        txtSpeed.Text = (1 / ((valSpeedCode + 15) * 0.00125) * 60 / 12).ToString

        dTemp = CDbl(valIDMask)
        ' Splits the 32-bit mask into nibbles, with box i taking nibble i. For example, &H1234
        ' selects 4, 3, 2 and 1 in boxes 0 to 3 and 0 in boxes 4 to 7.
        cboIDMask(0).SelectedIndex = (CLng(dTemp) And (&HF))
        cboIDMask(1).SelectedIndex = ((CLng(dTemp) And (&HF0)) / 16)
        cboIDMask(2).SelectedIndex = ((CLng(dTemp) And (&HF00)) / &H100)
        cboIDMask(3).SelectedIndex = ((CLng(dTemp) And (&HF000)) / &H1000)
        cboIDMask(4).SelectedIndex = ((CLng(dTemp) And (&HF0000)) / &H10000)
        cboIDMask(5).SelectedIndex = ((CLng(dTemp) And (&HF00000)) / &H100000)
        cboIDMask(6).SelectedIndex = ((CLng(dTemp) And (&HF000000)) / &H1000000)
        cboIDMask(7).SelectedIndex = ((CLng(dTemp) And (&HF0000000)) / &H10000000)

        lTemp = valID
        cboID(0).SelectedIndex = (lTemp And (&HF))
        cboID(1).SelectedIndex = ((lTemp And (&HF0)) / 16)
        cboID(2).SelectedIndex = ((lTemp And (&HF00)) / &H100)
        cboID(3).SelectedIndex = ((lTemp And (&HF000)) / &H1000)
        cboID(4).SelectedIndex = ((lTemp And (&HF0000)) / &H10000)
        cboID(5).SelectedIndex = ((lTemp And (&HF00000)) / &H100000)
        cboID(6).SelectedIndex = ((lTemp And (&HF000000)) / &H1000000)
        cboID(7).SelectedIndex = ((lTemp And (&HF0000000)) / &H10000000)

        ' Sets the same bit checkboxes and nibble combo boxes as UpdateCheckBoxes, but from the
        ' loaded fields instead of the text boxes.
        For x = 0 To 2
            For y = 0 To 7
                chkSetMask(x, y).Checked = valSetMask(x) And (2 ^ y)
                chkSetPattern(x, y).Checked = valSetPattern(x) And (2 ^ y)
                chkClearMask(x, y).Checked = valClearMask(x) And (2 ^ y)
                chkClearPattern(x, y).Checked = ValClearPattern(x) And (2 ^ y)
                chkQualMask(x, y).Checked = valQualMask(x) And (2 ^ y)
                chkQualPattern(x, y).Checked = valQualPattern(x) And (2 ^ y)
                chkDelay(x, y).Checked = valDelay(x) And (2 ^ y)
                chkOutput(x, y).Checked = valOutputData(x) And (2 ^ y)
                chkFlags(x, y).Checked = valFlags(x) And (2 ^ y)
            Next
            cboInput(x, 0).SelectedIndex = (valInput(x, 0) And (&HF))
            cboInput(x, 1).SelectedIndex = ((valInput(x, 0) And (&HF0)) / 16)
            cboInput(x, 2).SelectedIndex = (valInput(x, 1) And (&HF))
            cboInput(x, 3).SelectedIndex = ((valInput(x, 1) And (&HF0)) / 16)
            cboOutput(x, 0).SelectedIndex = (valOutput(x, 0) And (&HF))
            cboOutput(x, 1).SelectedIndex = ((valOutput(x, 0) And (&HF0)) / 16)
            cboOutput(x, 2).SelectedIndex = (valOutput(x, 1) And (&HF))
            cboOutput(x, 3).SelectedIndex = ((valOutput(x, 1) And (&HF0)) / 16)
        Next

        ' A stored flag counts as set when it is non-zero, whatever its sign.
        chkForceIOP.Checked = valForceIOP <> 0

        chkChanAPolarity.Checked = valChanAPolarity <> 0
        chkChanBPolarity.Checked = valChanBPolarity <> 0
        ' Relabels the polarity checkboxes to match the loaded state, because the Click handlers
        ' that normally relabel them do not run when Checked is set in code.
        UpdateChanAPolarityButton()
        UpdateChanBPolarityButton()

        ' A mode outside 0 to 4 selects no radio button and leaves the previous selection on
        ' screen.
        Select Case valIOPOperationMode
            Case 0
                RadioIOPOperation0.Checked = True
            Case 1
                RadioIOPOperation1.Checked = True
            Case 2
                RadioIOPOperation2.Checked = True
            Case 3
                RadioIOPOperation3.Checked = True
            Case 4
                RadioIOPOperation4.Checked = True
        End Select
        ' The loaded mode equals LastIOPMode at this point, so the button returns to its normal
        ' colour.
        btnSetIOPMode.BackColor = IOPButtonColor
        ReadCheckBoxes()
    End Sub

    Private Sub SetValues()
        Dim i As Integer
        With Genesis.EditController.EnhancedLogic
            ' CByte throws OverflowException for values outside 0 to 255, so every byte field must
            ' be in range before a write. A speed code produced from an entered speed is kept
            ' within that range.
            .ZoneLength = CByte(valZoneLength)
            .SpeedCode = CByte(valSpeedCode)
            ' Splits the ID mask into four bytes with byte 0 as the least significant; &H100 *
            ' &HFF is the mask &HFF00. For example, &H1234 is written as &H34, &H12, 0, 0.
            .DivertIDMask(0) = CLng(valIDMask) And (&HFF)
            .DivertIDMask(1) = (CLng(valIDMask) And (&H100 * &HFF)) / (&H100)
            .DivertIDMask(2) = (CLng(valIDMask) And (&H10000 * &HFF)) / (&H10000)
            .DivertIDMask(3) = (CLng(valIDMask) And (&HFF000000)) / (&H1000000)

            For i = 0 To 2
                .InputSelectRegister1(i) = CByte(valInput(i, 0))
                .InputSelectRegister2(i) = CByte(valInput(i, 1))
                .OutputSelectRegister1(i) = CByte(valOutput(i, 0))
                .OutputSelectRegister2(i) = CByte(valOutput(i, 1))
                .SetMask(i) = CByte(valSetMask(i))
                .SetPattern(i) = CByte(valSetPattern(i))
                .ClearMask(i) = CByte(valClearMask(i))
                .ClearPattern(i) = CByte(ValClearPattern(i))
                .QualifierMask(i) = CByte(valQualMask(i))
                .QualifierPattern(i) = CByte(valQualPattern(i))
                .OutDelay(i) = CByte(valDelay(i))
                .OutState(i) = CByte(valOutputData(i))
                .Flags(i) = CByte(valFlags(i))
                ' Timer is the only per-block value assigned here without CByte.
                .Timer(i) = valTimer(i)
            Next
        End With
        With Genesis.EditController.Configuration
            ' The divert ID is split into bytes the same way as the mask, but it is written to
            ' Configuration.
            .DivertID(0) = CLng(valID) And (&HFF)
            .DivertID(1) = (CLng(valID) And (&H100 * &HFF)) / (&H100)
            .DivertID(2) = (CLng(valID) And (&H10000 * &HFF)) / (&H10000)
            .DivertID(3) = (CLng(valID) And (&HFF000000)) / (&H1000000)
            .ForceIOP = valForceIOP
            .IOPOperationMode = valIOPOperationMode
            .ChanAPolarity = valChanAPolarity
            .ChanBPolarity = valChanBPolarity
        End With
    End Sub

    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        ' Writes every field, not only the logic blocks, so it also sends whatever ID, IOP and
        ' polarity values are currently staged.
        SetValues()
    End Sub

    Private Sub btnWriteID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteID.Click
        ' Performs the same full write as btnWrite_Click.
        SetValues()
    End Sub

    Private Sub ClearLogic()
        Dim i As Integer
        For i = 0 To 2
            valInput(i, 0) = 0
            valInput(i, 1) = 0
            valOutput(i, 0) = 0
            valOutput(i, 1) = 0
            valSetMask(i) = 0
            valSetPattern(i) = 0
            valClearMask(i) = 0
            ValClearPattern(i) = 0
            valQualMask(i) = 0
            valQualPattern(i) = 0
            valDelay(i) = 0
            ' The cleared output state is &HF0, with bits 4 to 7 set and bits 0 to 3 clear, rather
            ' than zero.
            valOutputData(i) = &HF0
            valFlags(i) = 0
            valTimer(i) = 0
        Next
        ' Writes at once, so the staged zone length, speed code, IDs and IOP settings are sent
        ' along with the cleared blocks.
        SetValues()
    End Sub

    Private Sub btnClearLogic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearLogic.Click
        ClearLogic()
        ' Reloads from the controller and refills the form, so the controls show the cleared
        ' values.
        LoadValues()
        FillForm()
    End Sub

    Private Sub chkForceIOP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkForceIOP.Click
        ' A Boolean True converts to -1, so negating it stores 1 for checked and 0 for unchecked.
        valForceIOP = -chkForceIOP.Checked
        ' The new setting takes effect at once through a full write, with no separate apply step.
        SetValues()
    End Sub

    Private Sub btnMapIOP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMapIOP.Click
        MapIOP.Show()
    End Sub

    Private Sub RadioIOPOperation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Takes the first checked radio button; if none is checked, the previous mode is kept.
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
        If Not valIOPOperationMode = LastIOPMode Then
            ' Yellow marks a mode change that has not been written yet. Choosing LastIOPMode again
            ' restores the normal colour.
            btnSetIOPMode.BackColor = Color.Yellow
        Else
            btnSetIOPMode.BackColor = IOPButtonColor
        End If
    End Sub

    Private Sub btnSetIOPMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetIOPMode.Click
        ' Writes all staged fields and then makes the written mode the new baseline for the
        ' highlight.
        SetValues()
        btnSetIOPMode.BackColor = IOPButtonColor
        LastIOPMode = valIOPOperationMode
    End Sub

    Private Sub UpdateChanAPolarityButton()
        If chkChanAPolarity.Checked Then
            ' A checked box reads "Blocked" and an unchecked box reads "Empty".
            chkChanAPolarity.Text = "Channel A Or'd Blocked"
        Else
            chkChanAPolarity.Text = "Channel A Or'd Empty"
        End If
    End Sub

    Private Sub UpdateChanBPolarityButton()
        If chkChanBPolarity.Checked Then
            chkChanBPolarity.Text = "Channel B Or'd Blocked"
        Else
            chkChanBPolarity.Text = "Channel B Or'd Empty"
        End If
    End Sub

    Private Sub chkChanAPolarity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChanAPolarity.Click
        ' The label is updated from the new Checked state before the value is stored.
        UpdateChanAPolarityButton()
        ' Stores 1 when checked and 0 when unchecked, as with ForceIOP, and then writes at once.
        valChanAPolarity = -chkChanAPolarity.Checked
        SetValues()
    End Sub

    Private Sub chkChanBPolarity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChanBPolarity.Click
        UpdateChanBPolarityButton()
        ' Works the same way as channel A: relabel, store 1 or 0, then write all fields.
        valChanBPolarity = -chkChanBPolarity.Checked
        SetValues()
    End Sub

End Class
