Public Class SpecialWizardStandard

    ''' <summary>
    ''' Sized to the full title table, so entries past the listed count stay 0.
    ''' </summary>
    Private FunctionNumber() As Integer

    Private Sub SpecialWizardStandard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        '' Identify the current logic in the controller, and get the number that corresponds to it in the list.
        lblLogic.Text = Genesis.LogicMethods.IdentifyCurrentLogic

        ' Give a simple sentence to properly identify the problem
        If lblLogic.Text = "Empty" Then
            lblDescription.Text = "You currently do not have a logic function loaded."

        ElseIf lblLogic.Text = "Custom Logic" Then
            lblDescription.Text = "The special function installed in the controller is not one of the functions currently available to Genesis on this computer, and cannot be identified. It may have been installed from a different computer or a different Genesis installation."

        ElseIf lblLogic.Text = "Loading Zone" Then
            lblDescription.Text = "The memory used for special functions is currently being used by the Loading Zone function. If you wish to use a special function in this controller, this function may be disabled by selecting the LOADING ZONE wizard from the main screen."
            ' With Next disabled, this dialog can only be cancelled while Loading Zone is
            ' installed.
            cmdOK.Enabled = False

            ' Else display the description normally
        Else

            lblDescription.Text = Genesis.LogicMethods.LogicDescription(Genesis.LogicMethods.MatchingFunction)

        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Cancel closes the dialog without refreshing the main screen.
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' The button caption doubles as the wizard step, so changing the "Next >>" text here or in
        ' the designer breaks this branch.
        If cmdOK.Text = "Next >>" Then
            ' Hide the static labels.
            lblLogic.Visible = False
            ' lstLogic sits over these labels, so they must be hidden before it is shown.
            lblDescription.Visible = False
            lblDescLabel.Visible = False
            lblCurrentLogic.Visible = False

            ' Make the form list visible with invisible functions not displaying.
            lstLogic.Visible = True
            lblCustomization.Visible = True

            ' Change the description bar to instruct the user
            lblMainCaption.Text = lblMainCaption.Text & " For a description of each function, click on the function title in the list below."

            ' Identify the number of attached logic functions, and size the function map to match
            ReDim FunctionNumber(Genesis.LogicMethods.LogicTitle.GetUpperBound(0))

            ' Start the loop to identify all logics that can be loaded.
            For X As Integer = 0 To Genesis.LogicMethods.LogicTitle.GetUpperBound(0) - 1
                ' Only visible, non-empty functions that take exactly one block are offered.
                If Genesis.LogicMethods.IsInvisible(X) = False And Genesis.LogicMethods.LogicTitle(X) <> "Empty" And Genesis.LogicMethods.NumberOfBlocks(X) = 1 Then

                    If Genesis.LogicMethods.HasWizardSteps(X) = True Then
                        ' The " *" suffix matches the "(*)" note in lblCustomization.
                        Me.lstLogic.Items.Add(Genesis.LogicMethods.LogicTitle(X) & " *")
                    Else
                        Me.lstLogic.Items.Add(Genesis.LogicMethods.LogicTitle(X))
                    End If
                    ' FunctionNumber maps list positions to logic indices. The new item is always
                    ' last, so Count - 1 is its position. For example, if only logics 0 and 3
                    ' qualify, FunctionNumber(0) = 0 and FunctionNumber(1) = 3.
                    FunctionNumber(lstLogic.Items.Count - 1) = X
                End If
            Next X

            ' Switch the "Next>>" button to a "Select" button.
            cmdOK.Text = "Select"

        Else

            ' Break off into one of three options - if an item is selected, the logic is used, no item is selected, all logic is deleted, or everything is canceled.
            If lstLogic.SelectedIndex <> -1 Then

                WizardNew.Add = My.Application.Info.DirectoryPath & "\logic\auto\" & Genesis.LogicMethods.LogicFilename(FunctionNumber(lstLogic.SelectedIndex))
                WizardNew.ShowDialog()

            Else
                ' Check if user wishes to remove logic.
                Dim iResult As DialogResult = MessageBox.Show("You have not selected a function. Do you want to remove any current function from the zone controller?", "No Function Selected", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If iResult = Windows.Forms.DialogResult.Yes Then
                    ' Wipe out all logic and reset appropriately
                    With Genesis.EditController.G3Parameters
                        ' Only slot 0 of each parameter array is reset, and OutState gets 240
                        ' rather than 0.
                        .SetMask(0) = 0
                        .SetPattern(0) = 0
                        .ClearMask(0) = 0
                        .ClearPattern(0) = 0
                        .StateMask(0) = 0
                        .StatePattern(0) = 0
                        .OutDelay(0) = 0
                        .OutState(0) = 240
                        .Flags(0) = 0
                        .Timer(0) = 0
                    End With

                Else
                    ' Answering No keeps the dialog open and leaves the controller unchanged.
                    Exit Sub
                End If
            End If

            Genesis.LogicMethods.IdentifyCurrentLogic()

            ' After installing new logic - reload data fields and exit
            Genesis.RefillFormParameters()

            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub lstLogic_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLogic.SelectedIndexChanged
        ' Change the description text to the equations description
        lblMainCaption.Text = Genesis.LogicMethods.LogicDescription(FunctionNumber(lstLogic.SelectedIndex))
    End Sub
End Class
