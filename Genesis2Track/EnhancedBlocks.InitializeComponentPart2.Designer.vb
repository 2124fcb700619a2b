Partial Class EnhancedBlocks
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'cboInput02
        '
        Me.cboInput02.Items.AddRange(New Object() {"N Beam", "N+1 Beam", "N-1 Beam", "N Drive", "N+1 Drive", "N-1 Drive", "Aux In", "Divert Logic", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboInput02.Location = New System.Drawing.Point(95, 18)
        Me.cboInput02.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboInput02.MaxDropDownItems = 16
        Me.cboInput02.Name = "cboInput02"
        Me.cboInput02.Size = New System.Drawing.Size(83, 25)
        Me.cboInput02.TabIndex = 7
        '
        'cboInput01
        '
        Me.cboInput01.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboInput01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInput01.FormattingEnabled = True
        Me.cboInput01.Items.AddRange(New Object() {"N Beam", "N+1 Beam", "N-1 Beam", "N Drive", "N+1 Drive", "N-1 Drive", "Aux In", "Divert Logic", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboInput01.Location = New System.Drawing.Point(187, 18)
        Me.cboInput01.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboInput01.MaxDropDownItems = 16
        Me.cboInput01.Name = "cboInput01"
        Me.cboInput01.Size = New System.Drawing.Size(83, 25)
        Me.cboInput01.TabIndex = 6
        '
        'cboInput00
        '
        Me.cboInput00.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboInput00.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInput00.FormattingEnabled = True
        Me.cboInput00.Items.AddRange(New Object() {"N Beam", "N+1 Beam", "N-1 Beam", "N Drive", "N+1 Drive", "N-1 Drive", "Aux In", "Divert Logic", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboInput00.Location = New System.Drawing.Point(279, 18)
        Me.cboInput00.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboInput00.MaxDropDownItems = 16
        Me.cboInput00.Name = "cboInput00"
        Me.cboInput00.Size = New System.Drawing.Size(83, 25)
        Me.cboInput00.TabIndex = 5
        '
        'grpDelayPattern0
        '
        Me.grpDelayPattern0.Controls.Add(Me.Label5)
        Me.grpDelayPattern0.Controls.Add(Me.Label6)
        Me.grpDelayPattern0.Controls.Add(Me.Label7)
        Me.grpDelayPattern0.Controls.Add(Me.Label8)
        Me.grpDelayPattern0.Controls.Add(Me.chkDelay07)
        Me.grpDelayPattern0.Controls.Add(Me.chkDelay06)
        Me.grpDelayPattern0.Controls.Add(Me.chkDelay05)
        Me.grpDelayPattern0.Controls.Add(Me.chkDelay04)
        Me.grpDelayPattern0.Controls.Add(Me.chkDelay03)
        Me.grpDelayPattern0.Controls.Add(Me.chkDelay02)
        Me.grpDelayPattern0.Controls.Add(Me.chkDelay01)
        Me.grpDelayPattern0.Controls.Add(Me.chkDelay00)
        Me.grpDelayPattern0.Location = New System.Drawing.Point(13, 432)
        Me.grpDelayPattern0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpDelayPattern0.Name = "grpDelayPattern0"
        Me.grpDelayPattern0.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpDelayPattern0.Size = New System.Drawing.Size(360, 79)
        Me.grpDelayPattern0.TabIndex = 21
        Me.grpDelayPattern0.TabStop = False
        Me.grpDelayPattern0.Text = "Delayed Signal Transition Pattern"
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 20)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 17)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Logic Out"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(89, 20)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(63, 17)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Zone Up"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(195, 20)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 17)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Drive"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(273, 20)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 17)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Zone Dn"
        '
        'chkDelay07
        '
        Me.chkDelay07.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay07.AutoSize = True
        Me.chkDelay07.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay07.Location = New System.Drawing.Point(0, 40)
        Me.chkDelay07.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay07.Name = "chkDelay07"
        Me.chkDelay07.Size = New System.Drawing.Size(31, 38)
        Me.chkDelay07.TabIndex = 15
        Me.chkDelay07.Text = "OF"
        Me.chkDelay07.UseVisualStyleBackColor = True
        '
        'chkDelay06
        '
        Me.chkDelay06.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay06.AutoSize = True
        Me.chkDelay06.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay06.Location = New System.Drawing.Point(31, 40)
        Me.chkDelay06.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay06.Name = "chkDelay06"
        Me.chkDelay06.Size = New System.Drawing.Size(33, 38)
        Me.chkDelay06.TabIndex = 14
        Me.chkDelay06.Text = "ON"
        Me.chkDelay06.UseVisualStyleBackColor = True
        '
        'chkDelay05
        '
        Me.chkDelay05.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay05.AutoSize = True
        Me.chkDelay05.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay05.Location = New System.Drawing.Point(88, 40)
        Me.chkDelay05.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay05.Name = "chkDelay05"
        Me.chkDelay05.Size = New System.Drawing.Size(31, 38)
        Me.chkDelay05.TabIndex = 13
        Me.chkDelay05.Text = "OF"
        Me.chkDelay05.UseVisualStyleBackColor = True
        '
        'chkDelay04
        '
        Me.chkDelay04.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay04.AutoSize = True
        Me.chkDelay04.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay04.Location = New System.Drawing.Point(119, 41)
        Me.chkDelay04.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay04.Name = "chkDelay04"
        Me.chkDelay04.Size = New System.Drawing.Size(33, 38)
        Me.chkDelay04.TabIndex = 12
        Me.chkDelay04.Text = "ON"
        Me.chkDelay04.UseVisualStyleBackColor = True
        '
        'chkDelay03
        '
        Me.chkDelay03.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay03.AutoSize = True
        Me.chkDelay03.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay03.Location = New System.Drawing.Point(180, 40)
        Me.chkDelay03.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay03.Name = "chkDelay03"
        Me.chkDelay03.Size = New System.Drawing.Size(31, 38)
        Me.chkDelay03.TabIndex = 11
        Me.chkDelay03.Text = "OF"
        Me.chkDelay03.UseVisualStyleBackColor = True
        '
        'chkDelay02
        '
        Me.chkDelay02.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay02.AutoSize = True
        Me.chkDelay02.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay02.Location = New System.Drawing.Point(211, 40)
        Me.chkDelay02.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay02.Name = "chkDelay02"
        Me.chkDelay02.Size = New System.Drawing.Size(33, 38)
        Me.chkDelay02.TabIndex = 10
        Me.chkDelay02.Text = "ON"
        Me.chkDelay02.UseVisualStyleBackColor = True
        '
        'chkDelay01
        '
        Me.chkDelay01.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay01.AutoSize = True
        Me.chkDelay01.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay01.Location = New System.Drawing.Point(272, 40)
        Me.chkDelay01.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay01.Name = "chkDelay01"
        Me.chkDelay01.Size = New System.Drawing.Size(31, 38)
        Me.chkDelay01.TabIndex = 9
        Me.chkDelay01.Text = "OF"
        Me.chkDelay01.UseVisualStyleBackColor = True
        '
        'chkDelay00
        '
        Me.chkDelay00.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay00.AutoSize = True
        Me.chkDelay00.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay00.Location = New System.Drawing.Point(303, 40)
        Me.chkDelay00.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay00.Name = "chkDelay00"
        Me.chkDelay00.Size = New System.Drawing.Size(33, 38)
        Me.chkDelay00.TabIndex = 8
        Me.chkDelay00.Text = "ON"
        Me.chkDelay00.UseVisualStyleBackColor = True
        '
        'grpQualPattern0
        '
        Me.grpQualPattern0.Controls.Add(Me.chkQualPattern07)
        Me.grpQualPattern0.Controls.Add(Me.chkQualPattern06)
        Me.grpQualPattern0.Controls.Add(Me.chkQualPattern05)
        Me.grpQualPattern0.Controls.Add(Me.chkQualPattern04)
        Me.grpQualPattern0.Controls.Add(Me.chkQualPattern03)
        Me.grpQualPattern0.Controls.Add(Me.chkQualPattern02)
        Me.grpQualPattern0.Controls.Add(Me.chkQualPattern01)
        Me.grpQualPattern0.Controls.Add(Me.chkQualPattern00)
        Me.grpQualPattern0.Location = New System.Drawing.Point(13, 373)
        Me.grpQualPattern0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpQualPattern0.Name = "grpQualPattern0"
        Me.grpQualPattern0.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpQualPattern0.Size = New System.Drawing.Size(360, 57)
        Me.grpQualPattern0.TabIndex = 20
        Me.grpQualPattern0.TabStop = False
        Me.grpQualPattern0.Text = "Qualifier Pattern"
        '
        'chkQualPattern07
        '
        Me.chkQualPattern07.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern07.AutoSize = True
        Me.chkQualPattern07.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern07.Enabled = False
        Me.chkQualPattern07.Location = New System.Drawing.Point(4, 16)
        Me.chkQualPattern07.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern07.Name = "chkQualPattern07"
        Me.chkQualPattern07.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern07.TabIndex = 15
        Me.chkQualPattern07.Text = "2"
        Me.chkQualPattern07.UseVisualStyleBackColor = True
        '
        'chkQualPattern06
        '
        Me.chkQualPattern06.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern06.AutoSize = True
        Me.chkQualPattern06.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern06.Enabled = False
        Me.chkQualPattern06.Location = New System.Drawing.Point(35, 16)
        Me.chkQualPattern06.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern06.Name = "chkQualPattern06"
        Me.chkQualPattern06.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern06.TabIndex = 14
        Me.chkQualPattern06.Text = "1"
        Me.chkQualPattern06.UseVisualStyleBackColor = True
        '
        'chkQualPattern05
        '
        Me.chkQualPattern05.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern05.AutoSize = True
        Me.chkQualPattern05.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern05.Location = New System.Drawing.Point(92, 16)
        Me.chkQualPattern05.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern05.Name = "chkQualPattern05"
        Me.chkQualPattern05.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern05.TabIndex = 13
        Me.chkQualPattern05.Text = "2"
        Me.chkQualPattern05.UseVisualStyleBackColor = True
        '
        'chkQualPattern04
        '
        Me.chkQualPattern04.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern04.AutoSize = True
        Me.chkQualPattern04.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern04.Location = New System.Drawing.Point(123, 18)
        Me.chkQualPattern04.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern04.Name = "chkQualPattern04"
        Me.chkQualPattern04.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern04.TabIndex = 12
        Me.chkQualPattern04.Text = "1"
        Me.chkQualPattern04.UseVisualStyleBackColor = True
        '
        'chkQualPattern03
        '
        Me.chkQualPattern03.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern03.AutoSize = True
        Me.chkQualPattern03.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern03.Location = New System.Drawing.Point(184, 16)
        Me.chkQualPattern03.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern03.Name = "chkQualPattern03"
        Me.chkQualPattern03.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern03.TabIndex = 11
        Me.chkQualPattern03.Text = "2"
        Me.chkQualPattern03.UseVisualStyleBackColor = True
        '
        'chkQualPattern02
        '
        Me.chkQualPattern02.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern02.AutoSize = True
        Me.chkQualPattern02.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern02.Location = New System.Drawing.Point(215, 16)
        Me.chkQualPattern02.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern02.Name = "chkQualPattern02"
        Me.chkQualPattern02.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern02.TabIndex = 10
        Me.chkQualPattern02.Text = "1"
        Me.chkQualPattern02.UseVisualStyleBackColor = True
        '
        'chkQualPattern01
        '
        Me.chkQualPattern01.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern01.AutoSize = True
        Me.chkQualPattern01.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern01.Location = New System.Drawing.Point(276, 16)
        Me.chkQualPattern01.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern01.Name = "chkQualPattern01"
        Me.chkQualPattern01.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern01.TabIndex = 9
        Me.chkQualPattern01.Text = "2"
        Me.chkQualPattern01.UseVisualStyleBackColor = True
        '
        'chkQualPattern00
        '
        Me.chkQualPattern00.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern00.AutoSize = True
        Me.chkQualPattern00.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern00.Location = New System.Drawing.Point(307, 16)
        Me.chkQualPattern00.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern00.Name = "chkQualPattern00"
        Me.chkQualPattern00.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern00.TabIndex = 8
        Me.chkQualPattern00.Text = "1"
        Me.chkQualPattern00.UseVisualStyleBackColor = True
        '
        'grpQualMask0
        '
        Me.grpQualMask0.Controls.Add(Me.Label4)
        Me.grpQualMask0.Controls.Add(Me.Label3)
        Me.grpQualMask0.Controls.Add(Me.Label2)
        Me.grpQualMask0.Controls.Add(Me.Label1)
        Me.grpQualMask0.Controls.Add(Me.chkQualMask07)
        Me.grpQualMask0.Controls.Add(Me.chkQualMask06)
        Me.grpQualMask0.Controls.Add(Me.chkQualMask05)
        Me.grpQualMask0.Controls.Add(Me.chkQualMask04)
        Me.grpQualMask0.Controls.Add(Me.chkQualMask03)
        Me.grpQualMask0.Controls.Add(Me.chkQualMask02)
        Me.grpQualMask0.Controls.Add(Me.chkQualMask01)
        Me.grpQualMask0.Controls.Add(Me.chkQualMask00)
        Me.grpQualMask0.Location = New System.Drawing.Point(13, 293)
        Me.grpQualMask0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpQualMask0.Name = "grpQualMask0"
        Me.grpQualMask0.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpQualMask0.Size = New System.Drawing.Size(360, 79)
        Me.grpQualMask0.TabIndex = 19
        Me.grpQualMask0.TabStop = False
        Me.grpQualMask0.Text = "Qualifier Mask"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 18)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 17)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "NA"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(89, 18)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 17)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Block 2"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(181, 18)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 17)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Block 1"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(273, 18)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 17)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Block 0"
        '
        'chkQualMask07
        '
        Me.chkQualMask07.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask07.AutoSize = True
        Me.chkQualMask07.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask07.Enabled = False
        Me.chkQualMask07.Location = New System.Drawing.Point(4, 39)
        Me.chkQualMask07.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask07.Name = "chkQualMask07"
        Me.chkQualMask07.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask07.TabIndex = 15
        Me.chkQualMask07.Text = "2"
        Me.chkQualMask07.UseVisualStyleBackColor = True
        '
        'chkQualMask06
        '
        Me.chkQualMask06.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask06.AutoSize = True
        Me.chkQualMask06.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask06.Enabled = False
        Me.chkQualMask06.Location = New System.Drawing.Point(35, 39)
        Me.chkQualMask06.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask06.Name = "chkQualMask06"
        Me.chkQualMask06.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask06.TabIndex = 14
        Me.chkQualMask06.Text = "1"
        Me.chkQualMask06.UseVisualStyleBackColor = True
        '
        'chkQualMask05
        '
        Me.chkQualMask05.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask05.AutoSize = True
        Me.chkQualMask05.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask05.Location = New System.Drawing.Point(92, 39)
        Me.chkQualMask05.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask05.Name = "chkQualMask05"
        Me.chkQualMask05.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask05.TabIndex = 13
        Me.chkQualMask05.Text = "2"
        Me.chkQualMask05.UseVisualStyleBackColor = True
        '
        'chkQualMask04
        '
        Me.chkQualMask04.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask04.AutoSize = True
        Me.chkQualMask04.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask04.Location = New System.Drawing.Point(123, 40)
        Me.chkQualMask04.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask04.Name = "chkQualMask04"
        Me.chkQualMask04.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask04.TabIndex = 12
        Me.chkQualMask04.Text = "1"
        Me.chkQualMask04.UseVisualStyleBackColor = True
        '
        'chkQualMask03
        '
        Me.chkQualMask03.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask03.AutoSize = True
        Me.chkQualMask03.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask03.Location = New System.Drawing.Point(184, 39)
        Me.chkQualMask03.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask03.Name = "chkQualMask03"
        Me.chkQualMask03.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask03.TabIndex = 11
        Me.chkQualMask03.Text = "2"
        Me.chkQualMask03.UseVisualStyleBackColor = True
        '
        'chkQualMask02
        '
        Me.chkQualMask02.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask02.AutoSize = True
        Me.chkQualMask02.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask02.Location = New System.Drawing.Point(215, 39)
        Me.chkQualMask02.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask02.Name = "chkQualMask02"
        Me.chkQualMask02.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask02.TabIndex = 10
        Me.chkQualMask02.Text = "1"
        Me.chkQualMask02.UseVisualStyleBackColor = True
        '
        'chkQualMask01
        '
        Me.chkQualMask01.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask01.AutoSize = True
        Me.chkQualMask01.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask01.Location = New System.Drawing.Point(276, 39)
        Me.chkQualMask01.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask01.Name = "chkQualMask01"
        Me.chkQualMask01.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask01.TabIndex = 9
        Me.chkQualMask01.Text = "2"
        Me.chkQualMask01.UseVisualStyleBackColor = True
        '
        'chkQualMask00
        '
        Me.chkQualMask00.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask00.AutoSize = True
        Me.chkQualMask00.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask00.Location = New System.Drawing.Point(307, 39)
        Me.chkQualMask00.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask00.Name = "chkQualMask00"
        Me.chkQualMask00.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask00.TabIndex = 8
        Me.chkQualMask00.Text = "1"
        Me.chkQualMask00.UseVisualStyleBackColor = True
        '
        'grpClearPattern0
        '
        Me.grpClearPattern0.Controls.Add(Me.chkClearPattern07)
        Me.grpClearPattern0.Controls.Add(Me.chkClearPattern06)
        Me.grpClearPattern0.Controls.Add(Me.chkClearPattern05)
        Me.grpClearPattern0.Controls.Add(Me.chkClearPattern04)
        Me.grpClearPattern0.Controls.Add(Me.chkClearPattern03)
        Me.grpClearPattern0.Controls.Add(Me.chkClearPattern02)
        Me.grpClearPattern0.Controls.Add(Me.chkClearPattern01)
        Me.grpClearPattern0.Controls.Add(Me.chkClearPattern00)
        Me.grpClearPattern0.Location = New System.Drawing.Point(13, 234)
        Me.grpClearPattern0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpClearPattern0.Name = "grpClearPattern0"
        Me.grpClearPattern0.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpClearPattern0.Size = New System.Drawing.Size(360, 57)
        Me.grpClearPattern0.TabIndex = 18
        Me.grpClearPattern0.TabStop = False
        Me.grpClearPattern0.Text = "Clear Pattern"
        '
        'chkClearPattern07
        '
        Me.chkClearPattern07.AutoSize = True
        Me.chkClearPattern07.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern07.Location = New System.Drawing.Point(4, 16)
        Me.chkClearPattern07.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern07.Name = "chkClearPattern07"
        Me.chkClearPattern07.Size = New System.Drawing.Size(21, 38)
        Me.chkClearPattern07.TabIndex = 15
        Me.chkClearPattern07.Text = "S"
        Me.chkClearPattern07.UseVisualStyleBackColor = True
        '
        'chkClearPattern06
        '
        Me.chkClearPattern06.AutoSize = True
        Me.chkClearPattern06.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern06.Location = New System.Drawing.Point(35, 16)
        Me.chkClearPattern06.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern06.Name = "chkClearPattern06"
        Me.chkClearPattern06.Size = New System.Drawing.Size(22, 38)
        Me.chkClearPattern06.TabIndex = 14
        Me.chkClearPattern06.Text = "H"
        Me.chkClearPattern06.UseVisualStyleBackColor = True
        '
        'chkClearPattern05
        '
        Me.chkClearPattern05.AutoSize = True
        Me.chkClearPattern05.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern05.Location = New System.Drawing.Point(92, 16)
        Me.chkClearPattern05.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern05.Name = "chkClearPattern05"
        Me.chkClearPattern05.Size = New System.Drawing.Size(21, 38)
        Me.chkClearPattern05.TabIndex = 13
        Me.chkClearPattern05.Text = "S"
        Me.chkClearPattern05.UseVisualStyleBackColor = True
        '
        'chkClearPattern04
        '
        Me.chkClearPattern04.AutoSize = True
        Me.chkClearPattern04.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern04.Location = New System.Drawing.Point(123, 17)
        Me.chkClearPattern04.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern04.Name = "chkClearPattern04"
        Me.chkClearPattern04.Size = New System.Drawing.Size(22, 38)
        Me.chkClearPattern04.TabIndex = 12
        Me.chkClearPattern04.Text = "H"
        Me.chkClearPattern04.UseVisualStyleBackColor = True
        '
        'chkClearPattern03
        '
        Me.chkClearPattern03.AutoSize = True
        Me.chkClearPattern03.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern03.Location = New System.Drawing.Point(184, 16)
        Me.chkClearPattern03.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern03.Name = "chkClearPattern03"
        Me.chkClearPattern03.Size = New System.Drawing.Size(21, 38)
        Me.chkClearPattern03.TabIndex = 11
        Me.chkClearPattern03.Text = "S"
        Me.chkClearPattern03.UseVisualStyleBackColor = True
        '
        'chkClearPattern02
        '
        Me.chkClearPattern02.AutoSize = True
        Me.chkClearPattern02.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern02.Location = New System.Drawing.Point(215, 16)
        Me.chkClearPattern02.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern02.Name = "chkClearPattern02"
        Me.chkClearPattern02.Size = New System.Drawing.Size(22, 38)
        Me.chkClearPattern02.TabIndex = 10
        Me.chkClearPattern02.Text = "H"
        Me.chkClearPattern02.UseVisualStyleBackColor = True
        '
        'chkClearPattern01
        '
        Me.chkClearPattern01.AutoSize = True
        Me.chkClearPattern01.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern01.Location = New System.Drawing.Point(276, 16)
        Me.chkClearPattern01.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern01.Name = "chkClearPattern01"
        Me.chkClearPattern01.Size = New System.Drawing.Size(21, 38)
        Me.chkClearPattern01.TabIndex = 9
        Me.chkClearPattern01.Text = "S"
        Me.chkClearPattern01.UseVisualStyleBackColor = True
        '
        'chkClearPattern00
        '
        Me.chkClearPattern00.AutoSize = True
        Me.chkClearPattern00.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern00.Location = New System.Drawing.Point(307, 16)
        Me.chkClearPattern00.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern00.Name = "chkClearPattern00"
        Me.chkClearPattern00.Size = New System.Drawing.Size(22, 38)
        Me.chkClearPattern00.TabIndex = 8
        Me.chkClearPattern00.Text = "H"
        Me.chkClearPattern00.UseVisualStyleBackColor = True
        '
        'grpClearMask0
        '
        Me.grpClearMask0.Controls.Add(Me.chkClearMask07)
        Me.grpClearMask0.Controls.Add(Me.chkClearMask06)
        Me.grpClearMask0.Controls.Add(Me.chkClearMask05)
        Me.grpClearMask0.Controls.Add(Me.chkClearMask04)
        Me.grpClearMask0.Controls.Add(Me.chkClearMask03)
        Me.grpClearMask0.Controls.Add(Me.chkClearMask02)
        Me.grpClearMask0.Controls.Add(Me.chkClearMask01)
        Me.grpClearMask0.Controls.Add(Me.chkClearMask00)
        Me.grpClearMask0.Location = New System.Drawing.Point(13, 177)
        Me.grpClearMask0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpClearMask0.Name = "grpClearMask0"
        Me.grpClearMask0.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpClearMask0.Size = New System.Drawing.Size(360, 57)
        Me.grpClearMask0.TabIndex = 17
        Me.grpClearMask0.TabStop = False
        Me.grpClearMask0.Text = "Clear Mask"
        '
        'chkClearMask07
        '
        Me.chkClearMask07.AutoSize = True
        Me.chkClearMask07.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask07.Location = New System.Drawing.Point(4, 16)
        Me.chkClearMask07.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask07.Name = "chkClearMask07"
        Me.chkClearMask07.Size = New System.Drawing.Size(21, 38)
        Me.chkClearMask07.TabIndex = 15
        Me.chkClearMask07.Text = "S"
        Me.chkClearMask07.UseVisualStyleBackColor = True
        '
        'chkClearMask06
        '
        Me.chkClearMask06.AutoSize = True
        Me.chkClearMask06.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask06.Location = New System.Drawing.Point(35, 16)
        Me.chkClearMask06.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask06.Name = "chkClearMask06"
        Me.chkClearMask06.Size = New System.Drawing.Size(22, 38)
        Me.chkClearMask06.TabIndex = 14
        Me.chkClearMask06.Text = "H"
        Me.chkClearMask06.UseVisualStyleBackColor = True
        '
        'chkClearMask05
        '
        Me.chkClearMask05.AutoSize = True
        Me.chkClearMask05.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask05.Location = New System.Drawing.Point(92, 16)
        Me.chkClearMask05.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask05.Name = "chkClearMask05"
        Me.chkClearMask05.Size = New System.Drawing.Size(21, 38)
        Me.chkClearMask05.TabIndex = 13
        Me.chkClearMask05.Text = "S"
        Me.chkClearMask05.UseVisualStyleBackColor = True
        '
        'chkClearMask04
        '
        Me.chkClearMask04.AutoSize = True
        Me.chkClearMask04.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask04.Location = New System.Drawing.Point(123, 17)
        Me.chkClearMask04.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask04.Name = "chkClearMask04"
        Me.chkClearMask04.Size = New System.Drawing.Size(22, 38)
        Me.chkClearMask04.TabIndex = 12
        Me.chkClearMask04.Text = "H"
        Me.chkClearMask04.UseVisualStyleBackColor = True
        '
        'chkClearMask03
        '
        Me.chkClearMask03.AutoSize = True
        Me.chkClearMask03.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask03.Location = New System.Drawing.Point(184, 16)
        Me.chkClearMask03.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask03.Name = "chkClearMask03"
        Me.chkClearMask03.Size = New System.Drawing.Size(21, 38)
        Me.chkClearMask03.TabIndex = 11
        Me.chkClearMask03.Text = "S"
        Me.chkClearMask03.UseVisualStyleBackColor = True
        '
        'chkClearMask02
        '
        Me.chkClearMask02.AutoSize = True
        Me.chkClearMask02.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask02.Location = New System.Drawing.Point(215, 16)
        Me.chkClearMask02.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask02.Name = "chkClearMask02"
        Me.chkClearMask02.Size = New System.Drawing.Size(22, 38)
        Me.chkClearMask02.TabIndex = 10
        Me.chkClearMask02.Text = "H"
        Me.chkClearMask02.UseVisualStyleBackColor = True
        '
        'chkClearMask01
        '
        Me.chkClearMask01.AutoSize = True
        Me.chkClearMask01.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask01.Location = New System.Drawing.Point(276, 16)
        Me.chkClearMask01.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask01.Name = "chkClearMask01"
        Me.chkClearMask01.Size = New System.Drawing.Size(21, 38)
        Me.chkClearMask01.TabIndex = 9
        Me.chkClearMask01.Text = "S"
        Me.chkClearMask01.UseVisualStyleBackColor = True
        '
        'chkClearMask00
        '
        Me.chkClearMask00.AutoSize = True
        Me.chkClearMask00.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask00.Location = New System.Drawing.Point(307, 16)
        Me.chkClearMask00.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask00.Name = "chkClearMask00"
        Me.chkClearMask00.Size = New System.Drawing.Size(22, 38)
        Me.chkClearMask00.TabIndex = 8
        Me.chkClearMask00.Text = "H"
        Me.chkClearMask00.UseVisualStyleBackColor = True
        '
        'grpSetPattern0
        '
        Me.grpSetPattern0.Controls.Add(Me.chkSetPattern07)
        Me.grpSetPattern0.Controls.Add(Me.chkSetPattern06)
        Me.grpSetPattern0.Controls.Add(Me.chkSetPattern05)
        Me.grpSetPattern0.Controls.Add(Me.chkSetPattern04)
        Me.grpSetPattern0.Controls.Add(Me.chkSetPattern03)
        Me.grpSetPattern0.Controls.Add(Me.chkSetPattern02)
        Me.grpSetPattern0.Controls.Add(Me.chkSetPattern01)
        Me.grpSetPattern0.Controls.Add(Me.chkSetPattern00)
        Me.grpSetPattern0.Location = New System.Drawing.Point(13, 119)
        Me.grpSetPattern0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpSetPattern0.Name = "grpSetPattern0"
        Me.grpSetPattern0.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpSetPattern0.Size = New System.Drawing.Size(360, 57)
        Me.grpSetPattern0.TabIndex = 16
        Me.grpSetPattern0.TabStop = False
        Me.grpSetPattern0.Text = "Set Pattern"
        '
        'chkSetPattern07
        '
        Me.chkSetPattern07.AutoSize = True
        Me.chkSetPattern07.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern07.Location = New System.Drawing.Point(4, 16)
        Me.chkSetPattern07.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern07.Name = "chkSetPattern07"
        Me.chkSetPattern07.Size = New System.Drawing.Size(21, 38)
        Me.chkSetPattern07.TabIndex = 15
        Me.chkSetPattern07.Text = "S"
        Me.chkSetPattern07.UseVisualStyleBackColor = True
        '
        'chkSetPattern06
        '
        Me.chkSetPattern06.AutoSize = True
        Me.chkSetPattern06.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern06.Location = New System.Drawing.Point(35, 16)
        Me.chkSetPattern06.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern06.Name = "chkSetPattern06"
        Me.chkSetPattern06.Size = New System.Drawing.Size(22, 38)
        Me.chkSetPattern06.TabIndex = 14
        Me.chkSetPattern06.Text = "H"
        Me.chkSetPattern06.UseVisualStyleBackColor = True
        '
        'chkSetPattern05
        '
        Me.chkSetPattern05.AutoSize = True
        Me.chkSetPattern05.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern05.Location = New System.Drawing.Point(92, 16)
        Me.chkSetPattern05.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern05.Name = "chkSetPattern05"
        Me.chkSetPattern05.Size = New System.Drawing.Size(21, 38)
        Me.chkSetPattern05.TabIndex = 13
        Me.chkSetPattern05.Text = "S"
        Me.chkSetPattern05.UseVisualStyleBackColor = True
        '
        'chkSetPattern04
        '
        Me.chkSetPattern04.AutoSize = True
        Me.chkSetPattern04.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern04.Location = New System.Drawing.Point(123, 17)
        Me.chkSetPattern04.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern04.Name = "chkSetPattern04"
        Me.chkSetPattern04.Size = New System.Drawing.Size(22, 38)
        Me.chkSetPattern04.TabIndex = 12
        Me.chkSetPattern04.Text = "H"
        Me.chkSetPattern04.UseVisualStyleBackColor = True
        '
        'chkSetPattern03
        '
        Me.chkSetPattern03.AutoSize = True
        Me.chkSetPattern03.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern03.Location = New System.Drawing.Point(184, 16)
        Me.chkSetPattern03.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern03.Name = "chkSetPattern03"
        Me.chkSetPattern03.Size = New System.Drawing.Size(21, 38)
        Me.chkSetPattern03.TabIndex = 11
        Me.chkSetPattern03.Text = "S"
        Me.chkSetPattern03.UseVisualStyleBackColor = True
        '
        'chkSetPattern02
        '
        Me.chkSetPattern02.AutoSize = True
        Me.chkSetPattern02.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern02.Location = New System.Drawing.Point(215, 16)
        Me.chkSetPattern02.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern02.Name = "chkSetPattern02"
        Me.chkSetPattern02.Size = New System.Drawing.Size(22, 38)
        Me.chkSetPattern02.TabIndex = 10
        Me.chkSetPattern02.Text = "H"
        Me.chkSetPattern02.UseVisualStyleBackColor = True
        '
        'chkSetPattern01
        '
        Me.chkSetPattern01.AutoSize = True
        Me.chkSetPattern01.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern01.Location = New System.Drawing.Point(276, 16)
        Me.chkSetPattern01.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern01.Name = "chkSetPattern01"
        Me.chkSetPattern01.Size = New System.Drawing.Size(21, 38)
        Me.chkSetPattern01.TabIndex = 9
        Me.chkSetPattern01.Text = "S"
        Me.chkSetPattern01.UseVisualStyleBackColor = True
        '
        'chkSetPattern00
        '
        Me.chkSetPattern00.AutoSize = True
        Me.chkSetPattern00.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern00.Location = New System.Drawing.Point(307, 16)
        Me.chkSetPattern00.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern00.Name = "chkSetPattern00"
        Me.chkSetPattern00.Size = New System.Drawing.Size(22, 38)
        Me.chkSetPattern00.TabIndex = 8
        Me.chkSetPattern00.Text = "H"
        Me.chkSetPattern00.UseVisualStyleBackColor = True
        '
        'grpSetMask0
        '
        Me.grpSetMask0.Controls.Add(Me.chkSetMask07)
        Me.grpSetMask0.Controls.Add(Me.chkSetMask06)
        Me.grpSetMask0.Controls.Add(Me.chkSetMask05)
        Me.grpSetMask0.Controls.Add(Me.chkSetMask04)
        Me.grpSetMask0.Controls.Add(Me.chkSetMask03)
        Me.grpSetMask0.Controls.Add(Me.chkSetMask02)
        Me.grpSetMask0.Controls.Add(Me.chkSetMask01)
        Me.grpSetMask0.Controls.Add(Me.chkSetMask00)
        Me.grpSetMask0.Location = New System.Drawing.Point(13, 60)
        Me.grpSetMask0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpSetMask0.Name = "grpSetMask0"
        Me.grpSetMask0.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpSetMask0.Size = New System.Drawing.Size(360, 57)
        Me.grpSetMask0.TabIndex = 15
        Me.grpSetMask0.TabStop = False
        Me.grpSetMask0.Text = "Set Mask"
        '
        'chkSetMask07
        '
        Me.chkSetMask07.AutoSize = True
        Me.chkSetMask07.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask07.Location = New System.Drawing.Point(4, 16)
        Me.chkSetMask07.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask07.Name = "chkSetMask07"
        Me.chkSetMask07.Size = New System.Drawing.Size(21, 38)
        Me.chkSetMask07.TabIndex = 15
        Me.chkSetMask07.Text = "S"
        Me.chkSetMask07.UseVisualStyleBackColor = True
        '
        'chkSetMask06
        '
        Me.chkSetMask06.AutoSize = True
        Me.chkSetMask06.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask06.Location = New System.Drawing.Point(35, 16)
        Me.chkSetMask06.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask06.Name = "chkSetMask06"
        Me.chkSetMask06.Size = New System.Drawing.Size(22, 38)
        Me.chkSetMask06.TabIndex = 14
        Me.chkSetMask06.Text = "H"
        Me.chkSetMask06.UseVisualStyleBackColor = True
        '
        'chkSetMask05
        '
        Me.chkSetMask05.AutoSize = True
        Me.chkSetMask05.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask05.Location = New System.Drawing.Point(92, 16)
        Me.chkSetMask05.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask05.Name = "chkSetMask05"
        Me.chkSetMask05.Size = New System.Drawing.Size(21, 38)
        Me.chkSetMask05.TabIndex = 13
        Me.chkSetMask05.Text = "S"
        Me.chkSetMask05.UseVisualStyleBackColor = True
        '
        'chkSetMask04
        '
        Me.chkSetMask04.AutoSize = True
        Me.chkSetMask04.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask04.Location = New System.Drawing.Point(123, 17)
        Me.chkSetMask04.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask04.Name = "chkSetMask04"
        Me.chkSetMask04.Size = New System.Drawing.Size(22, 38)
        Me.chkSetMask04.TabIndex = 12
        Me.chkSetMask04.Text = "H"
        Me.chkSetMask04.UseVisualStyleBackColor = True
        '
        'chkSetMask03
        '
        Me.chkSetMask03.AutoSize = True
        Me.chkSetMask03.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask03.Location = New System.Drawing.Point(184, 16)
        Me.chkSetMask03.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask03.Name = "chkSetMask03"
        Me.chkSetMask03.Size = New System.Drawing.Size(21, 38)
        Me.chkSetMask03.TabIndex = 11
        Me.chkSetMask03.Text = "S"
        Me.chkSetMask03.UseVisualStyleBackColor = True
        '
        'chkSetMask02
        '
        Me.chkSetMask02.AutoSize = True
        Me.chkSetMask02.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask02.Location = New System.Drawing.Point(215, 16)
        Me.chkSetMask02.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask02.Name = "chkSetMask02"
        Me.chkSetMask02.Size = New System.Drawing.Size(22, 38)
        Me.chkSetMask02.TabIndex = 10
        Me.chkSetMask02.Text = "H"
        Me.chkSetMask02.UseVisualStyleBackColor = True
        '
        'chkSetMask01
        '
        Me.chkSetMask01.AutoSize = True
        Me.chkSetMask01.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask01.Location = New System.Drawing.Point(276, 16)
        Me.chkSetMask01.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask01.Name = "chkSetMask01"
        Me.chkSetMask01.Size = New System.Drawing.Size(21, 38)
        Me.chkSetMask01.TabIndex = 9
        Me.chkSetMask01.Text = "S"
        Me.chkSetMask01.UseVisualStyleBackColor = True
        '
        'chkSetMask00
        '
        Me.chkSetMask00.AutoSize = True
        Me.chkSetMask00.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask00.Location = New System.Drawing.Point(307, 16)
        Me.chkSetMask00.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask00.Name = "chkSetMask00"
        Me.chkSetMask00.Size = New System.Drawing.Size(22, 38)
        Me.chkSetMask00.TabIndex = 8
        Me.chkSetMask00.Text = "H"
        Me.chkSetMask00.UseVisualStyleBackColor = True
        '
        'tabBlock1
        '
        Me.tabBlock1.BackColor = System.Drawing.Color.Transparent
        Me.tabBlock1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.tabBlock1.Controls.Add(Me.txtOutput11)
        Me.tabBlock1.Controls.Add(Me.txtInput11)
        Me.tabBlock1.Controls.Add(Me.txtTimer1)
    End Sub
End Class
