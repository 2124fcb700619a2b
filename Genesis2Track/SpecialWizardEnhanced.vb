''' <summary>
''' Lets the user choose special logic functions that fit into four controller locations. It then
''' either passes the chosen functions' logic files to WizardNew or clears the controller's free
''' parameter blocks. The load handler fills the available list from Genesis.LogicMethods and the
''' used list from the four loaded slots. Add and remove keep UsedLocations in step with the used
''' list by reading the block count from each item's text. Next turns the used list into a
''' configuration list, and Continue or Done applies the result and refreshes the main Genesis form.
''' </summary>
Public Class SpecialWizardEnhanced
    ''' <summary>
    ''' Running count of occupied locations out of 4. Every add, remove and label update goes
    ''' through it, and it decides whether the add and remove buttons are enabled.
    ''' </summary>
    Dim UsedLocations As Integer
    ''' <summary>
    ''' Copied at load. It decides whether the Done branch keeps the first two parameter blocks.
    ''' </summary>
    Dim LoadingZoneLoaded As Boolean = False
    ''' <summary>
    ''' Logic index of each entry of lstAvailableFunctions, which skips hidden entries.
    ''' </summary>
    Dim FunctionNumber As New List(Of Integer)
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub SpecialWizardEnhanced_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnContinue.Visible = False
        ' Starting from the controller's current total makes the capacity checks include functions
        ' that are already loaded.
        UsedLocations = Genesis.LogicMethods.TotalLocationsUsed
        Dim i As Integer
        ' Stops one short of the array's upper bound, so the last LogicTitle entry is never
        ' listed. Each item is shown as "Title (blocks)", a format that the add, remove and next
        ' handlers later parse.
        For i = 0 To Genesis.LogicMethods.LogicTitle.GetUpperBound(0) - 1 'Populate Available Functions
            If Genesis.LogicMethods.IsInvisible(i) = False And Genesis.LogicMethods.LogicTitle(i) <> "Empty" Then
                lstAvailableFunctions.Items.Add(Genesis.LogicMethods.LogicTitle(i) & " (" & Genesis.LogicMethods.NumberOfBlocks(i) & ")")
                FunctionNumber.Add(i)
            End If
        Next
        i = 0
        For i = 0 To 3
            ' There are four loaded slots. "Empty" and "DoNotDisplay" slots are left out of the
            ' used list, but any locations they hold are already counted in UsedLocations.
            If Genesis.LogicMethods.LoadedLogic(i) <> "Empty" And Genesis.LogicMethods.LoadedLogic(i) <> "DoNotDisplay" Then
                lstUsedFunctions.Items.Add(Genesis.LogicMethods.LoadedLogic(i) & " (" & Genesis.LogicMethods.UsedLocations(i) & ")")
            End If
        Next

        LoadingZoneLoaded = Genesis.LogicMethods.LoadingZoneLoaded

        lblDescription.Text = "From here you can select the special logic functions that will modify the behavior of your EZLogic Zone Controller. For a description of the function, click on the function name below."
        lblLocationsUsed.Text = UsedLocations.ToString & " of 4 locations currently used."
        If UsedLocations = 0 Then
            Me.btnRemoveFunction.Enabled = False
        End If
        If UsedLocations = 4 Then Me.btnAddFunction.Enabled = False
    End Sub

    Private Sub lstAvailableFunctions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstAvailableFunctions.SelectedIndexChanged
        ' After btnNext_Click the list holds bare titles and FunctionNumber holds their IndexOf
        ' results, so the description still comes from the matching logic index.
        If lstAvailableFunctions.SelectedIndex >= 0 Then lblDescription.Text = Genesis.LogicMethods.LogicDescription(FunctionNumber(lstAvailableFunctions.SelectedIndex))
    End Sub

    Private Sub btnAddFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddFunction.Click
        If lstAvailableFunctions.SelectedItem <> Nothing Then
            Dim strSelectedItem As String = lstAvailableFunctions.SelectedItem.ToString()
            ' Reads the single character just before the closing parenthesis as the block count.
            ' For "Timer (2)" the length is 9, so Mid takes position 8 and gives 2.
            Dim intLocations As Integer = CInt(Mid(strSelectedItem, Len(strSelectedItem) - 1, 1))
            ' With 3 locations used, a 2-block function gives 5 and is refused, which leaves all
            ' state unchanged.
            If UsedLocations + intLocations > 4 Then
                MessageBox.Show("There is not enough room to add this function. You can create space by removing " & _
                                "one or more functions.", "Cannot add this function", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If
            UsedLocations += intLocations
            lstUsedFunctions.Items.Add(strSelectedItem)
            lblLocationsUsed.Text = UsedLocations.ToString & " of 4 locations currently used."
            Me.btnRemoveFunction.Enabled = True
            If UsedLocations >= 4 Then Me.btnAddFunction.Enabled = False
        End If
    End Sub

    Private Sub btnRemoveFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveFunction.Click
        If lstUsedFunctions.SelectedItem <> Nothing Then
            Dim strSelectedItem As String = lstUsedFunctions.SelectedItem.ToString()
            ' Items starting with "Loading Zone" are blocked here because that function is managed
            ' from the main screen.
            If Mid(strSelectedItem, 1, 12) = "Loading Zone" Then
                MessageBox.Show("The loading zone function cannot be removed from this wizard." & vbNewLine & "Select LOADING ZONE on the main Genesis screen to change or remove the loading zone function.", "Cannot Remove Loading Zone Function", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim intLocations As Integer = CInt(Mid(strSelectedItem, Len(strSelectedItem) - 1, 1))
            ' Uses the same parse as the add handler, so a removal gives back exactly what the add
            ' took.
            UsedLocations -= intLocations
            lstUsedFunctions.Items.Remove(lstUsedFunctions.SelectedItem)
            lblLocationsUsed.Text = UsedLocations.ToString & " of 4 locations currently used."
            Me.btnAddFunction.Enabled = True
            If UsedLocations = 0 Then Me.btnRemoveFunction.Enabled = False
        End If
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        lstAvailableFunctions.Items.Clear()
        FunctionNumber.Clear()
        Dim i As Integer
        For i = 0 To lstUsedFunctions.Items.Count - 1
            ' Dropping the last four characters strips " (n)". For example, "Loading Zone (2)"
            ' becomes "Loading Zone", which is left out of configuration.
            If Mid(lstUsedFunctions.Items(i), 1, Len(lstUsedFunctions.Items(i)) - 4) <> "Loading Zone" Then
                lstAvailableFunctions.Items.Add(Mid(lstUsedFunctions.Items(i), 1, Len(lstUsedFunctions.Items(i)) - 4))
                ' Array.IndexOf gives -1 for an unknown title, and Math.Max turns that into 0 so
                ' FunctionNumber stays aligned with the list.
                FunctionNumber.Add(Math.Max(0, Array.IndexOf(Genesis.LogicMethods.LogicTitle, lstAvailableFunctions.Items(lstAvailableFunctions.Items.Count - 1))))
            End If
        Next
        lstUsedFunctions.Visible = False
        btnAddFunction.Visible = False
        btnRemoveFunction.Visible = False
        lblAvailableFunctions.Visible = False
        lblLocationsUsed.Visible = False
        btnNext.Visible = False
        btnContinue.Visible = True

        ' There is nothing to configure, so Done stays disabled until chkNoLogic is ticked.
        If lstAvailableFunctions.Items.Count = 0 Then
            lstAvailableFunctions.Visible = False    'There were no selected functions that would need an added logic file, so just select the next step
            chkNoLogic.Visible = True    'Asked if want to proceed that way
            btnContinue.Text = "Done"
            btnContinue.Enabled = False
            lblDescription.Text = "You have not selected any special functions to upload to your EZLogic zone controller. Are you sure you wish to continue?"
        Else
            lblDescription.Text = "The following functions must be configured as required for your application. Click Continue to proceed."
            btnContinue.Text = "Continue"
            btnContinue.Enabled = True
            lstAvailableFunctions.Visible = True
            chkNoLogic.Visible = False
        End If
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        ' The button caption set in btnNext_Click chooses the branch.
        If btnContinue.Text = "Continue" Then
            Dim i As Integer
            Dim n As Integer
            For i = 0 To lstAvailableFunctions.Items.Count - 1 'Now go populate Add and Location array's 
                ' Compares the bare titles built in btnNext_Click against LogicTitle and stops at
                ' the first match for each item.
                For n = 1 To Genesis.LogicMethods.NumberOfFiles - 1 'Start at 1 to skip the base file
                    If lstAvailableFunctions.Items(i) = Genesis.LogicMethods.LogicTitle(n) Then
                        WizardNew.Add = My.Application.Info.DirectoryPath & "\logic\auto\" & Genesis.LogicMethods.LogicFilename(n)
                        Exit For
                    End If
                Next
            Next
            WizardNew.ShowDialog()

        Else                   'No Logic Selected, so pre-load controller parameters with defaults
            Dim FirstFreeBlock As Integer
            ' When a loading zone is present, blocks 0 and 1 are kept and only blocks 2 and 3 are
            ' reset.
            If LoadingZoneLoaded = True Then FirstFreeBlock = 2 Else FirstFreeBlock = 0 'Remove all functions except the loading zone function
            Dim i As Integer = 0
            For i = FirstFreeBlock To 3
                With Genesis.EditController.G3Parameters
                    .SetMask(i) = 0
                    .SetPattern(i) = 0
                    .ClearMask(i) = 0
                    .ClearPattern(i) = 0
                    .StateMask(i) = 0
                    .StatePattern(i) = 0
                    .OutDelay(i) = 0
                    ' OutState is set to &HF0 rather than zero, unlike the other fields.
                    .OutState(i) = &HF0
                    .Flags(i) = 0
                    .Timer(i) = 0
                End With
            Next
        End If
        ' Runs after either branch so the main form reflects the controller's resulting logic.
        Genesis.LogicMethods.IdentifyCurrentLogic()
        Genesis.RefillFormParameters()
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub chkNoLogic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles chkNoLogic.CheckedChanged
        ' Done is enabled only while the confirmation box is ticked.
        If chkNoLogic.Checked = True Then
            btnContinue.Enabled = True
        Else
            btnContinue.Enabled = False
        End If
    End Sub
End Class
