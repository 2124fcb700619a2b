Partial Class EnhancedBlocks
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'tabBlock1
        '
        Me.tabBlock1.Controls.Add(Me.txtFlags1)
        Me.tabBlock1.Controls.Add(Me.txtOutData1)
        Me.tabBlock1.Controls.Add(Me.txtOutput10)
        Me.tabBlock1.Controls.Add(Me.txtDelay1)
        Me.tabBlock1.Controls.Add(Me.txtQualPattern1)
        Me.tabBlock1.Controls.Add(Me.txtQualMask1)
        Me.tabBlock1.Controls.Add(Me.txtClearPattern1)
        Me.tabBlock1.Controls.Add(Me.txtClearMask1)
        Me.tabBlock1.Controls.Add(Me.txtSetPattern1)
        Me.tabBlock1.Controls.Add(Me.txtSetMask1)
        Me.tabBlock1.Controls.Add(Me.txtInput10)
        Me.tabBlock1.Controls.Add(Me.grpFlags1)
        Me.tabBlock1.Controls.Add(Me.grpOutputData1)
        Me.tabBlock1.Controls.Add(Me.grpOutput1)
        Me.tabBlock1.Controls.Add(Me.grpInput1)
        Me.tabBlock1.Controls.Add(Me.grpDelayPattern1)
        Me.tabBlock1.Controls.Add(Me.grpQualPattern1)
        Me.tabBlock1.Controls.Add(Me.grpQualMask1)
        Me.tabBlock1.Controls.Add(Me.grpClearPattern1)
        Me.tabBlock1.Controls.Add(Me.grpClearMask1)
        Me.tabBlock1.Controls.Add(Me.grpSetPattern1)
        Me.tabBlock1.Controls.Add(Me.grpSetMask1)
        Me.tabBlock1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabBlock1.Location = New System.Drawing.Point(4, 4)
        Me.tabBlock1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tabBlock1.Name = "tabBlock1"
        Me.tabBlock1.Size = New System.Drawing.Size(605, 689)
        Me.tabBlock1.TabIndex = 1
        Me.tabBlock1.Text = "                    "
        Me.tabBlock1.UseVisualStyleBackColor = True
        '
        'txtOutput11
        '
        Me.txtOutput11.Location = New System.Drawing.Point(404, 529)
        Me.txtOutput11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtOutput11.Name = "txtOutput11"
        Me.txtOutput11.Size = New System.Drawing.Size(51, 23)
        Me.txtOutput11.TabIndex = 43
        Me.txtOutput11.Text = "0"
        Me.txtOutput11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtInput11
        '
        Me.txtInput11.Location = New System.Drawing.Point(407, 31)
        Me.txtInput11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtInput11.Name = "txtInput11"
        Me.txtInput11.Size = New System.Drawing.Size(51, 23)
        Me.txtInput11.TabIndex = 42
        Me.txtInput11.Text = "0"
        Me.txtInput11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTimer1
        '
        Me.txtTimer1.Location = New System.Drawing.Point(497, 645)
        Me.txtTimer1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTimer1.Name = "txtTimer1"
        Me.txtTimer1.Size = New System.Drawing.Size(48, 23)
        Me.txtTimer1.TabIndex = 41
        Me.txtTimer1.Text = "0"
        Me.txtTimer1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFlags1
        '
        Me.txtFlags1.Location = New System.Drawing.Point(407, 645)
        Me.txtFlags1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtFlags1.Name = "txtFlags1"
        Me.txtFlags1.Size = New System.Drawing.Size(48, 23)
        Me.txtFlags1.TabIndex = 36
        Me.txtFlags1.Text = "0"
        Me.txtFlags1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtOutData1
        '
        Me.txtOutData1.Location = New System.Drawing.Point(407, 585)
        Me.txtOutData1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtOutData1.Name = "txtOutData1"
        Me.txtOutData1.Size = New System.Drawing.Size(48, 23)
        Me.txtOutData1.TabIndex = 38
        Me.txtOutData1.Text = "240"
        Me.txtOutData1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtOutput10
        '
        Me.txtOutput10.Location = New System.Drawing.Point(496, 529)
        Me.txtOutput10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtOutput10.Name = "txtOutput10"
        Me.txtOutput10.Size = New System.Drawing.Size(48, 23)
        Me.txtOutput10.TabIndex = 40
        Me.txtOutput10.Text = "0"
        Me.txtOutput10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDelay1
        '
        Me.txtDelay1.Location = New System.Drawing.Point(407, 484)
        Me.txtDelay1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtDelay1.Name = "txtDelay1"
        Me.txtDelay1.Size = New System.Drawing.Size(48, 23)
        Me.txtDelay1.TabIndex = 39
        Me.txtDelay1.Text = "0"
        Me.txtDelay1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtQualPattern1
        '
        Me.txtQualPattern1.Location = New System.Drawing.Point(407, 402)
        Me.txtQualPattern1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtQualPattern1.Name = "txtQualPattern1"
        Me.txtQualPattern1.Size = New System.Drawing.Size(48, 23)
        Me.txtQualPattern1.TabIndex = 37
        Me.txtQualPattern1.Text = "0"
        Me.txtQualPattern1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtQualMask1
        '
        Me.txtQualMask1.Location = New System.Drawing.Point(407, 343)
        Me.txtQualMask1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtQualMask1.Name = "txtQualMask1"
        Me.txtQualMask1.Size = New System.Drawing.Size(48, 23)
        Me.txtQualMask1.TabIndex = 31
        Me.txtQualMask1.Text = "0"
        Me.txtQualMask1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtClearPattern1
        '
        Me.txtClearPattern1.Location = New System.Drawing.Point(407, 262)
        Me.txtClearPattern1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtClearPattern1.Name = "txtClearPattern1"
        Me.txtClearPattern1.Size = New System.Drawing.Size(48, 23)
        Me.txtClearPattern1.TabIndex = 30
        Me.txtClearPattern1.Text = "0"
        Me.txtClearPattern1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtClearMask1
        '
        Me.txtClearMask1.Location = New System.Drawing.Point(407, 207)
        Me.txtClearMask1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtClearMask1.Name = "txtClearMask1"
        Me.txtClearMask1.Size = New System.Drawing.Size(48, 23)
        Me.txtClearMask1.TabIndex = 32
        Me.txtClearMask1.Text = "0"
        Me.txtClearMask1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSetPattern1
        '
        Me.txtSetPattern1.Location = New System.Drawing.Point(407, 149)
        Me.txtSetPattern1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtSetPattern1.Name = "txtSetPattern1"
        Me.txtSetPattern1.Size = New System.Drawing.Size(48, 23)
        Me.txtSetPattern1.TabIndex = 34
        Me.txtSetPattern1.Text = "0"
        Me.txtSetPattern1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSetMask1
        '
        Me.txtSetMask1.Location = New System.Drawing.Point(407, 91)
        Me.txtSetMask1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtSetMask1.Name = "txtSetMask1"
        Me.txtSetMask1.Size = New System.Drawing.Size(48, 23)
        Me.txtSetMask1.TabIndex = 33
        Me.txtSetMask1.Text = "0"
        Me.txtSetMask1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtInput10
        '
        Me.txtInput10.Location = New System.Drawing.Point(496, 31)
        Me.txtInput10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtInput10.Name = "txtInput10"
        Me.txtInput10.Size = New System.Drawing.Size(49, 23)
        Me.txtInput10.TabIndex = 35
        Me.txtInput10.Text = "0"
        Me.txtInput10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpFlags1
        '
        Me.grpFlags1.Controls.Add(Me.chkFlags17)
        Me.grpFlags1.Controls.Add(Me.chkFlags16)
        Me.grpFlags1.Controls.Add(Me.chkFlags15)
        Me.grpFlags1.Controls.Add(Me.chkFlags14)
        Me.grpFlags1.Controls.Add(Me.chkFlags13)
        Me.grpFlags1.Controls.Add(Me.chkFlags12)
        Me.grpFlags1.Controls.Add(Me.chkFlags11)
        Me.grpFlags1.Controls.Add(Me.chkFlags10)
        Me.grpFlags1.Location = New System.Drawing.Point(15, 620)
        Me.grpFlags1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpFlags1.Name = "grpFlags1"
        Me.grpFlags1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpFlags1.Size = New System.Drawing.Size(360, 57)
        Me.grpFlags1.TabIndex = 25
        Me.grpFlags1.TabStop = False
        Me.grpFlags1.Text = "Logic Operation Flags"
        '
        'chkFlags17
        '
        Me.chkFlags17.AutoSize = True
        Me.chkFlags17.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags17.Location = New System.Drawing.Point(9, 16)
        Me.chkFlags17.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags17.Name = "chkFlags17"
        Me.chkFlags17.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags17.TabIndex = 15
        Me.chkFlags17.Text = "7"
        Me.chkFlags17.UseVisualStyleBackColor = True
        '
        'chkFlags16
        '
        Me.chkFlags16.AutoSize = True
        Me.chkFlags16.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags16.Location = New System.Drawing.Point(53, 16)
        Me.chkFlags16.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags16.Name = "chkFlags16"
        Me.chkFlags16.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags16.TabIndex = 14
        Me.chkFlags16.Text = "6"
        Me.chkFlags16.UseVisualStyleBackColor = True
        '
        'chkFlags15
        '
        Me.chkFlags15.AutoSize = True
        Me.chkFlags15.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags15.Location = New System.Drawing.Point(97, 16)
        Me.chkFlags15.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags15.Name = "chkFlags15"
        Me.chkFlags15.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags15.TabIndex = 13
        Me.chkFlags15.Text = "5"
        Me.chkFlags15.UseVisualStyleBackColor = True
        '
        'chkFlags14
        '
        Me.chkFlags14.AutoSize = True
        Me.chkFlags14.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags14.Location = New System.Drawing.Point(141, 17)
        Me.chkFlags14.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags14.Name = "chkFlags14"
        Me.chkFlags14.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags14.TabIndex = 12
        Me.chkFlags14.Text = "4"
        Me.chkFlags14.UseVisualStyleBackColor = True
        '
        'chkFlags13
        '
        Me.chkFlags13.AutoSize = True
        Me.chkFlags13.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags13.Location = New System.Drawing.Point(185, 16)
        Me.chkFlags13.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags13.Name = "chkFlags13"
        Me.chkFlags13.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags13.TabIndex = 11
        Me.chkFlags13.Text = "3"
        Me.chkFlags13.UseVisualStyleBackColor = True
        '
        'chkFlags12
        '
        Me.chkFlags12.AutoSize = True
        Me.chkFlags12.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags12.Location = New System.Drawing.Point(227, 16)
        Me.chkFlags12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags12.Name = "chkFlags12"
        Me.chkFlags12.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags12.TabIndex = 10
        Me.chkFlags12.Text = "2"
        Me.chkFlags12.UseVisualStyleBackColor = True
        '
        'chkFlags11
        '
        Me.chkFlags11.AutoSize = True
        Me.chkFlags11.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags11.Location = New System.Drawing.Point(268, 16)
        Me.chkFlags11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags11.Name = "chkFlags11"
        Me.chkFlags11.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags11.TabIndex = 9
        Me.chkFlags11.Text = "1"
        Me.chkFlags11.UseVisualStyleBackColor = True
        '
        'chkFlags10
        '
        Me.chkFlags10.AutoSize = True
        Me.chkFlags10.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags10.Location = New System.Drawing.Point(309, 16)
        Me.chkFlags10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags10.Name = "chkFlags10"
        Me.chkFlags10.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags10.TabIndex = 8
        Me.chkFlags10.Text = "0"
        Me.chkFlags10.UseVisualStyleBackColor = True
        '
        'grpOutputData1
        '
        Me.grpOutputData1.Controls.Add(Me.chkOutput17)
        Me.grpOutputData1.Controls.Add(Me.chkOutput16)
        Me.grpOutputData1.Controls.Add(Me.chkOutput15)
        Me.grpOutputData1.Controls.Add(Me.chkOutput14)
        Me.grpOutputData1.Controls.Add(Me.chkOutput13)
        Me.grpOutputData1.Controls.Add(Me.chkOutput12)
        Me.grpOutputData1.Controls.Add(Me.chkOutput11)
        Me.grpOutputData1.Controls.Add(Me.chkOutput10)
        Me.grpOutputData1.Location = New System.Drawing.Point(15, 562)
        Me.grpOutputData1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOutputData1.Name = "grpOutputData1"
        Me.grpOutputData1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOutputData1.Size = New System.Drawing.Size(360, 57)
        Me.grpOutputData1.TabIndex = 24
        Me.grpOutputData1.TabStop = False
        Me.grpOutputData1.Text = "Output Signal Mask and Pattern"
        '
        'chkOutput17
        '
        Me.chkOutput17.AutoSize = True
        Me.chkOutput17.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput17.Checked = True
        Me.chkOutput17.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutput17.Location = New System.Drawing.Point(4, 16)
        Me.chkOutput17.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput17.Name = "chkOutput17"
        Me.chkOutput17.Size = New System.Drawing.Size(31, 38)
        Me.chkOutput17.TabIndex = 15
        Me.chkOutput17.Text = "4M"
        Me.chkOutput17.UseVisualStyleBackColor = True
        '
        'chkOutput16
        '
        Me.chkOutput16.AutoSize = True
        Me.chkOutput16.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput16.Checked = True
        Me.chkOutput16.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutput16.Location = New System.Drawing.Point(48, 16)
        Me.chkOutput16.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput16.Name = "chkOutput16"
        Me.chkOutput16.Size = New System.Drawing.Size(31, 38)
        Me.chkOutput16.TabIndex = 14
        Me.chkOutput16.Text = "3M"
        Me.chkOutput16.UseVisualStyleBackColor = True
        '
        'chkOutput15
        '
        Me.chkOutput15.AutoSize = True
        Me.chkOutput15.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput15.Checked = True
        Me.chkOutput15.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutput15.Location = New System.Drawing.Point(92, 16)
        Me.chkOutput15.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput15.Name = "chkOutput15"
        Me.chkOutput15.Size = New System.Drawing.Size(31, 38)
        Me.chkOutput15.TabIndex = 13
        Me.chkOutput15.Text = "2M"
        Me.chkOutput15.UseVisualStyleBackColor = True
        '
        'chkOutput14
        '
        Me.chkOutput14.AutoSize = True
        Me.chkOutput14.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput14.Checked = True
        Me.chkOutput14.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutput14.Location = New System.Drawing.Point(136, 17)
        Me.chkOutput14.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput14.Name = "chkOutput14"
        Me.chkOutput14.Size = New System.Drawing.Size(31, 38)
        Me.chkOutput14.TabIndex = 12
        Me.chkOutput14.Text = "1M"
        Me.chkOutput14.UseVisualStyleBackColor = True
        '
        'chkOutput13
        '
        Me.chkOutput13.AutoSize = True
        Me.chkOutput13.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput13.Location = New System.Drawing.Point(180, 16)
        Me.chkOutput13.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput13.Name = "chkOutput13"
        Me.chkOutput13.Size = New System.Drawing.Size(29, 38)
        Me.chkOutput13.TabIndex = 11
        Me.chkOutput13.Text = "4S"
        Me.chkOutput13.UseVisualStyleBackColor = True
        '
        'chkOutput12
        '
        Me.chkOutput12.AutoSize = True
        Me.chkOutput12.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput12.Location = New System.Drawing.Point(221, 16)
        Me.chkOutput12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput12.Name = "chkOutput12"
        Me.chkOutput12.Size = New System.Drawing.Size(29, 38)
        Me.chkOutput12.TabIndex = 10
        Me.chkOutput12.Text = "3S"
        Me.chkOutput12.UseVisualStyleBackColor = True
        '
        'chkOutput11
        '
        Me.chkOutput11.AutoSize = True
        Me.chkOutput11.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput11.Location = New System.Drawing.Point(263, 16)
        Me.chkOutput11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput11.Name = "chkOutput11"
        Me.chkOutput11.Size = New System.Drawing.Size(29, 38)
        Me.chkOutput11.TabIndex = 9
        Me.chkOutput11.Text = "2S"
        Me.chkOutput11.UseVisualStyleBackColor = True
        '
        'chkOutput10
        '
        Me.chkOutput10.AutoSize = True
        Me.chkOutput10.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput10.Location = New System.Drawing.Point(304, 16)
        Me.chkOutput10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput10.Name = "chkOutput10"
        Me.chkOutput10.Size = New System.Drawing.Size(29, 38)
        Me.chkOutput10.TabIndex = 8
        Me.chkOutput10.Text = "1S"
        Me.chkOutput10.UseVisualStyleBackColor = True
        '
        'grpOutput1
        '
        Me.grpOutput1.Controls.Add(Me.cboOutput13)
        Me.grpOutput1.Controls.Add(Me.cboOutput12)
        Me.grpOutput1.Controls.Add(Me.cboOutput11)
        Me.grpOutput1.Controls.Add(Me.cboOutput10)
        Me.grpOutput1.Location = New System.Drawing.Point(12, 511)
        Me.grpOutput1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOutput1.Name = "grpOutput1"
        Me.grpOutput1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOutput1.Size = New System.Drawing.Size(367, 52)
        Me.grpOutput1.TabIndex = 23
        Me.grpOutput1.TabStop = False
        Me.grpOutput1.Text = "Output Signal Selectors (4, 3, 2, 1)"
        '
        'cboOutput13
        '
        Me.cboOutput13.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboOutput13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutput13.FormattingEnabled = True
        Me.cboOutput13.Items.AddRange(New Object() {"None", "Drive", "Zone Down", "Zone Up", "Aux Out", "Zone Stop", "Channel A", "Channel B", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboOutput13.Location = New System.Drawing.Point(3, 18)
        Me.cboOutput13.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboOutput13.MaxDropDownItems = 16
        Me.cboOutput13.Name = "cboOutput13"
        Me.cboOutput13.Size = New System.Drawing.Size(83, 25)
        Me.cboOutput13.TabIndex = 8
        '
        'cboOutput12
        '
        Me.cboOutput12.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboOutput12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutput12.FormattingEnabled = True
        Me.cboOutput12.Items.AddRange(New Object() {"None", "Drive", "Zone Down", "Zone Up", "Aux Out", "Zone Stop", "Channel A", "Channel B", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboOutput12.Location = New System.Drawing.Point(95, 18)
        Me.cboOutput12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboOutput12.MaxDropDownItems = 16
        Me.cboOutput12.Name = "cboOutput12"
        Me.cboOutput12.Size = New System.Drawing.Size(83, 25)
        Me.cboOutput12.TabIndex = 7
        '
        'cboOutput11
        '
        Me.cboOutput11.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboOutput11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutput11.FormattingEnabled = True
        Me.cboOutput11.Items.AddRange(New Object() {"None", "Drive", "Zone Down", "Zone Up", "Aux Out", "Zone Stop", "Channel A", "Channel B", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboOutput11.Location = New System.Drawing.Point(187, 18)
        Me.cboOutput11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboOutput11.MaxDropDownItems = 16
        Me.cboOutput11.Name = "cboOutput11"
        Me.cboOutput11.Size = New System.Drawing.Size(83, 25)
        Me.cboOutput11.TabIndex = 6
        '
        'cboOutput10
        '
        Me.cboOutput10.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboOutput10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutput10.FormattingEnabled = True
        Me.cboOutput10.Items.AddRange(New Object() {"None", "Drive", "Zone Down", "Zone Up", "Aux Out", "Zone Stop", "Channel A", "Channel B", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboOutput10.Location = New System.Drawing.Point(279, 18)
        Me.cboOutput10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboOutput10.MaxDropDownItems = 16
        Me.cboOutput10.Name = "cboOutput10"
        Me.cboOutput10.Size = New System.Drawing.Size(83, 25)
        Me.cboOutput10.TabIndex = 5
        '
        'grpInput1
        '
        Me.grpInput1.Controls.Add(Me.cboInput13)
        Me.grpInput1.Controls.Add(Me.cboInput12)
        Me.grpInput1.Controls.Add(Me.cboInput11)
        Me.grpInput1.Controls.Add(Me.cboInput10)
        Me.grpInput1.Location = New System.Drawing.Point(13, 10)
        Me.grpInput1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpInput1.Name = "grpInput1"
        Me.grpInput1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpInput1.Size = New System.Drawing.Size(367, 52)
        Me.grpInput1.TabIndex = 22
        Me.grpInput1.TabStop = False
        Me.grpInput1.Text = "Input Signal Selectors"
        '
        'cboInput13
        '
        Me.cboInput13.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboInput13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInput13.FormattingEnabled = True
        Me.cboInput13.Items.AddRange(New Object() {"N Beam", "N+1 Beam", "N-1 Beam", "N Drive", "N+1 Drive", "N-1 Drive", "Aux In", "Divert Logic", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboInput13.Location = New System.Drawing.Point(3, 18)
        Me.cboInput13.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboInput13.MaxDropDownItems = 16
        Me.cboInput13.Name = "cboInput13"
        Me.cboInput13.Size = New System.Drawing.Size(83, 25)
        Me.cboInput13.TabIndex = 8
        '
        'cboInput12
        '
        Me.cboInput12.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboInput12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInput12.FormattingEnabled = True
        Me.cboInput12.Items.AddRange(New Object() {"N Beam", "N+1 Beam", "N-1 Beam", "N Drive", "N+1 Drive", "N-1 Drive", "Aux In", "Divert Logic", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboInput12.Location = New System.Drawing.Point(95, 18)
        Me.cboInput12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboInput12.MaxDropDownItems = 16
        Me.cboInput12.Name = "cboInput12"
        Me.cboInput12.Size = New System.Drawing.Size(83, 25)
        Me.cboInput12.TabIndex = 7
        '
        'cboInput11
        '
        Me.cboInput11.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboInput11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInput11.FormattingEnabled = True
        Me.cboInput11.Items.AddRange(New Object() {"N Beam", "N+1 Beam", "N-1 Beam", "N Drive", "N+1 Drive", "N-1 Drive", "Aux In", "Divert Logic", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboInput11.Location = New System.Drawing.Point(187, 18)
        Me.cboInput11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboInput11.MaxDropDownItems = 16
        Me.cboInput11.Name = "cboInput11"
        Me.cboInput11.Size = New System.Drawing.Size(83, 25)
        Me.cboInput11.TabIndex = 6
        '
        'cboInput10
        '
        Me.cboInput10.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboInput10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInput10.FormattingEnabled = True
        Me.cboInput10.Items.AddRange(New Object() {"N Beam", "N+1 Beam", "N-1 Beam", "N Drive", "N+1 Drive", "N-1 Drive", "Aux In", "Divert Logic", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboInput10.Location = New System.Drawing.Point(279, 18)
        Me.cboInput10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboInput10.MaxDropDownItems = 16
        Me.cboInput10.Name = "cboInput10"
        Me.cboInput10.Size = New System.Drawing.Size(83, 25)
        Me.cboInput10.TabIndex = 5
        '
        'grpDelayPattern1
        '
        Me.grpDelayPattern1.Controls.Add(Me.Label9)
        Me.grpDelayPattern1.Controls.Add(Me.Label10)
        Me.grpDelayPattern1.Controls.Add(Me.Label11)
        Me.grpDelayPattern1.Controls.Add(Me.Label12)
        Me.grpDelayPattern1.Controls.Add(Me.chkDelay17)
        Me.grpDelayPattern1.Controls.Add(Me.chkDelay16)
        Me.grpDelayPattern1.Controls.Add(Me.chkDelay15)
        Me.grpDelayPattern1.Controls.Add(Me.chkDelay14)
        Me.grpDelayPattern1.Controls.Add(Me.chkDelay13)
        Me.grpDelayPattern1.Controls.Add(Me.chkDelay12)
        Me.grpDelayPattern1.Controls.Add(Me.chkDelay11)
        Me.grpDelayPattern1.Controls.Add(Me.chkDelay10)
        Me.grpDelayPattern1.Location = New System.Drawing.Point(15, 432)
        Me.grpDelayPattern1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpDelayPattern1.Name = "grpDelayPattern1"
        Me.grpDelayPattern1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpDelayPattern1.Size = New System.Drawing.Size(360, 79)
        Me.grpDelayPattern1.TabIndex = 21
        Me.grpDelayPattern1.TabStop = False
        Me.grpDelayPattern1.Text = "Delayed Signal Transition Pattern"
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(4, 20)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 17)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Logic Out"
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(89, 20)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(63, 17)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Zone Up"
        '
        'Label11
        '
        Me.Label11.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(195, 20)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 17)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Drive"
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(273, 20)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 17)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Zone Dn"
        '
        'chkDelay17
        '
        Me.chkDelay17.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay17.AutoSize = True
        Me.chkDelay17.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay17.Location = New System.Drawing.Point(0, 40)
        Me.chkDelay17.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay17.Name = "chkDelay17"
        Me.chkDelay17.Size = New System.Drawing.Size(31, 38)
        Me.chkDelay17.TabIndex = 15
        Me.chkDelay17.Text = "OF"
        Me.chkDelay17.UseVisualStyleBackColor = True
        '
        'chkDelay16
        '
        Me.chkDelay16.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay16.AutoSize = True
        Me.chkDelay16.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay16.Location = New System.Drawing.Point(31, 40)
        Me.chkDelay16.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay16.Name = "chkDelay16"
        Me.chkDelay16.Size = New System.Drawing.Size(33, 38)
        Me.chkDelay16.TabIndex = 14
        Me.chkDelay16.Text = "ON"
        Me.chkDelay16.UseVisualStyleBackColor = True
        '
        'chkDelay15
        '
        Me.chkDelay15.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay15.AutoSize = True
        Me.chkDelay15.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay15.Location = New System.Drawing.Point(88, 40)
        Me.chkDelay15.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay15.Name = "chkDelay15"
        Me.chkDelay15.Size = New System.Drawing.Size(31, 38)
        Me.chkDelay15.TabIndex = 13
        Me.chkDelay15.Text = "OF"
        Me.chkDelay15.UseVisualStyleBackColor = True
        '
        'chkDelay14
        '
        Me.chkDelay14.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay14.AutoSize = True
        Me.chkDelay14.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay14.Location = New System.Drawing.Point(119, 41)
        Me.chkDelay14.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay14.Name = "chkDelay14"
        Me.chkDelay14.Size = New System.Drawing.Size(33, 38)
        Me.chkDelay14.TabIndex = 12
        Me.chkDelay14.Text = "ON"
        Me.chkDelay14.UseVisualStyleBackColor = True
        '
        'chkDelay13
        '
        Me.chkDelay13.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay13.AutoSize = True
        Me.chkDelay13.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay13.Location = New System.Drawing.Point(180, 40)
        Me.chkDelay13.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay13.Name = "chkDelay13"
        Me.chkDelay13.Size = New System.Drawing.Size(31, 38)
        Me.chkDelay13.TabIndex = 11
        Me.chkDelay13.Text = "OF"
        Me.chkDelay13.UseVisualStyleBackColor = True
        '
        'chkDelay12
        '
        Me.chkDelay12.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay12.AutoSize = True
        Me.chkDelay12.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay12.Location = New System.Drawing.Point(211, 40)
        Me.chkDelay12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay12.Name = "chkDelay12"
        Me.chkDelay12.Size = New System.Drawing.Size(33, 38)
        Me.chkDelay12.TabIndex = 10
        Me.chkDelay12.Text = "ON"
        Me.chkDelay12.UseVisualStyleBackColor = True
        '
        'chkDelay11
        '
        Me.chkDelay11.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay11.AutoSize = True
        Me.chkDelay11.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay11.Location = New System.Drawing.Point(272, 40)
        Me.chkDelay11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay11.Name = "chkDelay11"
        Me.chkDelay11.Size = New System.Drawing.Size(31, 38)
        Me.chkDelay11.TabIndex = 9
        Me.chkDelay11.Text = "OF"
        Me.chkDelay11.UseVisualStyleBackColor = True
        '
        'chkDelay10
        '
        Me.chkDelay10.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay10.AutoSize = True
        Me.chkDelay10.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay10.Location = New System.Drawing.Point(303, 40)
        Me.chkDelay10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay10.Name = "chkDelay10"
        Me.chkDelay10.Size = New System.Drawing.Size(33, 38)
        Me.chkDelay10.TabIndex = 8
        Me.chkDelay10.Text = "ON"
        Me.chkDelay10.UseVisualStyleBackColor = True
        '
        'grpQualPattern1
        '
        Me.grpQualPattern1.Controls.Add(Me.chkQualPattern17)
        Me.grpQualPattern1.Controls.Add(Me.chkQualPattern16)
        Me.grpQualPattern1.Controls.Add(Me.chkQualPattern15)
        Me.grpQualPattern1.Controls.Add(Me.chkQualPattern14)
        Me.grpQualPattern1.Controls.Add(Me.chkQualPattern13)
        Me.grpQualPattern1.Controls.Add(Me.chkQualPattern12)
        Me.grpQualPattern1.Controls.Add(Me.chkQualPattern11)
        Me.grpQualPattern1.Controls.Add(Me.chkQualPattern10)
        Me.grpQualPattern1.Location = New System.Drawing.Point(15, 373)
        Me.grpQualPattern1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpQualPattern1.Name = "grpQualPattern1"
        Me.grpQualPattern1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpQualPattern1.Size = New System.Drawing.Size(360, 57)
        Me.grpQualPattern1.TabIndex = 20
        Me.grpQualPattern1.TabStop = False
        Me.grpQualPattern1.Text = "Qualifier Pattern"
        '
        'chkQualPattern17
        '
        Me.chkQualPattern17.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern17.AutoSize = True
        Me.chkQualPattern17.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern17.Enabled = False
        Me.chkQualPattern17.Location = New System.Drawing.Point(4, 16)
        Me.chkQualPattern17.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern17.Name = "chkQualPattern17"
        Me.chkQualPattern17.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern17.TabIndex = 15
        Me.chkQualPattern17.Text = "2"
        Me.chkQualPattern17.UseVisualStyleBackColor = True
        '
        'chkQualPattern16
        '
        Me.chkQualPattern16.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern16.AutoSize = True
        Me.chkQualPattern16.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern16.Enabled = False
        Me.chkQualPattern16.Location = New System.Drawing.Point(35, 16)
        Me.chkQualPattern16.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern16.Name = "chkQualPattern16"
        Me.chkQualPattern16.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern16.TabIndex = 14
        Me.chkQualPattern16.Text = "1"
        Me.chkQualPattern16.UseVisualStyleBackColor = True
        '
        'chkQualPattern15
        '
        Me.chkQualPattern15.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern15.AutoSize = True
        Me.chkQualPattern15.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern15.Location = New System.Drawing.Point(92, 16)
        Me.chkQualPattern15.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern15.Name = "chkQualPattern15"
        Me.chkQualPattern15.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern15.TabIndex = 13
        Me.chkQualPattern15.Text = "2"
        Me.chkQualPattern15.UseVisualStyleBackColor = True
        '
        'chkQualPattern14
        '
        Me.chkQualPattern14.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern14.AutoSize = True
        Me.chkQualPattern14.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern14.Location = New System.Drawing.Point(123, 18)
        Me.chkQualPattern14.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern14.Name = "chkQualPattern14"
        Me.chkQualPattern14.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern14.TabIndex = 12
        Me.chkQualPattern14.Text = "1"
        Me.chkQualPattern14.UseVisualStyleBackColor = True
        '
        'chkQualPattern13
        '
        Me.chkQualPattern13.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern13.AutoSize = True
        Me.chkQualPattern13.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern13.Location = New System.Drawing.Point(184, 16)
        Me.chkQualPattern13.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern13.Name = "chkQualPattern13"
        Me.chkQualPattern13.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern13.TabIndex = 11
        Me.chkQualPattern13.Text = "2"
        Me.chkQualPattern13.UseVisualStyleBackColor = True
        '
        'chkQualPattern12
        '
        Me.chkQualPattern12.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern12.AutoSize = True
        Me.chkQualPattern12.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern12.Location = New System.Drawing.Point(215, 16)
        Me.chkQualPattern12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern12.Name = "chkQualPattern12"
        Me.chkQualPattern12.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern12.TabIndex = 10
        Me.chkQualPattern12.Text = "1"
        Me.chkQualPattern12.UseVisualStyleBackColor = True
        '
        'chkQualPattern11
        '
        Me.chkQualPattern11.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern11.AutoSize = True
        Me.chkQualPattern11.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern11.Location = New System.Drawing.Point(276, 16)
        Me.chkQualPattern11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern11.Name = "chkQualPattern11"
        Me.chkQualPattern11.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern11.TabIndex = 9
        Me.chkQualPattern11.Text = "2"
        Me.chkQualPattern11.UseVisualStyleBackColor = True
        '
        'chkQualPattern10
        '
        Me.chkQualPattern10.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern10.AutoSize = True
        Me.chkQualPattern10.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern10.Location = New System.Drawing.Point(307, 16)
        Me.chkQualPattern10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern10.Name = "chkQualPattern10"
        Me.chkQualPattern10.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern10.TabIndex = 8
        Me.chkQualPattern10.Text = "1"
        Me.chkQualPattern10.UseVisualStyleBackColor = True
        '
        'grpQualMask1
        '
        Me.grpQualMask1.Controls.Add(Me.Label13)
        Me.grpQualMask1.Controls.Add(Me.Label14)
        Me.grpQualMask1.Controls.Add(Me.Label15)
        Me.grpQualMask1.Controls.Add(Me.Label16)
        Me.grpQualMask1.Controls.Add(Me.chkQualMask17)
        Me.grpQualMask1.Controls.Add(Me.chkQualMask16)
        Me.grpQualMask1.Controls.Add(Me.chkQualMask15)
        Me.grpQualMask1.Controls.Add(Me.chkQualMask14)
        Me.grpQualMask1.Controls.Add(Me.chkQualMask13)
        Me.grpQualMask1.Controls.Add(Me.chkQualMask12)
        Me.grpQualMask1.Controls.Add(Me.chkQualMask11)
        Me.grpQualMask1.Controls.Add(Me.chkQualMask10)
        Me.grpQualMask1.Location = New System.Drawing.Point(15, 293)
        Me.grpQualMask1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpQualMask1.Name = "grpQualMask1"
        Me.grpQualMask1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpQualMask1.Size = New System.Drawing.Size(360, 79)
        Me.grpQualMask1.TabIndex = 19
        Me.grpQualMask1.TabStop = False
        Me.grpQualMask1.Text = "Qualifier Mask"
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(15, 18)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(27, 17)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "NA"
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(89, 18)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(54, 17)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "Block 2"
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(181, 18)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 17)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "Block 1"
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(273, 18)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(54, 17)
        Me.Label16.TabIndex = 16
        Me.Label16.Text = "Block 0"
        '
        'chkQualMask17
        '
        Me.chkQualMask17.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask17.AutoSize = True
        Me.chkQualMask17.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask17.Enabled = False
        Me.chkQualMask17.Location = New System.Drawing.Point(4, 39)
        Me.chkQualMask17.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask17.Name = "chkQualMask17"
        Me.chkQualMask17.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask17.TabIndex = 15
        Me.chkQualMask17.Text = "2"
        Me.chkQualMask17.UseVisualStyleBackColor = True
        '
        'chkQualMask16
        '
        Me.chkQualMask16.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask16.AutoSize = True
        Me.chkQualMask16.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask16.Enabled = False
        Me.chkQualMask16.Location = New System.Drawing.Point(35, 39)
        Me.chkQualMask16.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask16.Name = "chkQualMask16"
        Me.chkQualMask16.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask16.TabIndex = 14
        Me.chkQualMask16.Text = "1"
        Me.chkQualMask16.UseVisualStyleBackColor = True
    End Sub
End Class
