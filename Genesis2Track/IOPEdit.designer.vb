<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IOPEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IOPEdit))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.lbl_IOPChannel1 = New System.Windows.Forms.Label
        Me.cbo_IOP1 = New System.Windows.Forms.ComboBox
        Me.cbo_IOP3 = New System.Windows.Forms.ComboBox
        Me.lbl_IOPChannel3 = New System.Windows.Forms.Label
        Me.cbo_IOP5 = New System.Windows.Forms.ComboBox
        Me.lbl_IOPChannel5 = New System.Windows.Forms.Label
        Me.cbo_IOP7 = New System.Windows.Forms.ComboBox
        Me.lbl_IOPChannel7 = New System.Windows.Forms.Label
        Me.cbo_IOP2 = New System.Windows.Forms.ComboBox
        Me.lbl_IOPChannel2 = New System.Windows.Forms.Label
        Me.cbo_IOP4 = New System.Windows.Forms.ComboBox
        Me.lbl_IOPChannel4 = New System.Windows.Forms.Label
        Me.cbo_IOP6 = New System.Windows.Forms.ComboBox
        Me.lbl_IOPChannel6 = New System.Windows.Forms.Label
        Me.cbo_IOP8 = New System.Windows.Forms.ComboBox
        Me.lbl_IOPChannel8 = New System.Windows.Forms.Label
        Me.gbx_OutputPolarity = New System.Windows.Forms.GroupBox
        Me.lbl_OutputText = New System.Windows.Forms.Label
        Me.chk_AuxOutPolarity = New System.Windows.Forms.CheckBox
        Me.chk_BlockedStoppedPolarity = New System.Windows.Forms.CheckBox
        Me.chk_TransOutPolarity = New System.Windows.Forms.CheckBox
        Me.chk_LogicOutPolarity = New System.Windows.Forms.CheckBox
        Me.gbx_ZoneStopPolarity = New System.Windows.Forms.GroupBox
        Me.chk_ZoneStopPolarity = New System.Windows.Forms.CheckBox
        Me.lbl_ZoneStopText = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.gbx_OutputPolarity.SuspendLayout()
        Me.gbx_ZoneStopPolarity.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(485, 372)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 36)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(4, 4)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Save"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(101, 4)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'lbl_IOPChannel1
        '
        Me.lbl_IOPChannel1.AutoSize = True
        Me.lbl_IOPChannel1.Location = New System.Drawing.Point(19, 12)
        Me.lbl_IOPChannel1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_IOPChannel1.Name = "lbl_IOPChannel1"
        Me.lbl_IOPChannel1.Size = New System.Drawing.Size(99, 17)
        Me.lbl_IOPChannel1.TabIndex = 1
        Me.lbl_IOPChannel1.Text = "IOP Channel 1"
        '
        'cbo_IOP1
        '
        Me.cbo_IOP1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_IOP1.FormattingEnabled = True
        Me.cbo_IOP1.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.cbo_IOP1.Location = New System.Drawing.Point(21, 30)
        Me.cbo_IOP1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbo_IOP1.Name = "cbo_IOP1"
        Me.cbo_IOP1.Size = New System.Drawing.Size(192, 24)
        Me.cbo_IOP1.TabIndex = 2
        '
        'cbo_IOP3
        '
        Me.cbo_IOP3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_IOP3.FormattingEnabled = True
        Me.cbo_IOP3.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.cbo_IOP3.Location = New System.Drawing.Point(21, 94)
        Me.cbo_IOP3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbo_IOP3.Name = "cbo_IOP3"
        Me.cbo_IOP3.Size = New System.Drawing.Size(192, 24)
        Me.cbo_IOP3.TabIndex = 4
        '
        'lbl_IOPChannel3
        '
        Me.lbl_IOPChannel3.AutoSize = True
        Me.lbl_IOPChannel3.Location = New System.Drawing.Point(19, 76)
        Me.lbl_IOPChannel3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_IOPChannel3.Name = "lbl_IOPChannel3"
        Me.lbl_IOPChannel3.Size = New System.Drawing.Size(99, 17)
        Me.lbl_IOPChannel3.TabIndex = 3
        Me.lbl_IOPChannel3.Text = "IOP Channel 3"
        '
        'cbo_IOP5
        '
        Me.cbo_IOP5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_IOP5.FormattingEnabled = True
        Me.cbo_IOP5.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.cbo_IOP5.Location = New System.Drawing.Point(21, 162)
        Me.cbo_IOP5.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbo_IOP5.Name = "cbo_IOP5"
        Me.cbo_IOP5.Size = New System.Drawing.Size(192, 24)
        Me.cbo_IOP5.TabIndex = 6
        '
        'lbl_IOPChannel5
        '
        Me.lbl_IOPChannel5.AutoSize = True
        Me.lbl_IOPChannel5.Location = New System.Drawing.Point(19, 145)
        Me.lbl_IOPChannel5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_IOPChannel5.Name = "lbl_IOPChannel5"
        Me.lbl_IOPChannel5.Size = New System.Drawing.Size(99, 17)
        Me.lbl_IOPChannel5.TabIndex = 5
        Me.lbl_IOPChannel5.Text = "IOP Channel 5"
        '
        'cbo_IOP7
        '
        Me.cbo_IOP7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_IOP7.FormattingEnabled = True
        Me.cbo_IOP7.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.cbo_IOP7.Location = New System.Drawing.Point(21, 228)
        Me.cbo_IOP7.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbo_IOP7.Name = "cbo_IOP7"
        Me.cbo_IOP7.Size = New System.Drawing.Size(192, 24)
        Me.cbo_IOP7.TabIndex = 8
        '
        'lbl_IOPChannel7
        '
        Me.lbl_IOPChannel7.AutoSize = True
        Me.lbl_IOPChannel7.Location = New System.Drawing.Point(19, 210)
        Me.lbl_IOPChannel7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_IOPChannel7.Name = "lbl_IOPChannel7"
        Me.lbl_IOPChannel7.Size = New System.Drawing.Size(99, 17)
        Me.lbl_IOPChannel7.TabIndex = 7
        Me.lbl_IOPChannel7.Text = "IOP Channel 7"
        '
        'cbo_IOP2
        '
        Me.cbo_IOP2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_IOP2.FormattingEnabled = True
        Me.cbo_IOP2.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.cbo_IOP2.Location = New System.Drawing.Point(225, 30)
        Me.cbo_IOP2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbo_IOP2.Name = "cbo_IOP2"
        Me.cbo_IOP2.Size = New System.Drawing.Size(192, 24)
        Me.cbo_IOP2.TabIndex = 10
        '
        'lbl_IOPChannel2
        '
        Me.lbl_IOPChannel2.AutoSize = True
        Me.lbl_IOPChannel2.Location = New System.Drawing.Point(223, 12)
        Me.lbl_IOPChannel2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_IOPChannel2.Name = "lbl_IOPChannel2"
        Me.lbl_IOPChannel2.Size = New System.Drawing.Size(99, 17)
        Me.lbl_IOPChannel2.TabIndex = 9
        Me.lbl_IOPChannel2.Text = "IOP Channel 2"
        '
        'cbo_IOP4
        '
        Me.cbo_IOP4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_IOP4.FormattingEnabled = True
        Me.cbo_IOP4.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.cbo_IOP4.Location = New System.Drawing.Point(224, 94)
        Me.cbo_IOP4.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbo_IOP4.Name = "cbo_IOP4"
        Me.cbo_IOP4.Size = New System.Drawing.Size(192, 24)
        Me.cbo_IOP4.TabIndex = 12
        '
        'lbl_IOPChannel4
        '
        Me.lbl_IOPChannel4.AutoSize = True
        Me.lbl_IOPChannel4.Location = New System.Drawing.Point(221, 76)
        Me.lbl_IOPChannel4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_IOPChannel4.Name = "lbl_IOPChannel4"
        Me.lbl_IOPChannel4.Size = New System.Drawing.Size(99, 17)
        Me.lbl_IOPChannel4.TabIndex = 11
        Me.lbl_IOPChannel4.Text = "IOP Channel 4"
        '
        'cbo_IOP6
        '
        Me.cbo_IOP6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_IOP6.FormattingEnabled = True
        Me.cbo_IOP6.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.cbo_IOP6.Location = New System.Drawing.Point(225, 162)
        Me.cbo_IOP6.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbo_IOP6.Name = "cbo_IOP6"
        Me.cbo_IOP6.Size = New System.Drawing.Size(192, 24)
        Me.cbo_IOP6.TabIndex = 14
        '
        'lbl_IOPChannel6
        '
        Me.lbl_IOPChannel6.AutoSize = True
        Me.lbl_IOPChannel6.Location = New System.Drawing.Point(223, 145)
        Me.lbl_IOPChannel6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_IOPChannel6.Name = "lbl_IOPChannel6"
        Me.lbl_IOPChannel6.Size = New System.Drawing.Size(99, 17)
        Me.lbl_IOPChannel6.TabIndex = 13
        Me.lbl_IOPChannel6.Text = "IOP Channel 6"
        '
        'cbo_IOP8
        '
        Me.cbo_IOP8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_IOP8.FormattingEnabled = True
        Me.cbo_IOP8.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.cbo_IOP8.Location = New System.Drawing.Point(225, 228)
        Me.cbo_IOP8.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cbo_IOP8.Name = "cbo_IOP8"
        Me.cbo_IOP8.Size = New System.Drawing.Size(192, 24)
        Me.cbo_IOP8.TabIndex = 16
        '
        'lbl_IOPChannel8
        '
        Me.lbl_IOPChannel8.AutoSize = True
        Me.lbl_IOPChannel8.Location = New System.Drawing.Point(223, 210)
        Me.lbl_IOPChannel8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_IOPChannel8.Name = "lbl_IOPChannel8"
        Me.lbl_IOPChannel8.Size = New System.Drawing.Size(99, 17)
        Me.lbl_IOPChannel8.TabIndex = 15
        Me.lbl_IOPChannel8.Text = "IOP Channel 8"
        '
        'gbx_OutputPolarity
        '
        Me.gbx_OutputPolarity.Controls.Add(Me.lbl_OutputText)
        Me.gbx_OutputPolarity.Controls.Add(Me.chk_AuxOutPolarity)
        Me.gbx_OutputPolarity.Controls.Add(Me.chk_BlockedStoppedPolarity)
        Me.gbx_OutputPolarity.Controls.Add(Me.chk_TransOutPolarity)
        Me.gbx_OutputPolarity.Controls.Add(Me.chk_LogicOutPolarity)
        Me.gbx_OutputPolarity.Location = New System.Drawing.Point(428, 4)
        Me.gbx_OutputPolarity.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gbx_OutputPolarity.Name = "gbx_OutputPolarity"
        Me.gbx_OutputPolarity.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gbx_OutputPolarity.Size = New System.Drawing.Size(261, 262)
        Me.gbx_OutputPolarity.TabIndex = 17
        Me.gbx_OutputPolarity.TabStop = False
        Me.gbx_OutputPolarity.Text = "Output State Settings"
        '
        'lbl_OutputText
        '
        Me.lbl_OutputText.AutoSize = True
        Me.lbl_OutputText.Location = New System.Drawing.Point(8, 21)
        Me.lbl_OutputText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_OutputText.Name = "lbl_OutputText"
        Me.lbl_OutputText.Size = New System.Drawing.Size(230, 102)
        Me.lbl_OutputText.TabIndex = 4
        Me.lbl_OutputText.Text = "Use these buttons to set the output" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "behavior of the listed f" & _
            "unctions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(""normally open"" or ""normally" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "closed""" & _
            "). The ""Aux Out State""" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "button may be used to invert the" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "output of" & _
            " the auxiliary port."
        '
        'chk_AuxOutPolarity
        '
        Me.chk_AuxOutPolarity.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk_AuxOutPolarity.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk_AuxOutPolarity.AutoSize = True
        Me.chk_AuxOutPolarity.Location = New System.Drawing.Point(132, 193)
        Me.chk_AuxOutPolarity.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chk_AuxOutPolarity.MinimumSize = New System.Drawing.Size(115, 62)
        Me.chk_AuxOutPolarity.Name = "chk_AuxOutPolarity"
        Me.chk_AuxOutPolarity.Size = New System.Drawing.Size(115, 62)
        Me.chk_AuxOutPolarity.TabIndex = 3
        Me.chk_AuxOutPolarity.Text = "Aux Out State" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Normal"
        Me.chk_AuxOutPolarity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_AuxOutPolarity.UseVisualStyleBackColor = True
        '
        'chk_BlockedStoppedPolarity
        '
        Me.chk_BlockedStoppedPolarity.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk_BlockedStoppedPolarity.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk_BlockedStoppedPolarity.AutoSize = True
        Me.chk_BlockedStoppedPolarity.Location = New System.Drawing.Point(9, 193)
        Me.chk_BlockedStoppedPolarity.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chk_BlockedStoppedPolarity.MinimumSize = New System.Drawing.Size(115, 62)
        Me.chk_BlockedStoppedPolarity.Name = "chk_BlockedStoppedPolarity"
        Me.chk_BlockedStoppedPolarity.Size = New System.Drawing.Size(115, 62)
        Me.chk_BlockedStoppedPolarity.TabIndex = 2
        Me.chk_BlockedStoppedPolarity.Text = "Blkd/Stopped" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "active when" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "TRUE"
        Me.chk_BlockedStoppedPolarity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_BlockedStoppedPolarity.UseVisualStyleBackColor = True
        '
        'chk_TransOutPolarity
        '
        Me.chk_TransOutPolarity.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk_TransOutPolarity.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk_TransOutPolarity.AutoSize = True
        Me.chk_TransOutPolarity.Location = New System.Drawing.Point(132, 124)
        Me.chk_TransOutPolarity.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chk_TransOutPolarity.MinimumSize = New System.Drawing.Size(115, 62)
        Me.chk_TransOutPolarity.Name = "chk_TransOutPolarity"
        Me.chk_TransOutPolarity.Size = New System.Drawing.Size(115, 62)
        Me.chk_TransOutPolarity.TabIndex = 1
        Me.chk_TransOutPolarity.Text = "PE output" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Active when" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Full"
        Me.chk_TransOutPolarity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_TransOutPolarity.UseVisualStyleBackColor = True
        '
        'chk_LogicOutPolarity
        '
        Me.chk_LogicOutPolarity.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk_LogicOutPolarity.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk_LogicOutPolarity.AutoSize = True
        Me.chk_LogicOutPolarity.Location = New System.Drawing.Point(9, 124)
        Me.chk_LogicOutPolarity.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chk_LogicOutPolarity.MinimumSize = New System.Drawing.Size(115, 62)
        Me.chk_LogicOutPolarity.Name = "chk_LogicOutPolarity"
        Me.chk_LogicOutPolarity.Size = New System.Drawing.Size(115, 62)
        Me.chk_LogicOutPolarity.TabIndex = 0
        Me.chk_LogicOutPolarity.Text = "Logic Out OFF" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "when idle"
        Me.chk_LogicOutPolarity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_LogicOutPolarity.UseVisualStyleBackColor = True
        '
        'gbx_ZoneStopPolarity
        '
        Me.gbx_ZoneStopPolarity.Controls.Add(Me.chk_ZoneStopPolarity)
        Me.gbx_ZoneStopPolarity.Controls.Add(Me.lbl_ZoneStopText)
        Me.gbx_ZoneStopPolarity.Location = New System.Drawing.Point(16, 274)
        Me.gbx_ZoneStopPolarity.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gbx_ZoneStopPolarity.Name = "gbx_ZoneStopPolarity"
        Me.gbx_ZoneStopPolarity.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gbx_ZoneStopPolarity.Size = New System.Drawing.Size(675, 91)
        Me.gbx_ZoneStopPolarity.TabIndex = 18
        Me.gbx_ZoneStopPolarity.TabStop = False
        Me.gbx_ZoneStopPolarity.Text = "Zone Stop Default State Setting"
        '
        'chk_ZoneStopPolarity
        '
        Me.chk_ZoneStopPolarity.Appearance = System.Windows.Forms.Appearance.Button
        Me.chk_ZoneStopPolarity.AutoSize = True
        Me.chk_ZoneStopPolarity.Location = New System.Drawing.Point(545, 17)
        Me.chk_ZoneStopPolarity.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chk_ZoneStopPolarity.MinimumSize = New System.Drawing.Size(115, 62)
        Me.chk_ZoneStopPolarity.Name = "chk_ZoneStopPolarity"
        Me.chk_ZoneStopPolarity.Size = New System.Drawing.Size(115, 62)
        Me.chk_ZoneStopPolarity.TabIndex = 4
        Me.chk_ZoneStopPolarity.Text = "Zone Stop" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Active to Stop"
        Me.chk_ZoneStopPolarity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_ZoneStopPolarity.UseVisualStyleBackColor = True
        '
        'lbl_ZoneStopText
        '
        Me.lbl_ZoneStopText.AutoSize = True
        Me.lbl_ZoneStopText.Location = New System.Drawing.Point(5, 18)
        Me.lbl_ZoneStopText.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lbl_ZoneStopText.Name = "lbl_ZoneStopText"
        Me.lbl_ZoneStopText.Size = New System.Drawing.Size(516, 68)
        Me.lbl_ZoneStopText.TabIndex = 5
        Me.lbl_ZoneStopText.Text = resources.GetString("lbl_ZoneStopText.Text")
        '
        'IOPEdit
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(696, 416)
        Me.Controls.Add(Me.gbx_ZoneStopPolarity)
        Me.Controls.Add(Me.gbx_OutputPolarity)
        Me.Controls.Add(Me.cbo_IOP8)
        Me.Controls.Add(Me.lbl_IOPChannel8)
        Me.Controls.Add(Me.cbo_IOP6)
        Me.Controls.Add(Me.lbl_IOPChannel6)
        Me.Controls.Add(Me.cbo_IOP4)
        Me.Controls.Add(Me.lbl_IOPChannel4)
        Me.Controls.Add(Me.cbo_IOP2)
        Me.Controls.Add(Me.lbl_IOPChannel2)
        Me.Controls.Add(Me.cbo_IOP7)
        Me.Controls.Add(Me.lbl_IOPChannel7)
        Me.Controls.Add(Me.cbo_IOP5)
        Me.Controls.Add(Me.lbl_IOPChannel5)
        Me.Controls.Add(Me.cbo_IOP3)
        Me.Controls.Add(Me.lbl_IOPChannel3)
        Me.Controls.Add(Me.cbo_IOP1)
        Me.Controls.Add(Me.lbl_IOPChannel1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "IOPEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "IOP Configuration"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.gbx_OutputPolarity.ResumeLayout(False)
        Me.gbx_OutputPolarity.PerformLayout()
        Me.gbx_ZoneStopPolarity.ResumeLayout(False)
        Me.gbx_ZoneStopPolarity.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lbl_IOPChannel1 As System.Windows.Forms.Label
    Friend WithEvents cbo_IOP1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_IOP3 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_IOPChannel3 As System.Windows.Forms.Label
    Friend WithEvents cbo_IOP5 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_IOPChannel5 As System.Windows.Forms.Label
    Friend WithEvents cbo_IOP7 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_IOPChannel7 As System.Windows.Forms.Label
    Friend WithEvents cbo_IOP2 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_IOPChannel2 As System.Windows.Forms.Label
    Friend WithEvents cbo_IOP4 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_IOPChannel4 As System.Windows.Forms.Label
    Friend WithEvents cbo_IOP6 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_IOPChannel6 As System.Windows.Forms.Label
    Friend WithEvents cbo_IOP8 As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_IOPChannel8 As System.Windows.Forms.Label
    Friend WithEvents gbx_OutputPolarity As System.Windows.Forms.GroupBox
    Friend WithEvents chk_LogicOutPolarity As System.Windows.Forms.CheckBox
    Friend WithEvents chk_AuxOutPolarity As System.Windows.Forms.CheckBox
    Friend WithEvents chk_BlockedStoppedPolarity As System.Windows.Forms.CheckBox
    Friend WithEvents chk_TransOutPolarity As System.Windows.Forms.CheckBox
    Friend WithEvents gbx_ZoneStopPolarity As System.Windows.Forms.GroupBox
    Friend WithEvents chk_ZoneStopPolarity As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_ZoneStopText As System.Windows.Forms.Label
    Friend WithEvents lbl_OutputText As System.Windows.Forms.Label

End Class
