<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SpecialWizardEnhanced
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SpecialWizardEnhanced))
        Me.PicController = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstAvailableFunctions = New System.Windows.Forms.ListBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lstUsedFunctions = New System.Windows.Forms.ListBox
        Me.btnAddFunction = New System.Windows.Forms.Button
        Me.btnRemoveFunction = New System.Windows.Forms.Button
        Me.lblLocationsUsed = New System.Windows.Forms.Label
        Me.lblAvailableFunctions = New System.Windows.Forms.Label
        Me.btnContinue = New System.Windows.Forms.Button
        Me.chkNoLogic = New System.Windows.Forms.CheckBox
        CType(Me.PicController, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PicController
        '
        Me.PicController.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicController.Image = CType(resources.GetObject("PicController.Image"), System.Drawing.Image)
        Me.PicController.Location = New System.Drawing.Point(623, 7)
        Me.PicController.Margin = New System.Windows.Forms.Padding(4)
        Me.PicController.Name = "PicController"
        Me.PicController.Size = New System.Drawing.Size(57, 49)
        Me.PicController.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicController.TabIndex = 5
        Me.PicController.TabStop = False
        Me.PicController.Tag = "StayVisible"
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(687, 78)
        Me.PictureBox2.TabIndex = 6
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Tag = "StayVisible"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Window
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 23)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(561, 29)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Welcome to the Special Logic Configuration Wizard"
        '
        'lstAvailableFunctions
        '
        Me.lstAvailableFunctions.FormattingEnabled = True
        Me.lstAvailableFunctions.ItemHeight = 16
        Me.lstAvailableFunctions.Location = New System.Drawing.Point(16, 191)
        Me.lstAvailableFunctions.Margin = New System.Windows.Forms.Padding(4)
        Me.lstAvailableFunctions.Name = "lstAvailableFunctions"
        Me.lstAvailableFunctions.Size = New System.Drawing.Size(272, 164)
        Me.lstAvailableFunctions.TabIndex = 8
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(16, 81)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDescription.MaximumSize = New System.Drawing.Size(640, 80)
        Me.lblDescription.MinimumSize = New System.Drawing.Size(387, 80)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(640, 80)
        Me.lblDescription.TabIndex = 9
        Me.lblDescription.Text = "lblDescription"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(571, 367)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(4)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(100, 28)
        Me.btnNext.TabIndex = 10
        Me.btnNext.Text = "Next>>"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(463, 367)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(100, 28)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lstUsedFunctions
        '
        Me.lstUsedFunctions.FormattingEnabled = True
        Me.lstUsedFunctions.ItemHeight = 16
        Me.lstUsedFunctions.Location = New System.Drawing.Point(397, 191)
        Me.lstUsedFunctions.Margin = New System.Windows.Forms.Padding(4)
        Me.lstUsedFunctions.Name = "lstUsedFunctions"
        Me.lstUsedFunctions.Size = New System.Drawing.Size(272, 164)
        Me.lstUsedFunctions.TabIndex = 8
        '
        'btnAddFunction
        '
        Me.btnAddFunction.Image = CType(resources.GetObject("btnAddFunction.Image"), System.Drawing.Image)
        Me.btnAddFunction.Location = New System.Drawing.Point(309, 214)
        Me.btnAddFunction.Margin = New System.Windows.Forms.Padding(4)
        Me.btnAddFunction.Name = "btnAddFunction"
        Me.btnAddFunction.Size = New System.Drawing.Size(67, 39)
        Me.btnAddFunction.TabIndex = 12
        Me.btnAddFunction.UseVisualStyleBackColor = True
        '
        'btnRemoveFunction
        '
        Me.btnRemoveFunction.Image = CType(resources.GetObject("btnRemoveFunction.Image"), System.Drawing.Image)
        Me.btnRemoveFunction.Location = New System.Drawing.Point(309, 295)
        Me.btnRemoveFunction.Margin = New System.Windows.Forms.Padding(4)
        Me.btnRemoveFunction.Name = "btnRemoveFunction"
        Me.btnRemoveFunction.Size = New System.Drawing.Size(67, 39)
        Me.btnRemoveFunction.TabIndex = 13
        Me.btnRemoveFunction.UseVisualStyleBackColor = True
        '
        'lblLocationsUsed
        '
        Me.lblLocationsUsed.AutoSize = True
        Me.lblLocationsUsed.Location = New System.Drawing.Point(401, 169)
        Me.lblLocationsUsed.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLocationsUsed.Name = "lblLocationsUsed"
        Me.lblLocationsUsed.Size = New System.Drawing.Size(203, 17)
        Me.lblLocationsUsed.TabIndex = 14
        Me.lblLocationsUsed.Text = "0 of 4 Locations currently used"
        '
        'lblAvailableFunctions
        '
        Me.lblAvailableFunctions.AutoSize = True
        Me.lblAvailableFunctions.Location = New System.Drawing.Point(17, 169)
        Me.lblAvailableFunctions.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAvailableFunctions.Name = "lblAvailableFunctions"
        Me.lblAvailableFunctions.Size = New System.Drawing.Size(178, 17)
        Me.lblAvailableFunctions.TabIndex = 14
        Me.lblAvailableFunctions.Text = "Available special functions:"
        '
        'btnContinue
        '
        Me.btnContinue.Location = New System.Drawing.Point(571, 367)
        Me.btnContinue.Margin = New System.Windows.Forms.Padding(4)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(100, 28)
        Me.btnContinue.TabIndex = 15
        Me.btnContinue.Text = "Continue"
        Me.btnContinue.UseVisualStyleBackColor = True
        '
        'chkNoLogic
        '
        Me.chkNoLogic.AutoSize = True
        Me.chkNoLogic.Location = New System.Drawing.Point(149, 214)
        Me.chkNoLogic.Margin = New System.Windows.Forms.Padding(4)
        Me.chkNoLogic.Name = "chkNoLogic"
        Me.chkNoLogic.Size = New System.Drawing.Size(370, 21)
        Me.chkNoLogic.TabIndex = 16
        Me.chkNoLogic.Text = "Yes, I wish to remove all logic from my zone controller."
        Me.chkNoLogic.UseVisualStyleBackColor = True
        Me.chkNoLogic.Visible = False
        '
        'SpecialWizardEnhanced
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(687, 410)
        Me.Controls.Add(Me.chkNoLogic)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.lblAvailableFunctions)
        Me.Controls.Add(Me.lblLocationsUsed)
        Me.Controls.Add(Me.btnRemoveFunction)
        Me.Controls.Add(Me.btnAddFunction)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lstUsedFunctions)
        Me.Controls.Add(Me.lstAvailableFunctions)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PicController)
        Me.Controls.Add(Me.PictureBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SpecialWizardEnhanced"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Special Logic Configuration Wizard"
        CType(Me.PicController, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PicController As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstAvailableFunctions As System.Windows.Forms.ListBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lstUsedFunctions As System.Windows.Forms.ListBox
    Friend WithEvents btnAddFunction As System.Windows.Forms.Button
    Friend WithEvents btnRemoveFunction As System.Windows.Forms.Button
    Friend WithEvents lblLocationsUsed As System.Windows.Forms.Label
    Friend WithEvents lblAvailableFunctions As System.Windows.Forms.Label
    Friend WithEvents btnContinue As System.Windows.Forms.Button
    Friend WithEvents chkNoLogic As System.Windows.Forms.CheckBox
End Class
