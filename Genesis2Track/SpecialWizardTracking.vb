Public Class SpecialWizardTracking
    ''' <summary>
    ''' This is the running count of occupied locations. The add and remove handlers keep it between
    ''' 0 and 3 and enable or disable their buttons to match.
    ''' </summary>
    Private UsedLocations As Integer
    ''' <summary>
    ''' Logic index of each entry of lstAvailableFunctions, which skips hidden entries.
    ''' </summary>
    Private FunctionNumber As New List(Of Integer)

    'Allows the user to cancel the wizard
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'The form is disposed
        Me.Close()
        Me.Dispose()

    End Sub

    Private Sub SpecialWizardTracking_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'The Continue button is invisible during User navigation in this wizard, it becomes visible once the wizard summarizes the options expressed by the user
        btnContinue.Visible = False

        'A congregate is kept of the number of sensor locations left.
        'It is then compared to the affect block count on the available functions that the user can choose from.
        'Only the functions that will work in the available space are displayed.
        'A maximum of three (3) sensor locations are allowed, that is, six (6) returned affects
        UsedLocations = Genesis.TrackLogicMethods.TotalLocationsUsed

        'Available functions are displayed, based on the number of free output locations available on the controller
        Dim i As Integer
        For i = 0 To Genesis.TrackLogicMethods.LogicTitle.GetUpperBound(0)
            ' Entries marked invisible and "Empty" placeholders are never offered.
            If Genesis.TrackLogicMethods.IsInvisible(i) = False And Genesis.TrackLogicMethods.LogicTitle(i) <> "Empty" Then
                ' The " (n)" suffix is not only for display. The add, remove and next handlers
                ' parse it or strip it by position.
                lstAvailableFunctions.Items.Add(Genesis.TrackLogicMethods.LogicTitle(i) & " (" & Genesis.TrackLogicMethods.NumberOfBlocks(i) & ")")
                FunctionNumber.Add(i)
            End If
        Next

        'Currently used functions are displayed, based on what has been discovered on the controller.
        For i = 0 To 2
            If Genesis.TrackLogicMethods.LoadedLogic(i) <> "Empty" And Genesis.TrackLogicMethods.LoadedLogic(i) <> "DoNotDisplay" Then
                ' Used entries are built in the same "Title (n)" shape, so they can be removed and
                ' counted like added ones.
                lstUsedFunctions.Items.Add(Genesis.TrackLogicMethods.LoadedLogic(i) & " (" & Genesis.TrackLogicMethods.UsedLocations(i) & ")")
            End If
        Next

        'An informative message is displayed in the label
        lblDescription.Text = "From here you can select the tracking logic functions that will modify the behavior of your EZLogic Zone Controller. For a description of the function, click on the function name below."
        lblLocationsUsed.Text = UsedLocations.ToString & " of 3 locations currently used."

        'Depending on the space left on the controller, certain buttons will or will not be visible
        'If there are no used spaces, removal will be disabled
        If UsedLocations = 0 Then
            btnRemoveFunction.Enabled = False
        End If

        'If there are no spaces available, addition will be disabled
        If UsedLocations = 3 Then
            btnAddFunction.Enabled = False
        End If
    End Sub

    'Returns the description of the options selected
    Private Sub lstAvailableFunctions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAvailableFunctions.SelectedIndexChanged
        If lstAvailableFunctions.SelectedIndex >= 0 Then lblDescription.Text = Genesis.TrackLogicMethods.LogicDescription(FunctionNumber(lstAvailableFunctions.SelectedIndex))
    End Sub

    'Adds a function from the Available Tracking functions to the Current Tracking functions
    Private Sub btnAddFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFunction.Click
        'A congregate variable
        Dim Locations As Integer
        Dim strSelectedItem As String
        If lstAvailableFunctions.SelectedItem <> Nothing Then
            'Verifies that a correct item is selected from the available functions list
            strSelectedItem = lstAvailableFunctions.SelectedItem.ToString
            ' The block count is read as the second-to-last character, the digit inside the
            ' trailing "(n)" that the load step appends. For "Title (2)" this gives 2. It works
            ' only while every count is a single digit, and the character is converted to Integer
            ' implicitly.
            Locations = Mid(strSelectedItem, Len(strSelectedItem) - 1, 1)
            ' With 2 locations already used, a 2-block function gives 4, which is more than 3 and
            ' is rejected.
            If UsedLocations + Locations > 3 Then
                'A warning message if there are not enough available spaces
                MessageBox.Show("There is not enough room to add this function. You can create space by removing one or more functions.", "Cannot add this function", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                'Adds the available function(s) from Available Tracking Functions, to Current Tracking Functions, verifying the space left on the controller
                UsedLocations += Locations
                lstUsedFunctions.Items.Add(strSelectedItem)
                lblLocationsUsed.Text = UsedLocations.ToString & " of 3 locations currently used."
                btnRemoveFunction.Enabled = True
                'Addition is disabled in this button if no more space is left on the controller
                If UsedLocations >= 3 Then
                    btnAddFunction.Enabled = False
                End If
            End If
        End If
    End Sub

    Private Sub btnRemoveFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveFunction.Click
        'A congregate variable
        Dim Locations As Integer
        Dim strSelectedItem As String
        'A congregate string carries the numbers associated with the functions
        'The string is searched for the paranthesis and numbers returned are congregated and returned as a number.
        If lstUsedFunctions.SelectedItem <> Nothing Then
            'Verifies that a correct item is selected from the current functions list
            strSelectedItem = lstUsedFunctions.SelectedItem.ToString
            ' This uses the same single-digit parse as the add step, so it relies on entries in
            ' this list having the "Title (n)" format.
            Locations = Mid(strSelectedItem, Len(strSelectedItem) - 1, 1)
            UsedLocations = (UsedLocations - Locations)
            lstUsedFunctions.Items.Remove(lstUsedFunctions.SelectedItem)
            lblLocationsUsed.Text = UsedLocations.ToString & " of 3 locations currently used."
            btnAddFunction.Enabled = True
            ' Removal stays off while nothing occupies a location, and the add handler enables it
            ' again.
            If UsedLocations = 0 Then
                btnRemoveFunction.Enabled = False
            End If
        End If
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        'This button clears the functions in the available tracking functions list and transforms it into a listing of functions selected as the tracking logic by the user
        'The name without the number of blocks is transferred only
        Dim i As Integer
        lstAvailableFunctions.Items.Clear()
        FunctionNumber.Clear()
        For i = 0 To lstUsedFunctions.Items.Count - 1
            ' Dropping the last four characters removes " (n)", so "Title (2)" becomes "Title".
            ' The continue step matches this bare name against LogicTitle, and the match fails if
            ' a count ever has two digits.
            lstAvailableFunctions.Items.Add(Mid(lstUsedFunctions.Items.Item(i), 1, Len(lstUsedFunctions.Items.Item(i)) - 4))
            FunctionNumber.Add(Math.Max(0, Array.IndexOf(Genesis.TrackLogicMethods.LogicTitle, lstAvailableFunctions.Items(i))))
        Next
        'The controls are refilled
        lstUsedFunctions.Visible = False
        btnAddFunction.Visible = False
        btnRemoveFunction.Visible = False
        lblAvailableFunctions.Visible = False
        lblLocationsUsed.Visible = False
        btnNext.Visible = False
        btnContinue.Visible = True

        'Verifies if any functions are used.
        If lstAvailableFunctions.Items.Count = 0 Then
            'If N0 functions are used, accelerated navigation is implemented and allows the user to skip further steps
            lstAvailableFunctions.Visible = False
            chkNoLogic.Visible = True
            btnContinue.Text = "Done"
            ' Done stays disabled until the user ticks chkNoLogic. Because of this, the wipe below
            ' runs only after an explicit confirmation.
            btnContinue.Enabled = False
            lblDescription.Text = "You have not selected any tracking functions to upload to your EZLogic zone controller. Are you sure you wish to continue?"
        Else
            'If functions are returned, proceed to next options and refill the controls
            lblDescription.Text = "The following functions must be configured as required for your application. Click Continue to proceed."
            btnContinue.Text = "Continue"
            btnContinue.Enabled = True
            lstAvailableFunctions.Visible = True
            chkNoLogic.Visible = False
        End If

    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click

        'The button's function depends on its text
        Dim i As Integer
        Dim i2 As Integer

        ' The button text selects the mode. The next step sets it to "Continue" or "Done", and
        ' renaming either string changes which branch runs.
        If btnContinue.Text = "Continue" Then
            'If text is continue, the tracking wizard is opened
            Dim LineNumber As Integer
            For LineNumber = 0 To lstAvailableFunctions.Items.Count - 1
                For i = 1 To Genesis.TrackLogicMethods.NumberOfFiles
                    If lstAvailableFunctions.Items(LineNumber) = Genesis.TrackLogicMethods.LogicTitle(i) Then
                        WizardTrack.Add = My.Application.Info.DirectoryPath + "\logic\Tracking\" + Genesis.TrackLogicMethods.LogicFilename(i)
                        ' The search stops at the first matching title, so each selected function
                        ' adds only one file to the tracking wizard.
                        GoTo NextFunction
                    End If
                Next
NextFunction:
            Next
            WizardTrack.ShowDialog()
        Else
            'If the user selects no logic, then the system erases the logic already resident in the controller memory
            For i2 = 0 To 2
                ' The three register sets (indexes 0 to 2) match the three-location limit, and
                ' every field of each one is reset.
                With Genesis.EditController.EnhancedLogic
                    .InputSelectRegister1(i2) = 0
                    .InputSelectRegister2(i2) = 0
                    .OutputSelectRegister1(i2) = 0
                    .OutputSelectRegister2(i2) = 0
                    .SetMask(i2) = 0
                    .SetPattern(i2) = 0
                    .ClearMask(i2) = 0
                    .ClearPattern(i2) = 0
                    .QualifierMask(i2) = 0
                    .QualifierPattern(i2) = 0
                    .OutDelay(i2) = 0
                    .OutState(i2) = 240
                    .Flags(i2) = 0
                    .Timer(i2) = 0
                End With
            Next
        End If

        ' Both branches end here, so the current logic is identified again and the tracking form
        ' is refilled before this form is disposed.
        Genesis.TrackLogicMethods.IdentifyCurrentLogic()
        Genesis.RefillFormTracking()
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub chkNoLogic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoLogic.CheckedChanged
        'Gives user the chance to skip to no logic option if no functions are to be uploaded to a controller. See notes in btnNext_click function
        If chkNoLogic.Checked = True Then
            ' The checkbox is the only control that enables Done in the no-logic path.
            btnContinue.Enabled = True
        Else
            btnContinue.Enabled = False
        End If
    End Sub
End Class
