''' <summary>
''' Runs one or more queued wizard logic files as a form whose controls are built at runtime from
''' each file's step and object entries, with each control's state mirrored in an embedded Lisp
''' interpreter through eval. Callers queue files with Add and show the form; Load copies the
''' controller's current settings into Lisp variables (SetRegisters) and builds step 0 (AddObjects).
''' Clicks and edits rewrite the control's *E&lt;id&gt; list and run the Lisp code attached to that
''' control, and the step navigation methods rebuild the form for another step. wizard_close copies
''' the Lisp variables back into Genesis.EditController and places the file's logic blocks after
''' those written by earlier files. It then loads the next file or halts Lisp and closes;
''' wizard_cancel moves on without writing anything back.
''' </summary>
Public Class WizardTrack
    Dim LogicFile As String
    Dim LogicBytes() As Byte
    ''' <summary>
    ''' Created labels are indexed by (step, object number) as given by the logic file, so both must
    ''' stay within 0..20; Button, Radio, TextBox and CheckBox use the same layout, and revisiting a
    ''' step overwrites the slot with a newly built control.
    ''' </summary>
    Dim Label(20, 20) As Label
    ''' <summary>
    ''' Holds the control CreateLabel is building; each Temp field is overwritten by the next
    ''' creation, so the event handlers identify their control through sender rather than these
    ''' fields.
    ''' </summary>
    Dim TempLabel As Label
    Dim Button(20, 20) As Button
    Dim TempButton As Button
    Dim Radio(20, 20) As RadioButton
    Dim TempRadio As RadioButton
    Dim TextBox(20, 20) As TextBox
    Dim TempTextBox As TextBox
    Dim CheckBox(20, 20) As CheckBox
    Dim TempCheck As CheckBox
    ''' <summary>
    ''' Type codes compared with LogicWizard.ObjectType in AddObjects and UpdateElement to choose
    ''' which control to build or update; PICTUREBOX_TYPE is matched but builds nothing, and
    ''' SELF_TYPE marks an entry whose code belongs to the step as a whole.
    ''' </summary>
    Const BUTTON_TYPE As Integer = 0
    Const LABEL_TYPE As Integer = 1
    Const TEXTBOX_TYPE As Integer = 2
    Const CHECKBOX_TYPE As Integer = 3
    Const RADIOBUTTON_TYPE As Integer = 4
    Const PICTUREBOX_TYPE As Integer = 5
    Const SELF_TYPE As Integer = 255
    ''' <summary>
    ''' With True, Load resets the Lisp machine before the first file is read.
    ''' </summary>
    Const UseLisp As Boolean = True

    ''' <summary>
    ''' Lookup tables indexed by ObjectID, the number also stored in each control's Tag and used in
    ''' its *E&lt;id&gt; Lisp variable name; an ObjectID must stay within 0..50 because
    ''' Tag2StepIndex and Tag2ObjectIndex stop at 50, while Tag2Type and code reach 400.
    ''' </summary>
    Dim Tag2Type(400) As Integer
    Dim Tag2StepIndex(50) As Integer
    Dim Tag2ObjectIndex(50) As Integer
    ''' <summary>
    ''' Lisp source run when the control with that ObjectID is clicked or, for text boxes, edited.
    ''' </summary>
    Dim code(400) As String
    ''' <summary>
    ''' Step-level Lisp source from the SELF_TYPE entry, run once after a step's controls are built;
    ''' entries are not cleared between files, so a step index keeps its last stored code until a
    ''' later entry overwrites it.
    ''' </summary>
    Dim StepCode(20) As String
    ''' <summary>
    ''' Set False by wizard_cancel and True by wizard_close and copied to Genesis.WizardExitStatus,
    ''' so it reflects how the most recent file was finished.
    ''' </summary>
    Public exitStatus As Boolean
    Dim FirstLoad As Boolean
    ''' <summary>
    ''' Queued logic file names; m_add stops at 40, so valid indices are 0..39 and filenames is the
    ''' count in use.
    ''' </summary>
    Dim filename(40) As String
    Dim filenames As Long
    ''' <summary>
    ''' Step shown for the current file; reset to 0 whenever a new file is loaded.
    ''' </summary>
    Dim current_step As Long
    ''' <summary>
    ''' Index into filename of the file being run; wizard_close and wizard_cancel advance it and
    ''' close the form after the last one.
    ''' </summary>
    Dim current_file As Long
    ''' <summary>
    ''' False while AddObjects is building controls; the click handlers and UpdateElement return at
    ''' once until it is True, so property changes made during construction run no Lisp code.
    ''' </summary>
    Dim DoneLoading As Boolean
    ''' <summary>
    ''' Shared buffer for the *E setq command each Create method assembles before evaluating it.
    ''' </summary>
    Dim myString As String
    ''' <summary>
    ''' Number of logic blocks (indices 0..2) already written by earlier files in this run;
    ''' WriteNewLogic places the next file's blocks starting at this index.
    ''' </summary>
    Dim BlocksUsed As Integer
    Dim SymbolTableLen As Long
    ''' <summary>
    ''' Source of every title, step, object and register value below; it is indexed with a file name
    ''' before any of those are read.
    ''' </summary>
    Dim LogicWizard As New TrackLogicWizard

    ''' <summary>
    ''' Write-only entry point for queuing a file name; the Boolean from m_add is discarded, so
    ''' names past the 40th are dropped without notice.
    ''' </summary>
    WriteOnly Property Add() As Object
        Set(ByVal logicFilename As Object)
            m_add(logicFilename)
        End Set
    End Property

    ''' <summary>
    ''' Stores the name at the next free index and bumps the count; once 40 names are queued it
    ''' returns False without storing.
    ''' </summary>
    Private Function m_add(ByRef logicFilename As String) As Boolean
        If filenames >= 40 Then Return False
        filename(filenames) = logicFilename
        filenames = filenames + 1
        Return True
    End Function

    ''' <summary>
    ''' Only the count is reset; stored names stay in filename and are overwritten by later Add
    ''' calls.
    ''' </summary>
    Public Sub Clear()
        filenames = 0
    End Sub

    ''' <summary>
    ''' Resets the per-run counters, then loads the first queued file, seeds the Lisp variables from
    ''' the controller and builds step 0; with nothing queued the form closes before any Lisp state
    ''' is touched.
    ''' </summary>
    Private Sub WizardTrack_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SymbolTableLen = 0
        current_step = 0
        current_file = 0
        BlocksUsed = 0
        If filenames = 0 Then
            Me.Close()
            MsgBox("Error starting wizard")
            Exit Sub
        End If
        FirstLoad = True
        ' Marks the tracking wizard as running; cleared when the last file is closed or cancelled.
        Genesis.TrackingWizardActive = True
        ' The Lisp machine is reset before SetRegisters so its variables start fresh for the run.
        If UseLisp = True Then reset_lisp_machine()

        ' The file must be loaded before Title, SetRegisters and AddObjects, all of which read
        ' from LogicWizard.
        LogicBytes = LogicWizard(filename(current_file))
        Me.Text = LogicWizard.Title & " Wizard"
        SetRegisters()
        AddObjects(current_step)
    End Sub

    ''' <summary>
    ''' Builds one label from object entry (WizardStep, ObjectNumber), records its ObjectID in the
    ''' lookup tables and defines the Lisp list *E&lt;id&gt; as (invisible disabled) in T/NIL form;
    ''' a visible, enabled label with ObjectID 7 gives (setq *E7 (quote (NIL NIL))).
    ''' </summary>
    Private Sub CreateLabel(ByVal WizardStep As Integer, ByVal ObjectNumber As Integer)
        TempLabel = New Label
        TempLabel.Parent = Me
        myString = ""
        ' Tag holds the ObjectID; handlers and UpdateElement use it to find the control's code and
        ' *E variable.
        TempLabel.Tag = LogicWizard.ObjectID(WizardStep, ObjectNumber)
        myString = "(setq *E" & LogicWizard.ObjectID(WizardStep, ObjectNumber) & " (quote ("
        Tag2Type(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = LABEL_TYPE
        Tag2StepIndex(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = WizardStep
        Tag2ObjectIndex(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = ObjectNumber

        TempLabel.Size = New Size(LogicWizard.ObjectWidth(WizardStep, ObjectNumber), LogicWizard.ObjectHeight(WizardStep, ObjectNumber))
        TempLabel.Text = LogicWizard.ObjectCaption(WizardStep, ObjectNumber)
        TempLabel.Top = LogicWizard.ObjectTop(WizardStep, ObjectNumber)
        TempLabel.Left = LogicWizard.ObjectLeft(WizardStep, ObjectNumber)
        ' A BackColor value of 255 takes the form's colour; any other value gives white.
        If LogicWizard.BackColor(WizardStep, ObjectNumber) = 255 Then
            TempLabel.BackColor = Me.BackColor
        Else
            TempLabel.BackColor = Color.White
        End If
        TempLabel.Font = New Font(Me.Font.FontFamily, LogicWizard.FontSize(WizardStep, ObjectNumber))
        ' Any positive border value draws a single-line border; zero or negative draws none.
        If LogicWizard.BordStyle(WizardStep, ObjectNumber) > 0 Then
            TempLabel.BorderStyle = BorderStyle.FixedSingle
        Else
            TempLabel.BorderStyle = BorderStyle.None
        End If
        ' Invisible and Disabled are tested against zero; any nonzero value hides or disables the
        ' control and writes T into the list.
        If LogicWizard.Invisible(WizardStep, ObjectNumber) = 0 Then
            TempLabel.Visible = True
            myString = myString & "NIL "
        Else
            TempLabel.Visible = False
            myString = myString & "T "
        End If
        If LogicWizard.Disabled(WizardStep, ObjectNumber) = 0 Then
            TempLabel.Enabled = True
            myString = myString & "NIL" & ")))"
        Else
            TempLabel.Enabled = False
            myString = myString & "T" & ")))"
        End If
        ' The *E list exists before RegisterCallback names it, and code() is filled before the
        ' handler is attached, so a click can find its Lisp source.
        eval(myString)
        RegisterCallback("*E" & TempLabel.Tag, 42)
        ' Code is filed by ObjectID, so two objects with the same ID share whichever entry was
        ' built last.
        code(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = LogicWizard.ObjectCode(WizardStep, ObjectNumber)
        AddHandler TempLabel.Click, AddressOf TempLabel_Click
        Label(WizardStep, ObjectNumber) = TempLabel
    End Sub

    ''' <summary>
    ''' Same construction as CreateLabel without colour, font or border settings; a hidden, enabled
    ''' button with ObjectID 3 gives (setq *E3 (quote (T NIL))).
    ''' </summary>
    Private Sub CreateButton(ByVal WizardStep As Integer, ByVal ObjectNumber As Integer)
        TempButton = New Button
        TempButton.Parent = Me
        myString = ""
        TempButton.Tag = LogicWizard.ObjectID(WizardStep, ObjectNumber)
        myString = "(setq *E" & LogicWizard.ObjectID(WizardStep, ObjectNumber) & " (quote ("
        Tag2Type(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = BUTTON_TYPE
        Tag2StepIndex(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = WizardStep
        Tag2ObjectIndex(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = ObjectNumber

        TempButton.Size = New Size(LogicWizard.ObjectWidth(WizardStep, ObjectNumber), LogicWizard.ObjectHeight(WizardStep, ObjectNumber))
        TempButton.Text = LogicWizard.ObjectCaption(WizardStep, ObjectNumber)
        TempButton.Top = LogicWizard.ObjectTop(WizardStep, ObjectNumber)
        TempButton.Left = LogicWizard.ObjectLeft(WizardStep, ObjectNumber)
        If LogicWizard.Invisible(WizardStep, ObjectNumber) = 0 Then
            TempButton.Visible = True
            myString = myString & "NIL "
        Else
            TempButton.Visible = False
            myString = myString & "T "
        End If
        If LogicWizard.Disabled(WizardStep, ObjectNumber) = 0 Then
            TempButton.Enabled = True
            myString = myString & "NIL" & ")))"
        Else
            TempButton.Enabled = False
            myString = myString & "T" & ")))"
        End If
        eval(myString)
        RegisterCallback("*E" & TempButton.Tag, 42)
        code(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = LogicWizard.ObjectCode(WizardStep, ObjectNumber)
        ' TempButton_Click evaluates code(Tag) for this button once DoneLoading is True.
        AddHandler TempButton.Click, AddressOf TempButton_Click
        Button(WizardStep, ObjectNumber) = TempButton
    End Sub

    ''' <summary>
    ''' Builds a radio button whose *E list carries a third element, its initial checked state;
    ''' Value 1 on a visible, enabled radio gives (NIL NIL T), and any nonzero Value counts as
    ''' checked.
    ''' </summary>
    Private Sub CreateRadio(ByVal WizardStep As Integer, ByVal ObjectNumber As Integer)
        TempRadio = New RadioButton
        TempRadio.Parent = Me
        myString = ""
        TempRadio.Tag = LogicWizard.ObjectID(WizardStep, ObjectNumber)
        myString = "(setq *E" & LogicWizard.ObjectID(WizardStep, ObjectNumber) & " (quote ("
        Tag2Type(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = RADIOBUTTON_TYPE
        Tag2StepIndex(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = WizardStep
        Tag2ObjectIndex(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = ObjectNumber

        TempRadio.Size = New Size(LogicWizard.ObjectWidth(WizardStep, ObjectNumber), LogicWizard.ObjectHeight(WizardStep, ObjectNumber))
        TempRadio.Text = LogicWizard.ObjectCaption(WizardStep, ObjectNumber)
        TempRadio.Top = LogicWizard.ObjectTop(WizardStep, ObjectNumber)
        TempRadio.Left = LogicWizard.ObjectLeft(WizardStep, ObjectNumber)

        If LogicWizard.Value(WizardStep, ObjectNumber) = 0 Then
            TempRadio.Checked = False
        Else
            TempRadio.Checked = True
        End If

        If LogicWizard.Invisible(WizardStep, ObjectNumber) = 0 Then
            TempRadio.Visible = True
            myString = myString & "NIL "
        Else
            TempRadio.Visible = False
            myString = myString & "T "
        End If
        If LogicWizard.Disabled(WizardStep, ObjectNumber) = 0 Then
            TempRadio.Enabled = True
            myString = myString & "NIL "
        Else
            TempRadio.Enabled = False
            myString = myString & "T "
        End If
        ' The third element is read from Checked after it was set above, so it matches the file's
        ' Value.
        If TempRadio.Checked = True Then
            myString = myString & "T" & ")))"
        Else
            myString = myString & "NIL" & ")))"
        End If
        eval(myString)
        RegisterCallback("*E" & TempRadio.Tag, 42)
        code(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = LogicWizard.ObjectCode(WizardStep, ObjectNumber)
        ' Every created radio has the form itself as its container, so WinForms lets only one of
        ' them be checked at a time.
        AddHandler TempRadio.Click, AddressOf TempRadio_Click
        Radio(WizardStep, ObjectNumber) = TempRadio
    End Sub

    ''' <summary>
    ''' Builds a text box whose initial Text is the object's caption; its *E list starts with only
    ''' the two flags, and TempTextBox_Click adds the text as a third element on each edit.
    ''' </summary>
    Private Sub CreateTextBox(ByVal WizardStep As Integer, ByVal ObjectNumber As Integer)
        TempTextBox = New TextBox
        TempTextBox.Parent = Me
        myString = ""
        TempTextBox.Tag = LogicWizard.ObjectID(WizardStep, ObjectNumber)
        myString = "(setq *E" & LogicWizard.ObjectID(WizardStep, ObjectNumber) & " (quote ("
        Tag2Type(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = TEXTBOX_TYPE
        Tag2StepIndex(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = WizardStep
        Tag2ObjectIndex(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = ObjectNumber

        TempTextBox.Size = New Size(LogicWizard.ObjectWidth(WizardStep, ObjectNumber), LogicWizard.ObjectHeight(WizardStep, ObjectNumber))
        TempTextBox.Text = LogicWizard.ObjectCaption(WizardStep, ObjectNumber)
        TempTextBox.Top = LogicWizard.ObjectTop(WizardStep, ObjectNumber)
        TempTextBox.Left = LogicWizard.ObjectLeft(WizardStep, ObjectNumber)
        If LogicWizard.Invisible(WizardStep, ObjectNumber) = 0 Then
            TempTextBox.Visible = True
            myString = myString & "NIL "
        Else
            TempTextBox.Visible = False
            myString = myString & "T "
        End If
        If LogicWizard.Disabled(WizardStep, ObjectNumber) = 0 Then
            TempTextBox.Enabled = True
            myString = myString & "NIL" & ")))"
        Else
            TempTextBox.Enabled = False
            myString = myString & "T" & ")))"
        End If
        eval(myString)
        RegisterCallback("*E" & TempTextBox.Tag, 42)
        code(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = LogicWizard.ObjectCode(WizardStep, ObjectNumber)
        ' Hooked to TextChanged rather than Click, so each keystroke rewrites *E<id> and runs the
        ' box's code; the handler is attached after Text is set, so the initial caption triggers
        ' nothing.
        AddHandler TempTextBox.TextChanged, AddressOf TempTextBox_Click
        TextBox(WizardStep, ObjectNumber) = TempTextBox
    End Sub

    ''' <summary>
    ''' Checkbox counterpart of CreateRadio: the *E list is (invisible disabled checked), with
    ''' checked taken from a nonzero Value.
    ''' </summary>
    Private Sub CreateCheck(ByVal WizardStep As Integer, ByVal ObjectNumber As Integer)
        TempCheck = New CheckBox
        TempCheck.Parent = Me
        myString = ""
        TempCheck.Tag = LogicWizard.ObjectID(WizardStep, ObjectNumber)
        myString = "(setq *E" & LogicWizard.ObjectID(WizardStep, ObjectNumber) & " (quote ("
        Tag2Type(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = CHECKBOX_TYPE
        Tag2StepIndex(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = WizardStep
        Tag2ObjectIndex(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = ObjectNumber

        TempCheck.Size = New Size(LogicWizard.ObjectWidth(WizardStep, ObjectNumber), LogicWizard.ObjectHeight(WizardStep, ObjectNumber))
        TempCheck.Text = LogicWizard.ObjectCaption(WizardStep, ObjectNumber)
        TempCheck.Top = LogicWizard.ObjectTop(WizardStep, ObjectNumber)
        TempCheck.Left = LogicWizard.ObjectLeft(WizardStep, ObjectNumber)

        If LogicWizard.Value(WizardStep, ObjectNumber) = 0 Then
            TempCheck.Checked = False
        Else
            TempCheck.Checked = True
        End If

        If LogicWizard.Invisible(WizardStep, ObjectNumber) = 0 Then
            TempCheck.Visible = True
            myString = myString & "NIL "
        Else
            TempCheck.Visible = False
            myString = myString & "T "
        End If
        If LogicWizard.Disabled(WizardStep, ObjectNumber) = 0 Then
            TempCheck.Enabled = True
            myString = myString & "NIL "
        Else
            TempCheck.Enabled = False
            myString = myString & "T "
        End If
        If TempCheck.Checked = True Then
            myString = myString & "T" & ")))"
        Else
            myString = myString & "NIL" & ")))"
        End If
        eval(myString)
        RegisterCallback("*E" & TempCheck.Tag, 42)
        code(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = LogicWizard.ObjectCode(WizardStep, ObjectNumber)
        AddHandler TempCheck.Click, AddressOf TempCheck_Click
        CheckBox(WizardStep, ObjectNumber) = TempCheck
    End Sub

    ''' <summary>
    ''' Stores the SELF_TYPE entry's code as the step's code instead of building a control;
    ''' AddObjects evaluates it after every object is built.
    ''' </summary>
    Private Sub CreateStepCode(ByVal WizardStep As Integer, ByVal ObjectNumber As Integer)
        StepCode(WizardStep) = LogicWizard.ObjectCode(WizardStep, ObjectNumber)
    End Sub

    ''' <summary>
    ''' Copies the controller's settings from Genesis.EditController into Lisp variables named
    ''' *...Chg plus polarity, mode and firmware variables so wizard code can read and change them;
    ''' wizard_close and WriteNewLogic read the same names back. The per-block logic lists are then
    ''' rebuilt so blocks covered by the wizard file come from LogicWizard and the rest from the
    ''' controller.
    ''' </summary>
    Private Sub SetRegisters()
        ' One flag per logic block 0..2, True when that block's values come from the wizard file.
        Dim LogicChanged(2) As Boolean
        With Genesis.EditController
            With .EnhancedLogic
                eval("(setq *ZoneLengthChg " & .ZoneLength & ")")
                eval("(setq *SpeedCodeChg " & .SpeedCode & ")")
                ' Calculate DivertIDMask from control bytes 
                Dim x# = .DivertIDMask(0) + .DivertIDMask(1) * 256# + .DivertIDMask(2) * 65536# + .DivertIDMask(3) * 16777216# ' result
                eval("(setq *DivertIDMaskChg " & x & ")")
                ' Each logic register goes over as a three-item list, one number per block 0..2;
                ' these lists are replaced at the end of this method.
                eval("(setq *InputSelectRegister1Chg (quote (" & .InputSelectRegister1(0) & " " & .InputSelectRegister1(1) & " " & .InputSelectRegister1(2) & ")))")
                eval("(setq *InputSelectRegister2Chg (quote (" & .InputSelectRegister2(0) & " " & .InputSelectRegister2(1) & " " & .InputSelectRegister2(2) & ")))")
                eval("(setq *OutputSelectRegister1Chg (quote (" & .OutputSelectRegister1(0) & " " & .OutputSelectRegister1(1) & " " & .OutputSelectRegister1(2) & ")))")
                eval("(setq *OutputSelectRegister2Chg (quote (" & .OutputSelectRegister2(0) & " " & .OutputSelectRegister2(1) & " " & .OutputSelectRegister2(2) & ")))")
                eval("(setq *SetMaskChg (quote (" & .SetMask(0) & " " & .SetMask(1) & " " & .SetMask(2) & ")))")
                eval("(setq *SetPatternChg (quote (" & .SetPattern(0) & " " & .SetPattern(1) & " " & .SetPattern(2) & ")))")
                eval("(setq *ClearMaskChg (quote (" & .ClearMask(0) & " " & .ClearMask(1) & " " & .ClearMask(2) & ")))")
                eval("(setq *ClearPatternChg (quote (" & .ClearPattern(0) & " " & .ClearPattern(1) & " " & .ClearPattern(2) & ")))")
                ' The Lisp side calls these State while the controller calls them Qualifier;
                ' wizard_close and WriteNewLogic write *StateMaskChg and *StatePatternChg back
                ' into QualifierMask and QualifierPattern.
                eval("(setq *StateMaskChg (quote (" & .QualifierMask(0) & " " & .QualifierMask(1) & " " & .QualifierMask(2) & ")))")
                eval("(setq *StatePatternChg (quote (" & .QualifierPattern(0) & " " & .QualifierPattern(1) & " " & .QualifierPattern(2) & ")))")
                eval("(setq *OutDelayPatternChg (quote (" & .OutDelay(0) & " " & .OutDelay(1) & " " & .OutDelay(2) & ")))")
                eval("(setq *OutStatePatternChg (quote (" & .OutState(0) & " " & .OutState(1) & " " & .OutState(2) & ")))")
                eval("(setq *FlagsChg (quote (" & .Flags(0) & " " & .Flags(1) & " " & .Flags(2) & ")))")
                eval("(setq *TimerChg (quote (" & .Timer(0) & " " & .Timer(1) & " " & .Timer(2) & ")))")
            End With
            With .Configuration
                eval("(setq *TransOutPol " & .TransOutPolarity & ")")
                eval("(setq *BlkStopPol " & .BlockedStoppedPolarity & ")")
                eval("(setq *LogicOutPol " & .LogicOutPolarity & ")")
                eval("(setq *AuxOutPol " & .AuxOutPolarity & ")")
                eval("(setq *ZoneStopPol " & .ZoneStopPolarity & ")")
                ' Same little-endian packing as DivertIDMask, applied to the zone's own divert ID.
                Dim x# = .DivertID(0) + .DivertID(1) * 256# + .DivertID(2) * 65536# + .DivertID(3) * 16777216# ' result
                eval("(setq *DivertIDChg " & x & ")")
                eval("(setq *IOPOperationMode " & .IOPOperationMode & ")")
                eval("(setq *ForceIOP " & .ForceIOP & ")")
                eval("(setq *ChanAPolarity " & .ChanAPolarity & ")")
                eval("(setq *ChanBPolarity " & .ChanBPolarity & ")")
            End With

            eval("(setq *Type 1)")
            Dim z As Integer
            For z = 0 To 2
                ' ContainsLogic is the number of blocks the wizard file supplies; with 2, blocks 0
                ' and 1 are flagged and block 2 keeps the controller's values.
                If LogicWizard.ContainsLogic > z Then
                    LogicChanged(z) = True
                Else
                    LogicChanged(z) = False
                End If
            Next

            With .G3Parameters
                eval("(setq *SleepChg " & .SleepTimer & ")")
                eval("(setq *SlugChg " & .SingulateSlug & ")")
                eval("(setq *SolChg " & .ZoneOutputMode & ")")
                eval("(setq *JamChg " & .JamProtection & ")")
                eval("(setq *DiffuseChg " & .DiffuseSensitivity & ")")
                eval("(setq *ZoneModeChg " & .ZoneOperatingMode & ")")
                eval("(setq *TranModeChg " & .SensorConfiguration & ")")
                eval("(setq *StopModeChg " & .ZoneStopMode & ")")
                eval("(setq *OffDelayChg " & .AccumulationDelay & ")")
                eval("(setq *LoadZoneChg " & .LoadingTimer & ")")
                eval("(setq *OnDelayChg " & .UnloadingTimer & ")")
            End With
            With .Configuration
                eval("(setq *AuxInChg " & .AuxInMode & ")")
                eval("(setq *AuxOutChg " & .AuxOutMode & ")")
                ' IOP goes over as an eight-item list, entries 0..7 in order.
                eval("(setq *IOPChg (quote (" & .IOP(0) & " " & .IOP(1) & " " & .IOP(2) & " " & .IOP(3) & " " & .IOP(4) & " " & .IOP(5) & " " & .IOP(6) & " " & .IOP(7) & ")))")
            End With
            ' The firmware revision is scaled by 100 to an integer, so a revision of 2.05 becomes
            ' 205; with no controller connected wizard code sees 200.
            If ZoneController.ControllerConnected = True Then
                eval("(setq *Firmware " & CInt(CSng(Genesis.MyZoneController.Whois.FirmwareRevision) * 100) & ")")
            Else
                eval("(setq *Firmware 200)")
            End If
            ' The *Load lists start empty and receive one element per block, in block order, from
            ' the loop below.
            eval("(setq *LoadInputSelectRegister1 (quote ()))")
            eval("(setq *LoadInputSelectRegister2 (quote ()))")
            eval("(setq *LoadOutputSelectRegister1 (quote ()))")
            eval("(setq *LoadOutputSelectRegister2 (quote ()))")
            eval("(setq *LoadSetMask (quote ()))")
            eval("(setq *LoadSetPattern (quote ()))")
            eval("(setq *LoadClearMask (quote ()))")
            eval("(setq *LoadClearPattern (quote ()))")
            eval("(setq *LoadStateMask (quote ()))")
            eval("(setq *LoadStatePattern (quote ()))")
            eval("(setq *LoadOutDelayPattern (quote ()))")
            eval("(setq *LoadOutStatePattern (quote ()))")
            eval("(setq *LoadFlags (quote ()))")
            eval("(setq *LoadTimer (quote ()))")

            For z = 0 To 2
                ' Blocks flagged in LogicChanged take the wizard file's values and the others keep
                ' the controller's, so a file supplying fewer than three blocks leaves the
                ' remaining ones as they were.
                If LogicChanged(z) Then
                    eval("(setq *LoadInputSelectRegister1 (append *LoadInputSelectRegister1 (quote (" & LogicWizard.InputSelectRegister1(z) & "))))")
                    eval("(setq *LoadInputSelectRegister2 (append *LoadInputSelectRegister2 (quote (" & LogicWizard.InputSelectRegister2(z) & "))))")
                    eval("(setq *LoadOutputSelectRegister1 (append *LoadOutputSelectRegister1 (quote (" & LogicWizard.OutputSelectRegister1(z) & "))))")
                    eval("(setq *LoadOutputSelectRegister2 (append *LoadOutputSelectRegister2 (quote (" & LogicWizard.OutputSelectRegister2(z) & "))))")
                    eval("(setq *LoadSetMask (append *LoadSetMask (quote (" & LogicWizard.SetMask(z) & "))))")
                    eval("(setq *LoadSetPattern (append *LoadSetPattern (quote (" & LogicWizard.SetPattern(z) & "))))")
                    eval("(setq *LoadClearMask (append *LoadClearMask (quote (" & LogicWizard.ClearMask(z) & "))))")
                    eval("(setq *LoadClearPattern (append *LoadClearPattern (quote (" & LogicWizard.ClearPattern(z) & "))))")
                    eval("(setq *LoadStateMask (append *LoadStateMask (quote (" & LogicWizard.StateMask(z) & "))))")
                    eval("(setq *LoadStatePattern (append *LoadStatePattern (quote (" & LogicWizard.StatePattern(z) & "))))")
                    eval("(setq *LoadOutDelayPattern (append *LoadOutDelayPattern (quote (" & LogicWizard.OutDelay(z) & "))))")
                    eval("(setq *LoadOutStatePattern (append *LoadOutStatePattern (quote (" & LogicWizard.OutState(z) & "))))")
                    eval("(setq *LoadFlags (append *LoadFlags (quote (" & LogicWizard.Flags(z) & "))))")
                    eval("(setq *LoadTimer (append *LoadTimer (quote (" & LogicWizard.Timer(z) & "))))")
                Else
                    ' Controller values come from the Qualifier properties for the *LoadState
                    ' lists, matching the naming noted above.
                    With .EnhancedLogic
                        eval("(setq *LoadInputSelectRegister1 (append *LoadInputSelectRegister1 (quote (" & .InputSelectRegister1(z) & "))))")
                        eval("(setq *LoadInputSelectRegister2 (append *LoadInputSelectRegister2 (quote (" & .InputSelectRegister2(z) & "))))")
                        eval("(setq *LoadOutputSelectRegister1 (append *LoadOutputSelectRegister1 (quote (" & .OutputSelectRegister1(z) & "))))")
                        eval("(setq *LoadOutputSelectRegister2 (append *LoadOutputSelectRegister2 (quote (" & .OutputSelectRegister2(z) & "))))")
                        eval("(setq *LoadSetMask (append *LoadSetMask (quote (" & .SetMask(z) & "))))")
                        eval("(setq *LoadSetPattern (append *LoadSetPattern (quote (" & .SetPattern(z) & "))))")
                        eval("(setq *LoadClearMask (append *LoadClearMask (quote (" & .ClearMask(z) & "))))")
                        eval("(setq *LoadClearPattern (append *LoadClearPattern (quote (" & .ClearPattern(z) & "))))")
                        eval("(setq *LoadStateMask (append *LoadStateMask (quote (" & .QualifierMask(z) & "))))")
                        eval("(setq *LoadStatePattern (append *LoadStatePattern (quote (" & .QualifierPattern(z) & "))))")
                        eval("(setq *LoadOutDelayPattern (append *LoadOutDelayPattern (quote (" & .OutDelay(z) & "))))")
                        eval("(setq *LoadOutStatePattern (append *LoadOutStatePattern (quote (" & .OutState(z) & "))))")
                        eval("(setq *LoadFlags (append *LoadFlags (quote (" & .Flags(z) & "))))")
                        eval("(setq *LoadTimer (append *LoadTimer (quote (" & .Timer(z) & "))))")
                    End With
                End If
            Next

            ' append leaves a space after the opening parenthesis, which first reads as an empty
            ' element. rest drops only that, so each *...Chg list holds blocks 0, 1 and 2 in order.
            ' It replaces the three-item list set at the top of this method.
            eval("(setq *InputSelectRegister1Chg (rest *LoadInputSelectRegister1))")
            eval("(setq *InputSelectRegister2Chg (rest *LoadInputSelectRegister2))")
            eval("(setq *OutputSelectRegister1Chg (rest *LoadOutputSelectRegister1))")
            eval("(setq *OutputSelectRegister2Chg (rest *LoadOutputSelectRegister2))")
            eval("(setq *SetMaskChg (rest *LoadSetMask))")
            eval("(setq *SetPatternChg (rest *LoadSetPattern))")
            eval("(setq *ClearMaskChg (rest *LoadClearMask))")
            eval("(setq *ClearPatternChg (rest *LoadClearPattern))")
            eval("(setq *StateMaskChg (rest *LoadStateMask))")
            eval("(setq *StatePatternChg (rest *LoadStatePattern))")
            eval("(setq *OutDelayPatternChg (rest *LoadOutDelayPattern))")
            eval("(setq *OutStatePatternChg (rest *LoadOutStatePattern))")
            eval("(setq *FlagsChg (rest *LoadFlags))")
            eval("(setq *TimerChg (rest *LoadTimer))")
        End With
    End Sub

    ''' <summary>
    ''' Hides every control on the form except those whose Tag reads StayVisible; controls from the
    ''' previous step are hidden, not removed, and each control needs a non-null Tag because
    ''' Tag.ToString is called on it.
    ''' </summary>
    Private Sub clear_objects()
        For Each tControl As Control In Me.Controls
            If Not tControl.Tag.ToString = "StayVisible" Then
                tControl.Visible = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds the form for one step: hides the previous controls, creates one control per object
    ''' entry by type, then runs the step code and raises the new controls; WizardStep is not
    ''' checked, so callers must keep it within the file's steps and the 0..20 array bounds.
    ''' </summary>
    Private Sub AddObjects(ByVal WizardStep As Integer)
        DoneLoading = False
        clear_objects()
        Dim i As Integer
        ' Object numbers run 0..NumberOfObjects-1; a step with no objects goes straight to its
        ' step code.
        For i = 0 To LogicWizard.NumberOfObjects(WizardStep) - 1
            Select Case LogicWizard.ObjectType(WizardStep, i)
                Case BUTTON_TYPE
                    CreateButton(WizardStep, i)
                Case LABEL_TYPE
                    CreateLabel(WizardStep, i)
                Case TEXTBOX_TYPE
                    CreateTextBox(WizardStep, i)
                Case CHECKBOX_TYPE
                    CreateCheck(WizardStep, i)
                Case RADIOBUTTON_TYPE
                    CreateRadio(WizardStep, i)
                ' Picture boxes and unknown types produce no control, so they get no *E variable
                ' or code entry.
                Case PICTUREBOX_TYPE
                Case SELF_TYPE
                    CreateStepCode(WizardStep, i)
                Case Else
            End Select
        Next
        ' DoneLoading turns True before the step code runs, so any UpdateElement call made while
        ' that code runs is applied instead of ignored.
        DoneLoading = True
        eval(StepCode(WizardStep))
        Dim tempControl As Control
        ' Every non-StayVisible control is raised, hidden ones included; PicController goes last
        ' so it stays above all of them.
        For Each tempControl In Me.Controls
            If Not tempControl.Tag.ToString = "StayVisible" Then
                tempControl.BringToFront()
            End If
        Next
        PicController.BringToFront()
    End Sub

    ''' <summary>
    ''' Ignored while a step is being built; otherwise runs the Lisp code stored for the button's
    ''' ObjectID, which sender.Tag supplies through late binding.
    ''' </summary>
    Private Sub TempButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If DoneLoading = False Then
            Exit Sub
        End If
        eval(code(sender.Tag)) 'Evaluate code for this button
    End Sub

    ''' <summary>
    ''' Labels get a Click handler, but clicking one runs nothing.
    ''' </summary>
    Private Sub TempLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Rebuilds *E&lt;id&gt; as (first second text), keeping the two flags and replacing any third
    ''' element; the text is spliced unquoted inside (list ...), so Lisp reads it as an expression
    ''' and typing 12 stores the number 12. The box's code runs afterwards.
    ''' </summary>
    Private Sub TempTextBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If DoneLoading = False Then
            Exit Sub
        End If
        eval("(setq *E" & sender.tag & " (append (list (first *E" & sender.tag & ")) (list (first (rest *E" & sender.tag & "))) (list " & sender.Text & ")))")
        eval(code(sender.Tag))
    End Sub

    ''' <summary>
    ''' Resyncs the checked flag of each radio in the current step, not just the sender, because
    ''' checking one radio unchecks its siblings; each *E&lt;id&gt; becomes (first second T) or
    ''' (first second NIL) before the sender's code runs.
    ''' </summary>
    Private Sub TempRadio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If DoneLoading = False Then
            Exit Sub
        End If
        Dim tRadio As Integer
        Dim tempString As String
        For tRadio = 0 To LogicWizard.NumberOfObjects(current_step)
            If LogicWizard.ObjectType(current_step, tRadio) = RADIOBUTTON_TYPE Then
                tempString = "(setq *E" & Radio(current_step, tRadio).Tag & " (append (list (first *E" & Radio(current_step, tRadio).Tag & ")) (list (first (rest *E" & Radio(current_step, tRadio).Tag & "))) (quote "
                If Radio(current_step, tRadio).Checked = True Then
                    tempString = tempString & "(T)"
                Else
                    tempString = tempString & "(NIL)"
                End If
                tempString = tempString & ")))"
                eval(tempString)
            End If
        Next
        eval(code(sender.Tag))
    End Sub

    ''' <summary>
    ''' Click arrives after the checkbox has toggled, so sender.Checked is the new state;
    ''' *E&lt;id&gt; gets it as its third element before the checkbox's code runs.
    ''' </summary>
    Private Sub TempCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If DoneLoading = False Then
            Exit Sub
        End If
        Dim tempString As String

        tempString = "(setq *E" & sender.Tag & " (append (list (first *E" & sender.Tag & ")) (list (first (rest *E" & sender.Tag & "))) (quote "
        If sender.checked = True Then
            tempString = tempString & "(T)"
        Else
            tempString = tempString & "(NIL)"
        End If
        tempString = tempString & ")))"
        eval(tempString)
        eval(code(sender.Tag))
    End Sub

    ''' <summary>
    ''' Step navigation has no bounds check: each method rebuilds the form for the new index, so
    ''' stepping below 0 or above 20 indexes outside the control arrays.
    ''' </summary>
    Public Sub next_step()
        current_step = current_step + 1
        AddObjects(current_step)
    End Sub

    ''' <summary>
    ''' Jumps straight to WizardStep; the Short is widened into the Long current_step.
    ''' </summary>
    Public Sub goto_step(ByVal WizardStep As Short)
        current_step = WizardStep
        AddObjects(current_step)
    End Sub

    Public Sub prev_step()
        current_step = current_step - 1
        AddObjects(current_step)
    End Sub

    ''' <summary>
    ''' Ends the current file without copying any Lisp values back to the controller; on the last
    ''' file it clears the queue and closes, otherwise it loads the next file, reseeds Lisp with
    ''' SetRegisters and shows that file's step 0.
    ''' </summary>
    Public Sub wizard_cancel()
        exitStatus = False
        Genesis.WizardExitStatus = exitStatus
        ' filenames - 1 is the index of the last queued file.
        If current_file = filenames - 1 Then
            Clear()
            Genesis.TrackingWizardActive = False
            Me.Close()
        Else
            FirstLoad = True
            current_file = current_file + 1
            current_step = 0

            LogicBytes = LogicWizard(filename(current_file))
            Me.Text = LogicWizard.Title & " Wizard"
            SetRegisters()
            AddObjects(current_step)
        End If
    End Sub

    ''' <summary>
    ''' Applies a Lisp element list to the matching control in the current step. name is expected in
    ''' the *E&lt;id&gt; form the Create methods register: Mid(name, 3) skips the two prefix
    ''' characters, so *E12 matches the control whose Tag is 12. In value, a first element of T
    ''' hides the control and a second T disables it. The loop stops at the first match; no match
    ''' changes nothing.
    ''' </summary>
    Public Sub UpdateElement(ByVal name As String, ByVal value As String)
        If DoneLoading = False Then
            Exit Sub
        End If
        Dim ObjectIndex As Integer
        ' Only objects of the current step are searched, so an element belonging to another step
        ' is left alone.
        For ObjectIndex = 0 To LogicWizard.NumberOfObjects(current_step) - 1
            Dim x As Integer
            x = LogicWizard.ObjectType(current_step, ObjectIndex)
            ' Modify the elements in the current step. 
            Select Case x
                Case BUTTON_TYPE
                    If CDbl(Button(current_step, ObjectIndex).Tag) = Int(CDbl(Mid(name, 3))) Then
                        ' Anything other than the exact text T, NIL included, counts as false, so
                        ' the control is shown and enabled.
                        If eval("(first (quote " & value & "))") = "T" Then
                            Button(current_step, ObjectIndex).Visible = False
                        Else
                            Button(current_step, ObjectIndex).Visible = True
                        End If
                        If eval("(first (rest (quote " & value & ")))") = "T" Then
                            Button(current_step, ObjectIndex).Enabled = False
                        Else
                            Button(current_step, ObjectIndex).Enabled = True
                        End If
                        Exit Sub
                    End If
                Case LABEL_TYPE
                    If CDbl(Label(current_step, ObjectIndex).Tag) = Int(CDbl(Mid(name, 3))) Then
                        If eval("(first (quote " & value & "))") = "T" Then
                            Label(current_step, ObjectIndex).Visible = False
                        Else
                            Label(current_step, ObjectIndex).Visible = True
                        End If
                        If eval("(first (rest (quote " & value & ")))") = "T" Then
                            Label(current_step, ObjectIndex).Enabled = False
                        Else
                            Label(current_step, ObjectIndex).Enabled = True
                        End If
                        Exit Sub
                    End If
                Case TEXTBOX_TYPE
                    If CDbl(TextBox(current_step, ObjectIndex).Tag) = Int(CDbl(Mid(name, 3))) Then
                        If eval("(first (quote " & value & "))") = "T" Then
                            TextBox(current_step, ObjectIndex).Visible = False
                        Else
                            TextBox(current_step, ObjectIndex).Visible = True
                        End If
                        If eval("(first (rest (quote " & value & ")))") = "T" Then
                            TextBox(current_step, ObjectIndex).Enabled = False
                        Else
                            TextBox(current_step, ObjectIndex).Enabled = True
                        End If
                        Dim z As String
                        ' For text boxes the third element is the new text; NIL leaves the current
                        ' text unchanged.
                        z = eval("(first (rest (rest (quote " & value & "))))")
                        If Not z = "NIL" Then
                            TextBox(current_step, ObjectIndex).Text = z
                        End If
                        Exit Sub
                    End If
                Case CHECKBOX_TYPE
                    If CDbl(CheckBox(current_step, ObjectIndex).Tag) = Int(CDbl(Mid(name, 3))) Then
                        If eval("(first (quote " & value & "))") = "T" Then
                            CheckBox(current_step, ObjectIndex).Visible = False
                        Else
                            CheckBox(current_step, ObjectIndex).Visible = True
                        End If
                        If eval("(first (rest (quote " & value & ")))") = "T" Then
                            CheckBox(current_step, ObjectIndex).Enabled = False
                        Else
                            CheckBox(current_step, ObjectIndex).Enabled = True
                        End If
                        ' Checkboxes and radios take the third element as the checked state: T
                        ' checks, anything else unchecks.
                        If eval("(first (rest (rest (quote " & value & "))))") = "T" Then
                            CheckBox(current_step, ObjectIndex).CheckState = CheckState.Checked
                        Else
                            CheckBox(current_step, ObjectIndex).CheckState = CheckState.Unchecked
                        End If
                        Exit Sub
                    End If
                Case RADIOBUTTON_TYPE
                    If CDbl(Radio(current_step, ObjectIndex).Tag) = Int(CDbl(Mid(name, 3))) Then
                        If eval("(first (quote " & value & "))") = "T" Then
                            Radio(current_step, ObjectIndex).Visible = False
                        Else
                            Radio(current_step, ObjectIndex).Visible = True
                        End If
                        If eval("(first (rest (quote " & value & ")))") = "T" Then
                            Radio(current_step, ObjectIndex).Enabled = False
                        Else
                            Radio(current_step, ObjectIndex).Enabled = True
                        End If
                        If eval("(first (rest (rest (quote " & value & "))))") = "T" Then
                            Radio(current_step, ObjectIndex).Checked = True
                        Else
                            Radio(current_step, ObjectIndex).Checked = False
                        End If
                        Exit Sub
                    End If
                Case PICTUREBOX_TYPE
                Case SELF_TYPE
                Case Else
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Accepts the current file: reads every *...Chg, polarity and mode variable back from Lisp
    ''' into Genesis.EditController, writes the file's logic blocks, refreshes the main form, then
    ''' loads the next file or, after the last, ends the run. Each value passes through Int, so eval
    ''' must return numeric text for each variable.
    ''' </summary>
    Public Sub wizard_close()
        exitStatus = True
        Genesis.WizardExitStatus = exitStatus
        Dim fullPath As String = My.Application.Info.DirectoryPath & "\" & "_" & ".tmp"

        ' Each parameter gets the integer part of the Lisp variable SetRegisters seeded from it,
        ' so whole-number values the wizard code never touched are written back unchanged.
        With Genesis.EditController.G3Parameters
            ' Sleep timer
            .SleepTimer = Int(eval("*SleepChg"))
            ' Singulate slug
            .SingulateSlug = Int(eval("*SlugChg"))
            ' Zone output mode
            .ZoneOutputMode = Int(eval("*SolChg"))
            ' Jam protection
            .JamProtection = Int(eval("*JamChg"))
            ' Diffuse sensitivity
            .DiffuseSensitivity = Int(eval("*DiffuseChg"))
            ' Zone opr mode
            .ZoneOperatingMode = Int(eval("*ZoneModeChg"))
            ' Tran out mode
            .SensorConfiguration = Int(eval("*TranModeChg"))
            ' Tran stop mode
            .ZoneStopMode = Int(eval("*StopModeChg"))
            ' Accumulation delay
            .AccumulationDelay = Int(eval("*OffDelayChg"))
            ' Loading Timer
            .LoadingTimer = Int(eval("*LoadZoneChg"))
            ' Unloading Timer
            .UnloadingTimer = Int(eval("*OnDelayChg"))
        End With
        With Genesis.EditController.Configuration
            ' Aux-A Operation mode
            .AuxInMode = Int(eval("*AuxInChg"))
            ' Aux-B operation mode
            .AuxOutMode = Int(eval("*AuxOutChg"))
            ' Tran out polarity
            .TransOutPolarity = Int(eval("*TransOutPol"))
            ' Blocked stopped polarity
            .BlockedStoppedPolarity = Int(eval("*BlkStopPol"))
            ' Logic output polarity
            .LogicOutPolarity = Int(eval("*LogicOutPol"))
            ' Aux out polarity
            .AuxOutPolarity = Int(eval("*AuxOutPol"))
            ' Zone stop polarity
            .ZoneStopPolarity = Int(eval("*ZoneStopPol"))
            ' Divert ID
            Dim x As Double

            ' Reverses the packing done in SetRegisters: for 513, byte 0 = 513 And 255 = 1 and
            ' byte 1 = (513 And 65280)/256 = 2, with bytes 2 and 3 zero; the Double is converted
            ' to an integer for And, and the -16777216 mask keeps bit 24 and above.
            x = eval("*DivertIDChg")
            .DivertID(0) = x And 255
            .DivertID(1) = (x And 65280) / 256
            .DivertID(2) = (x And 16711680) / 65536
            .DivertID(3) = (x And -16777216) / 16777216
            ' IOP Operation Mode
            .IOPOperationMode = Int(eval("*IOPOperationMode"))
            ' Force IOP
            .ForceIOP = Int(eval("*ForceIOP"))
            ' Channel A Polarity
            .ChanAPolarity = Int(eval("*ChanAPolarity"))
            ' Channel B Polarity
            .ChanBPolarity = Int(eval("*ChanBPolarity"))
        End With

        ' Write enhanced logic elements.
        With Genesis.EditController.EnhancedLogic
            ' Zone length and speed code come back the same way; the per-block logic registers are
            ' written separately by WriteNewLogic.
            .ZoneLength = Int(eval("*ZoneLengthChg"))
            .SpeedCode = Int(eval("*SpeedCodeChg"))
            Dim x As Double

            ' Same byte split as DivertID, applied to the divert ID mask.
            x = eval("*DivertIDMaskChg")
            .DivertIDMask(0) = x And 255
            .DivertIDMask(1) = (x And 65280) / 256
            .DivertIDMask(2) = (x And 16711680) / (256 * 256)
            .DivertIDMask(3) = (x And -16777216) / (256 * 256 * 256)
        End With

        Dim HasLogic As Boolean

        ' Only files that supply logic write blocks; BlocksUsed then grows by that file's count,
        ' so with two files of 2 and 1 blocks the first fills blocks 0 and 1 and the second block
        ' 2.
        If LogicWizard.ContainsLogic > 0 Then
            HasLogic = True
        Else
            HasLogic = False
        End If
        If HasLogic = True Then
            WriteNewLogic(BlocksUsed)
            BlocksUsed = BlocksUsed + LogicWizard.ContainsLogic
        End If

        ' The main form is refilled after each accepted file, before the next file is loaded.
        Genesis.RefillFormConfig()
        Genesis.RefillFormTracking()

        current_step = 0
        ' The step resets to 0 for whichever file comes next.
        current_file = current_file + 1
        If current_file = filenames Then
            Dim i As Integer
            ' After the last file, when it supplied logic, blocks from BlocksUsed through 2 are
            ' reset to zeros with OutState 240, the same default WriteNewLogic uses for a missing
            ' OutState; with BlocksUsed at 3 the loop runs zero times.
            If LogicWizard.ContainsLogic Then
                For i = BlocksUsed To 2
                    With Genesis.EditController.EnhancedLogic
                        .InputSelectRegister1(i) = 0
                        .InputSelectRegister2(i) = 0
                        .OutputSelectRegister1(i) = 0
                        .OutputSelectRegister2(i) = 0
                        .SetMask(i) = 0
                        .SetPattern(i) = 0
                        .ClearMask(i) = 0
                        .ClearPattern(i) = 0
                        .QualifierMask(i) = 0
                        .QualifierPattern(i) = 0
                        .OutDelay(i) = 0
                        .OutState(i) = 240
                        .Flags(i) = 0
                        .Timer(i) = 0
                    End With
                Next
            End If

            ' The Lisp machine is halted and the queue cleared before the form closes and is
            ' disposed.
            lisp_halt()
            Clear()
            Genesis.TrackingWizardActive = False
            Me.Close()
            Me.Dispose()
        Else
            ' The next file is seeded by SetRegisters after this file's values were written to the
            ' controller, so later files start from earlier results.
            FirstLoad = True
            LogicBytes = LogicWizard(filename(current_file))
            Me.Text = LogicWizard.Title & " Wizard"
            SetRegisters()
            AddObjects(current_step)
        End If
    End Sub

    ''' <summary>
    ''' Copies the first ContainsLogic entries of each *...Chg list into controller blocks from
    ''' StartBlock onward, so list element i lands in block i + StartBlock. Each element is tested
    ''' with IsNumeric first; a non-numeric result such as NIL writes 0, or 240 for OutState. Every
    ''' element is evaluated twice, once to test and once to convert.
    ''' </summary>
    Public Sub WriteNewLogic(ByVal StartBlock As Integer)
        Dim value As Integer
        Dim NumberOfBlocks As Integer = LogicWizard.ContainsLogic
        With Genesis.EditController.EnhancedLogic
            For i = 0 To 2
                ' Entries at or beyond ContainsLogic are skipped, leaving those blocks as they
                ' were.
                If (NumberOfBlocks - 1) >= i Then
                    If IsNumeric(eval("(nth " & i & " *InputSelectRegister1Chg)")) = True Then
                        value = Int(eval("(nth " & i & " *InputSelectRegister1Chg)"))
                    Else
                        value = 0
                    End If
                    ' With StartBlock 2 and one block, element 0 goes to block 2.
                    .InputSelectRegister1(i + StartBlock) = value

                    If IsNumeric(eval("(nth " & i & " *InputSelectRegister2Chg)")) = True Then
                        value = Int(eval("(nth " & i & " *InputSelectRegister2Chg)"))
                    Else
                        value = 0
                    End If
                    .InputSelectRegister2(i + StartBlock) = value

                    If IsNumeric(eval("(nth " & i & " *OutputSelectRegister1Chg)")) = True Then
                        value = Int(eval("(nth " & i & " *OutputSelectRegister1Chg)"))
                    Else
                        value = 0
                    End If
                    .OutputSelectRegister1(i + StartBlock) = value

                    If IsNumeric(eval("(nth " & i & " *OutputSelectRegister2Chg)")) = True Then
                        value = Int(eval("(nth " & i & " *OutputSelectRegister2Chg)"))
                    Else
                        value = 0
                    End If
                    .OutputSelectRegister2(i + StartBlock) = value

                    If IsNumeric(eval("(nth " & i & " *SetMaskChg)")) = True Then
                        value = Int(eval("(nth " & i & " *SetMaskChg)"))
                    Else
                        value = 0
                    End If
                    .SetMask(i + StartBlock) = value

                    If IsNumeric(eval("(nth " & i & " *SetPatternChg)")) = True Then
                        value = Int(eval("(nth " & i & " *SetPatternChg)"))
                    Else
                        value = 0
                    End If
                    .SetPattern(i + StartBlock) = value

                    If IsNumeric(eval("(nth " & i & " *ClearMaskChg)")) = True Then
                        value = Int(eval("(nth " & i & " *ClearMaskChg)"))
                    Else
                        value = 0
                    End If
                    .ClearMask(i + StartBlock) = value

                    If IsNumeric(eval("(nth " & i & " *ClearPatternChg)")) = True Then
                        value = Int(eval("(nth " & i & " *ClearPatternChg)"))
                    Else
                        value = 0
                    End If
                    .ClearPattern(i + StartBlock) = value

                    If IsNumeric(eval("(nth " & i & " *StateMaskChg)")) = True Then
                        value = Int(eval("(nth " & i & " *StateMaskChg)"))
                    Else
                        value = 0
                    End If
                    ' Mask and pattern values are shifted left by two bits per starting block:
                    ' with StartBlock 1, a value of 3 becomes 3 * 2^2 = 12.
                    .QualifierMask(i + StartBlock) = value * 2 ^ (StartBlock * 2)

                    If IsNumeric(eval("(nth " & i & " *StatePatternChg)")) = True Then
                        value = Int(eval("(nth " & i & " *StatePatternChg)"))
                    Else
                        value = 0
                    End If
                    ' CByte raises OverflowException when the shifted pattern exceeds 255; 64 with
                    ' StartBlock 1 gives 256.
                    .QualifierPattern(i + StartBlock) = CByte(value * 2 ^ (StartBlock * 2))

                    If IsNumeric(eval("(nth " & i & " *OutDelayPatternChg)")) = True Then
                        value = Int(eval("(nth " & i & " *OutDelayPatternChg)"))
                    Else
                        value = 0
                    End If
                    .OutDelay(i + StartBlock) = value


                    If IsNumeric(eval("(nth " & i & " *OutStatePatternChg)")) = True Then
                        value = Int(eval("(nth " & i & " *OutStatePatternChg)"))
                    Else
                        ' A missing OutState defaults to 240, not 0.
                        value = 240
                    End If
                    .OutState(i + StartBlock) = value

                    If IsNumeric(eval("(nth " & i & " *FlagsChg)")) = True Then
                        value = Int(eval("(nth " & i & " *FlagsChg)"))
                    Else
                        value = 0
                    End If
                    .Flags(i + StartBlock) = value

                    If IsNumeric(eval("(nth " & i & " *TimerChg)")) = True Then
                        value = Int(eval("(nth " & i & " *TimerChg)"))
                    Else
                        value = 0
                    End If
                    .Timer(i + StartBlock) = value
                End If
            Next
        End With
    End Sub
End Class
