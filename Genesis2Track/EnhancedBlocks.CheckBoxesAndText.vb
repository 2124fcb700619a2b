' Binds the form's designer controls to indexed arrays, using the digits at the end of each
' control's name, and keeps three blocks of values in step with the controls that show them.
' Checkbox clicks and committed drop-down selections go to ReadCheckBoxes, which rebuilds every
' block's values from the checked bits and the selected indexes. UpdateTextboxes then writes those
' values into the text boxes in hex or decimal, as HexMode says. When focus leaves a text box,
' UpdateCheckBoxes is called, which is the reverse direction. The val arrays and HexMode are state
' shared by these methods, and the Load handler must run first, because every other handler reads
' the control arrays it fills.
Partial Public Class EnhancedBlocks
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once when the form loads. It fills the control arrays, attaches the handlers, clears
    ''' the output bits, and only then renders and loads values, so that the later calls find every
    ''' array slot already set.
    ''' </summary>
    Private Sub EnhancedBlocks_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ctrl1, ctrl2, ctrl3 As Control
        Dim cnt, cnt2, loop1 As Integer

        ' Only controls placed directly on the form are seen here. Controls inside the tab pages
        ' and group boxes are reached by the nested loops further down.
        For Each ctrl1 In Me.Controls
            If TypeOf ctrl1 Is ComboBox Then
                ' Contains is a case-sensitive substring test. Any combo box whose name lacks
                ' "IDMask" falls into the cboID branch.
                If ctrl1.Name.Contains("IDMask") Then ' Is it an IDMask Dropdown?
                    ' Mid$ takes the single last character and Val turns it into a number, so only
                    ' the indexes 0 to 9 can be expressed. A name ending in a letter gives Val =
                    ' 0, so that control lands in slot 0.
                    cnt = Val(Mid$(ctrl1.Name, Len(ctrl1.Name), 1)) ' assign last number as count index
                    cboIDMask(cnt) = ctrl1 ' Assign to array position "cnt"
                    cboIDMask(cnt).SelectedIndex = 0 ' select the first entry
                    AddHandler cboIDMask(cnt).SelectedIndexChanged, AddressOf cboIDMask_SelectedIndexChanged

                Else
                    cnt = Val(Mid$(ctrl1.Name, Len(ctrl1.Name), 1)) ' assign last number as count index
                    cboID(cnt) = ctrl1 ' Assign to array position "cnt"
                    cboID(cnt).SelectedIndex = 0 ' select the first entry
                    AddHandler cboID(cnt).SelectedIndexChanged, AddressOf cboID_SelectedIndexChanged

                End If

            End If
        Next ctrl1

        'give the Tabpages an index to corelate with the enhanced block
        Me.TabControl1.TabPages(0).ImageIndex = 0
        Me.TabControl1.TabPages(1).ImageIndex = 1
        Me.TabControl1.TabPages(2).ImageIndex = 2

        ' Page names must end in the digits 0, 1 and 2. The loop below reads tabblock(0) to
        ' tabblock(2), and an unset slot there would be Nothing.
        For Each ctrl3 In Me.TabControl1.TabPages
            cnt = Val(Mid$(ctrl3.Name, Len(ctrl3.Name), 1)) ' assign last number as count index
            tabblock(cnt) = ctrl3 'assign to correct instance of array
        Next ctrl3

        ' assign the controls to their respective arrays
        For loop1 = 0 To 2
            ' Here controls are sorted by both the page they sit on and the digits in their names.
            ' The name, not the page, decides the array slot.
            For Each ctrl1 In tabblock(loop1).Controls

                If TypeOf ctrl1 Is GroupBox Then
                    ' Only checkboxes and combo boxes inside group boxes are bound here. Text
                    ' boxes are bound only when they sit directly on the tab page.
                    For Each ctrl2 In ctrl1.Controls

                        If TypeOf ctrl2 Is CheckBox Then

                            ' The name tests run in order and the first match wins. A checkbox
                            ' named, for example, chkSetMask25 gets block 2 (second-to-last
                            ' character) and bit 5 (last character).
                            If ctrl2.Name.Contains("SetMask") Then
                                cnt = Val(Mid$(ctrl2.Name, Len(ctrl2.Name) - 1, 1)) ' assign second last number as block index
                                cnt2 = Val(Mid$(ctrl2.Name, Len(ctrl2.Name), 1)) ' assign last number as count index
                                chkSetMask(cnt, cnt2) = ctrl2

                                AddHandler chkSetMask(cnt, cnt2).Click, AddressOf chk_Click

                            ElseIf ctrl2.Name.Contains("SetPattern") Then
                                cnt = Val(Mid$(ctrl2.Name, Len(ctrl2.Name) - 1, 1)) ' assign second last number as block index
                                cnt2 = Val(Mid$(ctrl2.Name, Len(ctrl2.Name), 1)) ' assign last number as count index
                                chkSetPattern(cnt, cnt2) = ctrl2

                                AddHandler chkSetPattern(cnt, cnt2).Click, AddressOf chk_Click

                            ElseIf ctrl2.Name.Contains("ClearMask") Then
                                cnt = Val(Mid$(ctrl2.Name, Len(ctrl2.Name) - 1, 1)) ' assign second last number as block index
                                cnt2 = Val(Mid$(ctrl2.Name, Len(ctrl2.Name), 1)) ' assign last number as count index
                                chkClearMask(cnt, cnt2) = ctrl2

                                AddHandler chkClearMask(cnt, cnt2).Click, AddressOf chk_Click

                            ElseIf ctrl2.Name.Contains("ClearPattern") Then
                                cnt = Val(Mid$(ctrl2.Name, Len(ctrl2.Name) - 1, 1)) ' assign second last number as block index
                                cnt2 = Val(Mid$(ctrl2.Name, Len(ctrl2.Name), 1)) ' assign last number as count index
                                chkClearPattern(cnt, cnt2) = ctrl2

                                AddHandler chkClearPattern(cnt, cnt2).Click, AddressOf chk_Click

                            ElseIf ctrl2.Name.Contains("QualMask") Then
                                cnt = Val(Mid$(ctrl2.Name, Len(ctrl2.Name) - 1, 1)) ' assign second last number as block index
                                cnt2 = Val(Mid$(ctrl2.Name, Len(ctrl2.Name), 1)) ' assign last number as count index
                                chkQualMask(cnt, cnt2) = ctrl2

                                AddHandler chkQualMask(cnt, cnt2).Click, AddressOf chk_Click

                            ElseIf ctrl2.Name.Contains("QualPattern") Then
                                cnt = Val(Mid$(ctrl2.Name, Len(ctrl2.Name) - 1, 1)) ' assign second last number as block index
                                cnt2 = Val(Mid$(ctrl2.Name, Len(ctrl2.Name), 1)) ' assign last number as count index
                                chkQualPattern(cnt, cnt2) = ctrl2

                                AddHandler chkQualPattern(cnt, cnt2).Click, AddressOf chk_Click

                            ElseIf ctrl2.Name.Contains("Delay") Then
                                cnt = Val(Mid$(ctrl2.Name, Len(ctrl2.Name) - 1, 1)) ' assign second last number as block index
                                cnt2 = Val(Mid$(ctrl2.Name, Len(ctrl2.Name), 1)) ' assign last number as count index
                                chkDelay(cnt, cnt2) = ctrl2

                                AddHandler chkDelay(cnt, cnt2).Click, AddressOf chk_Click

                            ElseIf ctrl2.Name.Contains("Output") Then
                                cnt = Val(Mid$(ctrl2.Name, Len(ctrl2.Name) - 1, 1)) ' assign second last number as block index
                                cnt2 = Val(Mid$(ctrl2.Name, Len(ctrl2.Name), 1)) ' assign last number as count index
                                chkOutput(cnt, cnt2) = ctrl2

                                AddHandler chkOutput(cnt, cnt2).Click, AddressOf chk_Click

                            ElseIf ctrl2.Name.Contains("Flags") Then
                                cnt = Val(Mid$(ctrl2.Name, Len(ctrl2.Name) - 1, 1)) ' assign second last number as block index
                                cnt2 = Val(Mid$(ctrl2.Name, Len(ctrl2.Name), 1)) ' assign last number as count index
                                chkFlags(cnt, cnt2) = ctrl2

                                AddHandler chkFlags(cnt, cnt2).Click, AddressOf chk_Click

                            End If

                        ElseIf TypeOf ctrl2 Is ComboBox Then

                            ' The combo boxes are bound in pairs per block. Indexes 0 and 1 form
                            ' valInput(block, 0), and indexes 2 and 3 form valInput(block, 1), as
                            ' ReadCheckBoxes shows.
                            If ctrl2.Name.Contains("Input") Then
                                cnt = Val(Mid$(ctrl2.Name, Len(ctrl2.Name) - 1, 1)) ' assign second last number as block index
                                cnt2 = Val(Mid$(ctrl2.Name, Len(ctrl2.Name), 1)) ' assign last number as count index
                                cboInput(cnt, cnt2) = ctrl2
                                ' Selecting index 0 up front means SelectedIndex is never -1 when
                                ' ReadCheckBoxes packs it into a nibble.
                                cboInput(cnt, cnt2).SelectedIndex = 0
                                ' This reuses the click handler, since the signatures match. It
                                ' fires whenever the user commits a new selection, by mouse or
                                ' keyboard.
                                AddHandler cboInput(cnt, cnt2).SelectionChangeCommitted, AddressOf chk_Click

                            ElseIf ctrl2.Name.Contains("Output") Then
                                cnt = Val(Mid$(ctrl2.Name, Len(ctrl2.Name) - 1, 1)) ' assign second last number as block index
                                cnt2 = Val(Mid$(ctrl2.Name, Len(ctrl2.Name), 1)) ' assign last number as count index
                                cboOutput(cnt, cnt2) = ctrl2
                                cboOutput(cnt, cnt2).SelectedIndex = 0
                                AddHandler cboOutput(cnt, cnt2).SelectionChangeCommitted, AddressOf chk_Click

                            End If
                        End If
                    Next ctrl2

                ElseIf TypeOf ctrl1 Is TextBox Then
                    ' Input and Output text boxes are two-dimensional (block, pair), using the
                    ' last two characters of the name. The other text boxes use only the last
                    ' character, as the block index.
                    If ctrl1.Name.Contains("Input") Then
                        cnt = Val(Mid$(ctrl1.Name, Len(ctrl1.Name) - 1, 1))
                        cnt2 = Val(Mid$(ctrl1.Name, Len(ctrl1.Name), 1))
                        txtInput(cnt, cnt2) = ctrl1
                        AddHandler txtInput(cnt, cnt2).Leave, AddressOf txtBox_Leave

                    ElseIf ctrl1.Name.Contains("SetMask") Then
                        cnt = Val(Mid$(ctrl1.Name, Len(ctrl1.Name), 1))
                        txtSetMask(cnt) = ctrl1
                        AddHandler txtSetMask(cnt).Leave, AddressOf txtBox_Leave

                    ElseIf ctrl1.Name.Contains("SetPattern") Then
                        cnt = Val(Mid$(ctrl1.Name, Len(ctrl1.Name), 1))
                        txtSetPattern(cnt) = ctrl1
                        AddHandler txtSetPattern(cnt).Leave, AddressOf txtBox_Leave

                    ElseIf ctrl1.Name.Contains("ClearMask") Then
                        cnt = Val(Mid$(ctrl1.Name, Len(ctrl1.Name), 1))
                        txtClearMask(cnt) = ctrl1
                        AddHandler txtClearMask(cnt).Leave, AddressOf txtBox_Leave

                    ElseIf ctrl1.Name.Contains("ClearPattern") Then
                        cnt = Val(Mid$(ctrl1.Name, Len(ctrl1.Name), 1))
                        txtClearPattern(cnt) = ctrl1
                        AddHandler txtClearPattern(cnt).Leave, AddressOf txtBox_Leave

                    ElseIf ctrl1.Name.Contains("QualMask") Then
                        cnt = Val(Mid$(ctrl1.Name, Len(ctrl1.Name), 1))
                        txtQualMask(cnt) = ctrl1
                        AddHandler txtQualMask(cnt).Leave, AddressOf txtBox_Leave

                    ElseIf ctrl1.Name.Contains("QualPattern") Then
                        cnt = Val(Mid$(ctrl1.Name, Len(ctrl1.Name), 1))
                        txtQualPattern(cnt) = ctrl1
                        AddHandler txtQualPattern(cnt).Leave, AddressOf txtBox_Leave

                    ElseIf ctrl1.Name.Contains("Delay") Then
                        cnt = Val(Mid$(ctrl1.Name, Len(ctrl1.Name), 1))
                        txtDelay(cnt) = ctrl1
                        AddHandler txtDelay(cnt).Leave, AddressOf txtBox_Leave

                    ElseIf ctrl1.Name.Contains("Output") Then
                        cnt = Val(Mid$(ctrl1.Name, Len(ctrl1.Name) - 1, 1))
                        cnt2 = Val(Mid$(ctrl1.Name, Len(ctrl1.Name), 1))
                        txtOutput(cnt, cnt2) = ctrl1
                        AddHandler txtOutput(cnt, cnt2).Leave, AddressOf txtBox_Leave

                    ElseIf ctrl1.Name.Contains("OutData") Then
                        cnt = Val(Mid$(ctrl1.Name, Len(ctrl1.Name), 1))
                        txtOutputData(cnt) = ctrl1
                        AddHandler txtOutputData(cnt).Leave, AddressOf txtBox_Leave

                    ElseIf ctrl1.Name.Contains("Flags") Then
                        cnt = Val(Mid$(ctrl1.Name, Len(ctrl1.Name), 1))
                        txtFlags(cnt) = ctrl1
                        AddHandler txtFlags(cnt).Leave, AddressOf txtBox_Leave

                    ElseIf ctrl1.Name.Contains("Timer") Then
                        cnt = Val(Mid$(ctrl1.Name, Len(ctrl1.Name), 1))
                        txtTimer(cnt) = ctrl1

                    End If

                End If
            Next ctrl1

        Next loop1

        ' Every radio button in the IOP operation group shares a single Click handler.
        For Each ctrl1 In Me.gbxIOPOperation.Controls

            If TypeOf ctrl1 Is RadioButton Then
                AddHandler ctrl1.Click, AddressOf RadioIOPOperation_Click

            End If

        Next ctrl1

        ' Keeps the button's starting colour in IOPButtonColor.
        IOPButtonColor = btnSetIOPMode.BackColor

        ' This needs all 24 chkOutput slots (3 blocks by 8 bits) to have been bound above; an
        ' unbound slot is Nothing here. Setting Checked does not raise Click, so ReadCheckBoxes is
        ' not triggered by this loop.
        For cnt = 0 To 2
            For cnt2 = 0 To 7
                chkOutput(cnt, cnt2).Checked = False
            Next cnt2
        Next cnt

        ' The text boxes are rendered from the current val arrays before LoadValues and FillForm
        ' run.
        UpdateTextboxes()
        LoadValues()
        FillForm()
    End Sub

    ''' <summary>
    ''' Switching the radix re-reads every checkbox, so all text boxes are redrawn in the new format
    ''' straight away.
    ''' </summary>
    Private Sub radiohex_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radioHex.CheckedChanged
        HexMode = radioHex.Checked

        ReadCheckBoxes()
    End Sub

    ''' <summary>
    ''' Shared by the checkbox Click events and the combo box SelectionChangeCommitted events. Any
    ''' change in any block recomputes all three blocks.
    ''' </summary>
    Private Sub chk_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ReadCheckBoxes()

    End Sub

    ''' <summary>
    ''' Rebuilds every block's values from the controls alone. Each byte value is cleared first and
    ''' then built bit by bit, so a repeated call gives the same result rather than adding up.
    ''' </summary>
    Private Sub ReadCheckBoxes()
        Dim cnt, loop1 As Integer

        For loop1 = 0 To 2
            valSetMask(loop1) = 0
            valSetPattern(loop1) = 0
            valClearMask(loop1) = 0
            ValClearPattern(loop1) = 0
            valQualMask(loop1) = 0
            valQualPattern(loop1) = 0
            valDelay(loop1) = 0
            valOutputData(loop1) = 0
            valFlags(loop1) = 0

            ' Two drop-down indexes are packed into one byte: the first gives the low nibble and
            ' the second the high nibble. For example, indexes 3 and 2 give 3 + 2*16 = 35, shown
            ' as hex 23. The packing holds only while each index is below 16.
            valInput(loop1, 0) = cboInput(loop1, 0).SelectedIndex
            valInput(loop1, 0) += (cboInput(loop1, 1).SelectedIndex * 16)
            valInput(loop1, 1) = cboInput(loop1, 2).SelectedIndex
            valInput(loop1, 1) += (cboInput(loop1, 3).SelectedIndex * 16)

            valOutput(loop1, 0) = cboOutput(loop1, 0).SelectedIndex
            valOutput(loop1, 0) += (cboOutput(loop1, 1).SelectedIndex * 16)
            valOutput(loop1, 1) = cboOutput(loop1, 2).SelectedIndex
            valOutput(loop1, 1) += (cboOutput(loop1, 3).SelectedIndex * 16)

            For cnt = 0 To 7
                ' Checkbox n stands for bit n. With boxes 0, 3 and 7 checked, the result is 1 + 8
                ' + 128 = 137 (hex 89), so each value stays in the range 0 to 255.
                If chkSetMask(loop1, cnt).Checked = True Then valSetMask(loop1) += 2 ^ cnt
                If chkSetPattern(loop1, cnt).Checked = True Then valSetPattern(loop1) += 2 ^ cnt
                If chkClearMask(loop1, cnt).Checked = True Then valClearMask(loop1) += 2 ^ cnt
                If chkClearPattern(loop1, cnt).Checked = True Then ValClearPattern(loop1) += 2 ^ cnt
                If chkQualMask(loop1, cnt).Checked = True Then valQualMask(loop1) += 2 ^ cnt
                If chkQualPattern(loop1, cnt).Checked = True Then valQualPattern(loop1) += 2 ^ cnt
                If chkDelay(loop1, cnt).Checked = True Then valDelay(loop1) += 2 ^ cnt
                If chkOutput(loop1, cnt).Checked = True Then valOutputData(loop1) += 2 ^ cnt
                If chkFlags(loop1, cnt).Checked = True Then valFlags(loop1) += 2 ^ cnt
            Next cnt

        Next loop1

        ' Values are pushed to the text boxes only after all three blocks are complete.
        UpdateTextboxes()

    End Sub

    ''' <summary>
    ''' Writes every block's values into its text boxes. This overwrites whatever the user typed, so
    ''' it should follow any step that reads the text boxes back.
    ''' </summary>
    Private Sub UpdateTextboxes()
        Dim loop1 As Integer

        For loop1 = 0 To 2

            ' HexMode is set by radiohex_CheckedChanged. Hex() gives uppercase digits with no
            ' prefix, so 137 shows as "89" in hex mode and as "137" in decimal.
            If HexMode = True Then
                txtInput(loop1, 0).Text = Hex(valInput(loop1, 0)).ToString
                txtInput(loop1, 1).Text = Hex(valInput(loop1, 1)).ToString
                txtSetMask(loop1).Text = Hex(valSetMask(loop1)).ToString
                txtSetPattern(loop1).Text = Hex(valSetPattern(loop1)).ToString
                txtClearMask(loop1).Text = Hex(valClearMask(loop1)).ToString
                txtClearPattern(loop1).Text = Hex(ValClearPattern(loop1)).ToString
                txtQualMask(loop1).Text = Hex(valQualMask(loop1)).ToString
                txtQualPattern(loop1).Text = Hex(valQualPattern(loop1)).ToString
                txtDelay(loop1).Text = Hex(valDelay(loop1)).ToString
                txtOutput(loop1, 0).Text = Hex(valOutput(loop1, 0)).ToString
                txtOutput(loop1, 1).Text = Hex(valOutput(loop1, 1)).ToString
                txtOutputData(loop1).Text = Hex(valOutputData(loop1)).ToString
                txtFlags(loop1).Text = Hex(valFlags(loop1)).ToString
                ' valTimer is not built from any control in ReadCheckBoxes; it is only displayed
                ' here.
                txtTimer(loop1).Text = Hex(valTimer(loop1)).ToString

            Else ' decimal values
                txtInput(loop1, 0).Text = valInput(loop1, 0).ToString
                txtInput(loop1, 1).Text = valInput(loop1, 1).ToString
                txtSetMask(loop1).Text = valSetMask(loop1).ToString
                txtSetPattern(loop1).Text = valSetPattern(loop1).ToString
                txtClearMask(loop1).Text = valClearMask(loop1).ToString
                txtClearPattern(loop1).Text = ValClearPattern(loop1).ToString
                txtQualMask(loop1).Text = valQualMask(loop1).ToString
                txtQualPattern(loop1).Text = valQualPattern(loop1).ToString
                txtDelay(loop1).Text = valDelay(loop1).ToString
                txtOutput(loop1, 0).Text = valOutput(loop1, 0).ToString
                txtOutput(loop1, 1).Text = valOutput(loop1, 1).ToString
                txtOutputData(loop1).Text = valOutputData(loop1).ToString
                txtFlags(loop1).Text = valFlags(loop1).ToString
                txtTimer(loop1).Text = valTimer(loop1).ToString
            End If

        Next loop1

    End Sub

    ''' <summary>
    ''' Attached to each bound text box except Timer. Leaving the box passes its edited text to
    ''' UpdateCheckBoxes, so the checkboxes can follow what was typed.
    ''' </summary>
    Private Sub txtBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        UpdateCheckBoxes()
    End Sub

End Class
