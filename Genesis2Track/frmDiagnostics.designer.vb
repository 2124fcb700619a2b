<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDiagnostics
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDiagnostics))
        Me.Label1 = New System.Windows.Forms.Label
        Me.PicController = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnRead = New System.Windows.Forms.Button
        Me.btnSaveToText = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblLifetimePowerUp = New System.Windows.Forms.Label
        Me.lblLastReset = New System.Windows.Forms.Label
        Me.lblLastUpError = New System.Windows.Forms.Label
        Me.lblLastDownError = New System.Windows.Forms.Label
        Me.lblLastShort = New System.Windows.Forms.Label
        Me.lblNumberOfActuations = New System.Windows.Forms.Label
        Me.lblNumberUpRecvErr = New System.Windows.Forms.Label
        Me.lblNumberUpTransErr = New System.Windows.Forms.Label
        Me.lblNumberDownRecvErr = New System.Windows.Forms.Label
        Me.lblNumberDownTransErr = New System.Windows.Forms.Label
        Me.lblNumberOfShorts = New System.Windows.Forms.Label
        Me.lblNumberOfPowerUps = New System.Windows.Forms.Label
        Me.lblNumberOfBrownOuts = New System.Windows.Forms.Label
        Me.SaveDiagnosticsDialog = New System.Windows.Forms.SaveFileDialog
        CType(Me.PicController, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Window
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(11, 7)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(454, 29)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Read and/or Clear Diagnostic Information"
        '
        'PicController
        '
        Me.PicController.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PicController.Image = CType(resources.GetObject("PicController.Image"), System.Drawing.Image)
        Me.PicController.Location = New System.Drawing.Point(617, 6)
        Me.PicController.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PicController.Name = "PicController"
        Me.PicController.Size = New System.Drawing.Size(57, 49)
        Me.PicController.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PicController.TabIndex = 8
        Me.PicController.TabStop = False
        Me.PicController.Tag = "StayVisible"
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.Location = New System.Drawing.Point(-5, -1)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(696, 78)
        Me.PictureBox2.TabIndex = 9
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Tag = "StayVisible"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Window
        Me.Label2.Location = New System.Drawing.Point(15, 43)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(522, 17)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "You may retrieve and view diagnostic information stored in the EZLogic controller" & _
            "."
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(579, 374)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(100, 28)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(415, 374)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(100, 28)
        Me.btnClear.TabIndex = 13
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnRead
        '
        Me.btnRead.Location = New System.Drawing.Point(285, 374)
        Me.btnRead.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnRead.Name = "btnRead"
        Me.btnRead.Size = New System.Drawing.Size(121, 28)
        Me.btnRead.TabIndex = 14
        Me.btnRead.Text = "Read/Refresh"
        Me.btnRead.UseVisualStyleBackColor = True
        '
        'btnSaveToText
        '
        Me.btnSaveToText.Location = New System.Drawing.Point(11, 374)
        Me.btnSaveToText.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnSaveToText.Name = "btnSaveToText"
        Me.btnSaveToText.Size = New System.Drawing.Size(137, 28)
        Me.btnSaveToText.TabIndex = 15
        Me.btnSaveToText.Text = "Save to Text File"
        Me.btnSaveToText.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(200, 92)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(189, 17)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Time ""powered up"" (lifetime):"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(189, 112)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(202, 17)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Time since last reset occurred:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(92, 132)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(302, 17)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Time since last upstream communication error:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(73, 151)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(319, 17)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Time since last downstream communication error:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(195, 171)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(193, 17)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "Time since last ""short circuit"":"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(149, 202)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(243, 17)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "Number of Zone Actuations (lifetime):"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(63, 222)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(331, 17)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Number of upstream communication receive errors:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(61, 241)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(335, 17)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "Number of upstream communication transmit errors:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(44, 261)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(348, 17)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Number of downstream communication receive errors:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(43, 281)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(352, 17)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "Number of downstream communication transmit errors:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(11, 300)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(380, 17)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "Number of times ""short circuit protection"" has been tripped:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(109, 320)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(283, 17)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "Number of times controller has powered up:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(191, 340)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(197, 17)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "Number of ""brown out"" resets:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblLifetimePowerUp
        '
        Me.lblLifetimePowerUp.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblLifetimePowerUp.AutoSize = True
        Me.lblLifetimePowerUp.Location = New System.Drawing.Point(399, 92)
        Me.lblLifetimePowerUp.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLifetimePowerUp.Name = "lblLifetimePowerUp"
        Me.lblLifetimePowerUp.Size = New System.Drawing.Size(128, 17)
        Me.lblLifetimePowerUp.TabIndex = 17
        Me.lblLifetimePowerUp.Text = "lblLifetimePowerUp"
        '
        'lblLastReset
        '
        Me.lblLastReset.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblLastReset.AutoSize = True
        Me.lblLastReset.Location = New System.Drawing.Point(399, 112)
        Me.lblLastReset.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLastReset.Name = "lblLastReset"
        Me.lblLastReset.Size = New System.Drawing.Size(86, 17)
        Me.lblLastReset.TabIndex = 17
        Me.lblLastReset.Text = "lblLastReset"
        '
        'lblLastUpError
        '
        Me.lblLastUpError.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblLastUpError.AutoSize = True
        Me.lblLastUpError.Location = New System.Drawing.Point(399, 132)
        Me.lblLastUpError.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLastUpError.Name = "lblLastUpError"
        Me.lblLastUpError.Size = New System.Drawing.Size(99, 17)
        Me.lblLastUpError.TabIndex = 17
        Me.lblLastUpError.Text = "lblLastUpError"
        '
        'lblLastDownError
        '
        Me.lblLastDownError.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblLastDownError.AutoSize = True
        Me.lblLastDownError.Location = New System.Drawing.Point(399, 151)
        Me.lblLastDownError.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLastDownError.Name = "lblLastDownError"
        Me.lblLastDownError.Size = New System.Drawing.Size(116, 17)
        Me.lblLastDownError.TabIndex = 17
        Me.lblLastDownError.Text = "lblLastDownError"
        '
        'lblLastShort
        '
        Me.lblLastShort.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblLastShort.AutoSize = True
        Me.lblLastShort.Location = New System.Drawing.Point(399, 171)
        Me.lblLastShort.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLastShort.Name = "lblLastShort"
        Me.lblLastShort.Size = New System.Drawing.Size(83, 17)
        Me.lblLastShort.TabIndex = 17
        Me.lblLastShort.Text = "lblLastShort"
        '
        'lblNumberOfActuations
        '
        Me.lblNumberOfActuations.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNumberOfActuations.AutoSize = True
        Me.lblNumberOfActuations.Location = New System.Drawing.Point(399, 202)
        Me.lblNumberOfActuations.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumberOfActuations.Name = "lblNumberOfActuations"
        Me.lblNumberOfActuations.Size = New System.Drawing.Size(153, 17)
        Me.lblNumberOfActuations.TabIndex = 17
        Me.lblNumberOfActuations.Text = "lblNumberOfActuations"
        '
        'lblNumberUpRecvErr
        '
        Me.lblNumberUpRecvErr.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNumberUpRecvErr.AutoSize = True
        Me.lblNumberUpRecvErr.Location = New System.Drawing.Point(399, 222)
        Me.lblNumberUpRecvErr.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumberUpRecvErr.Name = "lblNumberUpRecvErr"
        Me.lblNumberUpRecvErr.Size = New System.Drawing.Size(141, 17)
        Me.lblNumberUpRecvErr.TabIndex = 17
        Me.lblNumberUpRecvErr.Text = "lblNumberUpRecvErr"
        '
        'lblNumberUpTransErr
        '
        Me.lblNumberUpTransErr.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNumberUpTransErr.AutoSize = True
        Me.lblNumberUpTransErr.Location = New System.Drawing.Point(399, 241)
        Me.lblNumberUpTransErr.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumberUpTransErr.Name = "lblNumberUpTransErr"
        Me.lblNumberUpTransErr.Size = New System.Drawing.Size(146, 17)
        Me.lblNumberUpTransErr.TabIndex = 17
        Me.lblNumberUpTransErr.Text = "lblNumberUpTransErr"
        '
        'lblNumberDownRecvErr
        '
        Me.lblNumberDownRecvErr.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNumberDownRecvErr.AutoSize = True
        Me.lblNumberDownRecvErr.Location = New System.Drawing.Point(399, 261)
        Me.lblNumberDownRecvErr.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumberDownRecvErr.Name = "lblNumberDownRecvErr"
        Me.lblNumberDownRecvErr.Size = New System.Drawing.Size(158, 17)
        Me.lblNumberDownRecvErr.TabIndex = 17
        Me.lblNumberDownRecvErr.Text = "lblNumberDownRecvErr"
        '
        'lblNumberDownTransErr
        '
        Me.lblNumberDownTransErr.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNumberDownTransErr.AutoSize = True
        Me.lblNumberDownTransErr.Location = New System.Drawing.Point(399, 281)
        Me.lblNumberDownTransErr.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumberDownTransErr.Name = "lblNumberDownTransErr"
        Me.lblNumberDownTransErr.Size = New System.Drawing.Size(163, 17)
        Me.lblNumberDownTransErr.TabIndex = 17
        Me.lblNumberDownTransErr.Text = "lblNumberDownTransErr"
        '
        'lblNumberOfShorts
        '
        Me.lblNumberOfShorts.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNumberOfShorts.AutoSize = True
        Me.lblNumberOfShorts.Location = New System.Drawing.Point(399, 300)
        Me.lblNumberOfShorts.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumberOfShorts.Name = "lblNumberOfShorts"
        Me.lblNumberOfShorts.Size = New System.Drawing.Size(128, 17)
        Me.lblNumberOfShorts.TabIndex = 17
        Me.lblNumberOfShorts.Text = "lblNumberOfShorts"
        '
        'lblNumberOfPowerUps
        '
        Me.lblNumberOfPowerUps.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNumberOfPowerUps.AutoSize = True
        Me.lblNumberOfPowerUps.Location = New System.Drawing.Point(399, 320)
        Me.lblNumberOfPowerUps.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumberOfPowerUps.Name = "lblNumberOfPowerUps"
        Me.lblNumberOfPowerUps.Size = New System.Drawing.Size(151, 17)
        Me.lblNumberOfPowerUps.TabIndex = 17
        Me.lblNumberOfPowerUps.Text = "lblNumberOfPowerUps"
        '
        'lblNumberOfBrownOuts
        '
        Me.lblNumberOfBrownOuts.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblNumberOfBrownOuts.AutoSize = True
        Me.lblNumberOfBrownOuts.Location = New System.Drawing.Point(399, 340)
        Me.lblNumberOfBrownOuts.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNumberOfBrownOuts.Name = "lblNumberOfBrownOuts"
        Me.lblNumberOfBrownOuts.Size = New System.Drawing.Size(156, 17)
        Me.lblNumberOfBrownOuts.TabIndex = 17
        Me.lblNumberOfBrownOuts.Text = "lblNumberOfBrownOuts"
        '
        'SaveDiagnosticsDialog
        '
        Me.SaveDiagnosticsDialog.DefaultExt = "txt"
        Me.SaveDiagnosticsDialog.FileName = "Diagnostics"
        Me.SaveDiagnosticsDialog.Filter = "txt files|*.txt|All files|*.*"
        Me.SaveDiagnosticsDialog.Title = "Save diagnostic data to text file"
        '
        'frmDiagnostics
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(688, 411)
        Me.Controls.Add(Me.lblNumberOfBrownOuts)
        Me.Controls.Add(Me.lblNumberOfPowerUps)
        Me.Controls.Add(Me.lblNumberOfShorts)
        Me.Controls.Add(Me.lblNumberDownTransErr)
        Me.Controls.Add(Me.lblNumberDownRecvErr)
        Me.Controls.Add(Me.lblNumberUpTransErr)
        Me.Controls.Add(Me.lblNumberUpRecvErr)
        Me.Controls.Add(Me.lblNumberOfActuations)
        Me.Controls.Add(Me.lblLastShort)
        Me.Controls.Add(Me.lblLastDownError)
        Me.Controls.Add(Me.lblLastUpError)
        Me.Controls.Add(Me.lblLastReset)
        Me.Controls.Add(Me.lblLifetimePowerUp)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnSaveToText)
        Me.Controls.Add(Me.btnRead)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PicController)
        Me.Controls.Add(Me.PictureBox2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDiagnostics"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "EZLogic Controller Diagnostics"
        CType(Me.PicController, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PicController As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnRead As System.Windows.Forms.Button
    Friend WithEvents btnSaveToText As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblLifetimePowerUp As System.Windows.Forms.Label
    Friend WithEvents lblLastReset As System.Windows.Forms.Label
    Friend WithEvents lblLastUpError As System.Windows.Forms.Label
    Friend WithEvents lblLastDownError As System.Windows.Forms.Label
    Friend WithEvents lblLastShort As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfActuations As System.Windows.Forms.Label
    Friend WithEvents lblNumberUpRecvErr As System.Windows.Forms.Label
    Friend WithEvents lblNumberUpTransErr As System.Windows.Forms.Label
    Friend WithEvents lblNumberDownRecvErr As System.Windows.Forms.Label
    Friend WithEvents lblNumberDownTransErr As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfShorts As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfPowerUps As System.Windows.Forms.Label
    Friend WithEvents lblNumberOfBrownOuts As System.Windows.Forms.Label
    Friend WithEvents SaveDiagnosticsDialog As System.Windows.Forms.SaveFileDialog
End Class
