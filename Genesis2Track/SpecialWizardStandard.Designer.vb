<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SpecialWizardStandard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SpecialWizardStandard))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblMainCaption = New System.Windows.Forms.Label
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblCurrentLogic = New System.Windows.Forms.Label
        Me.lblLogic = New System.Windows.Forms.Label
        Me.lblDescLabel = New System.Windows.Forms.Label
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lstLogic = New System.Windows.Forms.ListBox
        Me.lblCustomization = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(-55, 66)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(428, 346)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(97, 11)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(447, 29)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "Welcome to the Special Logic Wizard"
        '
        'lblMainCaption
        '
        Me.lblMainCaption.AutoSize = True
        Me.lblMainCaption.Location = New System.Drawing.Point(285, 66)
        Me.lblMainCaption.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMainCaption.MaximumSize = New System.Drawing.Size(387, 123)
        Me.lblMainCaption.MinimumSize = New System.Drawing.Size(387, 123)
        Me.lblMainCaption.Name = "lblMainCaption"
        Me.lblMainCaption.Size = New System.Drawing.Size(387, 123)
        Me.lblMainCaption.TabIndex = 2
        Me.lblMainCaption.Text = "This wizard allows you to select a special logic function that" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " will modif" & _
            "y the behavior of your EZLogic Zone Controller."
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(575, 374)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 28)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "Next >>"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(467, 374)
        Me.cmdCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(100, 28)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblCurrentLogic
        '
        Me.lblCurrentLogic.AutoSize = True
        Me.lblCurrentLogic.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentLogic.Location = New System.Drawing.Point(285, 202)
        Me.lblCurrentLogic.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCurrentLogic.Name = "lblCurrentLogic"
        Me.lblCurrentLogic.Size = New System.Drawing.Size(130, 20)
        Me.lblCurrentLogic.TabIndex = 5
        Me.lblCurrentLogic.Text = "Current Logic:"
        '
        'lblLogic
        '
        Me.lblLogic.AutoSize = True
        Me.lblLogic.Location = New System.Drawing.Point(285, 225)
        Me.lblLogic.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLogic.Name = "lblLogic"
        Me.lblLogic.Size = New System.Drawing.Size(56, 17)
        Me.lblLogic.TabIndex = 6
        Me.lblLogic.Text = "lblLogic"
        '
        'lblDescLabel
        '
        Me.lblDescLabel.AutoSize = True
        Me.lblDescLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescLabel.Location = New System.Drawing.Point(285, 255)
        Me.lblDescLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDescLabel.Name = "lblDescLabel"
        Me.lblDescLabel.Size = New System.Drawing.Size(112, 20)
        Me.lblDescLabel.TabIndex = 7
        Me.lblDescLabel.Text = "Description:"
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Location = New System.Drawing.Point(285, 279)
        Me.lblDescription.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDescription.MaximumSize = New System.Drawing.Size(387, 86)
        Me.lblDescription.MinimumSize = New System.Drawing.Size(387, 86)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(387, 86)
        Me.lblDescription.TabIndex = 8
        Me.lblDescription.Text = "lblDescription"
        '
        'lstLogic
        '
        Me.lstLogic.FormattingEnabled = True
        Me.lstLogic.ItemHeight = 16
        Me.lstLogic.Location = New System.Drawing.Point(289, 202)
        Me.lstLogic.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lstLogic.Name = "lstLogic"
        Me.lstLogic.Size = New System.Drawing.Size(380, 164)
        Me.lstLogic.TabIndex = 9
        Me.lstLogic.Visible = False
        '
        'lblCustomization
        '
        Me.lblCustomization.AutoSize = True
        Me.lblCustomization.Location = New System.Drawing.Point(241, 380)
        Me.lblCustomization.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCustomization.Name = "lblCustomization"
        Me.lblCustomization.Size = New System.Drawing.Size(223, 17)
        Me.lblCustomization.TabIndex = 10
        Me.lblCustomization.Text = "(*) Function will require user input."
        Me.lblCustomization.Visible = False
        '
        'SpecialWizardStandard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(687, 410)
        Me.Controls.Add(Me.lblCustomization)
        Me.Controls.Add(Me.lstLogic)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblDescLabel)
        Me.Controls.Add(Me.lblLogic)
        Me.Controls.Add(Me.lblCurrentLogic)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.lblMainCaption)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SpecialWizardStandard"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Special Logic Configuration Wizard"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents lblMainCaption As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblCurrentLogic As System.Windows.Forms.Label
    Friend WithEvents lblLogic As System.Windows.Forms.Label
    Friend WithEvents lblDescLabel As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lstLogic As System.Windows.Forms.ListBox
    Friend WithEvents lblCustomization As System.Windows.Forms.Label
End Class
