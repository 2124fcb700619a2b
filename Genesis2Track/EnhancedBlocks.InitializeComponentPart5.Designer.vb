Partial Class EnhancedBlocks
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        '
        'cboOutput23
        '
        Me.cboOutput23.TabIndex = 8
        '
        'cboOutput22
        '
        Me.cboOutput22.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboOutput22.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutput22.FormattingEnabled = True
        Me.cboOutput22.Items.AddRange(New Object() {"None", "Drive", "Zone Down", "Zone Up", "Aux Out", "Zone Stop", "Channel A", "Channel B", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboOutput22.Location = New System.Drawing.Point(95, 18)
        Me.cboOutput22.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboOutput22.MaxDropDownItems = 16
        Me.cboOutput22.Name = "cboOutput22"
        Me.cboOutput22.Size = New System.Drawing.Size(83, 25)
        Me.cboOutput22.TabIndex = 7
        '
        'cboOutput21
        '
        Me.cboOutput21.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboOutput21.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutput21.FormattingEnabled = True
        Me.cboOutput21.Items.AddRange(New Object() {"None", "Drive", "Zone Down", "Zone Up", "Aux Out", "Zone Stop", "Channel A", "Channel B", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboOutput21.Location = New System.Drawing.Point(187, 18)
        Me.cboOutput21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboOutput21.MaxDropDownItems = 16
        Me.cboOutput21.Name = "cboOutput21"
        Me.cboOutput21.Size = New System.Drawing.Size(83, 25)
        Me.cboOutput21.TabIndex = 6
        '
        'cboOutput20
        '
        Me.cboOutput20.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboOutput20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutput20.FormattingEnabled = True
        Me.cboOutput20.Items.AddRange(New Object() {"None", "Drive", "Zone Down", "Zone Up", "Aux Out", "Zone Stop", "Channel A", "Channel B", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboOutput20.Location = New System.Drawing.Point(279, 18)
        Me.cboOutput20.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboOutput20.MaxDropDownItems = 16
        Me.cboOutput20.Name = "cboOutput20"
        Me.cboOutput20.Size = New System.Drawing.Size(83, 25)
        Me.cboOutput20.TabIndex = 5
        '
        'grpInput2
        '
        Me.grpInput2.Controls.Add(Me.cboInput23)
        Me.grpInput2.Controls.Add(Me.cboInput22)
        Me.grpInput2.Controls.Add(Me.cboInput21)
        Me.grpInput2.Controls.Add(Me.cboInput20)
        Me.grpInput2.Location = New System.Drawing.Point(11, 10)
        Me.grpInput2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpInput2.Name = "grpInput2"
        Me.grpInput2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpInput2.Size = New System.Drawing.Size(367, 52)
        Me.grpInput2.TabIndex = 22
        Me.grpInput2.TabStop = False
        Me.grpInput2.Text = "Input Signal Selectors"
        '
        'cboInput23
        '
        Me.cboInput23.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboInput23.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInput23.FormattingEnabled = True
        Me.cboInput23.Items.AddRange(New Object() {"N Beam", "N+1 Beam", "N-1 Beam", "N Drive", "N+1 Drive", "N-1 Drive", "Aux In", "Divert Logic", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboInput23.Location = New System.Drawing.Point(3, 18)
        Me.cboInput23.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboInput23.MaxDropDownItems = 16
        Me.cboInput23.Name = "cboInput23"
        Me.cboInput23.Size = New System.Drawing.Size(83, 25)
        Me.cboInput23.TabIndex = 8
        '
        'cboInput22
        '
        Me.cboInput22.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboInput22.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInput22.FormattingEnabled = True
        Me.cboInput22.Items.AddRange(New Object() {"N Beam", "N+1 Beam", "N-1 Beam", "N Drive", "N+1 Drive", "N-1 Drive", "Aux In", "Divert Logic", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboInput22.Location = New System.Drawing.Point(95, 18)
        Me.cboInput22.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboInput22.MaxDropDownItems = 16
        Me.cboInput22.Name = "cboInput22"
        Me.cboInput22.Size = New System.Drawing.Size(83, 25)
        Me.cboInput22.TabIndex = 7
        '
        'cboInput21
        '
        Me.cboInput21.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboInput21.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInput21.FormattingEnabled = True
        Me.cboInput21.Items.AddRange(New Object() {"N Beam", "N+1 Beam", "N-1 Beam", "N Drive", "N+1 Drive", "N-1 Drive", "Aux In", "Divert Logic", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboInput21.Location = New System.Drawing.Point(187, 18)
        Me.cboInput21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboInput21.MaxDropDownItems = 16
        Me.cboInput21.Name = "cboInput21"
        Me.cboInput21.Size = New System.Drawing.Size(83, 25)
        Me.cboInput21.TabIndex = 6
        '
        'cboInput20
        '
        Me.cboInput20.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.cboInput20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInput20.FormattingEnabled = True
        Me.cboInput20.Items.AddRange(New Object() {"N Beam", "N+1 Beam", "N-1 Beam", "N Drive", "N+1 Drive", "N-1 Drive", "Aux In", "Divert Logic", "IOP 1", "IOP 2", "IOP 3", "IOP 4", "IOP 5", "IOP 6", "IOP 7", "IOP 8"})
        Me.cboInput20.Location = New System.Drawing.Point(279, 18)
        Me.cboInput20.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboInput20.MaxDropDownItems = 16
        Me.cboInput20.Name = "cboInput20"
        Me.cboInput20.Size = New System.Drawing.Size(83, 25)
        Me.cboInput20.TabIndex = 5
        '
        'grpDelayPattern2
        '
        Me.grpDelayPattern2.Controls.Add(Me.Label17)
        Me.grpDelayPattern2.Controls.Add(Me.Label18)
        Me.grpDelayPattern2.Controls.Add(Me.Label19)
        Me.grpDelayPattern2.Controls.Add(Me.Label20)
        Me.grpDelayPattern2.Controls.Add(Me.chkDelay27)
        Me.grpDelayPattern2.Controls.Add(Me.chkDelay26)
        Me.grpDelayPattern2.Controls.Add(Me.chkDelay25)
        Me.grpDelayPattern2.Controls.Add(Me.chkDelay24)
        Me.grpDelayPattern2.Controls.Add(Me.chkDelay23)
        Me.grpDelayPattern2.Controls.Add(Me.chkDelay22)
        Me.grpDelayPattern2.Controls.Add(Me.chkDelay21)
        Me.grpDelayPattern2.Controls.Add(Me.chkDelay20)
        Me.grpDelayPattern2.Location = New System.Drawing.Point(12, 432)
        Me.grpDelayPattern2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpDelayPattern2.Name = "grpDelayPattern2"
        Me.grpDelayPattern2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpDelayPattern2.Size = New System.Drawing.Size(360, 79)
        Me.grpDelayPattern2.TabIndex = 21
        Me.grpDelayPattern2.TabStop = False
        Me.grpDelayPattern2.Text = "Delayed Signal Transition Pattern"
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(4, 20)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(69, 17)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "Logic Out"
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(89, 20)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(63, 17)
        Me.Label18.TabIndex = 16
        Me.Label18.Text = "Zone Up"
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(195, 20)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 17)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "Drive"
        '
        'Label20
        '
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(273, 20)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(63, 17)
        Me.Label20.TabIndex = 16
        Me.Label20.Text = "Zone Dn"
        '
        'chkDelay27
        '
        Me.chkDelay27.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay27.AutoSize = True
        Me.chkDelay27.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay27.Location = New System.Drawing.Point(0, 40)
        Me.chkDelay27.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay27.Name = "chkDelay27"
        Me.chkDelay27.Size = New System.Drawing.Size(31, 38)
        Me.chkDelay27.TabIndex = 15
        Me.chkDelay27.Text = "OF"
        Me.chkDelay27.UseVisualStyleBackColor = True
        '
        'chkDelay26
        '
        Me.chkDelay26.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay26.AutoSize = True
        Me.chkDelay26.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay26.Location = New System.Drawing.Point(31, 40)
        Me.chkDelay26.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay26.Name = "chkDelay26"
        Me.chkDelay26.Size = New System.Drawing.Size(33, 38)
        Me.chkDelay26.TabIndex = 14
        Me.chkDelay26.Text = "ON"
        Me.chkDelay26.UseVisualStyleBackColor = True
        '
        'chkDelay25
        '
        Me.chkDelay25.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay25.AutoSize = True
        Me.chkDelay25.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay25.Location = New System.Drawing.Point(88, 40)
        Me.chkDelay25.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay25.Name = "chkDelay25"
        Me.chkDelay25.Size = New System.Drawing.Size(31, 38)
        Me.chkDelay25.TabIndex = 13
        Me.chkDelay25.Text = "OF"
        Me.chkDelay25.UseVisualStyleBackColor = True
        '
        'chkDelay24
        '
        Me.chkDelay24.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay24.AutoSize = True
        Me.chkDelay24.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay24.Location = New System.Drawing.Point(119, 41)
        Me.chkDelay24.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay24.Name = "chkDelay24"
        Me.chkDelay24.Size = New System.Drawing.Size(33, 38)
        Me.chkDelay24.TabIndex = 12
        Me.chkDelay24.Text = "ON"
        Me.chkDelay24.UseVisualStyleBackColor = True
        '
        'chkDelay23
        '
        Me.chkDelay23.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay23.AutoSize = True
        Me.chkDelay23.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay23.Location = New System.Drawing.Point(180, 40)
        Me.chkDelay23.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay23.Name = "chkDelay23"
        Me.chkDelay23.Size = New System.Drawing.Size(31, 38)
        Me.chkDelay23.TabIndex = 11
        Me.chkDelay23.Text = "OF"
        Me.chkDelay23.UseVisualStyleBackColor = True
        '
        'chkDelay22
        '
        Me.chkDelay22.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay22.AutoSize = True
        Me.chkDelay22.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay22.Location = New System.Drawing.Point(211, 40)
        Me.chkDelay22.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay22.Name = "chkDelay22"
        Me.chkDelay22.Size = New System.Drawing.Size(33, 38)
        Me.chkDelay22.TabIndex = 10
        Me.chkDelay22.Text = "ON"
        Me.chkDelay22.UseVisualStyleBackColor = True
        '
        'chkDelay21
        '
        Me.chkDelay21.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay21.AutoSize = True
        Me.chkDelay21.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay21.Location = New System.Drawing.Point(272, 40)
        Me.chkDelay21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay21.Name = "chkDelay21"
        Me.chkDelay21.Size = New System.Drawing.Size(31, 38)
        Me.chkDelay21.TabIndex = 9
        Me.chkDelay21.Text = "OF"
        Me.chkDelay21.UseVisualStyleBackColor = True
        '
        'chkDelay20
        '
        Me.chkDelay20.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkDelay20.AutoSize = True
        Me.chkDelay20.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkDelay20.Location = New System.Drawing.Point(303, 40)
        Me.chkDelay20.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDelay20.Name = "chkDelay20"
        Me.chkDelay20.Size = New System.Drawing.Size(33, 38)
        Me.chkDelay20.TabIndex = 8
        Me.chkDelay20.Text = "ON"
        Me.chkDelay20.UseVisualStyleBackColor = True
        '
        'grpQualPattern2
        '
        Me.grpQualPattern2.Controls.Add(Me.chkQualPattern27)
        Me.grpQualPattern2.Controls.Add(Me.chkQualPattern26)
        Me.grpQualPattern2.Controls.Add(Me.chkQualPattern25)
        Me.grpQualPattern2.Controls.Add(Me.chkQualPattern24)
        Me.grpQualPattern2.Controls.Add(Me.chkQualPattern23)
        Me.grpQualPattern2.Controls.Add(Me.chkQualPattern22)
        Me.grpQualPattern2.Controls.Add(Me.chkQualPattern21)
        Me.grpQualPattern2.Controls.Add(Me.chkQualPattern20)
        Me.grpQualPattern2.Location = New System.Drawing.Point(12, 373)
        Me.grpQualPattern2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpQualPattern2.Name = "grpQualPattern2"
        Me.grpQualPattern2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpQualPattern2.Size = New System.Drawing.Size(360, 57)
        Me.grpQualPattern2.TabIndex = 20
        Me.grpQualPattern2.TabStop = False
        Me.grpQualPattern2.Text = "Qualifier Pattern"
        '
        'chkQualPattern27
        '
        Me.chkQualPattern27.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern27.AutoSize = True
        Me.chkQualPattern27.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern27.Enabled = False
        Me.chkQualPattern27.Location = New System.Drawing.Point(4, 16)
        Me.chkQualPattern27.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern27.Name = "chkQualPattern27"
        Me.chkQualPattern27.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern27.TabIndex = 15
        Me.chkQualPattern27.Text = "2"
        Me.chkQualPattern27.UseVisualStyleBackColor = True
        '
        'chkQualPattern26
        '
        Me.chkQualPattern26.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern26.AutoSize = True
        Me.chkQualPattern26.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern26.Enabled = False
        Me.chkQualPattern26.Location = New System.Drawing.Point(35, 16)
        Me.chkQualPattern26.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern26.Name = "chkQualPattern26"
        Me.chkQualPattern26.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern26.TabIndex = 14
        Me.chkQualPattern26.Text = "1"
        Me.chkQualPattern26.UseVisualStyleBackColor = True
        '
        'chkQualPattern25
        '
        Me.chkQualPattern25.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern25.AutoSize = True
        Me.chkQualPattern25.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern25.Location = New System.Drawing.Point(92, 16)
        Me.chkQualPattern25.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern25.Name = "chkQualPattern25"
        Me.chkQualPattern25.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern25.TabIndex = 13
        Me.chkQualPattern25.Text = "2"
        Me.chkQualPattern25.UseVisualStyleBackColor = True
        '
        'chkQualPattern24
        '
        Me.chkQualPattern24.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern24.AutoSize = True
        Me.chkQualPattern24.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern24.Location = New System.Drawing.Point(123, 18)
        Me.chkQualPattern24.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern24.Name = "chkQualPattern24"
        Me.chkQualPattern24.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern24.TabIndex = 12
        Me.chkQualPattern24.Text = "1"
        Me.chkQualPattern24.UseVisualStyleBackColor = True
        '
        'chkQualPattern23
        '
        Me.chkQualPattern23.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern23.AutoSize = True
        Me.chkQualPattern23.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern23.Location = New System.Drawing.Point(184, 16)
        Me.chkQualPattern23.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern23.Name = "chkQualPattern23"
        Me.chkQualPattern23.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern23.TabIndex = 11
        Me.chkQualPattern23.Text = "2"
        Me.chkQualPattern23.UseVisualStyleBackColor = True
        '
        'chkQualPattern22
        '
        Me.chkQualPattern22.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern22.AutoSize = True
        Me.chkQualPattern22.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern22.Location = New System.Drawing.Point(215, 16)
        Me.chkQualPattern22.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern22.Name = "chkQualPattern22"
        Me.chkQualPattern22.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern22.TabIndex = 10
        Me.chkQualPattern22.Text = "1"
        Me.chkQualPattern22.UseVisualStyleBackColor = True
        '
        'chkQualPattern21
        '
        Me.chkQualPattern21.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern21.AutoSize = True
        Me.chkQualPattern21.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern21.Location = New System.Drawing.Point(276, 16)
        Me.chkQualPattern21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern21.Name = "chkQualPattern21"
        Me.chkQualPattern21.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern21.TabIndex = 9
        Me.chkQualPattern21.Text = "2"
        Me.chkQualPattern21.UseVisualStyleBackColor = True
        '
        'chkQualPattern20
        '
        Me.chkQualPattern20.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualPattern20.AutoSize = True
        Me.chkQualPattern20.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualPattern20.Location = New System.Drawing.Point(307, 16)
        Me.chkQualPattern20.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualPattern20.Name = "chkQualPattern20"
        Me.chkQualPattern20.Size = New System.Drawing.Size(20, 38)
        Me.chkQualPattern20.TabIndex = 8
        Me.chkQualPattern20.Text = "1"
        Me.chkQualPattern20.UseVisualStyleBackColor = True
        '
        'grpQualMask2
        '
        Me.grpQualMask2.Controls.Add(Me.Label21)
        Me.grpQualMask2.Controls.Add(Me.Label22)
        Me.grpQualMask2.Controls.Add(Me.Label23)
        Me.grpQualMask2.Controls.Add(Me.Label24)
        Me.grpQualMask2.Controls.Add(Me.chkQualMask27)
        Me.grpQualMask2.Controls.Add(Me.chkQualMask26)
        Me.grpQualMask2.Controls.Add(Me.chkQualMask25)
        Me.grpQualMask2.Controls.Add(Me.chkQualMask24)
        Me.grpQualMask2.Controls.Add(Me.chkQualMask23)
        Me.grpQualMask2.Controls.Add(Me.chkQualMask22)
        Me.grpQualMask2.Controls.Add(Me.chkQualMask21)
        Me.grpQualMask2.Controls.Add(Me.chkQualMask20)
        Me.grpQualMask2.Location = New System.Drawing.Point(12, 293)
        Me.grpQualMask2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpQualMask2.Name = "grpQualMask2"
        Me.grpQualMask2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpQualMask2.Size = New System.Drawing.Size(360, 79)
        Me.grpQualMask2.TabIndex = 19
        Me.grpQualMask2.TabStop = False
        Me.grpQualMask2.Text = "Qualifier Mask"
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(15, 18)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(27, 17)
        Me.Label21.TabIndex = 16
        Me.Label21.Text = "NA"
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(89, 18)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(54, 17)
        Me.Label22.TabIndex = 16
        Me.Label22.Text = "Block 2"
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(181, 18)
        Me.Label23.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(54, 17)
        Me.Label23.TabIndex = 16
        Me.Label23.Text = "Block 1"
        '
        'Label24
        '
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(273, 18)
        Me.Label24.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(54, 17)
        Me.Label24.TabIndex = 16
        Me.Label24.Text = "Block 0"
        '
        'chkQualMask27
        '
        Me.chkQualMask27.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask27.AutoSize = True
        Me.chkQualMask27.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask27.Enabled = False
        Me.chkQualMask27.Location = New System.Drawing.Point(4, 39)
        Me.chkQualMask27.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask27.Name = "chkQualMask27"
        Me.chkQualMask27.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask27.TabIndex = 15
        Me.chkQualMask27.Text = "2"
        Me.chkQualMask27.UseVisualStyleBackColor = True
        '
        'chkQualMask26
        '
        Me.chkQualMask26.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask26.AutoSize = True
        Me.chkQualMask26.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask26.Enabled = False
        Me.chkQualMask26.Location = New System.Drawing.Point(35, 39)
        Me.chkQualMask26.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask26.Name = "chkQualMask26"
        Me.chkQualMask26.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask26.TabIndex = 14
        Me.chkQualMask26.Text = "1"
        Me.chkQualMask26.UseVisualStyleBackColor = True
        '
        'chkQualMask25
        '
        Me.chkQualMask25.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask25.AutoSize = True
        Me.chkQualMask25.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask25.Location = New System.Drawing.Point(92, 39)
        Me.chkQualMask25.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask25.Name = "chkQualMask25"
        Me.chkQualMask25.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask25.TabIndex = 13
        Me.chkQualMask25.Text = "2"
        Me.chkQualMask25.UseVisualStyleBackColor = True
        '
        'chkQualMask24
        '
        Me.chkQualMask24.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask24.AutoSize = True
        Me.chkQualMask24.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask24.Location = New System.Drawing.Point(123, 40)
        Me.chkQualMask24.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask24.Name = "chkQualMask24"
        Me.chkQualMask24.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask24.TabIndex = 12
        Me.chkQualMask24.Text = "1"
        Me.chkQualMask24.UseVisualStyleBackColor = True
        '
        'chkQualMask23
        '
        Me.chkQualMask23.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask23.AutoSize = True
        Me.chkQualMask23.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask23.Location = New System.Drawing.Point(184, 39)
        Me.chkQualMask23.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask23.Name = "chkQualMask23"
        Me.chkQualMask23.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask23.TabIndex = 11
        Me.chkQualMask23.Text = "2"
        Me.chkQualMask23.UseVisualStyleBackColor = True
        '
        'chkQualMask22
        '
        Me.chkQualMask22.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask22.AutoSize = True
        Me.chkQualMask22.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask22.Location = New System.Drawing.Point(215, 39)
        Me.chkQualMask22.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask22.Name = "chkQualMask22"
        Me.chkQualMask22.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask22.TabIndex = 10
        Me.chkQualMask22.Text = "1"
        Me.chkQualMask22.UseVisualStyleBackColor = True
        '
        'chkQualMask21
        '
        Me.chkQualMask21.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask21.AutoSize = True
        Me.chkQualMask21.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask21.Location = New System.Drawing.Point(276, 39)
        Me.chkQualMask21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask21.Name = "chkQualMask21"
        Me.chkQualMask21.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask21.TabIndex = 9
        Me.chkQualMask21.Text = "2"
        Me.chkQualMask21.UseVisualStyleBackColor = True
        '
        'chkQualMask20
        '
        Me.chkQualMask20.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.chkQualMask20.AutoSize = True
        Me.chkQualMask20.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkQualMask20.Location = New System.Drawing.Point(307, 39)
        Me.chkQualMask20.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkQualMask20.Name = "chkQualMask20"
        Me.chkQualMask20.Size = New System.Drawing.Size(20, 38)
        Me.chkQualMask20.TabIndex = 8
        Me.chkQualMask20.Text = "1"
        Me.chkQualMask20.UseVisualStyleBackColor = True
        '
        'grpClearPattern2
        '
        Me.grpClearPattern2.Controls.Add(Me.chkClearPattern27)
        Me.grpClearPattern2.Controls.Add(Me.chkClearPattern26)
        Me.grpClearPattern2.Controls.Add(Me.chkClearPattern25)
        Me.grpClearPattern2.Controls.Add(Me.chkClearPattern24)
        Me.grpClearPattern2.Controls.Add(Me.chkClearPattern23)
        Me.grpClearPattern2.Controls.Add(Me.chkClearPattern22)
        Me.grpClearPattern2.Controls.Add(Me.chkClearPattern21)
        Me.grpClearPattern2.Controls.Add(Me.chkClearPattern20)
        Me.grpClearPattern2.Location = New System.Drawing.Point(12, 234)
        Me.grpClearPattern2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpClearPattern2.Name = "grpClearPattern2"
        Me.grpClearPattern2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpClearPattern2.Size = New System.Drawing.Size(360, 57)
        Me.grpClearPattern2.TabIndex = 18
        Me.grpClearPattern2.TabStop = False
        Me.grpClearPattern2.Text = "Clear Pattern"
        '
        'chkClearPattern27
        '
        Me.chkClearPattern27.AutoSize = True
        Me.chkClearPattern27.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern27.Location = New System.Drawing.Point(4, 16)
        Me.chkClearPattern27.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern27.Name = "chkClearPattern27"
        Me.chkClearPattern27.Size = New System.Drawing.Size(21, 38)
        Me.chkClearPattern27.TabIndex = 15
        Me.chkClearPattern27.Text = "S"
        Me.chkClearPattern27.UseVisualStyleBackColor = True
        '
        'chkClearPattern26
        '
        Me.chkClearPattern26.AutoSize = True
        Me.chkClearPattern26.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern26.Location = New System.Drawing.Point(35, 16)
        Me.chkClearPattern26.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern26.Name = "chkClearPattern26"
        Me.chkClearPattern26.Size = New System.Drawing.Size(22, 38)
        Me.chkClearPattern26.TabIndex = 14
        Me.chkClearPattern26.Text = "H"
        Me.chkClearPattern26.UseVisualStyleBackColor = True
        '
        'chkClearPattern25
        '
        Me.chkClearPattern25.AutoSize = True
        Me.chkClearPattern25.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern25.Location = New System.Drawing.Point(92, 16)
        Me.chkClearPattern25.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern25.Name = "chkClearPattern25"
        Me.chkClearPattern25.Size = New System.Drawing.Size(21, 38)
        Me.chkClearPattern25.TabIndex = 13
        Me.chkClearPattern25.Text = "S"
        Me.chkClearPattern25.UseVisualStyleBackColor = True
        '
        'chkClearPattern24
        '
        Me.chkClearPattern24.AutoSize = True
        Me.chkClearPattern24.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern24.Location = New System.Drawing.Point(123, 17)
        Me.chkClearPattern24.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern24.Name = "chkClearPattern24"
        Me.chkClearPattern24.Size = New System.Drawing.Size(22, 38)
        Me.chkClearPattern24.TabIndex = 12
        Me.chkClearPattern24.Text = "H"
        Me.chkClearPattern24.UseVisualStyleBackColor = True
        '
        'chkClearPattern23
        '
        Me.chkClearPattern23.AutoSize = True
        Me.chkClearPattern23.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern23.Location = New System.Drawing.Point(184, 16)
        Me.chkClearPattern23.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern23.Name = "chkClearPattern23"
        Me.chkClearPattern23.Size = New System.Drawing.Size(21, 38)
        Me.chkClearPattern23.TabIndex = 11
        Me.chkClearPattern23.Text = "S"
        Me.chkClearPattern23.UseVisualStyleBackColor = True
        '
        'chkClearPattern22
        '
        Me.chkClearPattern22.AutoSize = True
        Me.chkClearPattern22.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern22.Location = New System.Drawing.Point(215, 16)
        Me.chkClearPattern22.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern22.Name = "chkClearPattern22"
        Me.chkClearPattern22.Size = New System.Drawing.Size(22, 38)
        Me.chkClearPattern22.TabIndex = 10
        Me.chkClearPattern22.Text = "H"
        Me.chkClearPattern22.UseVisualStyleBackColor = True
        '
        'chkClearPattern21
        '
        Me.chkClearPattern21.AutoSize = True
        Me.chkClearPattern21.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern21.Location = New System.Drawing.Point(276, 16)
        Me.chkClearPattern21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern21.Name = "chkClearPattern21"
        Me.chkClearPattern21.Size = New System.Drawing.Size(21, 38)
        Me.chkClearPattern21.TabIndex = 9
        Me.chkClearPattern21.Text = "S"
        Me.chkClearPattern21.UseVisualStyleBackColor = True
        '
        'chkClearPattern20
        '
        Me.chkClearPattern20.AutoSize = True
        Me.chkClearPattern20.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearPattern20.Location = New System.Drawing.Point(307, 16)
        Me.chkClearPattern20.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearPattern20.Name = "chkClearPattern20"
        Me.chkClearPattern20.Size = New System.Drawing.Size(22, 38)
        Me.chkClearPattern20.TabIndex = 8
        Me.chkClearPattern20.Text = "H"
        Me.chkClearPattern20.UseVisualStyleBackColor = True
        '
        'grpClearMask2
        '
        Me.grpClearMask2.Controls.Add(Me.chkClearMask27)
        Me.grpClearMask2.Controls.Add(Me.chkClearMask26)
        Me.grpClearMask2.Controls.Add(Me.chkClearMask25)
        Me.grpClearMask2.Controls.Add(Me.chkClearMask24)
        Me.grpClearMask2.Controls.Add(Me.chkClearMask23)
        Me.grpClearMask2.Controls.Add(Me.chkClearMask22)
        Me.grpClearMask2.Controls.Add(Me.chkClearMask21)
        Me.grpClearMask2.Controls.Add(Me.chkClearMask20)
        Me.grpClearMask2.Location = New System.Drawing.Point(12, 177)
        Me.grpClearMask2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpClearMask2.Name = "grpClearMask2"
        Me.grpClearMask2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpClearMask2.Size = New System.Drawing.Size(360, 57)
        Me.grpClearMask2.TabIndex = 17
        Me.grpClearMask2.TabStop = False
        Me.grpClearMask2.Text = "Clear Mask"
        '
        'chkClearMask27
        '
        Me.chkClearMask27.AutoSize = True
        Me.chkClearMask27.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask27.Location = New System.Drawing.Point(4, 16)
        Me.chkClearMask27.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask27.Name = "chkClearMask27"
        Me.chkClearMask27.Size = New System.Drawing.Size(21, 38)
        Me.chkClearMask27.TabIndex = 15
        Me.chkClearMask27.Text = "S"
        Me.chkClearMask27.UseVisualStyleBackColor = True
        '
        'chkClearMask26
        '
        Me.chkClearMask26.AutoSize = True
        Me.chkClearMask26.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask26.Location = New System.Drawing.Point(35, 16)
        Me.chkClearMask26.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask26.Name = "chkClearMask26"
        Me.chkClearMask26.Size = New System.Drawing.Size(22, 38)
        Me.chkClearMask26.TabIndex = 14
        Me.chkClearMask26.Text = "H"
        Me.chkClearMask26.UseVisualStyleBackColor = True
        '
        'chkClearMask25
        '
        Me.chkClearMask25.AutoSize = True
        Me.chkClearMask25.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask25.Location = New System.Drawing.Point(92, 16)
        Me.chkClearMask25.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask25.Name = "chkClearMask25"
        Me.chkClearMask25.Size = New System.Drawing.Size(21, 38)
        Me.chkClearMask25.TabIndex = 13
        Me.chkClearMask25.Text = "S"
        Me.chkClearMask25.UseVisualStyleBackColor = True
        '
        'chkClearMask24
        '
        Me.chkClearMask24.AutoSize = True
        Me.chkClearMask24.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask24.Location = New System.Drawing.Point(123, 17)
        Me.chkClearMask24.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask24.Name = "chkClearMask24"
        Me.chkClearMask24.Size = New System.Drawing.Size(22, 38)
        Me.chkClearMask24.TabIndex = 12
        Me.chkClearMask24.Text = "H"
        Me.chkClearMask24.UseVisualStyleBackColor = True
        '
        'chkClearMask23
        '
        Me.chkClearMask23.AutoSize = True
        Me.chkClearMask23.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask23.Location = New System.Drawing.Point(184, 16)
        Me.chkClearMask23.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask23.Name = "chkClearMask23"
        Me.chkClearMask23.Size = New System.Drawing.Size(21, 38)
        Me.chkClearMask23.TabIndex = 11
        Me.chkClearMask23.Text = "S"
        Me.chkClearMask23.UseVisualStyleBackColor = True
        '
        'chkClearMask22
        '
        Me.chkClearMask22.AutoSize = True
        Me.chkClearMask22.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask22.Location = New System.Drawing.Point(215, 16)
        Me.chkClearMask22.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask22.Name = "chkClearMask22"
        Me.chkClearMask22.Size = New System.Drawing.Size(22, 38)
        Me.chkClearMask22.TabIndex = 10
        Me.chkClearMask22.Text = "H"
        Me.chkClearMask22.UseVisualStyleBackColor = True
        '
        'chkClearMask21
        '
        Me.chkClearMask21.AutoSize = True
        Me.chkClearMask21.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask21.Location = New System.Drawing.Point(276, 16)
        Me.chkClearMask21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask21.Name = "chkClearMask21"
        Me.chkClearMask21.Size = New System.Drawing.Size(21, 38)
        Me.chkClearMask21.TabIndex = 9
        Me.chkClearMask21.Text = "S"
        Me.chkClearMask21.UseVisualStyleBackColor = True
        '
        'chkClearMask20
        '
        Me.chkClearMask20.AutoSize = True
        Me.chkClearMask20.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClearMask20.Location = New System.Drawing.Point(307, 16)
        Me.chkClearMask20.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkClearMask20.Name = "chkClearMask20"
        Me.chkClearMask20.Size = New System.Drawing.Size(22, 38)
        Me.chkClearMask20.TabIndex = 8
        Me.chkClearMask20.Text = "H"
        Me.chkClearMask20.UseVisualStyleBackColor = True
        '
        'grpSetPattern2
        '
        Me.grpSetPattern2.Controls.Add(Me.chkSetPattern27)
        Me.grpSetPattern2.Controls.Add(Me.chkSetPattern26)
        Me.grpSetPattern2.Controls.Add(Me.chkSetPattern25)
        Me.grpSetPattern2.Controls.Add(Me.chkSetPattern24)
        Me.grpSetPattern2.Controls.Add(Me.chkSetPattern23)
        Me.grpSetPattern2.Controls.Add(Me.chkSetPattern22)
        Me.grpSetPattern2.Controls.Add(Me.chkSetPattern21)
        Me.grpSetPattern2.Controls.Add(Me.chkSetPattern20)
        Me.grpSetPattern2.Location = New System.Drawing.Point(12, 119)
        Me.grpSetPattern2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpSetPattern2.Name = "grpSetPattern2"
        Me.grpSetPattern2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpSetPattern2.Size = New System.Drawing.Size(360, 57)
        Me.grpSetPattern2.TabIndex = 16
        Me.grpSetPattern2.TabStop = False
        Me.grpSetPattern2.Text = "Set Pattern"
        '
        'chkSetPattern27
        '
        Me.chkSetPattern27.AutoSize = True
        Me.chkSetPattern27.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern27.Location = New System.Drawing.Point(4, 16)
        Me.chkSetPattern27.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern27.Name = "chkSetPattern27"
        Me.chkSetPattern27.Size = New System.Drawing.Size(21, 38)
        Me.chkSetPattern27.TabIndex = 15
        Me.chkSetPattern27.Text = "S"
        Me.chkSetPattern27.UseVisualStyleBackColor = True
        '
        'chkSetPattern26
        '
        Me.chkSetPattern26.AutoSize = True
        Me.chkSetPattern26.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern26.Location = New System.Drawing.Point(35, 16)
        Me.chkSetPattern26.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern26.Name = "chkSetPattern26"
        Me.chkSetPattern26.Size = New System.Drawing.Size(22, 38)
        Me.chkSetPattern26.TabIndex = 14
        Me.chkSetPattern26.Text = "H"
        Me.chkSetPattern26.UseVisualStyleBackColor = True
        '
        'chkSetPattern25
        '
        Me.chkSetPattern25.AutoSize = True
        Me.chkSetPattern25.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern25.Location = New System.Drawing.Point(92, 16)
        Me.chkSetPattern25.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern25.Name = "chkSetPattern25"
        Me.chkSetPattern25.Size = New System.Drawing.Size(21, 38)
        Me.chkSetPattern25.TabIndex = 13
        Me.chkSetPattern25.Text = "S"
        Me.chkSetPattern25.UseVisualStyleBackColor = True
        '
        'chkSetPattern24
        '
        Me.chkSetPattern24.AutoSize = True
        Me.chkSetPattern24.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern24.Location = New System.Drawing.Point(123, 17)
        Me.chkSetPattern24.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern24.Name = "chkSetPattern24"
        Me.chkSetPattern24.Size = New System.Drawing.Size(22, 38)
        Me.chkSetPattern24.TabIndex = 12
        Me.chkSetPattern24.Text = "H"
        Me.chkSetPattern24.UseVisualStyleBackColor = True
        '
        'chkSetPattern23
        '
        Me.chkSetPattern23.AutoSize = True
        Me.chkSetPattern23.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern23.Location = New System.Drawing.Point(184, 16)
        Me.chkSetPattern23.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern23.Name = "chkSetPattern23"
        Me.chkSetPattern23.Size = New System.Drawing.Size(21, 38)
        Me.chkSetPattern23.TabIndex = 11
        Me.chkSetPattern23.Text = "S"
        Me.chkSetPattern23.UseVisualStyleBackColor = True
        '
        'chkSetPattern22
        '
        Me.chkSetPattern22.AutoSize = True
        Me.chkSetPattern22.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern22.Location = New System.Drawing.Point(215, 16)
        Me.chkSetPattern22.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern22.Name = "chkSetPattern22"
        Me.chkSetPattern22.Size = New System.Drawing.Size(22, 38)
        Me.chkSetPattern22.TabIndex = 10
        Me.chkSetPattern22.Text = "H"
        Me.chkSetPattern22.UseVisualStyleBackColor = True
        '
        'chkSetPattern21
        '
        Me.chkSetPattern21.AutoSize = True
        Me.chkSetPattern21.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern21.Location = New System.Drawing.Point(276, 16)
        Me.chkSetPattern21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern21.Name = "chkSetPattern21"
        Me.chkSetPattern21.Size = New System.Drawing.Size(21, 38)
        Me.chkSetPattern21.TabIndex = 9
        Me.chkSetPattern21.Text = "S"
        Me.chkSetPattern21.UseVisualStyleBackColor = True
        '
        'chkSetPattern20
        '
        Me.chkSetPattern20.AutoSize = True
        Me.chkSetPattern20.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetPattern20.Location = New System.Drawing.Point(307, 16)
        Me.chkSetPattern20.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetPattern20.Name = "chkSetPattern20"
        Me.chkSetPattern20.Size = New System.Drawing.Size(22, 38)
        Me.chkSetPattern20.TabIndex = 8
        Me.chkSetPattern20.Text = "H"
        Me.chkSetPattern20.UseVisualStyleBackColor = True
        '
        'grpSetMask2
        '
        Me.grpSetMask2.Controls.Add(Me.chkSetMask27)
        Me.grpSetMask2.Controls.Add(Me.chkSetMask26)
        Me.grpSetMask2.Controls.Add(Me.chkSetMask25)
        Me.grpSetMask2.Controls.Add(Me.chkSetMask24)
    End Sub
End Class
