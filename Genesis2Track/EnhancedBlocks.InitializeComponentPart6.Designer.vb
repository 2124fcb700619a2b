Partial Class EnhancedBlocks
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EnhancedBlocks))
        Me.grpSetMask2.Controls.Add(Me.chkSetMask23)
        Me.grpSetMask2.Controls.Add(Me.chkSetMask22)
        Me.grpSetMask2.Controls.Add(Me.chkSetMask21)
        Me.grpSetMask2.Controls.Add(Me.chkSetMask20)
        Me.grpSetMask2.Location = New System.Drawing.Point(12, 60)
        Me.grpSetMask2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpSetMask2.Name = "grpSetMask2"
        Me.grpSetMask2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpSetMask2.Size = New System.Drawing.Size(360, 57)
        Me.grpSetMask2.TabIndex = 15
        Me.grpSetMask2.TabStop = False
        Me.grpSetMask2.Text = "Set Mask"
        '
        'chkSetMask27
        '
        Me.chkSetMask27.AutoSize = True
        Me.chkSetMask27.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask27.Location = New System.Drawing.Point(4, 16)
        Me.chkSetMask27.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask27.Name = "chkSetMask27"
        Me.chkSetMask27.Size = New System.Drawing.Size(21, 38)
        Me.chkSetMask27.TabIndex = 15
        Me.chkSetMask27.Text = "S"
        Me.chkSetMask27.UseVisualStyleBackColor = True
        '
        'chkSetMask26
        '
        Me.chkSetMask26.AutoSize = True
        Me.chkSetMask26.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask26.Location = New System.Drawing.Point(35, 16)
        Me.chkSetMask26.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask26.Name = "chkSetMask26"
        Me.chkSetMask26.Size = New System.Drawing.Size(22, 38)
        Me.chkSetMask26.TabIndex = 14
        Me.chkSetMask26.Text = "H"
        Me.chkSetMask26.UseVisualStyleBackColor = True
        '
        'chkSetMask25
        '
        Me.chkSetMask25.AutoSize = True
        Me.chkSetMask25.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask25.Location = New System.Drawing.Point(92, 16)
        Me.chkSetMask25.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask25.Name = "chkSetMask25"
        Me.chkSetMask25.Size = New System.Drawing.Size(21, 38)
        Me.chkSetMask25.TabIndex = 13
        Me.chkSetMask25.Text = "S"
        Me.chkSetMask25.UseVisualStyleBackColor = True
        '
        'chkSetMask24
        '
        Me.chkSetMask24.AutoSize = True
        Me.chkSetMask24.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask24.Location = New System.Drawing.Point(123, 17)
        Me.chkSetMask24.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask24.Name = "chkSetMask24"
        Me.chkSetMask24.Size = New System.Drawing.Size(22, 38)
        Me.chkSetMask24.TabIndex = 12
        Me.chkSetMask24.Text = "H"
        Me.chkSetMask24.UseVisualStyleBackColor = True
        '
        'chkSetMask23
        '
        Me.chkSetMask23.AutoSize = True
        Me.chkSetMask23.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask23.Location = New System.Drawing.Point(184, 16)
        Me.chkSetMask23.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask23.Name = "chkSetMask23"
        Me.chkSetMask23.Size = New System.Drawing.Size(21, 38)
        Me.chkSetMask23.TabIndex = 11
        Me.chkSetMask23.Text = "S"
        Me.chkSetMask23.UseVisualStyleBackColor = True
        '
        'chkSetMask22
        '
        Me.chkSetMask22.AutoSize = True
        Me.chkSetMask22.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask22.Location = New System.Drawing.Point(215, 16)
        Me.chkSetMask22.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask22.Name = "chkSetMask22"
        Me.chkSetMask22.Size = New System.Drawing.Size(22, 38)
        Me.chkSetMask22.TabIndex = 10
        Me.chkSetMask22.Text = "H"
        Me.chkSetMask22.UseVisualStyleBackColor = True
        '
        'chkSetMask21
        '
        Me.chkSetMask21.AutoSize = True
        Me.chkSetMask21.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask21.Location = New System.Drawing.Point(276, 16)
        Me.chkSetMask21.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask21.Name = "chkSetMask21"
        Me.chkSetMask21.Size = New System.Drawing.Size(21, 38)
        Me.chkSetMask21.TabIndex = 9
        Me.chkSetMask21.Text = "S"
        Me.chkSetMask21.UseVisualStyleBackColor = True
        '
        'chkSetMask20
        '
        Me.chkSetMask20.AutoSize = True
        Me.chkSetMask20.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkSetMask20.Location = New System.Drawing.Point(307, 16)
        Me.chkSetMask20.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSetMask20.Name = "chkSetMask20"
        Me.chkSetMask20.Size = New System.Drawing.Size(22, 38)
        Me.chkSetMask20.TabIndex = 8
        Me.chkSetMask20.Text = "H"
        Me.chkSetMask20.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.Images.AddRange(New Image() {New Bitmap(16, 16), New Bitmap(16, 16), New Bitmap(16, 16)})
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "block00.bmp")
        Me.ImageList1.Images.SetKeyName(1, "block01.bmp")
        Me.ImageList1.Images.SetKeyName(2, "block02.bmp")
        '
        'txtZoneLength
        '
        Me.txtZoneLength.Location = New System.Drawing.Point(876, 59)
        Me.txtZoneLength.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtZoneLength.Name = "txtZoneLength"
        Me.txtZoneLength.Size = New System.Drawing.Size(56, 22)
        Me.txtZoneLength.TabIndex = 30
        Me.txtZoneLength.Text = "0"
        Me.txtZoneLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(715, 63)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(152, 17)
        Me.Label25.TabIndex = 31
        Me.Label25.Text = "Zone length, in inches:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSpeed
        '
        Me.txtSpeed.Location = New System.Drawing.Point(876, 92)
        Me.txtSpeed.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtSpeed.Name = "txtSpeed"
        Me.txtSpeed.Size = New System.Drawing.Size(56, 22)
        Me.txtSpeed.TabIndex = 30
        Me.txtSpeed.Text = "0"
        Me.txtSpeed.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(697, 97)
        Me.Label26.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(171, 17)
        Me.Label26.TabIndex = 31
        Me.Label26.Text = "Speed, in feet per minute:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSpeedCode
        '
        Me.txtSpeedCode.Enabled = False
        Me.txtSpeedCode.Location = New System.Drawing.Point(876, 124)
        Me.txtSpeedCode.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtSpeedCode.Name = "txtSpeedCode"
        Me.txtSpeedCode.Size = New System.Drawing.Size(56, 22)
        Me.txtSpeedCode.TabIndex = 30
        Me.txtSpeedCode.Text = "0"
        Me.txtSpeedCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(729, 129)
        Me.Label27.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(137, 17)
        Me.Label27.TabIndex = 31
        Me.Label27.Text = "Internal speed code:"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboIDMask0
        '
        Me.cboIDMask0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIDMask0.FormattingEnabled = True
        Me.cboIDMask0.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboIDMask0.Location = New System.Drawing.Point(969, 522)
        Me.cboIDMask0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboIDMask0.Name = "cboIDMask0"
        Me.cboIDMask0.Size = New System.Drawing.Size(41, 24)
        Me.cboIDMask0.TabIndex = 32
        '
        'cboIDMask3
        '
        Me.cboIDMask3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIDMask3.FormattingEnabled = True
        Me.cboIDMask3.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboIDMask3.Location = New System.Drawing.Point(821, 522)
        Me.cboIDMask3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboIDMask3.Name = "cboIDMask3"
        Me.cboIDMask3.Size = New System.Drawing.Size(41, 24)
        Me.cboIDMask3.TabIndex = 32
        '
        'cboIDMask2
        '
        Me.cboIDMask2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIDMask2.FormattingEnabled = True
        Me.cboIDMask2.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboIDMask2.Location = New System.Drawing.Point(871, 522)
        Me.cboIDMask2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboIDMask2.Name = "cboIDMask2"
        Me.cboIDMask2.Size = New System.Drawing.Size(41, 24)
        Me.cboIDMask2.TabIndex = 32
        '
        'cboIDMask1
        '
        Me.cboIDMask1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIDMask1.FormattingEnabled = True
        Me.cboIDMask1.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboIDMask1.Location = New System.Drawing.Point(920, 522)
        Me.cboIDMask1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboIDMask1.Name = "cboIDMask1"
        Me.cboIDMask1.Size = New System.Drawing.Size(41, 24)
        Me.cboIDMask1.TabIndex = 32
        '
        'cboIDMask4
        '
        Me.cboIDMask4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIDMask4.FormattingEnabled = True
        Me.cboIDMask4.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboIDMask4.Location = New System.Drawing.Point(772, 522)
        Me.cboIDMask4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboIDMask4.Name = "cboIDMask4"
        Me.cboIDMask4.Size = New System.Drawing.Size(41, 24)
        Me.cboIDMask4.TabIndex = 32
        '
        'cboIDMask5
        '
        Me.cboIDMask5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIDMask5.FormattingEnabled = True
        Me.cboIDMask5.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboIDMask5.Location = New System.Drawing.Point(723, 523)
        Me.cboIDMask5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboIDMask5.Name = "cboIDMask5"
        Me.cboIDMask5.Size = New System.Drawing.Size(41, 24)
        Me.cboIDMask5.TabIndex = 32
        '
        'cboIDMask6
        '
        Me.cboIDMask6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIDMask6.FormattingEnabled = True
        Me.cboIDMask6.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboIDMask6.Location = New System.Drawing.Point(673, 523)
        Me.cboIDMask6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboIDMask6.Name = "cboIDMask6"
        Me.cboIDMask6.Size = New System.Drawing.Size(41, 24)
        Me.cboIDMask6.TabIndex = 32
        '
        'cboIDMask7
        '
        Me.cboIDMask7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIDMask7.FormattingEnabled = True
        Me.cboIDMask7.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboIDMask7.Location = New System.Drawing.Point(624, 523)
        Me.cboIDMask7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboIDMask7.Name = "cboIDMask7"
        Me.cboIDMask7.Size = New System.Drawing.Size(41, 24)
        Me.cboIDMask7.TabIndex = 32
        '
        'lblIDMask
        '
        Me.lblIDMask.AutoSize = True
        Me.lblIDMask.Location = New System.Drawing.Point(669, 498)
        Me.lblIDMask.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblIDMask.Name = "lblIDMask"
        Me.lblIDMask.Size = New System.Drawing.Size(292, 17)
        Me.lblIDMask.TabIndex = 33
        Me.lblIDMask.Text = "0000 0000 0000 0000 0000 0000 0000 0000"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(768, 479)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(99, 17)
        Me.Label28.TabIndex = 34
        Me.Label28.Text = "Divert ID Mask"
        '
        'btnRead
        '
        Me.btnRead.Location = New System.Drawing.Point(717, 170)
        Me.btnRead.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(100, 28)
        Me.btnRead.TabIndex = 35
        Me.btnRead.Text = "Read"
        Me.btnRead.UseVisualStyleBackColor = True
        '
        'btnWrite
        '
        Me.btnWrite.Location = New System.Drawing.Point(717, 203)
        Me.btnWrite.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(100, 28)
        Me.btnWrite.TabIndex = 35
        Me.btnWrite.Text = "Write"
        Me.btnWrite.UseVisualStyleBackColor = True
        '
        'cboID0
        '
        Me.cboID0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboID0.FormattingEnabled = True
        Me.cboID0.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboID0.Location = New System.Drawing.Point(969, 604)
        Me.cboID0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboID0.Name = "cboID0"
        Me.cboID0.Size = New System.Drawing.Size(41, 24)
        Me.cboID0.TabIndex = 32
        '
        'cboID1
        '
        Me.cboID1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboID1.FormattingEnabled = True
        Me.cboID1.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboID1.Location = New System.Drawing.Point(920, 604)
        Me.cboID1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboID1.Name = "cboID1"
        Me.cboID1.Size = New System.Drawing.Size(41, 24)
        Me.cboID1.TabIndex = 32
        '
        'cboID4
        '
        Me.cboID4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboID4.FormattingEnabled = True
        Me.cboID4.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboID4.Location = New System.Drawing.Point(772, 604)
        Me.cboID4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboID4.Name = "cboID4"
        Me.cboID4.Size = New System.Drawing.Size(41, 24)
        Me.cboID4.TabIndex = 32
        '
        'cboID2
        '
        Me.cboID2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboID2.FormattingEnabled = True
        Me.cboID2.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboID2.Location = New System.Drawing.Point(871, 604)
        Me.cboID2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboID2.Name = "cboID2"
        Me.cboID2.Size = New System.Drawing.Size(41, 24)
        Me.cboID2.TabIndex = 32
        '
        'cboID5
        '
        Me.cboID5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboID5.FormattingEnabled = True
        Me.cboID5.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboID5.Location = New System.Drawing.Point(723, 606)
        Me.cboID5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboID5.Name = "cboID5"
        Me.cboID5.Size = New System.Drawing.Size(41, 24)
        Me.cboID5.TabIndex = 32
        '
        'cboID3
        '
        Me.cboID3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboID3.FormattingEnabled = True
        Me.cboID3.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboID3.Location = New System.Drawing.Point(821, 604)
        Me.cboID3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboID3.Name = "cboID3"
        Me.cboID3.Size = New System.Drawing.Size(41, 24)
        Me.cboID3.TabIndex = 32
        '
        'cboID6
        '
        Me.cboID6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboID6.FormattingEnabled = True
        Me.cboID6.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboID6.Location = New System.Drawing.Point(673, 606)
        Me.cboID6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboID6.Name = "cboID6"
        Me.cboID6.Size = New System.Drawing.Size(41, 24)
        Me.cboID6.TabIndex = 32
        '
        'cboID7
        '
        Me.cboID7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboID7.FormattingEnabled = True
        Me.cboID7.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboID7.Location = New System.Drawing.Point(624, 606)
        Me.cboID7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboID7.Name = "cboID7"
        Me.cboID7.Size = New System.Drawing.Size(41, 24)
        Me.cboID7.TabIndex = 32
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Location = New System.Drawing.Point(669, 581)
        Me.lblID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(292, 17)
        Me.lblID.TabIndex = 33
        Me.lblID.Text = "0000 0000 0000 0000 0000 0000 0000 0000"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(784, 561)
        Me.Label30.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(62, 17)
        Me.Label30.TabIndex = 34
        Me.Label30.Text = "Divert ID"
        '
        'btnWriteID
        '
        Me.btnWriteID.Location = New System.Drawing.Point(768, 645)
        Me.btnWriteID.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnWriteID.Name = "btnWriteID"
        Me.btnWriteID.Size = New System.Drawing.Size(100, 28)
        Me.btnWriteID.TabIndex = 35
        Me.btnWriteID.Text = "Write ID"
        Me.btnWriteID.UseVisualStyleBackColor = True
        '
        'btnClearLogic
        '
        Me.btnClearLogic.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.btnClearLogic.Location = New System.Drawing.Point(717, 236)
        Me.btnClearLogic.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnClearLogic.Name = "btnClearLogic"
        Me.btnClearLogic.Size = New System.Drawing.Size(100, 28)
        Me.btnClearLogic.TabIndex = 36
        Me.btnClearLogic.Text = "Clear Logic"
        Me.btnClearLogic.UseVisualStyleBackColor = False
        '
        'btnCloneUp
        '
        Me.btnCloneUp.Location = New System.Drawing.Point(825, 170)
        Me.btnCloneUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCloneUp.Name = "btnCloneUp"
        Me.btnCloneUp.Size = New System.Drawing.Size(100, 28)
        Me.btnCloneUp.TabIndex = 37
        Me.btnCloneUp.Text = "Clone Up"
        Me.btnCloneUp.UseVisualStyleBackColor = True
        Me.btnCloneUp.Visible = False
        '
        'btnCloneDown
        '
        Me.btnCloneDown.Location = New System.Drawing.Point(825, 203)
        Me.btnCloneDown.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCloneDown.Name = "btnCloneDown"
        Me.btnCloneDown.Size = New System.Drawing.Size(100, 28)
        Me.btnCloneDown.TabIndex = 37
        Me.btnCloneDown.Text = "Clone Down"
        Me.btnCloneDown.UseVisualStyleBackColor = True
        Me.btnCloneDown.Visible = False
        '
        'btnCloneBoth
        '
        Me.btnCloneBoth.Location = New System.Drawing.Point(825, 236)
        Me.btnCloneBoth.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCloneBoth.Name = "btnCloneBoth"
        Me.btnCloneBoth.Size = New System.Drawing.Size(100, 28)
        Me.btnCloneBoth.TabIndex = 37
        Me.btnCloneBoth.Text = "Clone Both"
        Me.btnCloneBoth.UseVisualStyleBackColor = True
        Me.btnCloneBoth.Visible = False
        '
        'chkForceIOP
        '
        Me.chkForceIOP.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkForceIOP.AutoSize = True
        Me.chkForceIOP.Location = New System.Drawing.Point(133, 82)
        Me.chkForceIOP.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkForceIOP.MinimumSize = New System.Drawing.Size(100, 28)
        Me.chkForceIOP.Name = "chkForceIOP"
        Me.chkForceIOP.Size = New System.Drawing.Size(100, 28)
        Me.chkForceIOP.TabIndex = 38
        Me.chkForceIOP.Text = "Force IOP"
        Me.chkForceIOP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkForceIOP.UseVisualStyleBackColor = True
        '
        'btnMapIOP
        '
        Me.btnMapIOP.Location = New System.Drawing.Point(133, 116)
        Me.btnMapIOP.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnMapIOP.Name = "btnMapIOP"
        Me.btnMapIOP.Size = New System.Drawing.Size(100, 28)
        Me.btnMapIOP.TabIndex = 39
        Me.btnMapIOP.Text = "Map IOP"
        Me.btnMapIOP.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.radioHex)
        Me.GroupBox1.Controls.Add(Me.radioDecimal)
        Me.GroupBox1.Location = New System.Drawing.Point(675, 5)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox1.Size = New System.Drawing.Size(181, 38)
        Me.GroupBox1.TabIndex = 40
        Me.GroupBox1.TabStop = False
        '
        'radioHex
        '
        Me.radioHex.AutoSize = True
        Me.radioHex.Location = New System.Drawing.Point(112, 11)
        Me.radioHex.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.radioHex.Name = "radioHex"
        Me.radioHex.Size = New System.Drawing.Size(53, 21)
        Me.radioHex.TabIndex = 31
        Me.radioHex.Text = "Hex"
        Me.radioHex.UseVisualStyleBackColor = True
        '
        'radioDecimal
        '
        Me.radioDecimal.AutoSize = True
        Me.radioDecimal.Checked = True
        Me.radioDecimal.Location = New System.Drawing.Point(9, 11)
        Me.radioDecimal.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.radioDecimal.Name = "radioDecimal"
        Me.radioDecimal.Size = New System.Drawing.Size(79, 21)
        Me.radioDecimal.TabIndex = 30
        Me.radioDecimal.TabStop = True
        Me.radioDecimal.Text = "Decimal"
        Me.radioDecimal.UseVisualStyleBackColor = True
        '
        'gbxIOPOperation
        '
        Me.gbxIOPOperation.Controls.Add(Me.btnSetIOPMode)
        Me.gbxIOPOperation.Controls.Add(Me.RadioIOPOperation4)
        Me.gbxIOPOperation.Controls.Add(Me.btnMapIOP)
        Me.gbxIOPOperation.Controls.Add(Me.chkForceIOP)
        Me.gbxIOPOperation.Controls.Add(Me.RadioIOPOperation3)
        Me.gbxIOPOperation.Controls.Add(Me.RadioIOPOperation2)
        Me.gbxIOPOperation.Controls.Add(Me.RadioIOPOperation1)
        Me.gbxIOPOperation.Controls.Add(Me.RadioIOPOperation0)
        Me.gbxIOPOperation.Location = New System.Drawing.Point(771, 298)
        Me.gbxIOPOperation.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gbxIOPOperation.Name = "gbxIOPOperation"
        Me.gbxIOPOperation.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gbxIOPOperation.Size = New System.Drawing.Size(241, 162)
        Me.gbxIOPOperation.TabIndex = 41
        Me.gbxIOPOperation.TabStop = False
        Me.gbxIOPOperation.Text = "IOP Operation Mode"
        '
        'btnSetIOPMode
        '
        Me.btnSetIOPMode.BackColor = System.Drawing.Color.Transparent
        Me.btnSetIOPMode.Location = New System.Drawing.Point(133, 33)
        Me.btnSetIOPMode.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnSetIOPMode.Name = "btnSetIOPMode"
        Me.btnSetIOPMode.Size = New System.Drawing.Size(100, 43)
        Me.btnSetIOPMode.TabIndex = 5
        Me.btnSetIOPMode.Text = "Set IOP Mode"
        Me.btnSetIOPMode.UseVisualStyleBackColor = False
        '
        'RadioIOPOperation4
        '
        Me.RadioIOPOperation4.AutoSize = True
        Me.RadioIOPOperation4.Location = New System.Drawing.Point(9, 130)
        Me.RadioIOPOperation4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.RadioIOPOperation4.Name = "RadioIOPOperation4"
        Me.RadioIOPOperation4.Size = New System.Drawing.Size(111, 21)
        Me.RadioIOPOperation4.TabIndex = 4
        Me.RadioIOPOperation4.TabStop = True
        Me.RadioIOPOperation4.Text = "Master Mode"
        Me.RadioIOPOperation4.UseVisualStyleBackColor = True
        '
        'RadioIOPOperation3
        '
        Me.RadioIOPOperation3.AutoSize = True
        Me.RadioIOPOperation3.Location = New System.Drawing.Point(9, 103)
        Me.RadioIOPOperation3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.RadioIOPOperation3.Name = "RadioIOPOperation3"
        Me.RadioIOPOperation3.Size = New System.Drawing.Size(109, 21)
        Me.RadioIOPOperation3.TabIndex = 3
        Me.RadioIOPOperation3.TabStop = True
        Me.RadioIOPOperation3.Text = "Bridge Mode"
        Me.RadioIOPOperation3.UseVisualStyleBackColor = True
        '
        'RadioIOPOperation2
        '
        Me.RadioIOPOperation2.AutoSize = True
        Me.RadioIOPOperation2.Enabled = False
        Me.RadioIOPOperation2.Location = New System.Drawing.Point(9, 76)
        Me.RadioIOPOperation2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.RadioIOPOperation2.Name = "RadioIOPOperation2"
        Me.RadioIOPOperation2.Size = New System.Drawing.Size(88, 21)
        Me.RadioIOPOperation2.TabIndex = 2
        Me.RadioIOPOperation2.TabStop = True
        Me.RadioIOPOperation2.Text = "Not Used"
        Me.RadioIOPOperation2.UseVisualStyleBackColor = True
        '
        'RadioIOPOperation1
        '
        Me.RadioIOPOperation1.AutoSize = True
        Me.RadioIOPOperation1.Enabled = False
        Me.RadioIOPOperation1.Location = New System.Drawing.Point(9, 49)
        Me.RadioIOPOperation1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.RadioIOPOperation1.Name = "RadioIOPOperation1"
        Me.RadioIOPOperation1.Size = New System.Drawing.Size(88, 21)
        Me.RadioIOPOperation1.TabIndex = 1
        Me.RadioIOPOperation1.TabStop = True
        Me.RadioIOPOperation1.Text = "Not Used"
        Me.RadioIOPOperation1.UseVisualStyleBackColor = True
        '
        'RadioIOPOperation0
        '
        Me.RadioIOPOperation0.AutoSize = True
        Me.RadioIOPOperation0.Location = New System.Drawing.Point(9, 22)
        Me.RadioIOPOperation0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.RadioIOPOperation0.Name = "RadioIOPOperation0"
        Me.RadioIOPOperation0.Size = New System.Drawing.Size(87, 21)
        Me.RadioIOPOperation0.TabIndex = 0
        Me.RadioIOPOperation0.TabStop = True
        Me.RadioIOPOperation0.Text = "Standard"
        Me.RadioIOPOperation0.UseVisualStyleBackColor = True
        '
        'chkChanAPolarity
        '
        Me.chkChanAPolarity.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkChanAPolarity.AutoSize = True
        Me.chkChanAPolarity.Location = New System.Drawing.Point(661, 337)
        Me.chkChanAPolarity.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkChanAPolarity.MaximumSize = New System.Drawing.Size(101, 0)
        Me.chkChanAPolarity.MinimumSize = New System.Drawing.Size(0, 49)
        Me.chkChanAPolarity.Name = "chkChanAPolarity"
        Me.chkChanAPolarity.Size = New System.Drawing.Size(101, 49)
        Me.chkChanAPolarity.TabIndex = 42
        Me.chkChanAPolarity.Text = "Channel A Or'd Empty"
        Me.chkChanAPolarity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkChanAPolarity.UseVisualStyleBackColor = True
        '
        'chkChanBPolarity
        '
        Me.chkChanBPolarity.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkChanBPolarity.AutoSize = True
        Me.chkChanBPolarity.Location = New System.Drawing.Point(661, 395)
        Me.chkChanBPolarity.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkChanBPolarity.MaximumSize = New System.Drawing.Size(101, 0)
        Me.chkChanBPolarity.MinimumSize = New System.Drawing.Size(0, 49)
        Me.chkChanBPolarity.Name = "chkChanBPolarity"
        Me.chkChanBPolarity.Size = New System.Drawing.Size(101, 49)
        Me.chkChanBPolarity.TabIndex = 42
        Me.chkChanBPolarity.Text = "Channel B Or'd Empty"
        Me.chkChanBPolarity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkChanBPolarity.UseVisualStyleBackColor = True
        '
        'EnhancedBlocks
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1021, 697)
        Me.Controls.Add(Me.chkChanBPolarity)
        Me.Controls.Add(Me.chkChanAPolarity)
        Me.Controls.Add(Me.gbxIOPOperation)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCloneBoth)
        Me.Controls.Add(Me.btnCloneDown)
        Me.Controls.Add(Me.btnCloneUp)
        Me.Controls.Add(Me.btnClearLogic)
        Me.Controls.Add(Me.btnWriteID)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.lblIDMask)
        Me.Controls.Add(Me.cboID7)
        Me.Controls.Add(Me.cboIDMask7)
        Me.Controls.Add(Me.cboID6)
        Me.Controls.Add(Me.cboIDMask6)
        Me.Controls.Add(Me.cboID3)
        Me.Controls.Add(Me.cboIDMask3)
        Me.Controls.Add(Me.cboID5)
        Me.Controls.Add(Me.cboIDMask5)
        Me.Controls.Add(Me.cboID2)
        Me.Controls.Add(Me.cboIDMask2)
        Me.Controls.Add(Me.cboID4)
        Me.Controls.Add(Me.cboID1)
        Me.Controls.Add(Me.cboIDMask4)
        Me.Controls.Add(Me.cboID0)
        Me.Controls.Add(Me.cboIDMask1)
        Me.Controls.Add(Me.cboIDMask0)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.txtSpeedCode)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.txtSpeed)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.txtZoneLength)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "EnhancedBlocks"
        Me.Text = "EnhancedBlocks"
        Me.TabControl1.ResumeLayout(False)
        Me.tabBlock0.ResumeLayout(False)
        Me.tabBlock0.PerformLayout()
        Me.grpFlags0.ResumeLayout(False)
        Me.grpFlags0.PerformLayout()
        Me.grpOutputData0.ResumeLayout(False)
        Me.grpOutputData0.PerformLayout()
        Me.grpOutput0.ResumeLayout(False)
        Me.grpInput0.ResumeLayout(False)
        Me.grpDelayPattern0.ResumeLayout(False)
        Me.grpDelayPattern0.PerformLayout()
        Me.grpQualPattern0.ResumeLayout(False)
        Me.grpQualPattern0.PerformLayout()
        Me.grpQualMask0.ResumeLayout(False)
        Me.grpQualMask0.PerformLayout()
        Me.grpClearPattern0.ResumeLayout(False)
        Me.grpClearPattern0.PerformLayout()
        Me.grpClearMask0.ResumeLayout(False)
        Me.grpClearMask0.PerformLayout()
        Me.grpSetPattern0.ResumeLayout(False)
        Me.grpSetPattern0.PerformLayout()
        Me.grpSetMask0.ResumeLayout(False)
        Me.grpSetMask0.PerformLayout()
        Me.tabBlock1.ResumeLayout(False)
        Me.tabBlock1.PerformLayout()
        Me.grpFlags1.ResumeLayout(False)
        Me.grpFlags1.PerformLayout()
        Me.grpOutputData1.ResumeLayout(False)
        Me.grpOutputData1.PerformLayout()
        Me.grpOutput1.ResumeLayout(False)
        Me.grpInput1.ResumeLayout(False)
        Me.grpDelayPattern1.ResumeLayout(False)
        Me.grpDelayPattern1.PerformLayout()
        Me.grpQualPattern1.ResumeLayout(False)
        Me.grpQualPattern1.PerformLayout()
        Me.grpQualMask1.ResumeLayout(False)
        Me.grpQualMask1.PerformLayout()
        Me.grpClearPattern1.ResumeLayout(False)
        Me.grpClearPattern1.PerformLayout()
        Me.grpClearMask1.ResumeLayout(False)
        Me.grpClearMask1.PerformLayout()
        Me.grpSetPattern1.ResumeLayout(False)
        Me.grpSetPattern1.PerformLayout()
        Me.grpSetMask1.ResumeLayout(False)
        Me.grpSetMask1.PerformLayout()
        Me.tabBlock2.ResumeLayout(False)
        Me.tabBlock2.PerformLayout()
        Me.grpFlags2.ResumeLayout(False)
        Me.grpFlags2.PerformLayout()
        Me.grpOutputData2.ResumeLayout(False)
        Me.grpOutputData2.PerformLayout()
        Me.grpOutput2.ResumeLayout(False)
        Me.grpInput2.ResumeLayout(False)
        Me.grpDelayPattern2.ResumeLayout(False)
        Me.grpDelayPattern2.PerformLayout()
        Me.grpQualPattern2.ResumeLayout(False)
        Me.grpQualPattern2.PerformLayout()
        Me.grpQualMask2.ResumeLayout(False)
        Me.grpQualMask2.PerformLayout()
        Me.grpClearPattern2.ResumeLayout(False)
        Me.grpClearPattern2.PerformLayout()
        Me.grpClearMask2.ResumeLayout(False)
        Me.grpClearMask2.PerformLayout()
        Me.grpSetPattern2.ResumeLayout(False)
        Me.grpSetPattern2.PerformLayout()
        Me.grpSetMask2.ResumeLayout(False)
        Me.grpSetMask2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.gbxIOPOperation.ResumeLayout(False)
        Me.gbxIOPOperation.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
