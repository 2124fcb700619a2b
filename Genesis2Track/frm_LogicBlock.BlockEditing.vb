' Edits four channels of logic-block settings held on Genesis.EditController.G3Parameters, showing
' each setting byte as a row of eight checkboxes plus a timer spinner per channel. On load,
' AssignCheckBoxes indexes the designer controls by digits taken from their names, copies the
' device values into the form's own arrays and paints them onto the checkboxes. Each checkbox
' click or spinner Leave rebuilds those arrays from the controls, so the arrays follow the screen
' while the device stays untouched. Only the Done button writes the arrays back to the device, and
' Cancel just closes. When Protect is set, the group boxes are hidden and the layout collapses to
' a short strip holding the Timer and label controls and the buttons.
Partial Class frm_LogicBlock
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Full editing layout: all 36 group boxes are enabled and shown, the tab control gets its tall
    ''' size, and the Timer/label pairs and buttons move down below the checkbox area. These
    ''' coordinates pair with those in DisableGroupBoxes, since the two methods switch the same
    ''' controls between two fixed layouts.
    ''' </summary>
    Private Sub EnableGroupBoxes()
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        GroupBox3.Enabled = True
        GroupBox4.Enabled = True
        GroupBox5.Enabled = True
        GroupBox6.Enabled = True
        GroupBox7.Enabled = True
        GroupBox8.Enabled = True
        GroupBox9.Enabled = True
        GroupBox10.Enabled = True
        GroupBox11.Enabled = True
        GroupBox12.Enabled = True
        GroupBox13.Enabled = True
        GroupBox14.Enabled = True
        GroupBox15.Enabled = True
        GroupBox16.Enabled = True
        GroupBox17.Enabled = True
        GroupBox18.Enabled = True
        GroupBox19.Enabled = True
        GroupBox20.Enabled = True
        GroupBox21.Enabled = True
        GroupBox22.Enabled = True
        GroupBox23.Enabled = True
        GroupBox24.Enabled = True
        GroupBox25.Enabled = True
        GroupBox26.Enabled = True
        GroupBox27.Enabled = True
        GroupBox28.Enabled = True
        GroupBox29.Enabled = True
        GroupBox30.Enabled = True
        GroupBox31.Enabled = True
        GroupBox32.Enabled = True
        GroupBox33.Enabled = True
        GroupBox34.Enabled = True
        GroupBox35.Enabled = True
        GroupBox36.Enabled = True
        GroupBox1.Visible = True
        GroupBox2.Visible = True
        GroupBox3.Visible = True
        GroupBox4.Visible = True
        GroupBox5.Visible = True
        GroupBox6.Visible = True
        GroupBox7.Visible = True
        GroupBox8.Visible = True
        GroupBox9.Visible = True
        GroupBox10.Visible = True
        GroupBox11.Visible = True
        GroupBox12.Visible = True
        GroupBox13.Visible = True
        GroupBox14.Visible = True
        GroupBox15.Visible = True
        GroupBox16.Visible = True
        GroupBox17.Visible = True
        GroupBox18.Visible = True
        GroupBox19.Visible = True
        GroupBox20.Visible = True
        GroupBox21.Visible = True
        GroupBox22.Visible = True
        GroupBox23.Visible = True
        GroupBox24.Visible = True
        GroupBox25.Visible = True
        GroupBox26.Visible = True
        GroupBox27.Visible = True
        GroupBox28.Visible = True
        GroupBox29.Visible = True
        GroupBox30.Visible = True
        GroupBox31.Visible = True
        GroupBox32.Visible = True
        GroupBox33.Visible = True
        GroupBox34.Visible = True
        GroupBox35.Visible = True
        GroupBox36.Visible = True
        ' Each TimerN and its label share one row, with the label 80 pixels to the right (x 96
        ' against 176). The collapsed layout keeps the same offset.
        Me.TabControl1.Size = New System.Drawing.Point(296, 472)
        Me.Timer0.Location = New System.Drawing.Point(96, 416)
        Me.Label3.Location = New System.Drawing.Point(176, 416)
        Me.Timer1.Location = New System.Drawing.Point(96, 416)
        Me.Label4.Location = New System.Drawing.Point(176, 416)
        Me.Timer2.Location = New System.Drawing.Point(96, 416)
        Me.Label5.Location = New System.Drawing.Point(176, 416)
        Me.Timer3.Location = New System.Drawing.Point(96, 416)
        Me.Label6.Location = New System.Drawing.Point(176, 416)
        Me.btnExportLogic.Location = New System.Drawing.Point(8, 486)
        Me.btnCancel.Location = New System.Drawing.Point(144, 486)
        Me.btnDone.Location = New System.Drawing.Point(225, 486)
    End Sub
    ''' <summary>
    ''' Collapsed layout used when Protect is set: every group box is disabled and hidden, the tab
    ''' control shrinks to 100 high, the Timer/label pairs move up to y 20 and the buttons to y 125.
    ''' </summary>
    Private Sub DisableGroupBoxes()
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        GroupBox3.Enabled = False
        GroupBox4.Enabled = False
        GroupBox5.Enabled = False
        GroupBox6.Enabled = False
        GroupBox7.Enabled = False
        GroupBox8.Enabled = False
        GroupBox9.Enabled = False
        GroupBox10.Enabled = False
        GroupBox11.Enabled = False
        GroupBox12.Enabled = False
        GroupBox13.Enabled = False
        GroupBox14.Enabled = False
        GroupBox15.Enabled = False
        GroupBox16.Enabled = False
        GroupBox17.Enabled = False
        GroupBox18.Enabled = False
        GroupBox19.Enabled = False
        GroupBox20.Enabled = False
        GroupBox21.Enabled = False
        GroupBox22.Enabled = False
        GroupBox23.Enabled = False
        GroupBox24.Enabled = False
        GroupBox25.Enabled = False
        GroupBox26.Enabled = False
        GroupBox27.Enabled = False
        GroupBox28.Enabled = False
        GroupBox29.Enabled = False
        GroupBox30.Enabled = False
        GroupBox31.Enabled = False
        GroupBox32.Enabled = False
        GroupBox33.Enabled = False
        GroupBox34.Enabled = False
        GroupBox35.Enabled = False
        GroupBox36.Enabled = False
        GroupBox1.Visible = False
        GroupBox2.Visible = False
        GroupBox3.Visible = False
        GroupBox4.Visible = False
        GroupBox5.Visible = False
        GroupBox6.Visible = False
        GroupBox7.Visible = False
        GroupBox8.Visible = False
        GroupBox9.Visible = False
        GroupBox10.Visible = False
        GroupBox11.Visible = False
        GroupBox12.Visible = False
        GroupBox13.Visible = False
        GroupBox14.Visible = False
        GroupBox15.Visible = False
        GroupBox16.Visible = False
        GroupBox17.Visible = False
        GroupBox18.Visible = False
        GroupBox19.Visible = False
        GroupBox20.Visible = False
        GroupBox21.Visible = False
        GroupBox22.Visible = False
        GroupBox23.Visible = False
        GroupBox24.Visible = False
        GroupBox25.Visible = False
        GroupBox26.Visible = False
        GroupBox27.Visible = False
        GroupBox28.Visible = False
        GroupBox29.Visible = False
        GroupBox30.Visible = False
        GroupBox31.Visible = False
        GroupBox32.Visible = False
        GroupBox33.Visible = False
        GroupBox34.Visible = False
        GroupBox35.Visible = False
        GroupBox36.Visible = False
        Me.TabControl1.Size = New System.Drawing.Point(296, 100)
        Me.Timer0.Location = New System.Drawing.Point(96, 20)
        Me.Label3.Location = New System.Drawing.Point(176, 20)
        Me.Timer1.Location = New System.Drawing.Point(96, 20)
        Me.Label4.Location = New System.Drawing.Point(176, 20)
        Me.Timer2.Location = New System.Drawing.Point(96, 20)
        Me.Label5.Location = New System.Drawing.Point(176, 20)
        Me.Timer3.Location = New System.Drawing.Point(96, 20)
        Me.Label6.Location = New System.Drawing.Point(176, 20)
        Me.btnExportLogic.Location = New System.Drawing.Point(8, 125)
        Me.btnCancel.Location = New System.Drawing.Point(144, 125)
        Me.btnDone.Location = New System.Drawing.Point(225, 125)
    End Sub

    ''' <summary>
    ''' AssignCheckBoxes must run first because it builds the control arrays and fills them from the
    ''' device. The layout is then chosen from Protect.
    ''' </summary>
    Private Sub frm_LogicBlock_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AssignCheckBoxes()

        ' True gives the collapsed layout with the checkbox groups hidden, and false gives the
        ' full layout. The Done button is positioned in both, so SetValues can still write the
        ' loaded values back while protected.
        If Protect Then
            DisableGroupBoxes()
        Else
            EnableGroupBoxes()
        End If

    End Sub
    ''' <summary>
    ''' Indexes the designer controls by the digits at the end of their names, hooks each one to
    ''' chk_Click, then loads the device values and pushes them onto the controls. Every slot for
    ''' channels 0–3 and bits 0–7 has to be filled here, since ReadCheckBoxes and FillForm read all
    ''' of them.
    ''' </summary>
    Private Sub AssignCheckBoxes()
        '   Assign the checkbox wrappers to arrays so we can loop with variable indices instead of hard-coding these.
        Dim ctl As Control
        Dim channel As Integer
        Dim bit As Integer

        ' Tab numbers come from the last character of each page name and are one-based, so a page
        ' whose name ends in 1 lands in tabblock(0). Val yields 0 for a non-digit, which would
        ' give index -1.
        For Each chk As Control In TabControl1.TabPages
            channel = CInt(Val(Mid(chk.Name, Len(chk.Name), 1)))
            tabblock(channel - 1) = chk
        Next

        ' Only the four indexed tabs are scanned. Checkboxes are picked up only when they sit
        ' directly inside a GroupBox, and NumericUpDowns only when they sit directly on the tab
        ' page.
        For x As Integer = 0 To 3
            For Each ctl In tabblock(x).Controls
                If TypeOf ctl Is GroupBox Then
                    For Each chk As Control In ctl.Controls
                        If TypeOf chk Is CheckBox Then
                            ' The first matching branch wins. The channel is the third character
                            ' from the end and the bit is the last: for a 13-character name,
                            ' character 11 is the channel and character 13 the bit. Channel digits
                            ' must be 0–3 and bit digits 0–7 to match the loops in ReadCheckBoxes
                            ' and FillForm.
                            If chk.Name.Contains("SetMask") Then
                                channel = CInt(Val(Mid(chk.Name, Len(chk.Name) - 2, 1)))
                                bit = CInt(Val(Mid(chk.Name, Len(chk.Name), 1)))
                                chkSetMask(channel, bit) = chk
                                AddHandler chkSetMask(channel, bit).Click, AddressOf chk_Click
                            ElseIf chk.Name.Contains("SetPattern") Then
                                channel = CInt(Val(Mid(chk.Name, Len(chk.Name) - 2, 1)))
                                bit = CInt(Val(Mid(chk.Name, Len(chk.Name), 1)))
                                chkSetPattern(channel, bit) = chk
                                AddHandler chkSetPattern(channel, bit).Click, AddressOf chk_Click
                            ElseIf chk.Name.Contains("ClrMask") Then
                                channel = CInt(Val(Mid(chk.Name, Len(chk.Name) - 2, 1)))
                                bit = CInt(Val(Mid(chk.Name, Len(chk.Name), 1)))
                                chkClearMask(channel, bit) = chk
                                AddHandler chkClearMask(channel, bit).Click, AddressOf chk_Click
                            ElseIf chk.Name.Contains("ClrPattern") Then
                                channel = CInt(Val(Mid(chk.Name, Len(chk.Name) - 2, 1)))
                                bit = CInt(Val(Mid(chk.Name, Len(chk.Name), 1)))
                                chkClearPattern(channel, bit) = chk
                                AddHandler chkClearPattern(channel, bit).Click, AddressOf chk_Click
                            ElseIf chk.Name.Contains("StateMask") Then
                                channel = CInt(Val(Mid(chk.Name, Len(chk.Name) - 2, 1)))
                                bit = CInt(Val(Mid(chk.Name, Len(chk.Name), 1)))
                                chkQualMask(channel, bit) = chk
                                AddHandler chkQualMask(channel, bit).Click, AddressOf chk_Click
                            ElseIf Mid(chk.Name, 1, Len(chk.Name) - 3) = "StatePattern" Then
                                channel = CInt(Val(Mid(chk.Name, Len(chk.Name) - 2, 1)))
                                bit = CInt(Val(Mid(chk.Name, Len(chk.Name), 1)))
                                chkQualPattern(channel, bit) = chk
                                AddHandler chkQualPattern(channel, bit).Click, AddressOf chk_Click
                            ElseIf chk.Name.Contains("OutDelayPattern") Then
                                channel = CInt(Val(Mid(chk.Name, Len(chk.Name) - 2, 1)))
                                bit = CInt(Val(Mid(chk.Name, Len(chk.Name), 1)))
                                chkDelay(channel, bit) = chk
                                AddHandler chkDelay(channel, bit).Click, AddressOf chk_Click
                            ElseIf Mid(chk.Name, 1, Len(chk.Name) - 3) = "OutStatePattern" Then
                                channel = CInt(Val(Mid(chk.Name, Len(chk.Name) - 2, 1)))
                                bit = CInt(Val(Mid(chk.Name, Len(chk.Name), 1)))
                                chkOutput(channel, bit) = chk
                                AddHandler chkOutput(channel, bit).Click, AddressOf chk_Click
                            ElseIf chk.Name.Contains("TimerFlags") Then
                                channel = CInt(Val(Mid(chk.Name, Len(chk.Name) - 2, 1)))
                                bit = CInt(Val(Mid(chk.Name, Len(chk.Name), 1)))
                                chkFlags(channel, bit) = chk
                                AddHandler chkFlags(channel, bit).Click, AddressOf chk_Click
                            End If
                        End If
                    Next
                ElseIf TypeOf ctl Is NumericUpDown Then
                    ' Spinners are indexed by the last character of their name alone, so
                    ' TimerUD(n) is the spinner whose name ends in n. ReadCheckBoxes and FillForm
                    ' use it as the timer for channel n.
                    bit = CInt(Val(Mid(ctl.Name, Len(ctl.Name), 1)))
                    TimerUD(bit) = ctl
                    ' Leave, not a value-change event, triggers the recalculation. A new spinner
                    ' value therefore reaches the Timer array only once focus moves off the
                    ' spinner.
                    AddHandler TimerUD(bit).Leave, AddressOf chk_Click
                End If
            Next
        Next

        ' The order matters: LoadValues fills the arrays from the device, then FillForm copies
        ' them onto the controls indexed above.
        LoadValues()
        FillForm()

    End Sub

    ''' <summary>
    ''' Every checkbox Click and every spinner Leave share this handler. The sender is ignored, and
    ''' all four channels are recomputed each time.
    ''' </summary>
    Private Sub chk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ReadCheckBoxes()
    End Sub

    ''' <summary>
    ''' Rebuilds each setting byte of each channel from its eight checkboxes, where a checked bit n
    ''' adds 2^n, and rebuilds the timer value from the spinner. The arrays reach the device only
    ''' through SetValues.
    ''' </summary>
    Private Sub ReadCheckBoxes()

        For channel As Integer = 0 To 3

            ' The values are zeroed first because bits are accumulated with +=. Without this,
            ' every click would add onto the previous total.
            SetMask(channel) = 0
            SetPattern(channel) = 0
            ClrMask(channel) = 0
            ClrPattern(channel) = 0
            StateMask(channel) = 0
            StatePattern(channel) = 0
            OutDelayPattern(channel) = 0
            OutStatePattern(channel) = 0
            TimerFlags(channel) = 0

            For bit As Integer = 0 To 7
                If chkSetMask(channel, bit).Checked Then
                    ' With bits 0 and 3 checked, the loop adds 1 and 8, so SetMask becomes 9. All
                    ' eight checked gives 255.
                    SetMask(channel) += 2 ^ bit
                End If
                If chkSetPattern(channel, bit).Checked Then
                    SetPattern(channel) += 2 ^ bit
                End If
                If chkClearMask(channel, bit).Checked Then
                    ClrMask(channel) += 2 ^ bit
                End If
                If chkClearPattern(channel, bit).Checked Then
                    ClrPattern(channel) += 2 ^ bit
                End If
                If chkQualMask(channel, bit).Checked Then
                    StateMask(channel) += 2 ^ bit
                End If
                If chkQualPattern(channel, bit).Checked Then
                    StatePattern(channel) += 2 ^ bit
                End If
                If chkDelay(channel, bit).Checked Then
                    OutDelayPattern(channel) += 2 ^ bit
                End If
                If chkOutput(channel, bit).Checked Then
                    OutStatePattern(channel) += 2 ^ bit
                End If
                If chkFlags(channel, bit).Checked Then
                    TimerFlags(channel) += 2 ^ bit
                End If

            Next

            ' The spinner shows the timer times 5, so the value is divided back here.
            ' Convert.ToInt32 rounds the Decimal quotient to nearest, with halves going to even:
            ' 250 gives 50, 62 gives 12 (12.4), and 63 gives 13 (12.6).
            Timer(channel) = Convert.ToInt32((TimerUD(channel).Value / 5))

        Next

    End Sub

    ''' <summary>
    ''' Copies the ten per-channel values from the device being edited into the form's arrays. The
    ''' form works on these until SetValues.
    ''' </summary>
    Private Sub LoadValues()

        Dim device As G3Parameters = Genesis.EditController.G3Parameters

        For channel As Integer = 0 To 3

            SetMask(channel) = device.SetMask(channel)
            SetPattern(channel) = device.SetPattern(channel)
            ClrMask(channel) = device.ClearMask(channel)
            ClrPattern(channel) = device.ClearPattern(channel)
            StateMask(channel) = device.StateMask(channel)
            StatePattern(channel) = device.StatePattern(channel)
            OutDelayPattern(channel) = device.OutDelay(channel)
            OutStatePattern(channel) = device.OutState(channel)
            TimerFlags(channel) = device.Flags(channel)
            Timer(channel) = device.Timer(channel)

        Next

        ' This only clears the local reference; the G3Parameters object stays reachable through
        ' Genesis.EditController.
        device = Nothing

    End Sub

    ''' <summary>
    ''' Paints the arrays onto the controls, the inverse of ReadCheckBoxes.
    ''' </summary>
    Private Sub FillForm()

        For channel As Integer = 0 To 3

            For bit As Integer = 0 To 7
                ' The And result is nonzero exactly when that bit is set, and a nonzero number
                ' converts to True. With SetMask 9, bit 3 gives 9 And 8 = 8, so the box is
                ' checked, while bit 1 gives 0, so it is unchecked.
                chkSetMask(channel, bit).Checked = SetMask(channel) And (2 ^ bit)
                chkSetPattern(channel, bit).Checked = SetPattern(channel) And (2 ^ bit)
                chkClearMask(channel, bit).Checked = ClrMask(channel) And (2 ^ bit)
                chkClearPattern(channel, bit).Checked = ClrPattern(channel) And (2 ^ bit)
                chkQualMask(channel, bit).Checked = StateMask(channel) And (2 ^ bit)
                chkQualPattern(channel, bit).Checked = StatePattern(channel) And (2 ^ bit)
                chkDelay(channel, bit).Checked = OutDelayPattern(channel) And (2 ^ bit)
                chkOutput(channel, bit).Checked = OutStatePattern(channel) And (2 ^ bit)
                chkFlags(channel, bit).Checked = TimerFlags(channel) And (2 ^ bit)
            Next

            ' A stored 10 appears as 50. The product must lie within the spinner's Minimum and
            ' Maximum, or setting Value throws ArgumentOutOfRangeException.
            TimerUD(channel).Value = Timer(channel) * 5

        Next

    End Sub

    ''' <summary>
    ''' Writes all ten per-channel arrays back to the device's G3Parameters for channels 0–3,
    ''' overwriting what was there.
    ''' </summary>
    Private Sub SetValues()

        Dim device As G3Parameters = Genesis.EditController.G3Parameters

        For channel As Integer = 0 To 3
            device.SetMask(channel) = SetMask(channel)
            device.SetPattern(channel) = SetPattern(channel)
            device.ClearMask(channel) = ClrMask(channel)
            device.ClearPattern(channel) = ClrPattern(channel)
            device.StateMask(channel) = StateMask(channel)
            device.StatePattern(channel) = StatePattern(channel)
            device.OutDelay(channel) = OutDelayPattern(channel)
            device.OutState(channel) = OutStatePattern(channel)
            device.Flags(channel) = TimerFlags(channel)
            device.Timer(channel) = Timer(channel)

        Next

        device = Nothing

    End Sub

    ''' <summary>
    ''' Closing without SetValues discards every edit, because changes were held only in the form's
    ''' arrays.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click

        ' The values must be written before the form closes. They are the arrays last rebuilt by
        ' ReadCheckBoxes, or the loaded ones if nothing was clicked or left.
        SetValues()

        Me.Close()

    End Sub

    ''' <summary>
    ''' Saves all four channel tabs as one JPEG. Each tab is selected in turn and the whole form is
    ''' drawn to its own bitmap, then the four captures are placed side by side.
    ''' </summary>
    Private Sub btnExportLogic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportLogic.Click

        Dim save As New SaveFileDialog
        save.Filter = "JPeg Image|*.jpg"
        save.ShowDialog()
        ' The export goes ahead only when FileName is non-empty, which is how a cancelled dialog
        ' is skipped.
        If save.FileName <> "" Then
            ' The current tab is remembered so it can be restored after the captures switch tabs.
            Dim TabIndex As Integer = TabControl1.SelectedIndex
            Dim t1 As New Bitmap(Me.Width, Me.Height)
            ' Selecting the tab before DrawToBitmap makes that channel's page the one drawn into
            ' the capture.
            TabControl1.SelectedIndex = 0
            Me.DrawToBitmap(t1, New Rectangle(0, 0, Me.Width, Me.Height))
            Dim t2 As New Bitmap(Me.Width, Me.Height)
            TabControl1.SelectedIndex = 1
            Me.DrawToBitmap(t2, New Rectangle(0, 0, Me.Width, Me.Height))
            Dim t3 As New Bitmap(Me.Width, Me.Height)
            TabControl1.SelectedIndex = 2
            Me.DrawToBitmap(t3, New Rectangle(0, 0, Me.Width, Me.Height))
            Dim t4 As New Bitmap(Me.Width, Me.Height)
            TabControl1.SelectedIndex = 3
            Me.DrawToBitmap(t4, New Rectangle(0, 0, Me.Width, Me.Height))
            ' The strip is four form widths wide and one form high, so a form 320 pixels wide
            ' gives a 1280-pixel-wide image.
            Dim print As New Bitmap(t1.Width + t2.Width + t3.Width + t4.Width, t1.Height)
            Dim pg As Graphics = Graphics.FromImage(print)
            pg.Clear(Color.Black)
            pg.DrawImage(t1, New Point(0, 0))
            pg.DrawImage(t2, New Point(t1.Width, 0))
            pg.DrawImage(t3, New Point(t1.Width + t2.Width, 0))
            pg.DrawImage(t4, New Point(t1.Width + t2.Width + t3.Width, 0))
            pg.Dispose()
            print.Save(save.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
            ' The tab restored here is the one the user was on before the export.
            TabControl1.SelectedIndex = TabIndex
            ' Process.Start on the file path opens the image with the program the system
            ' associates with .jpg. The existence check skips this if the file is missing.
            If MsgBox("File saved. Open it?", MsgBoxStyle.YesNo, "Genesis") = MsgBoxResult.Yes Then
                If System.IO.File.Exists(save.FileName) Then
                    System.Diagnostics.Process.Start(save.FileName)
                End If
            End If
            ' The bitmaps are released after the message box closes. Any viewer opened reads the
            ' saved file, not these objects.
            t1.Dispose()
            t2.Dispose()
            t3.Dispose()
            t4.Dispose()
            print.Dispose()
        End If
    End Sub

End Class
