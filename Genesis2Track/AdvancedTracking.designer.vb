<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvancedTracking
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdvancedTracking))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cboIDMask0 = New System.Windows.Forms.ComboBox
        Me.cboIDMask3 = New System.Windows.Forms.ComboBox
        Me.cboIDMask2 = New System.Windows.Forms.ComboBox
        Me.cboIDMask1 = New System.Windows.Forms.ComboBox
        Me.cboIDMask4 = New System.Windows.Forms.ComboBox
        Me.cboIDMask5 = New System.Windows.Forms.ComboBox
        Me.cboIDMask6 = New System.Windows.Forms.ComboBox
        Me.cboIDMask7 = New System.Windows.Forms.ComboBox
        Me.lblIDMask = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.cboID0 = New System.Windows.Forms.ComboBox
        Me.cboID1 = New System.Windows.Forms.ComboBox
        Me.cboID4 = New System.Windows.Forms.ComboBox
        Me.cboID2 = New System.Windows.Forms.ComboBox
        Me.cboID5 = New System.Windows.Forms.ComboBox
        Me.cboID3 = New System.Windows.Forms.ComboBox
        Me.cboID6 = New System.Windows.Forms.ComboBox
        Me.cboID7 = New System.Windows.Forms.ComboBox
        Me.lblID = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.btnWriteID = New System.Windows.Forms.Button
        Me.chkForceIOP = New System.Windows.Forms.CheckBox
        Me.gbxIOPOperation = New System.Windows.Forms.GroupBox
        Me.btnSetIOPMode = New System.Windows.Forms.Button
        Me.RadioIOPOperation4 = New System.Windows.Forms.RadioButton
        Me.RadioIOPOperation3 = New System.Windows.Forms.RadioButton
        Me.RadioIOPOperation2 = New System.Windows.Forms.RadioButton
        Me.RadioIOPOperation1 = New System.Windows.Forms.RadioButton
        Me.RadioIOPOperation0 = New System.Windows.Forms.RadioButton
        Me.chkChanAPolarity = New System.Windows.Forms.CheckBox
        Me.chkChanBPolarity = New System.Windows.Forms.CheckBox
        Me.btnWrite = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.gbxIOPOperation.SuspendLayout()
        Me.SuspendLayout()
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
        'cboIDMask0
        '
        Me.cboIDMask0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboIDMask0.FormattingEnabled = True
        Me.cboIDMask0.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboIDMask0.Location = New System.Drawing.Point(357, 235)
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
        Me.cboIDMask3.Location = New System.Drawing.Point(209, 235)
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
        Me.cboIDMask2.Location = New System.Drawing.Point(259, 235)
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
        Me.cboIDMask1.Location = New System.Drawing.Point(308, 235)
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
        Me.cboIDMask4.Location = New System.Drawing.Point(160, 235)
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
        Me.cboIDMask5.Location = New System.Drawing.Point(111, 236)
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
        Me.cboIDMask6.Location = New System.Drawing.Point(61, 236)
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
        Me.cboIDMask7.Location = New System.Drawing.Point(12, 236)
        Me.cboIDMask7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboIDMask7.Name = "cboIDMask7"
        Me.cboIDMask7.Size = New System.Drawing.Size(41, 24)
        Me.cboIDMask7.TabIndex = 32
        '
        'lblIDMask
        '
        Me.lblIDMask.AutoSize = True
        Me.lblIDMask.Location = New System.Drawing.Point(57, 212)
        Me.lblIDMask.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblIDMask.Name = "lblIDMask"
        Me.lblIDMask.Size = New System.Drawing.Size(292, 17)
        Me.lblIDMask.TabIndex = 33
        Me.lblIDMask.Text = "0000 0000 0000 0000 0000 0000 0000 0000"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(156, 192)
        Me.Label28.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(99, 17)
        Me.Label28.TabIndex = 34
        Me.Label28.Text = "Divert ID Mask"
        '
        'cboID0
        '
        Me.cboID0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboID0.FormattingEnabled = True
        Me.cboID0.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "F"})
        Me.cboID0.Location = New System.Drawing.Point(357, 367)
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
        Me.cboID1.Location = New System.Drawing.Point(308, 367)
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
        Me.cboID4.Location = New System.Drawing.Point(160, 367)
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
        Me.cboID2.Location = New System.Drawing.Point(259, 367)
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
        Me.cboID5.Location = New System.Drawing.Point(111, 368)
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
        Me.cboID3.Location = New System.Drawing.Point(209, 367)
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
        Me.cboID6.Location = New System.Drawing.Point(61, 368)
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
        Me.cboID7.Location = New System.Drawing.Point(12, 368)
        Me.cboID7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboID7.Name = "cboID7"
        Me.cboID7.Size = New System.Drawing.Size(41, 24)
        Me.cboID7.TabIndex = 32
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Location = New System.Drawing.Point(57, 343)
        Me.lblID.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(292, 17)
        Me.lblID.TabIndex = 33
        Me.lblID.Text = "0000 0000 0000 0000 0000 0000 0000 0000"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(172, 321)
        Me.Label30.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(62, 17)
        Me.Label30.TabIndex = 34
        Me.Label30.Text = "Divert ID"
        '
        'btnWriteID
        '
        Me.btnWriteID.Location = New System.Drawing.Point(156, 407)
        Me.btnWriteID.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnWriteID.Name = "btnWriteID"
        Me.btnWriteID.Size = New System.Drawing.Size(100, 28)
        Me.btnWriteID.TabIndex = 35
        Me.btnWriteID.Text = "Write ID"
        Me.btnWriteID.UseVisualStyleBackColor = True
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
        'gbxIOPOperation
        '
        Me.gbxIOPOperation.Controls.Add(Me.btnSetIOPMode)
        Me.gbxIOPOperation.Controls.Add(Me.RadioIOPOperation4)
        Me.gbxIOPOperation.Controls.Add(Me.chkForceIOP)
        Me.gbxIOPOperation.Controls.Add(Me.RadioIOPOperation3)
        Me.gbxIOPOperation.Controls.Add(Me.RadioIOPOperation2)
        Me.gbxIOPOperation.Controls.Add(Me.RadioIOPOperation1)
        Me.gbxIOPOperation.Controls.Add(Me.RadioIOPOperation0)
        Me.gbxIOPOperation.Location = New System.Drawing.Point(160, 16)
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
        Me.chkChanAPolarity.Location = New System.Drawing.Point(51, 55)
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
        Me.chkChanBPolarity.Location = New System.Drawing.Point(51, 113)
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
        'btnWrite
        '
        Me.btnWrite.Location = New System.Drawing.Point(143, 268)
        Me.btnWrite.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnWrite.Name = "btnWrite"
        Me.btnWrite.Size = New System.Drawing.Size(127, 28)
        Me.btnWrite.TabIndex = 35
        Me.btnWrite.Text = "Write ID Mask"
        Me.btnWrite.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(305, 446)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 28)
        Me.btnClose.TabIndex = 43
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(197, 446)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 28)
        Me.btnCancel.TabIndex = 44
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'AdvancedTracking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(421, 489)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.chkChanBPolarity)
        Me.Controls.Add(Me.chkChanAPolarity)
        Me.Controls.Add(Me.gbxIOPOperation)
        Me.Controls.Add(Me.btnWrite)
        Me.Controls.Add(Me.btnWriteID)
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
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdvancedTracking"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Advanced Options"
        Me.gbxIOPOperation.ResumeLayout(False)
        Me.gbxIOPOperation.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents cboIDMask0 As System.Windows.Forms.ComboBox
    Friend WithEvents cboIDMask3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboIDMask2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboIDMask1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboIDMask4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboIDMask5 As System.Windows.Forms.ComboBox
    Friend WithEvents cboIDMask6 As System.Windows.Forms.ComboBox
    Friend WithEvents cboIDMask7 As System.Windows.Forms.ComboBox
    Friend WithEvents lblIDMask As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents cboID0 As System.Windows.Forms.ComboBox
    Friend WithEvents cboID1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboID4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboID2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboID5 As System.Windows.Forms.ComboBox
    Friend WithEvents cboID3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboID6 As System.Windows.Forms.ComboBox
    Friend WithEvents cboID7 As System.Windows.Forms.ComboBox
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents btnWriteID As System.Windows.Forms.Button
    Friend WithEvents chkForceIOP As System.Windows.Forms.CheckBox
    Friend WithEvents gbxIOPOperation As System.Windows.Forms.GroupBox
    Friend WithEvents RadioIOPOperation4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioIOPOperation3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioIOPOperation2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioIOPOperation1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioIOPOperation0 As System.Windows.Forms.RadioButton
    Friend WithEvents btnSetIOPMode As System.Windows.Forms.Button
    Friend WithEvents chkChanAPolarity As System.Windows.Forms.CheckBox
    Friend WithEvents chkChanBPolarity As System.Windows.Forms.CheckBox
    Friend WithEvents btnWrite As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
