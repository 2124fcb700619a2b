<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestWizard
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
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.BtnSelectFile = New System.Windows.Forms.Button()
        Me.TxtELBFile = New System.Windows.Forms.TextBox()
        Me.TxtByteValue = New System.Windows.Forms.TextBox()
        Me.TxtTotalBytes = New System.Windows.Forms.TextBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtDescription = New System.Windows.Forms.TextBox()
        Me.TxtTitle = New System.Windows.Forms.TextBox()
        Me.gbxLogic = New System.Windows.Forms.GroupBox()
        Me.lblTimer3 = New System.Windows.Forms.Label()
        Me.lblTimer2 = New System.Windows.Forms.Label()
        Me.lblTimer1 = New System.Windows.Forms.Label()
        Me.lblTimer0 = New System.Windows.Forms.Label()
        Me.lblFlags3 = New System.Windows.Forms.Label()
        Me.lblFlags2 = New System.Windows.Forms.Label()
        Me.lblFlags1 = New System.Windows.Forms.Label()
        Me.lblFlags0 = New System.Windows.Forms.Label()
        Me.lblOutState3 = New System.Windows.Forms.Label()
        Me.lblOutState2 = New System.Windows.Forms.Label()
        Me.lblOutState1 = New System.Windows.Forms.Label()
        Me.lblOutState0 = New System.Windows.Forms.Label()
        Me.lblOutDelay3 = New System.Windows.Forms.Label()
        Me.lblOutDelay2 = New System.Windows.Forms.Label()
        Me.lblOutDelay1 = New System.Windows.Forms.Label()
        Me.lblOutDelay0 = New System.Windows.Forms.Label()
        Me.lblStatePattern3 = New System.Windows.Forms.Label()
        Me.lblStatePattern2 = New System.Windows.Forms.Label()
        Me.lblStatePattern1 = New System.Windows.Forms.Label()
        Me.lblStatePattern0 = New System.Windows.Forms.Label()
        Me.lblStateMask3 = New System.Windows.Forms.Label()
        Me.lblStateMask2 = New System.Windows.Forms.Label()
        Me.lblStateMask1 = New System.Windows.Forms.Label()
        Me.lblStateMask0 = New System.Windows.Forms.Label()
        Me.lblClearPattern3 = New System.Windows.Forms.Label()
        Me.lblClearPattern2 = New System.Windows.Forms.Label()
        Me.lblClearPattern1 = New System.Windows.Forms.Label()
        Me.lblClearPattern0 = New System.Windows.Forms.Label()
        Me.lblClearMask3 = New System.Windows.Forms.Label()
        Me.lblClearMask2 = New System.Windows.Forms.Label()
        Me.lblClearMask1 = New System.Windows.Forms.Label()
        Me.lblClearMask0 = New System.Windows.Forms.Label()
        Me.lblSetPattern3 = New System.Windows.Forms.Label()
        Me.lblSetPattern2 = New System.Windows.Forms.Label()
        Me.lblSetPattern1 = New System.Windows.Forms.Label()
        Me.lblSetPattern0 = New System.Windows.Forms.Label()
        Me.lblSetMask3 = New System.Windows.Forms.Label()
        Me.lblSetMask2 = New System.Windows.Forms.Label()
        Me.lblSetMask1 = New System.Windows.Forms.Label()
        Me.lblSetMask0 = New System.Windows.Forms.Label()
        Me.UpDownWizardStep = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.UpDownObjectNumber = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtObjectType = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtObjectTop = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtObjectLeft = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtObjectWidth = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtObjectHeight = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtBorderStyle = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtBackColor = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtFontSize = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtValue = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtVisible = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtEnabled = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtObjectCaption = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtObjectCode = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtObjectID = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtIsVisible = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxLogic.SuspendLayout()
        CType(Me.UpDownWizardStep, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpDownObjectNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "elb files|*.elb"
        '
        'BtnSelectFile
        '
        Me.BtnSelectFile.Location = New System.Drawing.Point(16, 7)
        Me.BtnSelectFile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.BtnSelectFile.Name = "BtnSelectFile"
        Me.BtnSelectFile.Size = New System.Drawing.Size(100, 28)
        Me.BtnSelectFile.TabIndex = 0
        Me.BtnSelectFile.Text = "Select File"
        Me.BtnSelectFile.UseVisualStyleBackColor = True
        '
        'TxtELBFile
        '
        Me.TxtELBFile.Location = New System.Drawing.Point(16, 41)
        Me.TxtELBFile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TxtELBFile.Name = "TxtELBFile"
        Me.TxtELBFile.Size = New System.Drawing.Size(557, 22)
        Me.TxtELBFile.TabIndex = 1
        '
        'TxtByteValue
        '
        Me.TxtByteValue.Location = New System.Drawing.Point(439, 73)
        Me.TxtByteValue.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TxtByteValue.Name = "TxtByteValue"
        Me.TxtByteValue.Size = New System.Drawing.Size(135, 22)
        Me.TxtByteValue.TabIndex = 4
        '
        'TxtTotalBytes
        '
        Me.TxtTotalBytes.Location = New System.Drawing.Point(103, 73)
        Me.TxtTotalBytes.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TxtTotalBytes.Name = "TxtTotalBytes"
        Me.TxtTotalBytes.Size = New System.Drawing.Size(140, 22)
        Me.TxtTotalBytes.TabIndex = 5
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(340, 73)
        Me.NumericUpDown1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(92, 22)
        Me.NumericUpDown1.TabIndex = 6
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 76)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 17)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Total bytes:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(252, 73)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 34)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Show value" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "of byte:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtDescription
        '
        Me.TxtDescription.BackColor = System.Drawing.SystemColors.Window
        Me.TxtDescription.Location = New System.Drawing.Point(16, 123)
        Me.TxtDescription.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TxtDescription.Multiline = True
        Me.TxtDescription.Name = "TxtDescription"
        Me.TxtDescription.ReadOnly = True
        Me.TxtDescription.Size = New System.Drawing.Size(557, 91)
        Me.TxtDescription.TabIndex = 9
        '
        'TxtTitle
        '
        Me.TxtTitle.BackColor = System.Drawing.SystemColors.Window
        Me.TxtTitle.Location = New System.Drawing.Point(16, 238)
        Me.TxtTitle.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TxtTitle.Name = "TxtTitle"
        Me.TxtTitle.ReadOnly = True
        Me.TxtTitle.Size = New System.Drawing.Size(557, 22)
        Me.TxtTitle.TabIndex = 10
        '
        'gbxLogic
        '
        Me.gbxLogic.Controls.Add(Me.lblTimer3)
        Me.gbxLogic.Controls.Add(Me.lblTimer2)
        Me.gbxLogic.Controls.Add(Me.lblTimer1)
        Me.gbxLogic.Controls.Add(Me.lblTimer0)
        Me.gbxLogic.Controls.Add(Me.lblFlags3)
        Me.gbxLogic.Controls.Add(Me.lblFlags2)
        Me.gbxLogic.Controls.Add(Me.lblFlags1)
        Me.gbxLogic.Controls.Add(Me.lblFlags0)
        Me.gbxLogic.Controls.Add(Me.lblOutState3)
        Me.gbxLogic.Controls.Add(Me.lblOutState2)
        Me.gbxLogic.Controls.Add(Me.lblOutState1)
        Me.gbxLogic.Controls.Add(Me.lblOutState0)
        Me.gbxLogic.Controls.Add(Me.lblOutDelay3)
        Me.gbxLogic.Controls.Add(Me.lblOutDelay2)
        Me.gbxLogic.Controls.Add(Me.lblOutDelay1)
        Me.gbxLogic.Controls.Add(Me.lblOutDelay0)
        Me.gbxLogic.Controls.Add(Me.lblStatePattern3)
        Me.gbxLogic.Controls.Add(Me.lblStatePattern2)
        Me.gbxLogic.Controls.Add(Me.lblStatePattern1)
        Me.gbxLogic.Controls.Add(Me.lblStatePattern0)
        Me.gbxLogic.Controls.Add(Me.lblStateMask3)
        Me.gbxLogic.Controls.Add(Me.lblStateMask2)
        Me.gbxLogic.Controls.Add(Me.lblStateMask1)
        Me.gbxLogic.Controls.Add(Me.lblStateMask0)
        Me.gbxLogic.Controls.Add(Me.lblClearPattern3)
        Me.gbxLogic.Controls.Add(Me.lblClearPattern2)
        Me.gbxLogic.Controls.Add(Me.lblClearPattern1)
        Me.gbxLogic.Controls.Add(Me.lblClearPattern0)
        Me.gbxLogic.Controls.Add(Me.lblClearMask3)
        Me.gbxLogic.Controls.Add(Me.lblClearMask2)
        Me.gbxLogic.Controls.Add(Me.lblClearMask1)
        Me.gbxLogic.Controls.Add(Me.lblClearMask0)
        Me.gbxLogic.Controls.Add(Me.lblSetPattern3)
        Me.gbxLogic.Controls.Add(Me.lblSetPattern2)
        Me.gbxLogic.Controls.Add(Me.lblSetPattern1)
        Me.gbxLogic.Controls.Add(Me.lblSetPattern0)
        Me.gbxLogic.Controls.Add(Me.lblSetMask3)
        Me.gbxLogic.Controls.Add(Me.lblSetMask2)
        Me.gbxLogic.Controls.Add(Me.lblSetMask1)
        Me.gbxLogic.Controls.Add(Me.lblSetMask0)
        Me.gbxLogic.Location = New System.Drawing.Point(245, 262)
        Me.gbxLogic.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gbxLogic.Name = "gbxLogic"
        Me.gbxLogic.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gbxLogic.Size = New System.Drawing.Size(329, 177)
        Me.gbxLogic.TabIndex = 12
        Me.gbxLogic.TabStop = False
        '
        'lblTimer3
        '
        Me.lblTimer3.AutoSize = True
        Me.lblTimer3.Location = New System.Drawing.Point(249, 158)
        Me.lblTimer3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTimer3.MinimumSize = New System.Drawing.Size(73, 16)
        Me.lblTimer3.Name = "lblTimer3"
        Me.lblTimer3.Size = New System.Drawing.Size(73, 17)
        Me.lblTimer3.TabIndex = 38
        Me.lblTimer3.Text = "0"
        Me.lblTimer3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTimer2
        '
        Me.lblTimer2.AutoSize = True
        Me.lblTimer2.Location = New System.Drawing.Point(168, 158)
        Me.lblTimer2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTimer2.MinimumSize = New System.Drawing.Size(73, 16)
        Me.lblTimer2.Name = "lblTimer2"
        Me.lblTimer2.Size = New System.Drawing.Size(73, 17)
        Me.lblTimer2.TabIndex = 37
        Me.lblTimer2.Text = "0"
        Me.lblTimer2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTimer1
        '
        Me.lblTimer1.AutoSize = True
        Me.lblTimer1.Location = New System.Drawing.Point(87, 158)
        Me.lblTimer1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTimer1.MinimumSize = New System.Drawing.Size(73, 16)
        Me.lblTimer1.Name = "lblTimer1"
        Me.lblTimer1.Size = New System.Drawing.Size(73, 17)
        Me.lblTimer1.TabIndex = 39
        Me.lblTimer1.Text = "0"
        Me.lblTimer1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTimer0
        '
        Me.lblTimer0.AutoSize = True
        Me.lblTimer0.Location = New System.Drawing.Point(5, 158)
        Me.lblTimer0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTimer0.MinimumSize = New System.Drawing.Size(73, 16)
        Me.lblTimer0.Name = "lblTimer0"
        Me.lblTimer0.Size = New System.Drawing.Size(73, 17)
        Me.lblTimer0.TabIndex = 41
        Me.lblTimer0.Text = "0"
        Me.lblTimer0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFlags3
        '
        Me.lblFlags3.AutoSize = True
        Me.lblFlags3.Location = New System.Drawing.Point(249, 142)
        Me.lblFlags3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFlags3.Name = "lblFlags3"
        Me.lblFlags3.Size = New System.Drawing.Size(72, 17)
        Me.lblFlags3.TabIndex = 40
        Me.lblFlags3.Text = "00000000"
        '
        'lblFlags2
        '
        Me.lblFlags2.AutoSize = True
        Me.lblFlags2.Location = New System.Drawing.Point(168, 142)
        Me.lblFlags2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFlags2.Name = "lblFlags2"
        Me.lblFlags2.Size = New System.Drawing.Size(72, 17)
        Me.lblFlags2.TabIndex = 33
        Me.lblFlags2.Text = "00000000"
        '
        'lblFlags1
        '
        Me.lblFlags1.AutoSize = True
        Me.lblFlags1.Location = New System.Drawing.Point(87, 142)
        Me.lblFlags1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFlags1.Name = "lblFlags1"
        Me.lblFlags1.Size = New System.Drawing.Size(72, 17)
        Me.lblFlags1.TabIndex = 32
        Me.lblFlags1.Text = "00000000"
        '
        'lblFlags0
        '
        Me.lblFlags0.AutoSize = True
        Me.lblFlags0.Location = New System.Drawing.Point(5, 142)
        Me.lblFlags0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFlags0.Name = "lblFlags0"
        Me.lblFlags0.Size = New System.Drawing.Size(72, 17)
        Me.lblFlags0.TabIndex = 34
        Me.lblFlags0.Text = "00000000"
        '
        'lblOutState3
        '
        Me.lblOutState3.AutoSize = True
        Me.lblOutState3.Location = New System.Drawing.Point(249, 126)
        Me.lblOutState3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOutState3.Name = "lblOutState3"
        Me.lblOutState3.Size = New System.Drawing.Size(72, 17)
        Me.lblOutState3.TabIndex = 36
        Me.lblOutState3.Text = "00000000"
        '
        'lblOutState2
        '
        Me.lblOutState2.AutoSize = True
        Me.lblOutState2.Location = New System.Drawing.Point(168, 126)
        Me.lblOutState2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOutState2.Name = "lblOutState2"
        Me.lblOutState2.Size = New System.Drawing.Size(72, 17)
        Me.lblOutState2.TabIndex = 35
        Me.lblOutState2.Text = "00000000"
        '
        'lblOutState1
        '
        Me.lblOutState1.AutoSize = True
        Me.lblOutState1.Location = New System.Drawing.Point(87, 126)
        Me.lblOutState1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOutState1.Name = "lblOutState1"
        Me.lblOutState1.Size = New System.Drawing.Size(72, 17)
        Me.lblOutState1.TabIndex = 48
        Me.lblOutState1.Text = "00000000"
        '
        'lblOutState0
        '
        Me.lblOutState0.AutoSize = True
        Me.lblOutState0.Location = New System.Drawing.Point(5, 126)
        Me.lblOutState0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOutState0.Name = "lblOutState0"
        Me.lblOutState0.Size = New System.Drawing.Size(72, 17)
        Me.lblOutState0.TabIndex = 47
        Me.lblOutState0.Text = "00000000"
        '
        'lblOutDelay3
        '
        Me.lblOutDelay3.AutoSize = True
        Me.lblOutDelay3.Location = New System.Drawing.Point(249, 110)
        Me.lblOutDelay3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOutDelay3.Name = "lblOutDelay3"
        Me.lblOutDelay3.Size = New System.Drawing.Size(72, 17)
        Me.lblOutDelay3.TabIndex = 49
        Me.lblOutDelay3.Text = "00000000"
        '
        'lblOutDelay2
        '
        Me.lblOutDelay2.AutoSize = True
        Me.lblOutDelay2.Location = New System.Drawing.Point(168, 110)
        Me.lblOutDelay2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOutDelay2.Name = "lblOutDelay2"
        Me.lblOutDelay2.Size = New System.Drawing.Size(72, 17)
        Me.lblOutDelay2.TabIndex = 51
        Me.lblOutDelay2.Text = "00000000"
        '
        'lblOutDelay1
        '
        Me.lblOutDelay1.AutoSize = True
        Me.lblOutDelay1.Location = New System.Drawing.Point(87, 110)
        Me.lblOutDelay1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOutDelay1.Name = "lblOutDelay1"
        Me.lblOutDelay1.Size = New System.Drawing.Size(72, 17)
        Me.lblOutDelay1.TabIndex = 50
        Me.lblOutDelay1.Text = "00000000"
        '
        'lblOutDelay0
        '
        Me.lblOutDelay0.AutoSize = True
        Me.lblOutDelay0.Location = New System.Drawing.Point(5, 110)
        Me.lblOutDelay0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOutDelay0.Name = "lblOutDelay0"
        Me.lblOutDelay0.Size = New System.Drawing.Size(72, 17)
        Me.lblOutDelay0.TabIndex = 43
        Me.lblOutDelay0.Text = "00000000"
        '
        'lblStatePattern3
        '
        Me.lblStatePattern3.AutoSize = True
        Me.lblStatePattern3.Location = New System.Drawing.Point(249, 94)
        Me.lblStatePattern3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStatePattern3.Name = "lblStatePattern3"
        Me.lblStatePattern3.Size = New System.Drawing.Size(72, 17)
        Me.lblStatePattern3.TabIndex = 42
        Me.lblStatePattern3.Text = "00000000"
        '
        'lblStatePattern2
        '
        Me.lblStatePattern2.AutoSize = True
        Me.lblStatePattern2.Location = New System.Drawing.Point(168, 94)
        Me.lblStatePattern2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStatePattern2.Name = "lblStatePattern2"
        Me.lblStatePattern2.Size = New System.Drawing.Size(72, 17)
        Me.lblStatePattern2.TabIndex = 44
        Me.lblStatePattern2.Text = "00000000"
        '
        'lblStatePattern1
        '
        Me.lblStatePattern1.AutoSize = True
        Me.lblStatePattern1.Location = New System.Drawing.Point(87, 94)
        Me.lblStatePattern1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStatePattern1.Name = "lblStatePattern1"
        Me.lblStatePattern1.Size = New System.Drawing.Size(72, 17)
        Me.lblStatePattern1.TabIndex = 46
        Me.lblStatePattern1.Text = "00000000"
        '
        'lblStatePattern0
        '
        Me.lblStatePattern0.AutoSize = True
        Me.lblStatePattern0.Location = New System.Drawing.Point(5, 94)
        Me.lblStatePattern0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStatePattern0.Name = "lblStatePattern0"
        Me.lblStatePattern0.Size = New System.Drawing.Size(72, 17)
        Me.lblStatePattern0.TabIndex = 45
        Me.lblStatePattern0.Text = "00000000"
        '
        'lblStateMask3
        '
        Me.lblStateMask3.AutoSize = True
        Me.lblStateMask3.Location = New System.Drawing.Point(249, 78)
        Me.lblStateMask3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStateMask3.Name = "lblStateMask3"
        Me.lblStateMask3.Size = New System.Drawing.Size(72, 17)
        Me.lblStateMask3.TabIndex = 18
        Me.lblStateMask3.Text = "00000000"
        '
        'lblStateMask2
        '
        Me.lblStateMask2.AutoSize = True
        Me.lblStateMask2.Location = New System.Drawing.Point(168, 78)
        Me.lblStateMask2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStateMask2.Name = "lblStateMask2"
        Me.lblStateMask2.Size = New System.Drawing.Size(72, 17)
        Me.lblStateMask2.TabIndex = 17
        Me.lblStateMask2.Text = "00000000"
        '
        'lblStateMask1
        '
        Me.lblStateMask1.AutoSize = True
        Me.lblStateMask1.Location = New System.Drawing.Point(87, 78)
        Me.lblStateMask1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStateMask1.Name = "lblStateMask1"
        Me.lblStateMask1.Size = New System.Drawing.Size(72, 17)
        Me.lblStateMask1.TabIndex = 19
        Me.lblStateMask1.Text = "00000000"
        '
        'lblStateMask0
        '
        Me.lblStateMask0.AutoSize = True
        Me.lblStateMask0.Location = New System.Drawing.Point(5, 78)
        Me.lblStateMask0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStateMask0.Name = "lblStateMask0"
        Me.lblStateMask0.Size = New System.Drawing.Size(72, 17)
        Me.lblStateMask0.TabIndex = 21
        Me.lblStateMask0.Text = "00000000"
        '
        'lblClearPattern3
        '
        Me.lblClearPattern3.AutoSize = True
        Me.lblClearPattern3.Location = New System.Drawing.Point(249, 62)
        Me.lblClearPattern3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblClearPattern3.Name = "lblClearPattern3"
        Me.lblClearPattern3.Size = New System.Drawing.Size(72, 17)
        Me.lblClearPattern3.TabIndex = 20
        Me.lblClearPattern3.Text = "00000000"
        '
        'lblClearPattern2
        '
        Me.lblClearPattern2.AutoSize = True
        Me.lblClearPattern2.Location = New System.Drawing.Point(168, 62)
        Me.lblClearPattern2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblClearPattern2.Name = "lblClearPattern2"
        Me.lblClearPattern2.Size = New System.Drawing.Size(72, 17)
        Me.lblClearPattern2.TabIndex = 13
        Me.lblClearPattern2.Text = "00000000"
        '
        'lblClearPattern1
        '
        Me.lblClearPattern1.AutoSize = True
        Me.lblClearPattern1.Location = New System.Drawing.Point(87, 62)
        Me.lblClearPattern1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblClearPattern1.Name = "lblClearPattern1"
        Me.lblClearPattern1.Size = New System.Drawing.Size(72, 17)
        Me.lblClearPattern1.TabIndex = 12
        Me.lblClearPattern1.Text = "00000000"
        '
        'lblClearPattern0
        '
        Me.lblClearPattern0.AutoSize = True
        Me.lblClearPattern0.Location = New System.Drawing.Point(5, 62)
        Me.lblClearPattern0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblClearPattern0.Name = "lblClearPattern0"
        Me.lblClearPattern0.Size = New System.Drawing.Size(72, 17)
        Me.lblClearPattern0.TabIndex = 14
        Me.lblClearPattern0.Text = "00000000"
        '
        'lblClearMask3
        '
        Me.lblClearMask3.AutoSize = True
        Me.lblClearMask3.Location = New System.Drawing.Point(249, 46)
        Me.lblClearMask3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblClearMask3.Name = "lblClearMask3"
        Me.lblClearMask3.Size = New System.Drawing.Size(72, 17)
        Me.lblClearMask3.TabIndex = 16
        Me.lblClearMask3.Text = "00000000"
        '
        'lblClearMask2
        '
        Me.lblClearMask2.AutoSize = True
        Me.lblClearMask2.Location = New System.Drawing.Point(168, 46)
        Me.lblClearMask2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblClearMask2.Name = "lblClearMask2"
        Me.lblClearMask2.Size = New System.Drawing.Size(72, 17)
        Me.lblClearMask2.TabIndex = 15
        Me.lblClearMask2.Text = "00000000"
        '
        'lblClearMask1
        '
        Me.lblClearMask1.AutoSize = True
        Me.lblClearMask1.Location = New System.Drawing.Point(87, 46)
        Me.lblClearMask1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblClearMask1.Name = "lblClearMask1"
        Me.lblClearMask1.Size = New System.Drawing.Size(72, 17)
        Me.lblClearMask1.TabIndex = 28
        Me.lblClearMask1.Text = "00000000"
        '
        'lblClearMask0
        '
        Me.lblClearMask0.AutoSize = True
        Me.lblClearMask0.Location = New System.Drawing.Point(5, 46)
        Me.lblClearMask0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblClearMask0.Name = "lblClearMask0"
        Me.lblClearMask0.Size = New System.Drawing.Size(72, 17)
        Me.lblClearMask0.TabIndex = 27
        Me.lblClearMask0.Text = "00000000"
        '
        'lblSetPattern3
        '
        Me.lblSetPattern3.AutoSize = True
        Me.lblSetPattern3.Location = New System.Drawing.Point(249, 30)
        Me.lblSetPattern3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSetPattern3.Name = "lblSetPattern3"
        Me.lblSetPattern3.Size = New System.Drawing.Size(72, 17)
        Me.lblSetPattern3.TabIndex = 29
        Me.lblSetPattern3.Text = "00000000"
        '
        'lblSetPattern2
        '
        Me.lblSetPattern2.AutoSize = True
        Me.lblSetPattern2.Location = New System.Drawing.Point(168, 30)
        Me.lblSetPattern2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSetPattern2.Name = "lblSetPattern2"
        Me.lblSetPattern2.Size = New System.Drawing.Size(72, 17)
        Me.lblSetPattern2.TabIndex = 31
        Me.lblSetPattern2.Text = "00000000"
        '
        'lblSetPattern1
        '
        Me.lblSetPattern1.AutoSize = True
        Me.lblSetPattern1.Location = New System.Drawing.Point(87, 30)
        Me.lblSetPattern1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSetPattern1.Name = "lblSetPattern1"
        Me.lblSetPattern1.Size = New System.Drawing.Size(72, 17)
        Me.lblSetPattern1.TabIndex = 30
        Me.lblSetPattern1.Text = "00000000"
        '
        'lblSetPattern0
        '
        Me.lblSetPattern0.AutoSize = True
        Me.lblSetPattern0.Location = New System.Drawing.Point(5, 30)
        Me.lblSetPattern0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSetPattern0.Name = "lblSetPattern0"
        Me.lblSetPattern0.Size = New System.Drawing.Size(72, 17)
        Me.lblSetPattern0.TabIndex = 23
        Me.lblSetPattern0.Text = "00000000"
        '
        'lblSetMask3
        '
        Me.lblSetMask3.AutoSize = True
        Me.lblSetMask3.Location = New System.Drawing.Point(249, 14)
        Me.lblSetMask3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSetMask3.Name = "lblSetMask3"
        Me.lblSetMask3.Size = New System.Drawing.Size(72, 17)
        Me.lblSetMask3.TabIndex = 22
        Me.lblSetMask3.Text = "00000000"
        '
        'lblSetMask2
        '
        Me.lblSetMask2.AutoSize = True
        Me.lblSetMask2.Location = New System.Drawing.Point(168, 14)
        Me.lblSetMask2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSetMask2.Name = "lblSetMask2"
        Me.lblSetMask2.Size = New System.Drawing.Size(72, 17)
        Me.lblSetMask2.TabIndex = 24
        Me.lblSetMask2.Text = "00000000"
        '
        'lblSetMask1
        '
        Me.lblSetMask1.AutoSize = True
        Me.lblSetMask1.Location = New System.Drawing.Point(87, 14)
        Me.lblSetMask1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSetMask1.Name = "lblSetMask1"
        Me.lblSetMask1.Size = New System.Drawing.Size(72, 17)
        Me.lblSetMask1.TabIndex = 26
        Me.lblSetMask1.Text = "00000000"
        '
        'lblSetMask0
        '
        Me.lblSetMask0.AutoSize = True
        Me.lblSetMask0.Location = New System.Drawing.Point(5, 14)
        Me.lblSetMask0.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSetMask0.Name = "lblSetMask0"
        Me.lblSetMask0.Size = New System.Drawing.Size(72, 17)
        Me.lblSetMask0.TabIndex = 25
        Me.lblSetMask0.Text = "00000000"
        '
        'UpDownWizardStep
        '
        Me.UpDownWizardStep.Location = New System.Drawing.Point(148, 276)
        Me.UpDownWizardStep.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UpDownWizardStep.Name = "UpDownWizardStep"
        Me.UpDownWizardStep.Size = New System.Drawing.Size(77, 22)
        Me.UpDownWizardStep.TabIndex = 13
        Me.UpDownWizardStep.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(49, 278)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 17)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Wizard Step:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UpDownObjectNumber
        '
        Me.UpDownObjectNumber.Location = New System.Drawing.Point(148, 315)
        Me.UpDownObjectNumber.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.UpDownObjectNumber.Name = "UpDownObjectNumber"
        Me.UpDownObjectNumber.Size = New System.Drawing.Size(77, 22)
        Me.UpDownObjectNumber.TabIndex = 15
        Me.UpDownObjectNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(32, 318)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(107, 17)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Object Number:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtObjectType
        '
        Me.txtObjectType.BackColor = System.Drawing.SystemColors.Window
        Me.txtObjectType.Location = New System.Drawing.Point(133, 352)
        Me.txtObjectType.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtObjectType.Name = "txtObjectType"
        Me.txtObjectType.ReadOnly = True
        Me.txtObjectType.Size = New System.Drawing.Size(91, 22)
        Me.txtObjectType.TabIndex = 16
        Me.txtObjectType.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(35, 356)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(89, 17)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = "Object Type:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtObjectTop
        '
        Me.txtObjectTop.BackColor = System.Drawing.SystemColors.Window
        Me.txtObjectTop.Location = New System.Drawing.Point(16, 470)
        Me.txtObjectTop.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtObjectTop.Name = "txtObjectTop"
        Me.txtObjectTop.ReadOnly = True
        Me.txtObjectTop.Size = New System.Drawing.Size(44, 22)
        Me.txtObjectTop.TabIndex = 18
        Me.txtObjectTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 450)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 17)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Top"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtObjectLeft
        '
        Me.txtObjectLeft.BackColor = System.Drawing.SystemColors.Window
        Me.txtObjectLeft.Location = New System.Drawing.Point(71, 470)
        Me.txtObjectLeft.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtObjectLeft.Name = "txtObjectLeft"
        Me.txtObjectLeft.ReadOnly = True
        Me.txtObjectLeft.Size = New System.Drawing.Size(44, 22)
        Me.txtObjectLeft.TabIndex = 18
        Me.txtObjectLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(75, 450)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 17)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "Left"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtObjectWidth
        '
        Me.txtObjectWidth.BackColor = System.Drawing.SystemColors.Window
        Me.txtObjectWidth.Location = New System.Drawing.Point(124, 470)
        Me.txtObjectWidth.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtObjectWidth.Name = "txtObjectWidth"
        Me.txtObjectWidth.ReadOnly = True
        Me.txtObjectWidth.Size = New System.Drawing.Size(44, 22)
        Me.txtObjectWidth.TabIndex = 18
        Me.txtObjectWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(124, 450)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(44, 17)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Width"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtObjectHeight
        '
        Me.txtObjectHeight.BackColor = System.Drawing.SystemColors.Window
        Me.txtObjectHeight.Location = New System.Drawing.Point(179, 470)
        Me.txtObjectHeight.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtObjectHeight.Name = "txtObjectHeight"
        Me.txtObjectHeight.ReadOnly = True
        Me.txtObjectHeight.Size = New System.Drawing.Size(44, 22)
        Me.txtObjectHeight.TabIndex = 18
        Me.txtObjectHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(175, 450)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 17)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Height"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtBorderStyle
        '
        Me.txtBorderStyle.BackColor = System.Drawing.SystemColors.Window
        Me.txtBorderStyle.Location = New System.Drawing.Point(16, 523)
        Me.txtBorderStyle.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtBorderStyle.Name = "txtBorderStyle"
        Me.txtBorderStyle.ReadOnly = True
        Me.txtBorderStyle.Size = New System.Drawing.Size(88, 22)
        Me.txtBorderStyle.TabIndex = 18
        Me.txtBorderStyle.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 503)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(82, 17)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "BorderStyle"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtBackColor
        '
        Me.txtBackColor.BackColor = System.Drawing.SystemColors.Window
        Me.txtBackColor.Location = New System.Drawing.Point(111, 523)
        Me.txtBackColor.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtBackColor.Name = "txtBackColor"
        Me.txtBackColor.ReadOnly = True
        Me.txtBackColor.Size = New System.Drawing.Size(88, 22)
        Me.txtBackColor.TabIndex = 18
        Me.txtBackColor.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(119, 503)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 17)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "BackColor"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtFontSize
        '
        Me.txtFontSize.BackColor = System.Drawing.SystemColors.Window
        Me.txtFontSize.Location = New System.Drawing.Point(205, 523)
        Me.txtFontSize.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtFontSize.Name = "txtFontSize"
        Me.txtFontSize.ReadOnly = True
        Me.txtFontSize.Size = New System.Drawing.Size(88, 22)
        Me.txtFontSize.TabIndex = 18
        Me.txtFontSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(217, 503)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(63, 17)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "FontSize"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtValue
        '
        Me.txtValue.BackColor = System.Drawing.SystemColors.Window
        Me.txtValue.Location = New System.Drawing.Point(299, 523)
        Me.txtValue.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.ReadOnly = True
        Me.txtValue.Size = New System.Drawing.Size(88, 22)
        Me.txtValue.TabIndex = 18
        Me.txtValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(320, 503)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(44, 17)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "Value"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtVisible
        '
        Me.txtVisible.BackColor = System.Drawing.SystemColors.Window
        Me.txtVisible.Location = New System.Drawing.Point(392, 523)
        Me.txtVisible.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtVisible.Name = "txtVisible"
        Me.txtVisible.ReadOnly = True
        Me.txtVisible.Size = New System.Drawing.Size(88, 22)
        Me.txtVisible.TabIndex = 18
        Me.txtVisible.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(412, 503)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(49, 17)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "Visible"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'txtEnabled
        '
        Me.txtEnabled.BackColor = System.Drawing.SystemColors.Window
        Me.txtEnabled.Location = New System.Drawing.Point(485, 523)
        Me.txtEnabled.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtEnabled.Name = "txtEnabled"
        Me.txtEnabled.ReadOnly = True
        Me.txtEnabled.Size = New System.Drawing.Size(88, 22)
        Me.txtEnabled.TabIndex = 18
        Me.txtEnabled.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(499, 503)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(60, 17)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "Enabled"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(21, 106)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(127, 17)
        Me.Label16.TabIndex = 20
        Me.Label16.Text = "Wizard Description"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(21, 220)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(83, 17)
        Me.Label17.TabIndex = 20
        Me.Label17.Text = "Wizard Title"
        '
        'txtObjectCaption
        '
        Me.txtObjectCaption.BackColor = System.Drawing.SystemColors.Window
        Me.txtObjectCaption.Location = New System.Drawing.Point(17, 570)
        Me.txtObjectCaption.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtObjectCaption.Multiline = True
        Me.txtObjectCaption.Name = "txtObjectCaption"
        Me.txtObjectCaption.ReadOnly = True
        Me.txtObjectCaption.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObjectCaption.Size = New System.Drawing.Size(556, 66)
        Me.txtObjectCaption.TabIndex = 21
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(21, 554)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(137, 17)
        Me.Label18.TabIndex = 20
        Me.Label18.Text = "Object Caption (text)"
        '
        'txtObjectCode
        '
        Me.txtObjectCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtObjectCode.Location = New System.Drawing.Point(20, 658)
        Me.txtObjectCode.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtObjectCode.Multiline = True
        Me.txtObjectCode.Name = "txtObjectCode"
        Me.txtObjectCode.ReadOnly = True
        Me.txtObjectCode.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtObjectCode.Size = New System.Drawing.Size(553, 207)
        Me.txtObjectCode.TabIndex = 22
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(21, 642)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(86, 17)
        Me.Label19.TabIndex = 20
        Me.Label19.Text = "Object Code"
        '
        'txtObjectID
        '
        Me.txtObjectID.BackColor = System.Drawing.SystemColors.Window
        Me.txtObjectID.Location = New System.Drawing.Point(135, 386)
        Me.txtObjectID.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtObjectID.Name = "txtObjectID"
        Me.txtObjectID.ReadOnly = True
        Me.txtObjectID.Size = New System.Drawing.Size(88, 22)
        Me.txtObjectID.TabIndex = 23
        Me.txtObjectID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label20
        '
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(53, 390)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(70, 17)
        Me.Label20.TabIndex = 24
        Me.Label20.Text = "Object ID:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtIsVisible
        '
        Me.txtIsVisible.BackColor = System.Drawing.SystemColors.Window
        Me.txtIsVisible.Location = New System.Drawing.Point(135, 422)
        Me.txtIsVisible.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtIsVisible.Name = "txtIsVisible"
        Me.txtIsVisible.ReadOnly = True
        Me.txtIsVisible.Size = New System.Drawing.Size(88, 22)
        Me.txtIsVisible.TabIndex = 25
        Me.txtIsVisible.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(53, 426)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(67, 17)
        Me.Label21.TabIndex = 26
        Me.Label21.Text = "Is Vislble:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TestWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(591, 879)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.txtIsVisible)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.txtObjectID)
        Me.Controls.Add(Me.txtObjectCode)
        Me.Controls.Add(Me.txtObjectCaption)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtObjectHeight)
        Me.Controls.Add(Me.txtObjectWidth)
        Me.Controls.Add(Me.txtObjectLeft)
        Me.Controls.Add(Me.txtEnabled)
        Me.Controls.Add(Me.txtVisible)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.txtFontSize)
        Me.Controls.Add(Me.txtBackColor)
        Me.Controls.Add(Me.txtBorderStyle)
        Me.Controls.Add(Me.txtObjectTop)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtObjectType)
        Me.Controls.Add(Me.UpDownObjectNumber)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.UpDownWizardStep)
        Me.Controls.Add(Me.gbxLogic)
        Me.Controls.Add(Me.TxtTitle)
        Me.Controls.Add(Me.TxtDescription)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.NumericUpDown1)
        Me.Controls.Add(Me.TxtTotalBytes)
        Me.Controls.Add(Me.TxtByteValue)
        Me.Controls.Add(Me.TxtELBFile)
        Me.Controls.Add(Me.BtnSelectFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TestWizard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "TestWizard"
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxLogic.ResumeLayout(False)
        Me.gbxLogic.PerformLayout()
        CType(Me.UpDownWizardStep, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpDownObjectNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents BtnSelectFile As System.Windows.Forms.Button
    Friend WithEvents TxtELBFile As System.Windows.Forms.TextBox
    Friend WithEvents TxtByteValue As System.Windows.Forms.TextBox
    Friend WithEvents TxtTotalBytes As System.Windows.Forms.TextBox
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtDescription As System.Windows.Forms.TextBox
    Friend WithEvents TxtTitle As System.Windows.Forms.TextBox
    Friend WithEvents gbxLogic As System.Windows.Forms.GroupBox
    Friend WithEvents lblTimer3 As System.Windows.Forms.Label
    Friend WithEvents lblTimer2 As System.Windows.Forms.Label
    Friend WithEvents lblTimer1 As System.Windows.Forms.Label
    Friend WithEvents lblTimer0 As System.Windows.Forms.Label
    Friend WithEvents lblFlags3 As System.Windows.Forms.Label
    Friend WithEvents lblFlags2 As System.Windows.Forms.Label
    Friend WithEvents lblFlags1 As System.Windows.Forms.Label
    Friend WithEvents lblFlags0 As System.Windows.Forms.Label
    Friend WithEvents lblOutState3 As System.Windows.Forms.Label
    Friend WithEvents lblOutState2 As System.Windows.Forms.Label
    Friend WithEvents lblOutState1 As System.Windows.Forms.Label
    Friend WithEvents lblOutState0 As System.Windows.Forms.Label
    Friend WithEvents lblOutDelay3 As System.Windows.Forms.Label
    Friend WithEvents lblOutDelay2 As System.Windows.Forms.Label
    Friend WithEvents lblOutDelay1 As System.Windows.Forms.Label
    Friend WithEvents lblOutDelay0 As System.Windows.Forms.Label
    Friend WithEvents lblStatePattern3 As System.Windows.Forms.Label
    Friend WithEvents lblStatePattern2 As System.Windows.Forms.Label
    Friend WithEvents lblStatePattern1 As System.Windows.Forms.Label
    Friend WithEvents lblStatePattern0 As System.Windows.Forms.Label
    Friend WithEvents lblStateMask3 As System.Windows.Forms.Label
    Friend WithEvents lblStateMask2 As System.Windows.Forms.Label
    Friend WithEvents lblStateMask1 As System.Windows.Forms.Label
    Friend WithEvents lblStateMask0 As System.Windows.Forms.Label
    Friend WithEvents lblClearPattern3 As System.Windows.Forms.Label
    Friend WithEvents lblClearPattern2 As System.Windows.Forms.Label
    Friend WithEvents lblClearPattern1 As System.Windows.Forms.Label
    Friend WithEvents lblClearPattern0 As System.Windows.Forms.Label
    Friend WithEvents lblClearMask3 As System.Windows.Forms.Label
    Friend WithEvents lblClearMask2 As System.Windows.Forms.Label
    Friend WithEvents lblClearMask1 As System.Windows.Forms.Label
    Friend WithEvents lblClearMask0 As System.Windows.Forms.Label
    Friend WithEvents lblSetPattern3 As System.Windows.Forms.Label
    Friend WithEvents lblSetPattern2 As System.Windows.Forms.Label
    Friend WithEvents lblSetPattern1 As System.Windows.Forms.Label
    Friend WithEvents lblSetPattern0 As System.Windows.Forms.Label
    Friend WithEvents lblSetMask3 As System.Windows.Forms.Label
    Friend WithEvents lblSetMask2 As System.Windows.Forms.Label
    Friend WithEvents lblSetMask1 As System.Windows.Forms.Label
    Friend WithEvents lblSetMask0 As System.Windows.Forms.Label
    Friend WithEvents UpDownWizardStep As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UpDownObjectNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtObjectType As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtObjectTop As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtObjectLeft As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtObjectWidth As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtObjectHeight As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtBorderStyle As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtBackColor As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtFontSize As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtVisible As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtEnabled As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtObjectCaption As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtObjectCode As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtObjectID As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtIsVisible As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
End Class
