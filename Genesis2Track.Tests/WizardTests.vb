''' <summary>
''' Drives the main form through its wizards and file dialogs as a user would, then checks the
''' labels, the parameters in memory and what was saved or written. Each test hands Answer one
''' handler per dialog, in the order the dialogs open, before the click that opens them. Wizard and
''' Functions build those handlers. Standard gives a form started offline on the "Standard Zone"
''' model, Editing gives the same form after btn_Edit is pressed, and DoubleClick opens a value's
''' wizard.
''' </summary>
Public Class WizardTests
    ''' <summary>The program's model titles as it lists them at start, from index 1.</summary>
    Private Function Models() As String()
        ' A new ConfigFiles is built on each call, so it lists the models as they are now, which
        ' is how a model saved during a test is found. File names are gathered before model names
        ' are read.
        Dim listed As New ConfigFiles
        listed.GetConfigFileNames()
        listed.ReadModelNames()
        Return listed.ModelTitle
    End Function

    ''' <summary>Starts offline with the "Standard Zone" model.</summary>
    Private Function Standard() As Genesis
        ' ModelTitle starts at index 1 while StartOffline counts from 0, as the menu does, so one
        ' is taken off: a title at index 2 gives 1.
        Return StartOffline(Array.IndexOf(Models(), "Standard Zone") - 1)
    End Function

    Private Function Editing() As Genesis
        Dim g = Standard()
        g.btn_Edit.PerformClick()
        Return g
    End Function

    ''' <summary>The first visible control of the form of the given type, and text if given.</summary>
    Private Function Find(Of T As Control)(ByVal f As Control, Optional ByVal text As String = Nothing) As T
        ' Only the form's direct children are searched, in the order of its Controls collection,
        ' and Nothing comes back when none matches.
        For Each c As Control In f.Controls
            If TypeOf c Is T AndAlso c.Visible AndAlso (text Is Nothing OrElse c.Text = text) Then Return c
        Next
        Return Nothing
    End Function

    ''' <summary>On the open wizard page: types the answer into its text box or picks the choice of
    ''' that caption, then Finish (posted, as it may open a message).</summary>
    Private Function Wizard(ByVal typed As String) As Action(Of Form)
        Return Sub(f)
                   ' A text box answer wins over a radio button. An empty answer on a page without
                   ' a text box changes nothing and only presses Finish.
                   Dim box = Find(Of TextBox)(f)
                   If box IsNot Nothing Then
                       box.Text = typed
                   ElseIf typed <> "" Then
                       Find(Of RadioButton)(f, typed).PerformClick()
                   End If
                   ' AddressOf binds to the Finish button found now, so only the click waits until
                   ' this handler has returned.
                   f.BeginInvoke(New MethodInvoker(AddressOf Find(Of Button)(f, "Finish").PerformClick))
               End Sub
    End Function

    ''' <summary>In a special or tracking logic wizard: adds and removes the listed functions, then
    ''' Next and Continue (or Done).</summary>
    Private Function Functions(ByVal add() As String, ByVal remove() As String) As Action(Of Form)
        Return Sub(f)
                   ' Controls.Find with True searches nested controls too, unlike Find, and taking
                   ' item 0 fails at once if a list or button is missing.
                   Dim available = CType(f.Controls.Find("lstAvailableFunctions", True)(0), ListBox)
                   Dim used = CType(f.Controls.Find("lstUsedFunctions", True)(0), ListBox)
                   For Each a In add
                       ' Items are picked by their text, which carries a count in parentheses,
                       ' while LoadedLogic later holds the bare name.
                       available.SelectedItem = a
                       CType(f.Controls.Find("btnAddFunction", True)(0), Button).PerformClick()
                   Next
                   For Each r In remove
                       used.SelectedItem = r
                       CType(f.Controls.Find("btnRemoveFunction", True)(0), Button).PerformClick()
                   Next
                   CType(f.Controls.Find("btnNext", True)(0), Button).PerformClick()
                   ' Next runs straight away, but Continue is posted like Finish in Wizard, since
                   ' more dialogs may follow it.
                   f.BeginInvoke(New MethodInvoker(AddressOf CType(f.Controls.Find("btnContinue", True)(0), Button).PerformClick))
               End Sub
    End Function

    Private Sub DoubleClick(ByVal target As Control)
        ' OnDoubleClick is protected on Control, so it is reached by name through Invoke instead
        ' of being called directly.
        Invoke(target, "OnDoubleClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Each row gives the label, the answer typed or picked, and the text the label then shows.
    ''' Numbers gain their unit and most a leading space, so "45" becomes " 45 Seconds" but "36"
    ''' becomes "36 inches", while a choice shows its caption.
    ''' </summary>
    <Theory>
    <InlineData("lbl_SleepTimer", "45", " 45 Seconds")>
    <InlineData("lbl_SingulateSlug", "Slug Only", "Slug Only")>
    <InlineData("lbl_ZoneOutMode", "On To Stop", "On To Stop")>
    <InlineData("lbl_JamProtection", "Jam Protection Disabled", "Jam Protection Disabled")>
    <InlineData("lbl_ZoneOperatingMode", "Dynamic Zone Length", "Dynamic Zone Length")>
    <InlineData("lbl_SensorConfig", "Sensor #1 OR #2", "Sensor #1 OR #2")>
    <InlineData("lbl_ZoneStopMode", "3", " 3 Box Release")>
    <InlineData("lbl_AccumDelay", "Delay During Transport Only", "Delay During Transport Only")>
    <InlineData("lbl_UnloadZone", "5", " 5 Seconds")>
    <InlineData("lbl_AuxInMode", "Directional Input", "Directional Input")>
    <InlineData("lbl_AuxOutMode", "Direction of Flow", "Direction of Flow")>
    <InlineData("lbl_LoadZone", "10", " 10 Seconds")>
    <InlineData("lbl_ZoneLength", "36", "36 inches")>
    <InlineData("lbl_Speed", "100", "100 FPM")>
    <InlineData("lbl_DivertID", "513", "513")>
    Public Sub WizardOfADoubleClickedValueChangesIt(ByVal label As String, ByVal typed As String, ByVal shown As String)
        Dim g = Editing()
        ' The label is looked up by name in the panel, so the first column must match a control
        ' name there.
        Dim value = g.pnl_ParmLabels.Controls(label)
        Answer(Wizard(typed))
        DoubleClick(value)
        Assert.Equal(shown, value.Text)
        ' The wizard closed, and the main window it disabled takes input again.
        Assert.True(g.Enabled)
    End Sub

    <Fact>
    Public Sub WizardRefusesAValueOutOfRange()
        Dim g = Editing()
        Dim refusal As String = Nothing
        ' Three handlers run in turn. The first types 300 and presses Finish, the second records
        ' the refusal titled "Wizard" and closes it with OK, and the third cancels the still open
        ' wizard, so the label keeps " 30 Seconds".
        Answer(Wizard("300"), Sub(f)
                                  refusal = f.Text
                                  f.DialogResult = DialogResult.OK
                              End Sub, Sub(f) Find(Of Button)(f, "Cancel").PerformClick())
        DoubleClick(g.lbl_SleepTimer)
        Assert.Equal("Wizard", refusal)
        Assert.Equal(" 30 Seconds", g.lbl_SleepTimer.Text)
    End Sub

    <Fact>
    Public Sub SpecialLogicWizardAddsChangesAndRemovesFunctions()
        Dim g = Editing()
        ' The list dialog adds two functions, then one wizard follows for each: the first needs no
        ' answer, the second takes 500.
        Answer(Functions({"Zone Interlock (2)", "Delayed Release (1)"}, {}), Wizard(""), Wizard("500"))
        DoubleClick(g.lbl_SpecialLogic)
        ' Two loaded functions show as "Multiple...", while a single one shows its name.
        Assert.Equal("Multiple...", g.lbl_SpecialLogic.Text)
        Assert.Equal("Zone Interlock", g.LogicMethods.LoadedLogic(1))
        Assert.Equal("Delayed Release", g.LogicMethods.LoadedLogic(2))
        ' Timers are stored as a fifth of the typed value: 500 gives 100 here, 250 gives 50 and
        ' 1000 gives 200 further down.
        Assert.Equal(100, g.EditController.G3Parameters.Timer(2))
        Answer(Functions({}, {"Zone Interlock (2)"}), Wizard("250"))
        DoubleClick(g.lbl_SpecialLogic)
        Assert.Equal("Delayed Release", g.lbl_SpecialLogic.Text)
        ' Once Zone Interlock is removed, the remaining timer is read from Timer(0) rather than
        ' Timer(2).
        Assert.Equal(50, g.EditController.G3Parameters.Timer(0))
        Assert.True(g.Enabled)
    End Sub

    <Fact>
    Public Sub StandardControllerGetsAOneBlockFunctionWrittenByDone()
        ' The stand-in makes the local controller (position 1 of 3) a standard one.
        Environment.SetEnvironmentVariable("GENESIS_STANDARD", "1")
        ' The Finally sets the variable to Nothing, which removes it, so later tests run without
        ' it.
        Try
            Dim g = Start(Reply(DialogResult.Yes))
            Assert.Equal("Standard", g.lbl_ControllerType.Text)
            Assert.False(g.EnhancedToolStripMenuItem.Enabled)
            g.btn_Edit.PerformClick()
            ' The standard layout is the shortest: Cancel stands inside it, beside Done.
            Assert.True(g.ClientRectangle.Contains(g.btn_Cancel.Bounds))
            Answer(Sub(f)
                       ' The standard wizard is answered in two rounds: OK once, then Delayed
                       ' Release is picked and OK is posted, because the wizard that takes 1000
                       ' follows it.
                       Dim w = CType(f, SpecialWizardStandard)
                       w.cmdOK.PerformClick()
                       w.lstLogic.SelectedItem = "Delayed Release *"
                       w.BeginInvoke(New MethodInvoker(AddressOf w.cmdOK.PerformClick))
                   End Sub, Wizard("1000"))
            DoubleClick(g.lbl_SpecialLogic)
            Assert.Equal("Delayed Release", g.lbl_SpecialLogic.Text)
            Assert.True(g.Enabled)
            ' The second press of btn_Edit is the Done of the test name, and the dialog it opens
            ' is answered with OK.
            Answer(Reply(DialogResult.OK))
            g.btn_Edit.PerformClick()
            ' A new G3Parameters filled by GetParameterInfo is checked, rather than the form's
            ' EditController, so the checks look at what Done wrote.
            Dim written As New G3Parameters
            Assert.True(written.GetParameterInfo(2050, 2050))
            Assert.Equal(200, written.Timer(0))
            Assert.Equal(&H11, written.SizeByte)
            ' Loading a model puts the form into preview, and in the standard layout both preview
            ' buttons must still fit in the window.
            g.LoadModelToolStripMenuItem.DropDownItems(0).PerformClick()
            Assert.True(g.ClientRectangle.Contains(g.btn_AcceptPreview.Bounds))
            Assert.True(g.ClientRectangle.Contains(g.btn_CancelPreview.Bounds))
            g.btn_CancelPreview.PerformClick()
            g.Close()
        Finally
            Environment.SetEnvironmentVariable("GENESIS_STANDARD", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub WizardLispEvaluatesTheArgumentsBeforeBindingTheParameters()
        ' The machine is reset first so definitions from other tests cannot leak in. With a global
        ' a of 5, (second 1 a) must give 5: the argument a is read before the parameter a is bound
        ' to 1, and otherwise the answer would be 1.
        reset_lisp_machine()
        eval("(defun second (a b) b)")
        eval("(setq a 5)")
        Assert.Equal("5", eval("(second 1 a)"))
    End Sub

    <Fact>
    Public Sub TrackingLogicWizardAddsAFunction()
        Dim g = Editing()
        ' Divert on ID gets a single wizard, which needs no answer.
        Answer(Functions({"Divert on ID (1)"}, {}), Wizard(""))
        DoubleClick(g.lbl_TrackFunction)
        Assert.Equal("Divert on ID", g.lbl_TrackFunction.Text)
        Assert.True(g.Enabled)
    End Sub

    <Fact>
    Public Sub LoadingZoneMovesTheFunctionsUpAndBackDown()
        Dim g = Editing()
        Answer(Functions({"Zone Interlock (2)"}, {}), Wizard(""))
        DoubleClick(g.lbl_SpecialLogic)
        Answer(Wizard("10"))
        DoubleClick(g.lbl_LoadZone)
        g.LogicMethods.IdentifyCurrentLogic()
        ' The expected array has Loading Zone in slot 1 and Zone Interlock moved up to slot 3,
        ' with slots 0 and 2 marked DoNotDisplay.
        Assert.Equal({"DoNotDisplay", "Loading Zone", "DoNotDisplay", "Zone Interlock"}, g.LogicMethods.LoadedLogic)
        ' A Loading Zone of 0 turns it off, and Zone Interlock is back in slot 1.
        Answer(Wizard("0"))
        DoubleClick(g.lbl_LoadZone)
        Assert.Equal("Zone Interlock", g.LogicMethods.IdentifyCurrentLogic())
        Assert.Equal("Zone Interlock", g.LogicMethods.LoadedLogic(1))
    End Sub

    <Fact>
    Public Sub LoadingZoneNeedsTwoFreeLocations()
        Dim g = Editing()
        Answer(Functions({"Zone Interlock (2)", "Delayed Release (1)"}, {}), Wizard(""), Wizard("500"))
        DoubleClick(g.lbl_SpecialLogic)
        Dim refusal As String = Nothing
        ' With both functions loaded, the Loading Zone cannot find two free locations, so only the
        ' refusal message appears and its title is recorded.
        Answer(Sub(f)
                   refusal = f.Text
                   f.DialogResult = DialogResult.OK
               End Sub)
        DoubleClick(g.lbl_LoadZone)
        Assert.Equal("Not enough free space", refusal)
        Assert.Equal("Disabled", g.lbl_LoadZone.Text)
    End Sub

    <Fact>
    Public Sub SaveConfigurationWritesTheEditedSettings()
        Dim g = Editing()
        Answer(Wizard("45"))
        DoubleClick(g.lbl_SleepTimer)
        Dim saved = Path.Combine(Path.GetTempPath(), "WizardTests.ezl")
        ' A file left from an earlier run is deleted first so it cannot make the check pass.
        File.Delete(saved)
        g.SaveFileDialog1.FileName = saved
        Answer(PickFile())
        g.SaveToolStripMenuItem.PerformClick()
        Dim read As New ConfigFiles
        ' Indexing a ConfigFiles with a path reads that file, and NotEmpty checks that data came
        ' back before SleepTimer is compared.
        Assert.NotEmpty(read(saved))
        Assert.Equal(45, read.SleepTimer)
    End Sub

    <Fact>
    Public Sub OpenConfigurationPreviewsTheFileAndAcceptTakesIt()
        Dim g = Standard()
        g.OpenFileDialog1.FileName = Path.Combine(Path.GetDirectoryName(GetType(Genesis).Assembly.Location), "defaults", "Transport.ezd")
        Answer(PickFile())
        g.OpenToolStripMenuItem.PerformClick()
        ' The preview label shows the file's 60 while the live label keeps 30 until Accept takes
        ' it.
        Assert.Equal(" 60 Seconds", g.lblSleepTimerPreview.Text)
        Assert.Equal(" 30 Seconds", g.lbl_SleepTimer.Text)
        g.btn_AcceptPreview.PerformClick()
        Assert.Equal(" 60 Seconds", g.lbl_SleepTimer.Text)
    End Sub

    <Fact>
    Public Sub LoadModelDefaultsPreviewsTheModelAndCancelKeepsTheSettings()
        Dim g = Standard()
        ' Menu items are offset by one from ModelTitle, which starts at index 1.
        g.LoadModelToolStripMenuItem.DropDownItems(Array.IndexOf(g.ConfigFiles.ModelTitle, "Transport Zone") - 1).PerformClick()
        Assert.Equal("Singulate Only", g.lblSingulateSlugPreview.Text)
        g.btn_CancelPreview.PerformClick()
        ' Cancel leaves preview mode, and the live label keeps the Standard Zone value.
        Assert.False(g.PreviewMode)
        Assert.Equal("Follow External Signal", g.lbl_SingulateSlug.Text)
    End Sub

    <Fact>
    Public Sub SavedModelDefaultsAreListedAsAModel()
        Dim g = Lorriria(Standard())
        ' The name is typed and OK is posted, and PickFile then answers the file dialog that
        ' follows.
        Answer(Sub(f)
                   Dim d = CType(f, SaveModelDefaults)
                   d.txtModelName.Text = "Test Zone"
                   d.BeginInvoke(New MethodInvoker(AddressOf d.OK_Button.PerformClick))
               End Sub, PickFile())
        g.SaveModelDefaultsToolStripMenuItem.PerformClick()
        ' The model file is deleted in the Finally so it does not turn up in later runs or in the
        ' loop over the defaults folder.
        Try
            Assert.Contains("Test Zone", Models())
        Finally
            File.Delete(Path.Combine(Path.GetDirectoryName(GetType(Genesis).Assembly.Location), "defaults", "Test Zone.ezd"))
        End Try
    End Sub

    <Fact>
    Public Sub ModelFileSavesBackByteForByte()
        ' Every file in the defaults folder must come back byte for byte from SaveData, so reading
        ' and saving lose nothing.
        For Each model In Directory.GetFiles(Path.Combine(Path.GetDirectoryName(GetType(Genesis).Assembly.Location), "defaults"))
            Dim read As New ConfigFiles
            Dim original = read(model)
            Assert.Equal(original, read.SaveData())
        Next
    End Sub
End Class
