<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StartupDialog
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
        Me.lblInstructions = New System.Windows.Forms.Label()
        Me.rdoModel = New System.Windows.Forms.RadioButton()
        Me.cboModels = New System.Windows.Forms.ComboBox()
        Me.rdoFile = New System.Windows.Forms.RadioButton()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblInstructions
        '
        Me.lblInstructions.AutoSize = True
        Me.lblInstructions.Location = New System.Drawing.Point(16, 16)
        Me.lblInstructions.Name = "lblInstructions"
        Me.lblInstructions.TabIndex = 0
        Me.lblInstructions.Text = "No zone controller is connected." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Choose a model or open a configuration file."
        '
        'rdoModel
        '
        Me.rdoModel.AutoSize = True
        Me.rdoModel.Checked = True
        Me.rdoModel.Location = New System.Drawing.Point(20, 64)
        Me.rdoModel.Name = "rdoModel"
        Me.rdoModel.TabIndex = 1
        Me.rdoModel.TabStop = True
        Me.rdoModel.Text = "Load model:"
        '
        'cboModels
        '
        Me.cboModels.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboModels.Location = New System.Drawing.Point(150, 62)
        Me.cboModels.Name = "cboModels"
        Me.cboModels.Size = New System.Drawing.Size(300, 24)
        Me.cboModels.TabIndex = 2
        '
        'rdoFile
        '
        Me.rdoFile.AutoSize = True
        Me.rdoFile.Location = New System.Drawing.Point(20, 104)
        Me.rdoFile.Name = "rdoFile"
        Me.rdoFile.TabIndex = 3
        Me.rdoFile.Text = "Open a configuration file"
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(264, 152)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 28)
        Me.OK_Button.TabIndex = 4
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(361, 152)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 5
        Me.Cancel_Button.Text = "Quit"
        '
        'StartupDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(470, 196)
        Me.Controls.Add(Me.lblInstructions)
        Me.Controls.Add(Me.rdoModel)
        Me.Controls.Add(Me.cboModels)
        Me.Controls.Add(Me.rdoFile)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "StartupDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "No Zone Controller"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblInstructions As System.Windows.Forms.Label
    Friend WithEvents rdoModel As System.Windows.Forms.RadioButton
    Friend WithEvents cboModels As System.Windows.Forms.ComboBox
    Friend WithEvents rdoFile As System.Windows.Forms.RadioButton
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
