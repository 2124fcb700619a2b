<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MapIOP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MapIOP))
        Me.IOPGrid = New System.Windows.Forms.DataGridView
        Me.ZoneAddress = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DivertID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.IOP1 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.IOP2 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.IOP3 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.IOP4 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.IOP5 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.IOP6 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.IOP7 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.IOP8 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.IOPMode = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.Tracking = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnMapIOP = New System.Windows.Forms.Button
        Me.btnLoadIOP = New System.Windows.Forms.Button
        Me.btnWriteIOP = New System.Windows.Forms.Button
        Me.btnSaveFile = New System.Windows.Forms.Button
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tsl_ActionStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.tsl_Update = New System.Windows.Forms.ToolStripStatusLabel
        Me.SaveDataDialog = New System.Windows.Forms.SaveFileDialog
        Me.OpenDataDialog = New System.Windows.Forms.OpenFileDialog
        CType(Me.IOPGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'IOPGrid
        '
        Me.IOPGrid.AllowUserToAddRows = False
        Me.IOPGrid.AllowUserToDeleteRows = False
        Me.IOPGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IOPGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.IOPGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ZoneAddress, Me.DivertID, Me.IOP1, Me.IOP2, Me.IOP3, Me.IOP4, Me.IOP5, Me.IOP6, Me.IOP7, Me.IOP8, Me.IOPMode, Me.Tracking})
        Me.IOPGrid.Location = New System.Drawing.Point(0, 50)
        Me.IOPGrid.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.IOPGrid.Name = "IOPGrid"
        Me.IOPGrid.Size = New System.Drawing.Size(1149, 572)
        Me.IOPGrid.TabIndex = 0
        '
        'ZoneAddress
        '
        Me.ZoneAddress.HeaderText = "Zone Address"
        Me.ZoneAddress.Name = "ZoneAddress"
        Me.ZoneAddress.ReadOnly = True
        Me.ZoneAddress.Width = 47
        '
        'DivertID
        '
        Me.DivertID.HeaderText = "Divert ID"
        Me.DivertID.Name = "DivertID"
        '
        'IOP1
        '
        Me.IOP1.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.IOP1.DropDownWidth = 140
        Me.IOP1.HeaderText = "IOP 1"
        Me.IOP1.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Channel A", "Channel B", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.IOP1.Name = "IOP1"
        Me.IOP1.Width = 60
        '
        'IOP2
        '
        Me.IOP2.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.IOP2.DropDownWidth = 140
        Me.IOP2.HeaderText = "IOP 2"
        Me.IOP2.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Channel A", "Channel B", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.IOP2.Name = "IOP2"
        Me.IOP2.Width = 60
        '
        'IOP3
        '
        Me.IOP3.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.IOP3.DropDownWidth = 140
        Me.IOP3.HeaderText = "IOP 3"
        Me.IOP3.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Channel A", "Channel B", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.IOP3.Name = "IOP3"
        Me.IOP3.Width = 60
        '
        'IOP4
        '
        Me.IOP4.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.IOP4.DropDownWidth = 140
        Me.IOP4.HeaderText = "IOP 4"
        Me.IOP4.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Channel A", "Channel B", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.IOP4.Name = "IOP4"
        Me.IOP4.Width = 60
        '
        'IOP5
        '
        Me.IOP5.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.IOP5.DropDownWidth = 140
        Me.IOP5.HeaderText = "IOP 5"
        Me.IOP5.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Channel A", "Channel B", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.IOP5.Name = "IOP5"
        Me.IOP5.Width = 60
        '
        'IOP6
        '
        Me.IOP6.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.IOP6.DropDownWidth = 140
        Me.IOP6.HeaderText = "IOP 6"
        Me.IOP6.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Channel A", "Channel B", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.IOP6.Name = "IOP6"
        Me.IOP6.Width = 60
        '
        'IOP7
        '
        Me.IOP7.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.IOP7.DropDownWidth = 140
        Me.IOP7.HeaderText = "IOP 7"
        Me.IOP7.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Channel A", "Channel B", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.IOP7.Name = "IOP7"
        Me.IOP7.Width = 60
        '
        'IOP8
        '
        Me.IOP8.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.IOP8.DropDownWidth = 140
        Me.IOP8.HeaderText = "IOP 8"
        Me.IOP8.Items.AddRange(New Object() {"Disabled", "Zone Stop Input", "Slug Control Input", "Zone Wake-Up Input", "Logic Input", "Directional Control Input", "Channel A", "Channel B", "Transducer Output", "Blocked/Stopped Output", "Directional Output", "Logic Output", "Jam Detected Output", "Shorted Circuit Output", "Low Voltage Output", "Over-Current Output"})
        Me.IOP8.Name = "IOP8"
        Me.IOP8.Width = 60
        '
        'IOPMode
        '
        Me.IOPMode.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.Nothing
        Me.IOPMode.HeaderText = "IOP Mode"
        Me.IOPMode.Items.AddRange(New Object() {"Standard", "2X", "4X", "Bridge Mode", "Master Mode"})
        Me.IOPMode.Name = "IOPMode"
        Me.IOPMode.Width = 75
        '
        'Tracking
        '
        Me.Tracking.HeaderText = "Tracking Function (view only)"
        Me.Tracking.Name = "Tracking"
        Me.Tracking.ReadOnly = True
        Me.Tracking.Width = 116
        '
        'btnMapIOP
        '
        Me.btnMapIOP.Location = New System.Drawing.Point(227, 14)
        Me.btnMapIOP.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnMapIOP.Name = "btnMapIOP"
        Me.btnMapIOP.Size = New System.Drawing.Size(100, 28)
        Me.btnMapIOP.TabIndex = 1
        Me.btnMapIOP.Text = "Map IOP"
        Me.btnMapIOP.UseVisualStyleBackColor = True
        '
        'btnLoadIOP
        '
        Me.btnLoadIOP.Location = New System.Drawing.Point(425, 14)
        Me.btnLoadIOP.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnLoadIOP.Name = "btnLoadIOP"
        Me.btnLoadIOP.Size = New System.Drawing.Size(100, 28)
        Me.btnLoadIOP.TabIndex = 2
        Me.btnLoadIOP.Text = "Load File"
        Me.btnLoadIOP.UseVisualStyleBackColor = True
        '
        'btnWriteIOP
        '
        Me.btnWriteIOP.Location = New System.Drawing.Point(823, 12)
        Me.btnWriteIOP.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnWriteIOP.Name = "btnWriteIOP"
        Me.btnWriteIOP.Size = New System.Drawing.Size(100, 28)
        Me.btnWriteIOP.TabIndex = 3
        Me.btnWriteIOP.Text = "Write IOP"
        Me.btnWriteIOP.UseVisualStyleBackColor = True
        '
        'btnSaveFile
        '
        Me.btnSaveFile.Location = New System.Drawing.Point(624, 12)
        Me.btnSaveFile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnSaveFile.Name = "btnSaveFile"
        Me.btnSaveFile.Size = New System.Drawing.Size(100, 28)
        Me.btnSaveFile.TabIndex = 4
        Me.btnSaveFile.Text = "Save to File"
        Me.btnSaveFile.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsl_ActionStatus, Me.tsl_Update})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 630)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 19, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1149, 24)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsl_ActionStatus
        '
        Me.tsl_ActionStatus.AutoSize = False
        Me.tsl_ActionStatus.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsl_ActionStatus.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tsl_ActionStatus.Name = "tsl_ActionStatus"
        Me.tsl_ActionStatus.Size = New System.Drawing.Size(200, 19)
        '
        'tsl_Update
        '
        Me.tsl_Update.AutoSize = False
        Me.tsl_Update.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsl_Update.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenInner
        Me.tsl_Update.Name = "tsl_Update"
        Me.tsl_Update.Size = New System.Drawing.Size(400, 19)
        '
        'SaveDataDialog
        '
        Me.SaveDataDialog.DefaultExt = "csv"
        Me.SaveDataDialog.Filter = """CSV files|*.csv|All files|*.*"""
        Me.SaveDataDialog.Title = "Save Map Data"
        '
        'OpenDataDialog
        '
        Me.OpenDataDialog.DefaultExt = "csv"
        Me.OpenDataDialog.Filter = """CSV files|*.csv|All files|*.*"""
        Me.OpenDataDialog.Title = "Open IOP Data File"
        '
        'MapIOP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1149, 654)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnSaveFile)
        Me.Controls.Add(Me.btnWriteIOP)
        Me.Controls.Add(Me.btnLoadIOP)
        Me.Controls.Add(Me.btnMapIOP)
        Me.Controls.Add(Me.IOPGrid)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "MapIOP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MapIOP"
        CType(Me.IOPGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents IOPGrid As System.Windows.Forms.DataGridView
    Friend WithEvents btnMapIOP As System.Windows.Forms.Button
    Friend WithEvents btnLoadIOP As System.Windows.Forms.Button
    Friend WithEvents btnWriteIOP As System.Windows.Forms.Button
    Friend WithEvents btnSaveFile As System.Windows.Forms.Button
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsl_ActionStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsl_Update As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ZoneAddress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DivertID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IOP1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents IOP2 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents IOP3 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents IOP4 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents IOP5 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents IOP6 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents IOP7 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents IOP8 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents IOPMode As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents Tracking As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SaveDataDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenDataDialog As System.Windows.Forms.OpenFileDialog

End Class
