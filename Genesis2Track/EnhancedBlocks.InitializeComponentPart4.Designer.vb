Partial Class EnhancedBlocks
    Inherits System.Windows.Forms.Form

'NOTE: The following procedure is required by the Windows Form Designer
'It can be modified using the Windows Form Designer.  
'Do not modify it using the code editor.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        '
        'chkQualMask15
        '
        Me.chkQualMask15.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask15.AutoSize = True
        Me.chkQualMask15.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask15.Location = New System.Drawing.Point(92, 39)
        Me.chkQualMask15.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask15.Name = "chkQualMask15"
        Me.chkQualMask15.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask15.TabIndex = 13
        Me.chkQualMask15.Text = "2"
        Me.chkQualMask15.UseVisualStyleBackColor = True
        '
        'chkQualMask14
        '
        Me.chkQualMask14.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask14.AutoSize = True
        Me.chkQualMask14.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask14.Location = New System.Drawing.Point(123, 40)
        Me.chkQualMask14.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask14.Name = "chkQualMask14"
        Me.chkQualMask14.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask14.TabIndex = 12
        Me.chkQualMask14.Text = "1"
        Me.chkQualMask14.UseVisualStyleBackColor = True
        '
        'chkQualMask13
        '
        Me.chkQualMask13.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask13.AutoSize = True
        Me.chkQualMask13.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask13.Location = New System.Drawing.Point(184, 39)
        Me.chkQualMask13.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask13.Name = "chkQualMask13"
        Me.chkQualMask13.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask13.TabIndex = 11
        Me.chkQualMask13.Text = "2"
        Me.chkQualMask13.UseVisualStyleBackColor = True
        '
        'chkQualMask12
        '
        Me.chkQualMask12.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask12.AutoSize = True
        Me.chkQualMask12.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask12.Location = New System.Drawing.Point(215, 39)
        Me.chkQualMask12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask12.Name = "chkQualMask12"
        Me.chkQualMask12.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask12.TabIndex = 10
        Me.chkQualMask12.Text = "1"
        Me.chkQualMask12.UseVisualStyleBackColor = True
        '
        'chkQualMask11
        '
        Me.chkQualMask11.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask11.AutoSize = True
        Me.chkQualMask11.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask11.Location = New System.Drawing.Point(276, 39)
        Me.chkQualMask11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask11.Name = "chkQualMask11"
        Me.chkQualMask11.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask11.TabIndex = 9
        Me.chkQualMask11.Text = "2"
        Me.chkQualMask11.UseVisualStyleBackColor = True
        '
        'chkQualMask10
        '
        Me.chkQualMask10.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask10.AutoSize = True
        Me.chkQualMask10.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask10.Location = New System.Drawing.Point(307, 39)
        Me.chkQualMask10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask10.Name = "chkQualMask10"
        Me.chkQualMask10.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask10.TabIndex = 8
        Me.chkQualMask10.Text = "1"
        Me.chkQualMask10.UseVisualStyleBackColor = True
        '
        'grpClearPattern1
        '
        Me.grpClearPattern1.Controls.Add(Me.chkClearPattern17)
        Me.grpClearPattern1.Controls.Add(Me.chkClearPattern16)
        Me.grpClearPattern1.Controls.Add(Me.chkClearPattern15)
        Me.grpClearPattern1.Controls.Add(Me.chkClearPattern14)
        Me.grpClearPattern1.Controls.Add(Me.chkClearPattern13)
        Me.grpClearPattern1.Controls.Add(Me.chkClearPattern12)
        Me.grpClearPattern1.Controls.Add(Me.chkClearPattern11)
        Me.grpClearPattern1.Controls.Add(Me.chkClearPattern10)
        Me.grpClearPattern1.Location = New System.Drawing.Point(15, 234)
        Me.grpClearPattern1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpClearPattern1.Name = "grpClearPattern1"
        Me.grpClearPattern1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpClearPattern1.Size = New System.Drawing.Size(360, 57)
        Me.grpClearPattern1.TabIndex = 18
        Me.grpClearPattern1.TabStop = False
        Me.grpClearPattern1.Text = "Clear Pattern"
        '
        'chkClearPattern17
        '
        Me.chkClearPattern17.AutoSize = True
        Me.chkClearPattern17.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern17.Location = New System.Drawing.Point(4, 16)
        Me.chkClearPattern17.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern17.Name = "chkClearPattern17"
        Me.chkClearPattern17.Size = New System.Drawing.Size(21, 38)
        Me.chkClearPattern17.TabIndex = 15
        Me.chkClearPattern17.Text = "S"
        Me.chkClearPattern17.UseVisualStyleBackColor = True
        '
        'chkClearPattern16
        '
        Me.chkClearPattern16.AutoSize = True
        Me.chkClearPattern16.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern16.Location = New System.Drawing.Point(35, 16)
        Me.chkClearPattern16.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern16.Name = "chkClearPattern16"
        Me.chkClearPattern16.Size = New System.Drawing.Size(22, 38)
        Me.chkClearPattern16.TabIndex = 14
        Me.chkClearPattern16.Text = "H"
        Me.chkClearPattern16.UseVisualStyleBackColor = True
        '
        'chkClearPattern15
        '
        Me.chkClearPattern15.AutoSize = True
        Me.chkClearPattern15.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern15.Location = New System.Drawing.Point(92, 16)
        Me.chkClearPattern15.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern15.Name = "chkClearPattern15"
        Me.chkClearPattern15.Size = New System.Drawing.Size(21, 38)
        Me.chkClearPattern15.TabIndex = 13
        Me.chkClearPattern15.Text = "S"
        Me.chkClearPattern15.UseVisualStyleBackColor = True
        '
        'chkClearPattern14
        '
        Me.chkClearPattern14.AutoSize = True
        Me.chkClearPattern14.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern14.Location = New System.Drawing.Point(123, 17)
        Me.chkClearPattern14.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern14.Name = "chkClearPattern14"
        Me.chkClearPattern14.Size = New System.Drawing.Size(22, 38)
        Me.chkClearPattern14.TabIndex = 12
        Me.chkClearPattern14.Text = "H"
        Me.chkClearPattern14.UseVisualStyleBackColor = True
        '
        'chkClearPattern13
        '
        Me.chkClearPattern13.AutoSize = True
        Me.chkClearPattern13.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern13.Location = New System.Drawing.Point(184, 16)
        Me.chkClearPattern13.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern13.Name = "chkClearPattern13"
        Me.chkClearPattern13.Size = New System.Drawing.Size(21, 38)
        Me.chkClearPattern13.TabIndex = 11
        Me.chkClearPattern13.Text = "S"
        Me.chkClearPattern13.UseVisualStyleBackColor = True
        '
        'chkClearPattern12
        '
        Me.chkClearPattern12.AutoSize = True
        Me.chkClearPattern12.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern12.Location = New System.Drawing.Point(215, 16)
        Me.chkClearPattern12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern12.Name = "chkClearPattern12"
        Me.chkClearPattern12.Size = New System.Drawing.Size(22, 38)
        Me.chkClearPattern12.TabIndex = 10
        Me.chkClearPattern12.Text = "H"
        Me.chkClearPattern12.UseVisualStyleBackColor = True
        '
        'chkClearPattern11
        '
        Me.chkClearPattern11.AutoSize = True
        Me.chkClearPattern11.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern11.Location = New System.Drawing.Point(276, 16)
        Me.chkClearPattern11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern11.Name = "chkClearPattern11"
        Me.chkClearPattern11.Size = New System.Drawing.Size(21, 38)
        Me.chkClearPattern11.TabIndex = 9
        Me.chkClearPattern11.Text = "S"
        Me.chkClearPattern11.UseVisualStyleBackColor = True
        '
        'chkClearPattern10
        '
        Me.chkClearPattern10.AutoSize = True
        Me.chkClearPattern10.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern10.Location = New System.Drawing.Point(307, 16)
        Me.chkClearPattern10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern10.Name = "chkClearPattern10"
        Me.chkClearPattern10.Size = New System.Drawing.Size(22, 38)
        Me.chkClearPattern10.TabIndex = 8
        Me.chkClearPattern10.Text = "H"
        Me.chkClearPattern10.UseVisualStyleBackColor = True
        '
        'grpClearMask1
        '
        Me.grpClearMask1.Controls.Add(Me.chkClearMask17)
        Me.grpClearMask1.Controls.Add(Me.chkClearMask16)
        Me.grpClearMask1.Controls.Add(Me.chkClearMask15)
        Me.grpClearMask1.Controls.Add(Me.chkClearMask14)
        Me.grpClearMask1.Controls.Add(Me.chkClearMask13)
        Me.grpClearMask1.Controls.Add(Me.chkClearMask12)
        Me.grpClearMask1.Controls.Add(Me.chkClearMask11)
        Me.grpClearMask1.Controls.Add(Me.chkClearMask10)
        Me.grpClearMask1.Location = New System.Drawing.Point(15, 177)
        Me.grpClearMask1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpClearMask1.Name = "grpClearMask1"
        Me.grpClearMask1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpClearMask1.Size = New System.Drawing.Size(360, 57)
        Me.grpClearMask1.TabIndex = 17
        Me.grpClearMask1.TabStop = False
        Me.grpClearMask1.Text = "Clear Mask"
        '
        'chkClearMask17
        '
        Me.chkClearMask17.AutoSize = True
        Me.chkClearMask17.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask17.Location = New System.Drawing.Point(4, 16)
        Me.chkClearMask17.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask17.Name = "chkClearMask17"
        Me.chkClearMask17.Size = New System.Drawing.Size(21, 38)
        Me.chkClearMask17.TabIndex = 15
        Me.chkClearMask17.Text = "S"
        Me.chkClearMask17.UseVisualStyleBackColor = True
        '
        'chkClearMask16
        '
        Me.chkClearMask16.AutoSize = True
        Me.chkClearMask16.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask16.Location = New System.Drawing.Point(35, 16)
        Me.chkClearMask16.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask16.Name = "chkClearMask16"
        Me.chkClearMask16.Size = New System.Drawing.Size(22, 38)
        Me.chkClearMask16.TabIndex = 14
        Me.chkClearMask16.Text = "H"
        Me.chkClearMask16.UseVisualStyleBackColor = True
        '
        'chkClearMask15
        '
        Me.chkClearMask15.AutoSize = True
        Me.chkClearMask15.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask15.Location = New System.Drawing.Point(92, 16)
        Me.chkClearMask15.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask15.Name = "chkClearMask15"
        Me.chkClearMask15.Size = New System.Drawing.Size(21, 38)
        Me.chkClearMask15.TabIndex = 13
        Me.chkClearMask15.Text = "S"
        Me.chkClearMask15.UseVisualStyleBackColor = True
        '
        'chkClearMask14
        '
        Me.chkClearMask14.AutoSize = True
        Me.chkClearMask14.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask14.Location = New System.Drawing.Point(123, 17)
        Me.chkClearMask14.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask14.Name = "chkClearMask14"
        Me.chkClearMask14.Size = New System.Drawing.Size(22, 38)
        Me.chkClearMask14.TabIndex = 12
        Me.chkClearMask14.Text = "H"
        Me.chkClearMask14.UseVisualStyleBackColor = True
        '
        'chkClearMask13
        '
        Me.chkClearMask13.AutoSize = True
        Me.chkClearMask13.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask13.Location = New System.Drawing.Point(184, 16)
        Me.chkClearMask13.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask13.Name = "chkClearMask13"
        Me.chkClearMask13.Size = New System.Drawing.Size(21, 38)
        Me.chkClearMask13.TabIndex = 11
        Me.chkClearMask13.Text = "S"
        Me.chkClearMask13.UseVisualStyleBackColor = True
        '
        'chkClearMask12
        '
        Me.chkClearMask12.AutoSize = True
        Me.chkClearMask12.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask12.Location = New System.Drawing.Point(215, 16)
        Me.chkClearMask12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask12.Name = "chkClearMask12"
        Me.chkClearMask12.Size = New System.Drawing.Size(22, 38)
        Me.chkClearMask12.TabIndex = 10
        Me.chkClearMask12.Text = "H"
        Me.chkClearMask12.UseVisualStyleBackColor = True
        '
        'chkClearMask11
        '
        Me.chkClearMask11.AutoSize = True
        Me.chkClearMask11.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask11.Location = New System.Drawing.Point(276, 16)
        Me.chkClearMask11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask11.Name = "chkClearMask11"
        Me.chkClearMask11.Size = New System.Drawing.Size(21, 38)
        Me.chkClearMask11.TabIndex = 9
        Me.chkClearMask11.Text = "S"
        Me.chkClearMask11.UseVisualStyleBackColor = True
        '
        'chkClearMask10
        '
        Me.chkClearMask10.AutoSize = True
        Me.chkClearMask10.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask10.Location = New System.Drawing.Point(307, 16)
        Me.chkClearMask10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask10.Name = "chkClearMask10"
        Me.chkClearMask10.Size = New System.Drawing.Size(22, 38)
        Me.chkClearMask10.TabIndex = 8
        Me.chkClearMask10.Text = "H"
        Me.chkClearMask10.UseVisualStyleBackColor = True
        '
        'grpSetPattern1
        '
        Me.grpSetPattern1.Controls.Add(Me.chkSetPattern17)
        Me.grpSetPattern1.Controls.Add(Me.chkSetPattern16)
        Me.grpSetPattern1.Controls.Add(Me.chkSetPattern15)
        Me.grpSetPattern1.Controls.Add(Me.chkSetPattern14)
        Me.grpSetPattern1.Controls.Add(Me.chkSetPattern13)
        Me.grpSetPattern1.Controls.Add(Me.chkSetPattern12)
        Me.grpSetPattern1.Controls.Add(Me.chkSetPattern11)
        Me.grpSetPattern1.Controls.Add(Me.chkSetPattern10)
        Me.grpSetPattern1.Location = New System.Drawing.Point(15, 119)
        Me.grpSetPattern1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpSetPattern1.Name = "grpSetPattern1"
        Me.grpSetPattern1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpSetPattern1.Size = New System.Drawing.Size(360, 57)
        Me.grpSetPattern1.TabIndex = 16
        Me.grpSetPattern1.TabStop = False
        Me.grpSetPattern1.Text = "Set Pattern"
        '
        'chkSetPattern17
        '
        Me.chkSetPattern17.AutoSize = True
        Me.chkSetPattern17.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern17.Location = New System.Drawing.Point(4, 16)
        Me.chkSetPattern17.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern17.Name = "chkSetPattern17"
        Me.chkSetPattern17.Size = New System.Drawing.Size(21, 38)
        Me.chkSetPattern17.TabIndex = 15
        Me.chkSetPattern17.Text = "S"
        Me.chkSetPattern17.UseVisualStyleBackColor = True
        '
        'chkSetPattern16
        '
        Me.chkSetPattern16.AutoSize = True
        Me.chkSetPattern16.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern16.Location = New System.Drawing.Point(35, 16)
        Me.chkSetPattern16.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern16.Name = "chkSetPattern16"
        Me.chkSetPattern16.Size = New System.Drawing.Size(22, 38)
        Me.chkSetPattern16.TabIndex = 14
        Me.chkSetPattern16.Text = "H"
        Me.chkSetPattern16.UseVisualStyleBackColor = True
        '
        'chkSetPattern15
        '
        Me.chkSetPattern15.AutoSize = True
        Me.chkSetPattern15.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern15.Location = New System.Drawing.Point(92, 16)
        Me.chkSetPattern15.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern15.Name = "chkSetPattern15"
        Me.chkSetPattern15.Size = New System.Drawing.Size(21, 38)
        Me.chkSetPattern15.TabIndex = 13
        Me.chkSetPattern15.Text = "S"
        Me.chkSetPattern15.UseVisualStyleBackColor = True
        '
        'chkSetPattern14
        '
        Me.chkSetPattern14.AutoSize = True
        Me.chkSetPattern14.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern14.Location = New System.Drawing.Point(123, 17)
        Me.chkSetPattern14.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern14.Name = "chkSetPattern14"
        Me.chkSetPattern14.Size = New System.Drawing.Size(22, 38)
        Me.chkSetPattern14.TabIndex = 12
        Me.chkSetPattern14.Text = "H"
        Me.chkSetPattern14.UseVisualStyleBackColor = True
        '
        'chkSetPattern13
        '
        Me.chkSetPattern13.AutoSize = True
        Me.chkSetPattern13.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern13.Location = New System.Drawing.Point(184, 16)
        Me.chkSetPattern13.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern13.Name = "chkSetPattern13"
        Me.chkSetPattern13.Size = New System.Drawing.Size(21, 38)
        Me.chkSetPattern13.TabIndex = 11
        Me.chkSetPattern13.Text = "S"
        Me.chkSetPattern13.UseVisualStyleBackColor = True
        '
        'chkSetPattern12
        '
        Me.chkSetPattern12.AutoSize = True
        Me.chkSetPattern12.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern12.Location = New System.Drawing.Point(215, 16)
        Me.chkSetPattern12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern12.Name = "chkSetPattern12"
        Me.chkSetPattern12.Size = New System.Drawing.Size(22, 38)
        Me.chkSetPattern12.TabIndex = 10
        Me.chkSetPattern12.Text = "H"
        Me.chkSetPattern12.UseVisualStyleBackColor = True
        '
        'chkSetPattern11
        '
        Me.chkSetPattern11.AutoSize = True
        Me.chkSetPattern11.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern11.Location = New System.Drawing.Point(276, 16)
        Me.chkSetPattern11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern11.Name = "chkSetPattern11"
        Me.chkSetPattern11.Size = New System.Drawing.Size(21, 38)
        Me.chkSetPattern11.TabIndex = 9
        Me.chkSetPattern11.Text = "S"
        Me.chkSetPattern11.UseVisualStyleBackColor = True
        '
        'chkSetPattern10
        '
        Me.chkSetPattern10.AutoSize = True
        Me.chkSetPattern10.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern10.Location = New System.Drawing.Point(307, 16)
        Me.chkSetPattern10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern10.Name = "chkSetPattern10"
        Me.chkSetPattern10.Size = New System.Drawing.Size(22, 38)
        Me.chkSetPattern10.TabIndex = 8
        Me.chkSetPattern10.Text = "H"
        Me.chkSetPattern10.UseVisualStyleBackColor = True
        '
        'grpSetMask1
        '
        Me.grpSetMask1.Controls.Add(Me.chkSetMask17)
        Me.grpSetMask1.Controls.Add(Me.chkSetMask16)
        Me.grpSetMask1.Controls.Add(Me.chkSetMask15)
        Me.grpSetMask1.Controls.Add(Me.chkSetMask14)
        Me.grpSetMask1.Controls.Add(Me.chkSetMask13)
        Me.grpSetMask1.Controls.Add(Me.chkSetMask12)
        Me.grpSetMask1.Controls.Add(Me.chkSetMask11)
        Me.grpSetMask1.Controls.Add(Me.chkSetMask10)
        Me.grpSetMask1.Location = New System.Drawing.Point(15, 60)
        Me.grpSetMask1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpSetMask1.Name = "grpSetMask1"
        Me.grpSetMask1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpSetMask1.Size = New System.Drawing.Size(360, 57)
        Me.grpSetMask1.TabIndex = 15
        Me.grpSetMask1.TabStop = False
        Me.grpSetMask1.Text = "Set Mask"
        '
        'chkSetMask17
        '
        Me.chkSetMask17.AutoSize = True
        Me.chkSetMask17.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask17.Location = New System.Drawing.Point(4, 16)
        Me.chkSetMask17.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask17.Name = "chkSetMask17"
        Me.chkSetMask17.Size = New System.Drawing.Size(21, 38)
        Me.chkSetMask17.TabIndex = 15
        Me.chkSetMask17.Text = "S"
        Me.chkSetMask17.UseVisualStyleBackColor = True
        '
        'chkSetMask16
        '
        Me.chkSetMask16.AutoSize = True
        Me.chkSetMask16.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask16.Location = New System.Drawing.Point(35, 16)
        Me.chkSetMask16.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask16.Name = "chkSetMask16"
        Me.chkSetMask16.Size = New System.Drawing.Size(22, 38)
        Me.chkSetMask16.TabIndex = 14
        Me.chkSetMask16.Text = "H"
        Me.chkSetMask16.UseVisualStyleBackColor = True
        '
        'chkSetMask15
        '
        Me.chkSetMask15.AutoSize = True
        Me.chkSetMask15.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask15.Location = New System.Drawing.Point(92, 16)
        Me.chkSetMask15.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask15.Name = "chkSetMask15"
        Me.chkSetMask15.Size = New System.Drawing.Size(21, 38)
        Me.chkSetMask15.TabIndex = 13
        Me.chkSetMask15.Text = "S"
        Me.chkSetMask15.UseVisualStyleBackColor = True
        '
        'chkSetMask14
        '
        Me.chkSetMask14.AutoSize = True
        Me.chkSetMask14.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask14.Location = New System.Drawing.Point(123, 17)
        Me.chkSetMask14.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask14.Name = "chkSetMask14"
        Me.chkSetMask14.Size = New System.Drawing.Size(22, 38)
        Me.chkSetMask14.TabIndex = 12
        Me.chkSetMask14.Text = "H"
        Me.chkSetMask14.UseVisualStyleBackColor = True
        '
        'chkSetMask13
        '
        Me.chkSetMask13.AutoSize = True
        Me.chkSetMask13.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask13.Location = New System.Drawing.Point(184, 16)
        Me.chkSetMask13.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask13.Name = "chkSetMask13"
        Me.chkSetMask13.Size = New System.Drawing.Size(21, 38)
        Me.chkSetMask13.TabIndex = 11
        Me.chkSetMask13.Text = "S"
        Me.chkSetMask13.UseVisualStyleBackColor = True
        '
        'chkSetMask12
        '
        Me.chkSetMask12.AutoSize = True
        Me.chkSetMask12.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask12.Location = New System.Drawing.Point(215, 16)
        Me.chkSetMask12.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask12.Name = "chkSetMask12"
        Me.chkSetMask12.Size = New System.Drawing.Size(22, 38)
        Me.chkSetMask12.TabIndex = 10
        Me.chkSetMask12.Text = "H"
        Me.chkSetMask12.UseVisualStyleBackColor = True
        '
        'chkSetMask11
        '
        Me.chkSetMask11.AutoSize = True
        Me.chkSetMask11.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask11.Location = New System.Drawing.Point(276, 16)
        Me.chkSetMask11.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask11.Name = "chkSetMask11"
        Me.chkSetMask11.Size = New System.Drawing.Size(21, 38)
        Me.chkSetMask11.TabIndex = 9
        Me.chkSetMask11.Text = "S"
        Me.chkSetMask11.UseVisualStyleBackColor = True
        '
        'chkSetMask10
        '
        Me.chkSetMask10.AutoSize = True
        Me.chkSetMask10.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask10.Location = New System.Drawing.Point(307, 16)
        Me.chkSetMask10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask10.Name = "chkSetMask10"
        Me.chkSetMask10.Size = New System.Drawing.Size(22, 38)
        Me.chkSetMask10.TabIndex = 8
        Me.chkSetMask10.Text = "H"
        Me.chkSetMask10.UseVisualStyleBackColor = True
        '
        'tabBlock2
        '
        Me.tabBlock2.BackColor = System.Drawing.Color.Transparent
        Me.tabBlock2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.tabBlock2.Controls.Add(Me.txtOutput21)
        Me.tabBlock2.Controls.Add(Me.txtInput21)
        Me.tabBlock2.Controls.Add(Me.txtTimer2)
        Me.tabBlock2.Controls.Add(Me.txtFlags2)
        Me.tabBlock2.Controls.Add(Me.txtOutData2)
        Me.tabBlock2.Controls.Add(Me.txtOutput20)
        Me.tabBlock2.Controls.Add(Me.txtDelay2)
        Me.tabBlock2.Controls.Add(Me.txtQualPattern2)
        Me.tabBlock2.Controls.Add(Me.txtQualMask2)
        Me.tabBlock2.Controls.Add(Me.txtClearPattern2)
        Me.tabBlock2.Controls.Add(Me.txtClearMask2)
        Me.tabBlock2.Controls.Add(Me.txtSetPattern2)
        Me.tabBlock2.Controls.Add(Me.txtSetMask2)
        Me.tabBlock2.Controls.Add(Me.txtInput20)
        Me.tabBlock2.Controls.Add(Me.grpFlags2)
        Me.tabBlock2.Controls.Add(Me.grpOutputData2)
        Me.tabBlock2.Controls.Add(Me.grpOutput2)
        Me.tabBlock2.Controls.Add(Me.grpInput2)
        Me.tabBlock2.Controls.Add(Me.grpDelayPattern2)
        Me.tabBlock2.Controls.Add(Me.grpQualPattern2)
        Me.tabBlock2.Controls.Add(Me.grpQualMask2)
        Me.tabBlock2.Controls.Add(Me.grpClearPattern2)
        Me.tabBlock2.Controls.Add(Me.grpClearMask2)
        Me.tabBlock2.Controls.Add(Me.grpSetPattern2)
        Me.tabBlock2.Controls.Add(Me.grpSetMask2)
        Me.tabBlock2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabBlock2.Location = New System.Drawing.Point(4, 4)
        Me.tabBlock2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tabBlock2.Name = "tabBlock2"
        Me.tabBlock2.Size = New System.Drawing.Size(605, 689)
        Me.tabBlock2.TabIndex = 2
        Me.tabBlock2.Text = "                     "
        Me.tabBlock2.UseVisualStyleBackColor = True
        '
        'txtOutput21
        '
        Me.txtOutput21.Location = New System.Drawing.Point(404, 528)
        Me.txtOutput21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtOutput21.Name = "txtOutput21"
        Me.txtOutput21.Size = New System.Drawing.Size(51, 23)
        Me.txtOutput21.TabIndex = 43
        Me.txtOutput21.Text = "0"
        Me.txtOutput21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtInput21
        '
        Me.txtInput21.Location = New System.Drawing.Point(404, 30)
        Me.txtInput21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtInput21.Name = "txtInput21"
        Me.txtInput21.Size = New System.Drawing.Size(51, 23)
        Me.txtInput21.TabIndex = 42
        Me.txtInput21.Text = "0"
        Me.txtInput21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtTimer2
        '
        Me.txtTimer2.Location = New System.Drawing.Point(495, 644)
        Me.txtTimer2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtTimer2.Name = "txtTimer2"
        Me.txtTimer2.Size = New System.Drawing.Size(48, 23)
        Me.txtTimer2.TabIndex = 41
        Me.txtTimer2.Text = "0"
        Me.txtTimer2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtFlags2
        '
        Me.txtFlags2.Location = New System.Drawing.Point(404, 644)
        Me.txtFlags2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtFlags2.Name = "txtFlags2"
        Me.txtFlags2.Size = New System.Drawing.Size(48, 23)
        Me.txtFlags2.TabIndex = 36
        Me.txtFlags2.Text = "0"
        Me.txtFlags2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtOutData2
        '
        Me.txtOutData2.Location = New System.Drawing.Point(404, 583)
        Me.txtOutData2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtOutData2.Name = "txtOutData2"
        Me.txtOutData2.Size = New System.Drawing.Size(48, 23)
        Me.txtOutData2.TabIndex = 38
        Me.txtOutData2.Text = "240"
        Me.txtOutData2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtOutput20
        '
        Me.txtOutput20.Location = New System.Drawing.Point(495, 528)
        Me.txtOutput20.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtOutput20.Name = "txtOutput20"
        Me.txtOutput20.Size = New System.Drawing.Size(48, 23)
        Me.txtOutput20.TabIndex = 40
        Me.txtOutput20.Text = "0"
        Me.txtOutput20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDelay2
        '
        Me.txtDelay2.Location = New System.Drawing.Point(404, 482)
        Me.txtDelay2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtDelay2.Name = "txtDelay2"
        Me.txtDelay2.Size = New System.Drawing.Size(48, 23)
        Me.txtDelay2.TabIndex = 39
        Me.txtDelay2.Text = "0"
        Me.txtDelay2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtQualPattern2
        '
        Me.txtQualPattern2.Location = New System.Drawing.Point(404, 401)
        Me.txtQualPattern2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtQualPattern2.Name = "txtQualPattern2"
        Me.txtQualPattern2.Size = New System.Drawing.Size(48, 23)
        Me.txtQualPattern2.TabIndex = 37
        Me.txtQualPattern2.Text = "0"
        Me.txtQualPattern2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtQualMask2
        '
        Me.txtQualMask2.Location = New System.Drawing.Point(404, 342)
        Me.txtQualMask2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtQualMask2.Name = "txtQualMask2"
        Me.txtQualMask2.Size = New System.Drawing.Size(48, 23)
        Me.txtQualMask2.TabIndex = 31
        Me.txtQualMask2.Text = "0"
        Me.txtQualMask2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtClearPattern2
        '
        Me.txtClearPattern2.Location = New System.Drawing.Point(404, 261)
        Me.txtClearPattern2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtClearPattern2.Name = "txtClearPattern2"
        Me.txtClearPattern2.Size = New System.Drawing.Size(48, 23)
        Me.txtClearPattern2.TabIndex = 30
        Me.txtClearPattern2.Text = "0"
        Me.txtClearPattern2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtClearMask2
        '
        Me.txtClearMask2.Location = New System.Drawing.Point(404, 206)
        Me.txtClearMask2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtClearMask2.Name = "txtClearMask2"
        Me.txtClearMask2.Size = New System.Drawing.Size(48, 23)
        Me.txtClearMask2.TabIndex = 32
        Me.txtClearMask2.Text = "0"
        Me.txtClearMask2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSetPattern2
        '
        Me.txtSetPattern2.Location = New System.Drawing.Point(404, 148)
        Me.txtSetPattern2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtSetPattern2.Name = "txtSetPattern2"
        Me.txtSetPattern2.Size = New System.Drawing.Size(48, 23)
        Me.txtSetPattern2.TabIndex = 34
        Me.txtSetPattern2.Text = "0"
        Me.txtSetPattern2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtSetMask2
        '
        Me.txtSetMask2.Location = New System.Drawing.Point(404, 90)
        Me.txtSetMask2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtSetMask2.Name = "txtSetMask2"
        Me.txtSetMask2.Size = New System.Drawing.Size(48, 23)
        Me.txtSetMask2.TabIndex = 33
        Me.txtSetMask2.Text = "0"
        Me.txtSetMask2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtInput20
        '
        Me.txtInput20.Location = New System.Drawing.Point(495, 30)
        Me.txtInput20.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtInput20.Name = "txtInput20"
        Me.txtInput20.Size = New System.Drawing.Size(48, 23)
        Me.txtInput20.TabIndex = 35
        Me.txtInput20.Text = "0"
        Me.txtInput20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpFlags2
        '
        Me.grpFlags2.Controls.Add(Me.chkFlags27)
        Me.grpFlags2.Controls.Add(Me.chkFlags26)
        Me.grpFlags2.Controls.Add(Me.chkFlags25)
        Me.grpFlags2.Controls.Add(Me.chkFlags24)
        Me.grpFlags2.Controls.Add(Me.chkFlags23)
        Me.grpFlags2.Controls.Add(Me.chkFlags22)
        Me.grpFlags2.Controls.Add(Me.chkFlags21)
        Me.grpFlags2.Controls.Add(Me.chkFlags20)
        Me.grpFlags2.Location = New System.Drawing.Point(12, 620)
        Me.grpFlags2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpFlags2.Name = "grpFlags2"
        Me.grpFlags2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpFlags2.Size = New System.Drawing.Size(360, 57)
        Me.grpFlags2.TabIndex = 25
        Me.grpFlags2.TabStop = False
        Me.grpFlags2.Text = "Logic Operation Flags"
        '
        'chkFlags27
        '
        Me.chkFlags27.AutoSize = True
        Me.chkFlags27.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags27.Location = New System.Drawing.Point(9, 16)
        Me.chkFlags27.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags27.Name = "chkFlags27"
        Me.chkFlags27.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags27.TabIndex = 15
        Me.chkFlags27.Text = "7"
        Me.chkFlags27.UseVisualStyleBackColor = True
        '
        'chkFlags26
        '
        Me.chkFlags26.AutoSize = True
        Me.chkFlags26.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags26.Location = New System.Drawing.Point(53, 16)
        Me.chkFlags26.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags26.Name = "chkFlags26"
        Me.chkFlags26.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags26.TabIndex = 14
        Me.chkFlags26.Text = "6"
        Me.chkFlags26.UseVisualStyleBackColor = True
        '
        'chkFlags25
        '
        Me.chkFlags25.AutoSize = True
        Me.chkFlags25.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags25.Location = New System.Drawing.Point(97, 16)
        Me.chkFlags25.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags25.Name = "chkFlags25"
        Me.chkFlags25.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags25.TabIndex = 13
        Me.chkFlags25.Text = "5"
        Me.chkFlags25.UseVisualStyleBackColor = True
        '
        'chkFlags24
        '
        Me.chkFlags24.AutoSize = True
        Me.chkFlags24.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags24.Location = New System.Drawing.Point(141, 17)
        Me.chkFlags24.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags24.Name = "chkFlags24"
        Me.chkFlags24.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags24.TabIndex = 12
        Me.chkFlags24.Text = "4"
        Me.chkFlags24.UseVisualStyleBackColor = True
        '
        'chkFlags23
        '
        Me.chkFlags23.AutoSize = True
        Me.chkFlags23.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags23.Location = New System.Drawing.Point(185, 16)
        Me.chkFlags23.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags23.Name = "chkFlags23"
        Me.chkFlags23.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags23.TabIndex = 11
        Me.chkFlags23.Text = "3"
        Me.chkFlags23.UseVisualStyleBackColor = True
        '
        'chkFlags22
        '
        Me.chkFlags22.AutoSize = True
        Me.chkFlags22.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags22.Location = New System.Drawing.Point(227, 16)
        Me.chkFlags22.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags22.Name = "chkFlags22"
        Me.chkFlags22.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags22.TabIndex = 10
        Me.chkFlags22.Text = "2"
        Me.chkFlags22.UseVisualStyleBackColor = True
        '
        'chkFlags21
        '
        Me.chkFlags21.AutoSize = True
        Me.chkFlags21.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags21.Location = New System.Drawing.Point(268, 16)
        Me.chkFlags21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags21.Name = "chkFlags21"
        Me.chkFlags21.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags21.TabIndex = 9
        Me.chkFlags21.Text = "1"
        Me.chkFlags21.UseVisualStyleBackColor = True
        '
        'chkFlags20
        '
        Me.chkFlags20.AutoSize = True
        Me.chkFlags20.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkFlags20.Location = New System.Drawing.Point(309, 16)
        Me.chkFlags20.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkFlags20.Name = "chkFlags20"
        Me.chkFlags20.Size = New System.Drawing.Size(20, 38)
        Me.chkFlags20.TabIndex = 8
        Me.chkFlags20.Text = "0"
        Me.chkFlags20.UseVisualStyleBackColor = True
        '
        'grpOutputData2
        '
        Me.grpOutputData2.Controls.Add(Me.chkOutput27)
        Me.grpOutputData2.Controls.Add(Me.chkOutput26)
        Me.grpOutputData2.Controls.Add(Me.chkOutput25)
        Me.grpOutputData2.Controls.Add(Me.chkOutput24)
        Me.grpOutputData2.Controls.Add(Me.chkOutput23)
        Me.grpOutputData2.Controls.Add(Me.chkOutput22)
        Me.grpOutputData2.Controls.Add(Me.chkOutput21)
        Me.grpOutputData2.Controls.Add(Me.chkOutput20)
        Me.grpOutputData2.Location = New System.Drawing.Point(12, 562)
        Me.grpOutputData2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOutputData2.Name = "grpOutputData2"
        Me.grpOutputData2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOutputData2.Size = New System.Drawing.Size(360, 57)
        Me.grpOutputData2.TabIndex = 24
        Me.grpOutputData2.TabStop = False
        Me.grpOutputData2.Text = "Output Signal Mask and Pattern"
        '
        'chkOutput27
        '
        Me.chkOutput27.AutoSize = True
        Me.chkOutput27.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput27.Checked = True
        Me.chkOutput27.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutput27.Location = New System.Drawing.Point(4, 16)
        Me.chkOutput27.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput27.Name = "chkOutput27"
        Me.chkOutput27.Size = New System.Drawing.Size(31, 38)
        Me.chkOutput27.TabIndex = 15
        Me.chkOutput27.Text = "4M"
        Me.chkOutput27.UseVisualStyleBackColor = True
        '
        'chkOutput26
        '
        Me.chkOutput26.AutoSize = True
        Me.chkOutput26.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput26.Checked = True
        Me.chkOutput26.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutput26.Location = New System.Drawing.Point(48, 16)
        Me.chkOutput26.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput26.Name = "chkOutput26"
        Me.chkOutput26.Size = New System.Drawing.Size(31, 38)
        Me.chkOutput26.TabIndex = 14
        Me.chkOutput26.Text = "3M"
        Me.chkOutput26.UseVisualStyleBackColor = True
        '
        'chkOutput25
        '
        Me.chkOutput25.AutoSize = True
        Me.chkOutput25.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput25.Checked = True
        Me.chkOutput25.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutput25.Location = New System.Drawing.Point(92, 16)
        Me.chkOutput25.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput25.Name = "chkOutput25"
        Me.chkOutput25.Size = New System.Drawing.Size(31, 38)
        Me.chkOutput25.TabIndex = 13
        Me.chkOutput25.Text = "2M"
        Me.chkOutput25.UseVisualStyleBackColor = True
        '
        'chkOutput24
        '
        Me.chkOutput24.AutoSize = True
        Me.chkOutput24.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput24.Checked = True
        Me.chkOutput24.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkOutput24.Location = New System.Drawing.Point(136, 17)
        Me.chkOutput24.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput24.Name = "chkOutput24"
        Me.chkOutput24.Size = New System.Drawing.Size(31, 38)
        Me.chkOutput24.TabIndex = 12
        Me.chkOutput24.Text = "1M"
        Me.chkOutput24.UseVisualStyleBackColor = True
        '
        'chkOutput23
        '
        Me.chkOutput23.AutoSize = True
        Me.chkOutput23.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput23.Location = New System.Drawing.Point(180, 16)
        Me.chkOutput23.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput23.Name = "chkOutput23"
        Me.chkOutput23.Size = New System.Drawing.Size(29, 38)
        Me.chkOutput23.TabIndex = 11
        Me.chkOutput23.Text = "4S"
        Me.chkOutput23.UseVisualStyleBackColor = True
        '
        'chkOutput22
        '
        Me.chkOutput22.AutoSize = True
        Me.chkOutput22.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput22.Location = New System.Drawing.Point(221, 16)
        Me.chkOutput22.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput22.Name = "chkOutput22"
        Me.chkOutput22.Size = New System.Drawing.Size(29, 38)
        Me.chkOutput22.TabIndex = 10
        Me.chkOutput22.Text = "3S"
        Me.chkOutput22.UseVisualStyleBackColor = True
        '
        'chkOutput21
        '
        Me.chkOutput21.AutoSize = True
        Me.chkOutput21.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput21.Location = New System.Drawing.Point(263, 16)
        Me.chkOutput21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput21.Name = "chkOutput21"
        Me.chkOutput21.Size = New System.Drawing.Size(29, 38)
        Me.chkOutput21.TabIndex = 9
        Me.chkOutput21.Text = "2S"
        Me.chkOutput21.UseVisualStyleBackColor = True
        '
        'chkOutput20
        '
        Me.chkOutput20.AutoSize = True
        Me.chkOutput20.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkOutput20.Location = New System.Drawing.Point(304, 16)
        Me.chkOutput20.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkOutput20.Name = "chkOutput20"
        Me.chkOutput20.Size = New System.Drawing.Size(29, 38)
        Me.chkOutput20.TabIndex = 8
        Me.chkOutput20.Text = "1S"
        Me.chkOutput20.UseVisualStyleBackColor = True
        '
        'grpOutput2
        '
        Me.grpOutput2.Controls.Add(Me.cboOutput23)
        Me.grpOutput2.Controls.Add(Me.cboOutput22)
        Me.grpOutput2.Controls.Add(Me.cboOutput21)
        Me.grpOutput2.Controls.Add(Me.cboOutput20)
        Me.grpOutput2.Location = New System.Drawing.Point(9, 511)
        Me.grpOutput2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOutput2.Name = "grpOutput2"
        Me.grpOutput2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOutput2.Size = New System.Drawing.Size(367, 52)
        Me.grpOutput2.TabIndex = 23
        Me.grpOutput2.TabStop = False
        Me.grpOutput2.Text = "Output Signal Selectors (4, 3, 2, 1)"
        '
        'cboOutput23
        '
        Me.cboOutput23.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboOutput23.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutput23.FormattingEnabled = True
        Me.cboOutput23.Items.AddRange(New Object() {"None", "Drive", "Zone Down", "Zone Up", "Aux Out", "Zone Stop", "Channel A", "Channel B", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboOutput23.Location = New System.Drawing.Point(3, 18)
        Me.cboOutput23.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboOutput23.MaxDropDownItems = 16
        Me.cboOutput23.Name = "cboOutput23"
        Me.cboOutput23.Size = New System.Drawing.Size(83, 25)
    End Sub
End Class
