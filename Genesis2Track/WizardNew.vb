' Runs a series of scripted setup wizards, one for each queued logic file, on a form whose
' controls are built at run time from the step tables of a LogicWizard object and driven by an
' embedded Lisp interpreter reached through eval. Callers queue file names through Add before the
' form loads. For each file, SetRegisters copies the controller's current parameters and the
' file's logic blocks into Lisp variables, then AddObjects builds the current step's controls and
' runs the step script. Each control is mirrored by a Lisp list *E<id> holding its hidden flag,
' its disabled flag and, for checkable and text controls, a value: the click and text handlers
' update that list and run the object's script, and UpdateElement applies list changes back to the
' controls. wizard_close copies the Lisp variables back into Genesis.EditController, places the
' logic blocks and moves to the next file; wizard_cancel moves on without copying anything back.
Imports System.Windows
Public Class WizardNew

    Private LogicFile As String
    Private LogicBytes() As Byte
    ''' <summary>
    ''' Control tables indexed by step and object index, 21 by 21. Each Create routine stores its
    ''' new control here so UpdateElement can find it by current_step and object index. Building a
    ''' step again puts a new control in the same slot.
    ''' </summary>
    Private Label(0 To 20, 0 To 20) As Label
    ''' <summary>
    ''' Each Temp field holds only the control being built by its Create routine. The event handlers
    ''' work from sender, not from these fields.
    ''' </summary>
    Private TempLabel As Label
    Private Button(0 To 20, 0 To 20) As Button
    Private TempButton As Button
    Private Radio(0 To 20, 0 To 20) As RadioButton
    Private TempRadio As RadioButton
    Private TextBox(0 To 20, 0 To 20) As TextBox
    Private TempTextBox As TextBox
    Private CheckBox(0 To 20, 0 To 20) As CheckBox
    Private TempCheck As CheckBox

    ''' <summary>
    ''' Type codes as returned by LogicWizard.ObjectType, on which AddObjects dispatches. A
    ''' SELF_TYPE entry carries the step's own script rather than a control. CreateLabel also reads
    ''' a BackColor of 255 as a request for a white background.
    ''' </summary>
    Const BUTTON_TYPE As Integer = 0
    Const LABEL_TYPE As Integer = 1
    Const TEXTBOX_TYPE As Integer = 2
    Const CHECKBOX_TYPE As Integer = 3
    Const RADIOBUTTON_TYPE As Integer = 4
    Const PICTUREBOX_TYPE As Integer = 5
    Const SELF_TYPE As Integer = 255

    ''' <summary>
    ''' Read only in the Load handler, where it decides whether the Lisp machine is reset before the
    ''' first file.
    ''' </summary>
    Const UseLisp As Boolean = True

    ''' <summary>
    ''' These arrays are indexed by object ID, the value each Create routine puts in the control's
    ''' Tag, so IDs must lie within 0–400. Each Create routine records the type, step and object
    ''' index for its ID here.
    ''' </summary>
    Private Tag2Type(0 To 400) As Integer
    Private Tag2StepIndex(0 To 400) As Integer
    Private Tag2ObjectIndex(0 To 400) As Integer
    ''' <summary>
    ''' Script text for each object ID. The handlers run it for the control whose Tag holds that ID.
    ''' </summary>
    Private code(0 To 400) As String
    ''' <summary>
    ''' One step script for each step index 0–20. CreateStepCode fills it and AddObjects runs it
    ''' after the step's controls exist.
    ''' </summary>
    Private StepCode(0 To 20) As String

    ''' <summary>
    ''' Set True by wizard_close and False by wizard_cancel, and copied into
    ''' Genesis.WizardExitStatus each time.
    ''' </summary>
    Public exitStatus As Boolean
    Private FirstLoad As Boolean

    ''' <summary>
    ''' Queue of wizard files filled by m_add. At most 40 entries (0–39) are used, and filenames
    ''' counts them.
    ''' </summary>
    Private filename(0 To 40) As String
    Private filenames As Long
    ''' <summary>
    ''' current_step selects the row of the control tables and of LogicWizard's step data.
    ''' current_file is the index in the filename queue of the wizard now shown.
    ''' </summary>
    Private current_step As Long
    Private current_file As Long

    ''' <summary>
    ''' Gate for the handlers and UpdateElement. While it is False they return at once, so events
    ''' raised while controls are being built are ignored.
    ''' </summary>
    Private DoneLoading As Boolean
    Private myString As String
    ''' <summary>
    ''' First logic block free for the next wizard's logic. It is set in the Load handler and
    ''' advanced by wizard_close after each write that is not a Loading Zone write.
    ''' </summary>
    Private BlocksUsed As Integer
    Private SymbolTableLen As Long

    ''' <summary>
    ''' Indexing this object with a file name loads that file. Title, ContainsLogic, the step and
    ''' object tables and the per-block register values are then read for that file.
    ''' </summary>
    Private LogicWizard As LogicWizard = New LogicWizard()

    ''' <summary>
    ''' The setter passes the value to m_add and discards its Boolean result, so a file added when
    ''' 40 are already queued is not stored and the caller gets no signal.
    ''' </summary>
    Public WriteOnly Property Add() As Object
        Set(ByVal logicFilename As Object)
            m_add(logicFilename)
        End Set
    End Property

    ''' <summary>
    ''' Appends to the queue and returns True, or returns False once 40 names are held.
    ''' </summary>
    Private Function m_add(ByRef logicFilename As String) As Boolean
        If (filenames < 40) Then
            filename(filenames) = logicFilename
            filenames = filenames + 1
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Resets only the count. Old names stay in the array but are never read beyond filenames, and
    ''' later Adds overwrite them.
    ''' </summary>
    Public Sub Clear()
        filenames = 0
    End Sub
    ''' <summary>
    ''' Start-up runs in this order: reset the Lisp machine, load the first file, set the registers,
    ''' then build step 0. SetRegisters and AddObjects both read from the LogicWizard loaded just
    ''' before them.
    ''' </summary>
    Private Sub WizardNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SymbolTableLen = 0
        current_step = 0
        current_file = 0

        ' When the already loaded logic at index 1 reads "Loading Zone", blocks 0 and 1 count as
        ' taken, so the first wizard that is not a Loading Zone writes from block 2.
        If Genesis.LogicMethods.LoadedLogic(1) = "Loading Zone" Then
            BlocksUsed = 2
        Else
            BlocksUsed = 0
        End If
        ' With nothing queued there is no file to load, so the form closes and reports the error
        ' instead.
        If (filenames = 0) Then
            Me.Close()
            MsgBox("Error starting wizard")
        Else
            FirstLoad = True
            If UseLisp = True Then
                reset_lisp_machine()
            End If
            ' The same four-step sequence is repeated in wizard_cancel and wizard_close when they
            ' move to the next queued file.
            LogicBytes = LogicWizard(filename(current_file))
            Me.Text = LogicWizard.Title + " Wizard"
            SetRegisters()
            AddObjects(current_step)
        End If
    End Sub

    ''' <summary>
    ''' All five Create routines follow one pattern. Each builds the control, tags it with its
    ''' object ID, records the ID's type, step and index, and places it from the tables. Each then
    ''' assigns the Lisp list *E&lt;id&gt; and registers a callback under that name. Finally it
    ''' stores the object's script and hooks the handler. For a label the list has two elements. For
    ''' example, ID 12, visible and enabled, evaluates "(setq *E12 (quote (NIL NIL)))".
    ''' </summary>
    Private Sub CreateLabel(ByVal WizardStep As Integer, ByVal ObjectNumber As Integer)
        TempLabel = New Label
        TempLabel.Parent = Me
        myString = ""
        TempLabel.Tag = LogicWizard.ObjectID(WizardStep, ObjectNumber)
        myString = "(setq *E" & LogicWizard.ObjectID(WizardStep, ObjectNumber) & " (quote ("
        Tag2Type(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = LABEL_TYPE
        Tag2StepIndex(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = WizardStep
        Tag2ObjectIndex(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = ObjectNumber
        TempLabel.Size = New Size(LogicWizard.ObjectWidth(WizardStep, ObjectNumber), LogicWizard.ObjectHeight(WizardStep, ObjectNumber))
        TempLabel.Text = LogicWizard.ObjectCaption(WizardStep, ObjectNumber)
        TempLabel.Top = LogicWizard.ObjectTop(WizardStep, ObjectNumber)
        TempLabel.Left = LogicWizard.ObjectLeft(WizardStep, ObjectNumber)

        ' SELF_TYPE (255) here is a colour marker rather than a type: it gives a white background,
        ' and any other value takes the form's own BackColor.
        If LogicWizard.BackColor(WizardStep, ObjectNumber) = SELF_TYPE Then
            TempLabel.BackColor = Color.White
        Else
            TempLabel.BackColor = BackColor
        End If

        ' Keeps the form's font family and takes only the point size from the table.
        TempLabel.Font = New Font(Me.Font.FontFamily, LogicWizard.FontSize(WizardStep, ObjectNumber))
        If LogicWizard.BordStyle(WizardStep, ObjectNumber) > 0 Then
            TempLabel.BorderStyle = BorderStyle.FixedSingle
        Else
            TempLabel.BorderStyle = BorderStyle.None
        End If
        ' A nonzero Invisible hides the control and makes the first list element T. UpdateElement
        ' reads that element back with the same meaning.
        If LogicWizard.Invisible(WizardStep, ObjectNumber) = 0 Then
            TempLabel.Visible = True
            myString = myString + "NIL "
        Else
            TempLabel.Visible = False
            myString = myString + "T "
        End If

        ' A nonzero Disabled disables the control and makes the second list element T, which
        ' closes the list for labels, buttons and text boxes.
        If LogicWizard.Disabled(WizardStep, ObjectNumber) = 0 Then
            TempLabel.Enabled = True
            myString = myString + "NIL)))"
        Else
            TempLabel.Enabled = False
            myString = myString + "T)))"
        End If

        eval(myString)
        ' RegisterCallback receives the same *E name that was just assigned. UpdateElement later
        ' recovers the ID from such a name by dropping its first two characters.
        RegisterCallback("*E" & TempLabel.Tag, 42)
        ' The script is stored under the ID so that a handler can find it through sender.Tag.
        code(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = LogicWizard.ObjectCode(WizardStep, ObjectNumber)
        ' TempLabel_Click is empty, so a label's stored script is not run on a click.
        AddHandler TempLabel.Click, AddressOf TempLabel_Click
        Label(WizardStep, ObjectNumber) = TempLabel

    End Sub

    ''' <summary>
    ''' Same pattern as CreateLabel without the background, font and border settings. The list again
    ''' has two elements, and a click runs the button's script.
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
            myString = myString + "NIL "
        Else
            TempButton.Visible = False
            myString = myString + "T "
        End If

        If LogicWizard.Disabled(WizardStep, ObjectNumber) = 0 Then
            TempButton.Enabled = True
            myString = myString + "NIL)))"
        Else
            TempButton.Enabled = False
            myString = myString + "T)))"
        End If

        eval(myString)
        RegisterCallback("*E" & TempButton.Tag, 42)
        code(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = LogicWizard.ObjectCode(WizardStep, ObjectNumber)
        AddHandler TempButton.Click, AddressOf TempButton_Click
        Button(WizardStep, ObjectNumber) = TempButton
        
    End Sub

    ''' <summary>
    ''' Unlike labels and buttons, the list has a third element that holds the checked state. For
    ''' example, Value 1 with Invisible 0 and Disabled 0 gives "(setq *E&lt;id&gt; (quote (NIL NIL
    ''' T)))".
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
        ' Every radio button has the form as parent, so all of them share one group. Checking this
        ' one unchecks any radio created before it, including hidden ones from earlier steps.
        If LogicWizard.Value(WizardStep, ObjectNumber) = 0 Then
            TempRadio.Checked = False
        Else
            TempRadio.Checked = True
        End If

        If LogicWizard.Invisible(WizardStep, ObjectNumber) = 0 Then
            TempRadio.Visible = True
            myString = myString + "NIL "
        Else
            TempRadio.Visible = False
            myString = myString + "T "
        End If

        If LogicWizard.Disabled(WizardStep, ObjectNumber) = 0 Then
            TempRadio.Enabled = True
            myString = myString + "NIL "
        Else
            TempRadio.Enabled = False
            myString = myString + "T "
        End If

        ' The third element is taken from Checked after it was set from Value, so it matches what
        ' the control shows at creation.
        If TempRadio.Checked Then
            myString = myString + "T)))"
        Else
            myString = myString + "NIL)))"
        End If

        eval(myString)
        RegisterCallback("*E" & TempRadio.Tag, 42)
        code(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = LogicWizard.ObjectCode(WizardStep, ObjectNumber)
        ' Hooks Click rather than CheckedChanged, so code that sets Checked, such as
        ' UpdateElement, does not run any script.
        AddHandler TempRadio.Click, AddressOf TempRadio_Click
        Radio(WizardStep, ObjectNumber) = TempRadio

    End Sub
    ''' <summary>
    ''' The list starts with two elements. TempTextBox_Click appends the typed text as a third
    ''' element once the user edits the box.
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
        ' The initial text comes from the object's caption.
        TempTextBox.Text = LogicWizard.ObjectCaption(WizardStep, ObjectNumber)
        TempTextBox.Top = LogicWizard.ObjectTop(WizardStep, ObjectNumber)
        TempTextBox.Left = LogicWizard.ObjectLeft(WizardStep, ObjectNumber)

        If LogicWizard.Invisible(WizardStep, ObjectNumber) = 0 Then
            TempTextBox.Visible = True
            myString = myString + "NIL "
        Else
            TempTextBox.Visible = False
            myString = myString + "T "
        End If

        If LogicWizard.Disabled(WizardStep, ObjectNumber) = 0 Then
            TempTextBox.Enabled = True
            myString = myString + "NIL)))"
        Else
            TempTextBox.Enabled = False
            myString = myString + "T)))"
        End If

        eval(myString)
        RegisterCallback("*E" & TempTextBox.Tag, 42)
        code(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = LogicWizard.ObjectCode(WizardStep, ObjectNumber)
        ' The handler is attached only after Text is set, so the initial caption does not fire it.
        ' TempTextBox_Click also returns early while DoneLoading is False.
        AddHandler TempTextBox.TextChanged, AddressOf TempTextBox_Click
        TextBox(WizardStep, ObjectNumber) = TempTextBox

    End Sub

    ''' <summary>
    ''' Same as CreateRadio apart from the control type. The third list element mirrors Checked as
    ''' set from Value.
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
            myString = myString + "NIL "
        Else
            TempCheck.Visible = False
            myString = myString + "T "
        End If

        If LogicWizard.Disabled(WizardStep, ObjectNumber) = 0 Then
            TempCheck.Enabled = True
            myString = myString + "NIL "
        Else
            TempCheck.Enabled = False
            myString = myString + "T "
        End If

        If TempCheck.Checked Then
            myString = myString + "T)))"
        Else
            myString = myString + "NIL)))"
        End If

        eval(myString)
        RegisterCallback("*E" & TempCheck.Tag, 42)
        code(LogicWizard.ObjectID(WizardStep, ObjectNumber)) = LogicWizard.ObjectCode(WizardStep, ObjectNumber)
        AddHandler TempCheck.Click, AddressOf TempCheck_Click
        CheckBox(WizardStep, ObjectNumber) = TempCheck

    End Sub
    ''' <summary>
    ''' Creates no control and stores the object's script as the step script. If a step has several
    ''' SELF_TYPE entries the last one wins. A step with none keeps whatever was stored for that
    ''' index before, for example from an earlier file.
    ''' </summary>
    Private Sub CreateStepCode(ByVal WizardStep As Integer, ByVal ObjectNumber As Integer)

        StepCode(WizardStep) = LogicWizard.ObjectCode(WizardStep, ObjectNumber)

    End Sub
    ''' <summary>
    ''' Loads the Lisp globals that the wizard scripts read and change, before the first step of a
    ''' file is built. Lists are written as "(setq *Name (quote (a b c d)))" and scalars as "(setq
    ''' *Name v)". wizard_close and WriteNewLogic later read the same names back.
    ''' </summary>
    Private Sub SetRegisters()
        Dim i As Integer
        Dim LogicChanged(0 To 3) As Boolean
        ' This local myString hides the form field of the same name within this routine.
        Dim myString(0 To 8) As String

        'Boolean Registers
        myString(0) = "(setq *SetMaskChg (quote ("
        myString(1) = Genesis.EditController.G3Parameters.SetMask(0)
        myString(2) = " "
        myString(3) = Genesis.EditController.G3Parameters.SetMask(1)
        myString(4) = " "
        myString(5) = Genesis.EditController.G3Parameters.SetMask(2)
        myString(6) = " "
        myString(7) = Genesis.EditController.G3Parameters.SetMask(3)
        myString(8) = ")))"
        ' For example, SetMask values 1, 0, 0 and 0 produce "(setq *SetMaskChg (quote (1 0 0
        ' 0)))".
        eval(myString(0) + myString(1) + myString(2) + myString(3) + myString(4) + myString(5) + myString(6) + myString(7) + myString(8))

        myString(0) = "(setq *SetPatternChg (quote ("
        myString(1) = Genesis.EditController.G3Parameters.SetPattern(0)
        myString(2) = " "
        myString(3) = Genesis.EditController.G3Parameters.SetPattern(1)
        myString(4) = " "
        myString(5) = Genesis.EditController.G3Parameters.SetPattern(2)
        myString(6) = " "
        myString(7) = Genesis.EditController.G3Parameters.SetPattern(3)
        myString(8) = ")))"
        eval(myString(0) + myString(1) + myString(2) + myString(3) + myString(4) + myString(5) + myString(6) + myString(7) + myString(8))


        myString(0) = "(setq *ClearMaskChg (quote ("
        myString(1) = Genesis.EditController.G3Parameters.ClearMask(0)
        myString(2) = " "
        myString(3) = Genesis.EditController.G3Parameters.ClearMask(1)
        myString(4) = " "
        myString(5) = Genesis.EditController.G3Parameters.ClearMask(2)
        myString(6) = " "
        myString(7) = Genesis.EditController.G3Parameters.ClearMask(3)
        myString(8) = ")))"
        eval(myString(0) + myString(1) + myString(2) + myString(3) + myString(4) + myString(5) + myString(6) + myString(7) + myString(8))

        myString(0) = "(setq *ClearPatternChg (quote ("
        myString(1) = Genesis.EditController.G3Parameters.ClearPattern(0)
        myString(2) = " "
        myString(3) = Genesis.EditController.G3Parameters.ClearPattern(1)
        myString(4) = " "
        myString(5) = Genesis.EditController.G3Parameters.ClearPattern(2)
        myString(6) = " "
        myString(7) = Genesis.EditController.G3Parameters.ClearPattern(3)
        myString(8) = ")))"
        eval(myString(0) + myString(1) + myString(2) + myString(3) + myString(4) + myString(5) + myString(6) + myString(7) + myString(8))

        myString(0) = "(setq *StateMaskChg (quote ("
        myString(1) = Genesis.EditController.G3Parameters.StateMask(0)
        myString(2) = " "
        myString(3) = Genesis.EditController.G3Parameters.StateMask(1)
        myString(4) = " "
        myString(5) = Genesis.EditController.G3Parameters.StateMask(2)
        myString(6) = " "
        myString(7) = Genesis.EditController.G3Parameters.StateMask(3)
        myString(8) = ")))"
        eval(myString(0) + myString(1) + myString(2) + myString(3) + myString(4) + myString(5) + myString(6) + myString(7) + myString(8))

        myString(0) = "(setq *StatePatternChg (quote ("
        myString(1) = Genesis.EditController.G3Parameters.StatePattern(0)
        myString(2) = " "
        myString(3) = Genesis.EditController.G3Parameters.StatePattern(1)
        myString(4) = " "
        myString(5) = Genesis.EditController.G3Parameters.StatePattern(2)
        myString(6) = " "
        myString(7) = Genesis.EditController.G3Parameters.StatePattern(3)
        myString(8) = ")))"
        eval(myString(0) + myString(1) + myString(2) + myString(3) + myString(4) + myString(5) + myString(6) + myString(7) + myString(8))

        myString(0) = "(setq *OutDelayPatternChg (quote ("
        myString(1) = Genesis.EditController.G3Parameters.OutDelay(0)
        myString(2) = " "
        myString(3) = Genesis.EditController.G3Parameters.OutDelay(1)
        myString(4) = " "
        myString(5) = Genesis.EditController.G3Parameters.OutDelay(2)
        myString(6) = " "
        myString(7) = Genesis.EditController.G3Parameters.OutDelay(3)
        myString(8) = ")))"
        eval(myString(0) + myString(1) + myString(2) + myString(3) + myString(4) + myString(5) + myString(6) + myString(7) + myString(8))

        myString(0) = "(setq *OutStatePatternChg (quote ("
        myString(1) = Genesis.EditController.G3Parameters.OutState(0)
        myString(2) = " "
        myString(3) = Genesis.EditController.G3Parameters.OutState(1)
        myString(4) = " "
        myString(5) = Genesis.EditController.G3Parameters.OutState(2)
        myString(6) = " "
        myString(7) = Genesis.EditController.G3Parameters.OutState(3)
        myString(8) = ")))"
        eval(myString(0) + myString(1) + myString(2) + myString(3) + myString(4) + myString(5) + myString(6) + myString(7) + myString(8))

        myString(0) = "(setq *FlagsChg (quote ("
        myString(1) = Genesis.EditController.G3Parameters.Flags(0)
        myString(2) = " "
        myString(3) = Genesis.EditController.G3Parameters.Flags(1)
        myString(4) = " "
        myString(5) = Genesis.EditController.G3Parameters.Flags(2)
        myString(6) = " "
        myString(7) = Genesis.EditController.G3Parameters.Flags(3)
        myString(8) = ")))"
        eval(myString(0) + myString(1) + myString(2) + myString(3) + myString(4) + myString(5) + myString(6) + myString(7) + myString(8))

        myString(0) = "(setq *TimerChg (quote ("
        myString(1) = Genesis.EditController.G3Parameters.Timer(0)
        myString(2) = " "
        myString(3) = Genesis.EditController.G3Parameters.Timer(1)
        myString(4) = " "
        myString(5) = Genesis.EditController.G3Parameters.Timer(2)
        myString(6) = " "
        myString(7) = Genesis.EditController.G3Parameters.Timer(3)
        myString(8) = ")))"
        eval(myString(0) + myString(1) + myString(2) + myString(3) + myString(4) + myString(5) + myString(6) + myString(7) + myString(8))


        ' The polarity values are copied as plain numbers, and wizard_close converts them back
        ' with Int.
        eval("(setq *TransOutPol " & Genesis.EditController.Configuration.TransOutPolarity & ")")
        eval("(setq *BlkStopPol " & Genesis.EditController.Configuration.BlockedStoppedPolarity & ")")
        eval("(setq *LogicOutPol " & Genesis.EditController.Configuration.LogicOutPolarity & ")")
        eval("(setq *AuxOutPol " & Genesis.EditController.Configuration.AuxOutPolarity & ")")
        eval("(setq *ZoneStopPol " & Genesis.EditController.Configuration.ZoneStopPolarity & ")")

        ' *Type is 1 when Genesis reports an enhanced unit or no controller is connected, and 0
        ' otherwise.
        If Genesis.IsEnhanced = True Or ZoneController.ControllerConnected = False Then
            eval("(setq *Type 1)")
        Else
            eval("(setq *Type 0)")
        End If

        ' Marks the blocks that the wizard file supplies. With ContainsLogic 2, blocks 0 and 1 are
        ' True and blocks 2 and 3 are False.
        For i = 0 To 3
            If LogicWizard.ContainsLogic > i Then
                LogicChanged(i) = True
            Else
                LogicChanged(i) = False
            End If
            
        Next i

        'Configuration Registers
        eval("(setq *SleepChg " & Genesis.EditController.G3Parameters.SleepTimer & ")")
        eval("(setq *SlugChg " & Genesis.EditController.G3Parameters.SingulateSlug & ")")
        eval("(setq *SolChg " & Genesis.EditController.G3Parameters.ZoneOutputMode & ")")
        eval("(setq *JamChg " & Genesis.EditController.G3Parameters.JamProtection & ")")
        eval("(setq *DiffuseChg " & Genesis.EditController.G3Parameters.DiffuseSensitivity & ")")
        eval("(setq *ZoneModeChg " & Genesis.EditController.G3Parameters.ZoneOperatingMode & ")")
        eval("(setq *TranModeChg " & Genesis.EditController.G3Parameters.SensorConfiguration & ")")
        eval("(setq *StopModeChg " & Genesis.EditController.G3Parameters.ZoneStopMode & ")")
        eval("(setq *OffDelayChg " & Genesis.EditController.G3Parameters.AccumulationDelay & ")")
        eval("(setq *LoadZoneChg " & Genesis.EditController.G3Parameters.LoadingTimer & ")")
        eval("(setq *OnDelayChg " & Genesis.EditController.G3Parameters.UnloadingTimer & ")")
        eval("(setq *AuxInChg " & Genesis.EditController.Configuration.AuxInMode & ")")
        eval("(setq *AuxOutChg " & Genesis.EditController.Configuration.AuxOutMode & ")")
        ' ReDim grows the local array to 17 slots for the eight IOP entries. Its earlier contents
        ' are no longer needed.
        ReDim myString(0 To 16)
        myString(0) = "(setq *IOPChg (quote ("
        myString(1) = Genesis.EditController.Configuration.IOP(0)
        myString(2) = " "
        myString(3) = Genesis.EditController.Configuration.IOP(1)
        myString(4) = " "
        myString(5) = Genesis.EditController.Configuration.IOP(2)
        myString(6) = " "
        myString(7) = Genesis.EditController.Configuration.IOP(3)
        myString(8) = " "
        myString(9) = Genesis.EditController.Configuration.IOP(4)
        myString(10) = " "
        myString(11) = Genesis.EditController.Configuration.IOP(5)
        myString(12) = " "
        myString(13) = Genesis.EditController.Configuration.IOP(6)
        myString(14) = " "
        myString(15) = Genesis.EditController.Configuration.IOP(7)
        myString(16) = ")))"
        eval(myString(0) + myString(1) + myString(2) + myString(3) + myString(4) + myString(5) + myString(6) + myString(7) + myString(8) + myString(9) + myString(10) + myString(11) + myString(12) + myString(13) + myString(14) + myString(15) + myString(16))

        If ZoneController.ControllerConnected Then
            ' Firmware is scaled to a whole number: a revision of "1.5" gives 150. Without a
            ' controller the value is fixed at 200.
            eval("(setq *Firmware " & CInt(CSng(Genesis.MyZoneController.Whois.FirmwareRevision) * 100) & ")")
        Else
            eval("(setq *Firmware 200)")
        End If

        ' Set back to empty lists on each call, because SetRegisters runs once per file and append
        ' would otherwise keep the previous file's values.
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

        For i = 0 To 3
            If LogicChanged(i) Then
                ' Blocks that the file supplies take the wizard's own values. For example, with
                ' ContainsLogic 1, *LoadSetMask gets LogicWizard.SetMask(0) followed by the
                ' controller's SetMask(1) to SetMask(3).
                eval("(setq *LoadSetMask (append *LoadSetMask (quote (" & LogicWizard.SetMask(i) & "))))")
                eval("(setq *LoadSetPattern (append *LoadSetPattern (quote (" & LogicWizard.SetPattern(i) & "))))")
                eval("(setq *LoadClearMask (append *LoadClearMask (quote (" & LogicWizard.ClearMask(i) & "))))")
                eval("(setq *LoadClearPattern (append *LoadClearPattern (quote (" & LogicWizard.ClearPattern(i) & "))))")
                eval("(setq *LoadStateMask (append *LoadStateMask (quote (" & LogicWizard.StateMask(i) & "))))")
                eval("(setq *LoadStatePattern (append *LoadStatePattern (quote (" & LogicWizard.StatePattern(i) & "))))")
                eval("(setq *LoadOutDelayPattern (append *LoadOutDelayPattern (quote (" & LogicWizard.OutDelay(i) & "))))")
                eval("(setq *LoadOutStatePattern (append *LoadOutStatePattern (quote (" & LogicWizard.OutState(i) & "))))")
                eval("(setq *LoadFlags (append *LoadFlags (quote (" & LogicWizard.Flags(i) & "))))")
                eval("(setq *LoadTimer (append *LoadTimer (quote (" & LogicWizard.Timer(i) & "))))")
            Else
                eval("(setq *LoadSetMask (append *LoadSetMask (quote (" & Genesis.EditController.G3Parameters.SetMask(i) & "))))")
                eval("(setq *LoadSetPattern (append *LoadSetPattern (quote (" & Genesis.EditController.G3Parameters.SetPattern(i) & "))))")
                eval("(setq *LoadClearMask (append *LoadClearMask (quote (" & Genesis.EditController.G3Parameters.ClearMask(i) & "))))")
                eval("(setq *LoadClearPattern (append *LoadClearPattern (quote (" & Genesis.EditController.G3Parameters.ClearPattern(i) & "))))")
                eval("(setq *LoadStateMask (append *LoadStateMask (quote (" & Genesis.EditController.G3Parameters.StateMask(i) & "))))")
                eval("(setq *LoadStatePattern (append *LoadStatePattern (quote (" & Genesis.EditController.G3Parameters.StatePattern(i) & "))))")
                eval("(setq *LoadOutDelayPattern (append *LoadOutDelayPattern (quote (" & Genesis.EditController.G3Parameters.OutDelay(i) & "))))")
                eval("(setq *LoadOutStatePattern (append *LoadOutStatePattern (quote (" & Genesis.EditController.G3Parameters.OutState(i) & "))))")
                eval("(setq *LoadFlags (append *LoadFlags (quote (" & Genesis.EditController.G3Parameters.Flags(i) & "))))")
                eval("(setq *LoadTimer (append *LoadTimer (quote (" & Genesis.EditController.G3Parameters.Timer(i) & "))))")
            End If
        Next i

        ' append leaves a space after the opening parenthesis, which first reads as an empty
        ' element. rest drops only that, so each *…Chg list gets all four entries in block order.
        ' This replaces the lists set at the top of this routine. Whatever the wizard scripts leave
        ' in these lists is what WriteNewLogic reads back by position.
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

    End Sub
    ''' <summary>
    ''' Hides every control whose Tag is not "StayVisible", including controls built for earlier
    ''' steps. Nothing is removed, so those controls stay in Controls. ToString is called on each
    ''' Tag, so every control on the form needs a Tag.
    ''' </summary>
    Private Sub clear_objects()
        Dim ctl As Control
        For Each ctl In Controls
            If ctl.Tag.ToString <> "StayVisible" Then
                ctl.Visible = False
            End If
        Next ctl
    End Sub

    ''' <summary>
    ''' Rebuilds the form for one step. It hides the old controls, creates a new control for each
    ''' table entry, then runs the step script.
    ''' </summary>
    Private Sub AddObjects(ByVal WizardStep As Integer)
        Dim i As Integer
        Dim ctl As Control

        ' Cleared before any control exists, so events raised while building are ignored by the
        ' handlers and by UpdateElement.
        DoneLoading = False
        clear_objects()
        ' Object indexes run from 0 to NumberOfObjects-1. Picture boxes and unknown types create
        ' nothing, and SELF_TYPE only records the step script.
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
                Case PICTUREBOX_TYPE
                Case SELF_TYPE
                    CreateStepCode(WizardStep, i)
                Case Else
            End Select
        Next i
        ' Set before the step script runs, so from that point the handlers and UpdateElement act
        ' on the new controls.
        DoneLoading = True
        eval(StepCode(WizardStep))
        ' Brings the new controls over the hidden ones, then puts PicController above them all.
        For Each ctl In Controls
            If ctl.Tag.ToString <> "StayVisible" Then
                ctl.BringToFront()
            End If
        Next ctl
        PicController.BringToFront()
    End Sub
    ''' <summary>
    ''' Runs the script stored under the button's ID.
    ''' </summary>
    Private Sub TempButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If DoneLoading = False Then Exit Sub
        eval(code(sender.Tag))
    End Sub

    Private Sub TempLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Hooked to TextChanged, so it runs on every edit of the box once loading is done.
    ''' </summary>
    Private Sub TempTextBox_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If DoneLoading = False Then Exit Sub

        ' Keeps the first two list elements and replaces the rest with the text. The text is
        ' spliced into (list ...) unquoted, so it is read as Lisp: typing 15 gives (NIL NIL 15).
        eval("(setq *E" & sender.tag & " (append (list (first *E" & sender.tag & ")) (list (first (rest *E" & sender.tag & "))) (list " & sender.Text & ")))")
        eval(code(sender.Tag))
    End Sub
    ''' <summary>
    ''' A click can uncheck other radio buttons, so every radio on the step has its list rewritten
    ''' before the clicked button's script runs.
    ''' </summary>
    Private Sub TempRadio_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim i As Integer
        Dim myString As String
        If DoneLoading = False Then Exit Sub

        For i = 0 To LogicWizard.NumberOfObjects(current_step)
            If LogicWizard.ObjectType(current_step, i) = RADIOBUTTON_TYPE Then
                ' For example, ID 7 checked gives "(setq *E7 (append (list (first *E7)) (list
                ' (first (rest *E7))) (quote (T))))", which keeps the hidden and disabled flags
                ' and sets the third element to T.
                myString = "(setq *E" & Radio(current_step, i).Tag & " (append (list (first *E" & Radio(current_step, i).Tag & ")) ("
                myString = myString + "list (first (rest *E" & Radio(current_step, i).Tag & "))) "
                myString = myString + "(quote "
                If Radio(current_step, i).Checked = True Then
                    myString = myString + "(T)"
                Else
                    myString = myString + "(NIL)"
                End If
                myString = myString & ")))"
                eval(myString)
            End If
        Next i
        ' The script runs only after all radio lists are refreshed, so it sees the state of the
        ' whole group.
        eval(code(sender.Tag))
    End Sub

    ''' <summary>
    ''' Rewrites only the clicked box's list with its new checked state as the third element, then
    ''' runs its script.
    ''' </summary>
    Private Sub TempCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim myString As String
        If DoneLoading = False Then Exit Sub

        myString = "(setq *E" & sender.Tag & " (append (list (first *E" & sender.Tag & ")) ("
        myString = myString + "list (first (rest *E" & sender.Tag & "))) "
        myString = myString + "(quote "

        If sender.checked = True Then
            myString = myString + "(T)"
        Else
            myString = myString + "(NIL)"
        End If
        myString = myString & ")))"
        eval(myString)
        eval(code(sender.Tag))

    End Sub
    ''' <summary>
    ''' next_step, goto_step and prev_step do no range check. The step index must stay within 0–20
    ''' for the control tables and within the steps of the current file.
    ''' </summary>
    Public Sub next_step()

        current_step = current_step + 1
        AddObjects(current_step)

    End Sub

    Public Sub goto_step(ByVal WizardStep As Short)

        current_step = WizardStep
        AddObjects(current_step)

    End Sub

    Public Sub prev_step()
            
        current_step = current_step - 1
        AddObjects(current_step)

    End Sub

    ''' <summary>
    ''' Leaves the controller parameters unchanged and sets the exit status to False. On the last
    ''' queued file it empties the queue and closes the form. Otherwise it loads the next file with
    ''' the same sequence as the Load handler.
    ''' </summary>
    Public Sub wizard_cancel()

        exitStatus = False
        Genesis.WizardExitStatus = exitStatus

        If current_file = filenames - 1 Then
            Clear()
            Me.Close()
        Else
            FirstLoad = True
            current_file = current_file + 1
            current_step = 0
            LogicBytes = LogicWizard(filename(current_file))
            Me.Text = LogicWizard.Title + " Wizard"
            SetRegisters()
            AddObjects(current_step)
        End If
    End Sub

    ''' <summary>
    ''' Applies a Lisp list back to a control on the current step. name_Renamed has the form "*E12",
    ''' and Mid from the third character drops "*E" to leave 12, which is matched against each Tag.
    ''' value is a printed list: a first element of T hides the control, a second of T disables it,
    ''' and a third sets the value. It returns after the first match.
    ''' </summary>
    Public Sub UpdateElement(ByVal name_Renamed As String, ByVal value As String)
        Dim i As Integer
        Dim temp_text As String
        If DoneLoading = False Then Exit Sub

        For i = 0 To LogicWizard.NumberOfObjects(current_step) - 1
            Select Case LogicWizard.ObjectType(current_step, i)
                Case BUTTON_TYPE
                    If Button(current_step, i).Tag = Int(Mid(name_Renamed, 3)) Then
                        ' eval returns the result as text, so Lisp truth is tested by comparing it
                        ' with "T".
                        If eval("(first (quote " + value + "))") = "T" Then
                            Button(current_step, i).Visible = False
                        Else
                            Button(current_step, i).Visible = True
                        End If
                        If eval("(first (rest (quote " + value + ")))") = "T" Then
                            Button(current_step, i).Enabled = False
                        Else
                            Button(current_step, i).Enabled = True
                        End If
                        Exit Sub
                    End If
                Case LABEL_TYPE
                    If Label(current_step, i).Tag = Int(Mid(name_Renamed, 3)) Then
                        If eval("(first (quote " + value + "))") = "T" Then
                            Label(current_step, i).Visible = False
                        Else
                            Label(current_step, i).Visible = True
                        End If
                        If eval("(first (rest (quote " + value + ")))") = "T" Then
                            Label(current_step, i).Enabled = False
                        Else
                            Label(current_step, i).Enabled = True
                        End If
                        Exit Sub
                    End If
                Case TEXTBOX_TYPE
                    If TextBox(current_step, i).Tag = Int(Mid(name_Renamed, 3)) Then
                        If eval("(first (quote " + value + "))") = "T" Then
                            TextBox(current_step, i).Visible = False
                        Else
                            TextBox(current_step, i).Visible = True
                        End If
                        If eval("(first (rest (quote " + value + ")))") = "T" Then
                            TextBox(current_step, i).Enabled = False
                        Else
                            TextBox(current_step, i).Enabled = True
                        End If
                        ' A third element of NIL, or a missing one, leaves the text as it is.
                        temp_text = eval("(first (rest (rest (quote " + value + "))))")
                        If temp_text <> "NIL" Then
                            ' With DoneLoading True, changing Text raises TextChanged, so
                            ' TempTextBox_Click stores the text again and runs the box's script.
                            TextBox(current_step, i).Text = temp_text
                        End If
                        Exit Sub
                    End If
                Case CHECKBOX_TYPE
                    If CheckBox(current_step, i).Tag = Int(Mid(name_Renamed, 3)) Then
                        If eval("(first (quote " + value + "))") = "T" Then
                            CheckBox(current_step, i).Visible = False
                        Else
                            CheckBox(current_step, i).Visible = True
                        End If
                        If eval("(first (rest (quote " + value + ")))") = "T" Then
                            CheckBox(current_step, i).Enabled = False
                        Else
                            CheckBox(current_step, i).Enabled = True
                        End If
                        ' For example, "(NIL T T)" leaves the box visible, disables it and checks
                        ' it. Setting CheckState raises no Click, so no script runs.
                        If eval("(first (rest (rest (quote " + value + "))))") = "T" Then
                            CheckBox(current_step, i).CheckState = CheckState.Checked
                        Else
                            CheckBox(current_step, i).CheckState = CheckState.Unchecked
                        End If
                        Exit Sub
                    End If
                Case RADIOBUTTON_TYPE
                    If Radio(current_step, i).Tag = Int(Mid(name_Renamed, 3)) Then
                        If eval("(first (quote " + value + "))") = "T" Then
                            Radio(current_step, i).Visible = False
                        Else
                            Radio(current_step, i).Visible = True
                        End If
                        If eval("(first (rest (quote " + value + ")))") = "T" Then
                            Radio(current_step, i).Enabled = False
                        Else
                            Radio(current_step, i).Enabled = True
                        End If
                        If eval("(first (rest (rest (quote " + value + "))))") = "T" Then
                            ' Setting Checked to True also unchecks the other radios on the form.
                            ' No Click is raised, so no script runs.
                            Radio(current_step, i).Checked = True
                        Else
                            Radio(current_step, i).Checked = False
                        End If
                        Exit Sub
                    End If
                Case PICTUREBOX_TYPE

                Case SELF_TYPE
                Case Else

            End Select
        Next i
    End Sub
    ''' <summary>
    ''' Accepts the current wizard. It copies the Lisp registers back into Genesis.EditController,
    ''' writes the logic blocks, refreshes the Genesis form, then shows the next queued file or
    ''' shuts down.
    ''' </summary>
    Public Sub wizard_close()

        Dim i As Integer

        exitStatus = True
        Genesis.WizardExitStatus = exitStatus

        Dim temp_name As String = My.Application.Info.DirectoryPath + "\" + "_.tmp"

        Dim GenesisEditParams = Genesis.EditController.G3Parameters
        ' Int converts the text that eval returns, so each register must hold a number when the
        ' wizard closes.
        GenesisEditParams.SleepTimer = Int(eval("*SleepChg"))
        GenesisEditParams.SingulateSlug = Int(eval("*SlugChg"))
        GenesisEditParams.ZoneOutputMode = Int(eval("*SolChg"))
        GenesisEditParams.JamProtection = Int(eval("*JamChg"))
        GenesisEditParams.DiffuseSensitivity = Int(eval("*DiffuseChg"))
        GenesisEditParams.ZoneOperatingMode = Int(eval("*ZoneModeChg"))
        GenesisEditParams.SensorConfiguration = Int(eval("*TranModeChg"))
        GenesisEditParams.ZoneStopMode = Int(eval("*StopModeChg"))
        GenesisEditParams.AccumulationDelay = Int(eval("*OffDelayChg"))
        GenesisEditParams.LoadingTimer = Int(eval("*LoadZoneChg"))
        GenesisEditParams.UnloadingTimer = Int(eval("*OnDelayChg"))

        With Genesis.EditController.Configuration
            .AuxInMode = Int(eval("*AuxInChg"))
            .AuxOutMode = Int(eval("*AuxOutChg"))
            .TransOutPolarity = Int(eval("*TransOutPol"))
            .BlockedStoppedPolarity = Int(eval("*BlkStopPol"))
            .LogicOutPolarity = Int(eval("*LogicOutPol"))
            .AuxOutPolarity = Int(eval("*AuxOutPol"))
            .ZoneStopPolarity = Int(eval("*ZoneStopPol"))
        End With
        ' A file with no logic writes no blocks. A Loading Zone file always writes at block 0 and
        ' does not move BlocksUsed. Any other file writes at BlocksUsed, which then advances by
        ' its block count. For example, BlocksUsed 2 with ContainsLogic 1 writes block 2 and
        ' leaves BlocksUsed at 3.
        If LogicWizard.ContainsLogic > 0 Then

            If LogicWizard.Title <> "Loading Zone" Then
                WriteNewLogic(BlocksUsed)
                BlocksUsed = BlocksUsed + LogicWizard.ContainsLogic
            Else
                WriteNewLogic(0)
            End If

        End If
        Genesis.RefillFormParameters()
        Genesis.RefillFormConfig()
        current_step = 0
        current_file = current_file + 1
        ' On the last file, blocks from BlocksUsed through 3 are reset: all registers become 0
        ' except OutState, which becomes 240, the same default WriteNewLogic uses. With BlocksUsed
        ' 3 only block 3 is reset, and with 4 the loop does not run. The test reads the last
        ' file's Title and ContainsLogic, and comparing a number with Nothing means comparing it
        ' with 0.
        If current_file = filenames Then
            If LogicWizard.Title <> "Loading Zone" Then
                If LogicWizard.ContainsLogic <> Nothing Then
                    For i = BlocksUsed To 3
                        With Genesis.EditController.G3Parameters
                            .SetMask(i) = 0
                            .SetPattern(i) = 0
                            .ClearMask(i) = 0
                            .ClearPattern(i) = 0
                            .StateMask(i) = 0
                            .StatePattern(i) = 0
                            .OutDelay(i) = 0
                            .OutState(i) = 240
                            .Flags(i) = 0
                            .Timer(i) = 0
                        End With
                    Next i
                End If
                
            End If

            ' Only this path calls lisp_halt. The form is then closed and disposed after the queue
            ' is emptied.
            lisp_halt()
            Clear()
            Close()
            Dispose()

        Else
            ' current_step was already set to 0 above, so the next file starts at its first step.
            FirstLoad = True
            LogicBytes = LogicWizard(filename(current_file))
            Me.Text = LogicWizard.Title + " Wizard"
            SetRegisters()
            AddObjects(current_step)
        End If


    End Sub
    ''' <summary>
    ''' Copies the first ContainsLogic entries of each *…Chg list into controller blocks
    ''' StartBlock+i. Entry i is fetched with (nth i …), and each eval runs twice, once for the
    ''' numeric test and once for the value. An entry that is not numeric, such as NIL past the end
    ''' of a list, becomes 0.
    ''' </summary>
    Public Sub WriteNewLogic(ByVal StartBlock As Integer)


        Dim Number_of_blocks As Integer
        Dim RegisterValue As Integer
        Dim i As Integer

        Dim GenesisEditParameters = Genesis.EditController.G3Parameters

        Number_of_blocks = LogicWizard.ContainsLogic

        For i = 0 To 3
            If Number_of_blocks - 1 >= i Then
                If IsNumeric(eval("(nth " & i & " *SetMaskChg)")) Then
                    RegisterValue = Int(eval("(nth " & i & " *SetMaskChg)"))
                Else
                    RegisterValue = 0
                End If
                GenesisEditParameters.SetMask(i + StartBlock) = RegisterValue
                If IsNumeric(eval("(nth " & i & " *SetPatternChg)")) Then
                    RegisterValue = Int(eval("(nth " & i & " *SetPatternChg)"))
                Else
                    RegisterValue = 0
                End If
                GenesisEditParameters.SetPattern(i + StartBlock) = RegisterValue
                If IsNumeric(eval("(nth " & i & " *ClearMaskChg)")) Then
                    RegisterValue = Int(eval("(nth " & i & " *ClearMaskChg)"))
                Else
                    RegisterValue = 0
                End If
                GenesisEditParameters.ClearMask(i + StartBlock) = RegisterValue
                If IsNumeric(eval("(nth " & i & " *ClearPatternChg)")) Then
                    RegisterValue = Int(eval("(nth " & i & " *ClearPatternChg)"))
                Else
                    RegisterValue = 0
                End If
                GenesisEditParameters.ClearPattern(i + StartBlock) = RegisterValue
                If IsNumeric(eval("(nth " & i & " *StateMaskChg)")) Then
                    RegisterValue = Int(eval("(nth " & i & " *StateMaskChg)"))
                Else
                    RegisterValue = 0
                End If
                ' StateMask and StatePattern are shifted left by two bits for each block before
                ' StartBlock. With StartBlock 2, a value of 3 becomes 3 × 16 = 48. The shift uses
                ' StartBlock for every i, not i+StartBlock.
                GenesisEditParameters.StateMask(i + StartBlock) = (RegisterValue) * Math.Pow(2, StartBlock * 2)
                If IsNumeric(eval("(nth " & i & " *StatePatternChg)")) Then
                    RegisterValue = Int(eval("(nth " & i & " *StatePatternChg)"))
                Else
                    RegisterValue = 0
                End If
                GenesisEditParameters.StatePattern(i + StartBlock) = (RegisterValue) * Math.Pow(2, StartBlock * 2)
                If IsNumeric(eval("(nth " & i & " *OutDelayPatternChg)")) Then
                    RegisterValue = Int(eval("(nth " & i & " *OutDelayPatternChg)"))
                Else
                    RegisterValue = 0
                End If
                GenesisEditParameters.OutDelay(i + StartBlock) = RegisterValue
                If IsNumeric(eval("(nth " & i & " *OutStatePatternChg)")) Then
                    RegisterValue = Int(eval("(nth " & i & " *OutStatePatternChg)"))
                Else
                    ' A missing or non-numeric OutState entry defaults to 240 rather than 0,
                    ' matching the reset applied to unused blocks in wizard_close.
                    RegisterValue = 240
                End If
                GenesisEditParameters.OutState(i + StartBlock) = RegisterValue
                If IsNumeric(eval("(nth " & i & " *FlagsChg)")) Then
                    RegisterValue = Int(eval("(nth " & i & " *FlagsChg)"))
                Else
                    RegisterValue = 0
                End If
                GenesisEditParameters.Flags(i + StartBlock) = RegisterValue
                If IsNumeric(eval("(nth " & i & " *TimerChg)")) Then
                    RegisterValue = Int(eval("(nth " & i & " *TimerChg)"))
                Else
                    RegisterValue = 0
                End If
                GenesisEditParameters.Timer(i + StartBlock) = RegisterValue
            End If
        Next i

    End Sub
   
    
End Class
