''' <summary>
''' Lets the user pick a logic file, loads it through the shared LogicWizard instance, and shows its
''' contents on the form. The byte array returned for the file drives a byte-index spinner. The
''' LogicWizard properties fill the title, description, four rows of bit patterns and a per-step,
''' per-object inspector. TestWizard_Load must first bind the designer labels into the indexed label
''' arrays that DisplayLogic writes to. After that, the step and object spinners pass 0-based
''' indexes to FillObjectInfo, which shows one object's fields.
''' </summary>
Public Class TestWizard

    ''' <summary>
    ''' Path of the file currently loaded, and below it the bytes LogicWizard returned for that
    ''' file; LogicBytes stays Nothing until a file is chosen.
    ''' </summary>
    Dim LogicFile As String
    Dim LogicBytes() As Byte
    ''' <summary>
    ''' Each label array holds four entries, index 0 to 3, bound to the designer labels in
    ''' TestWizard_Load so that DisplayLogic can address every row by index.
    ''' </summary>
    Dim lblSetMask(3) As Label
    Dim lblSetPattern(3) As Label
    Dim lblClearMask(3) As Label
    Dim lblClearPattern(3) As Label
    Dim lblStateMask(3) As Label
    Dim lblStatePattern(3) As Label
    Dim lblOutDelay(3) As Label
    Dim lblOutState(3) As Label
    Dim lblFlags(3) As Label
    Dim lblTimer(3) As Label
    ''' <summary>
    ''' Single instance shared by every handler; after a file is loaded, its properties are read for
    ''' display.
    ''' </summary>
    Public LogicWizard As New LogicWizard

    Private Sub BtnSelectFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSelectFile.Click
        If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        LogicFile = OpenFileDialog1.FileName
        TxtELBFile.Text = LogicFile
        ' Passes the path to LogicWizard's default member, which returns the file's bytes. The
        ' Description, Title, logic and step properties are read only after this call.
        LogicBytes = LogicWizard(LogicFile)
        TxtTotalBytes.Text = (LogicBytes.Length).ToString
        ' Uses the upper bound, not the length, so the spinner can only reach a valid index: a
        ' 100-byte file gives a maximum of 99.
        NumericUpDown1.Maximum = LogicBytes.GetUpperBound(0)
        TxtDescription.Text = LogicWizard.Description
        TxtTitle.Text = LogicWizard.Title
        TxtByteValue.Text = LogicBytes(NumericUpDown1.Value)
        ' A positive InvisibleLogic value is reported as not visible; zero or a negative value is
        ' shown as "Yes".
        If LogicWizard.InvisibleLogic > 0 Then
            txtIsVisible.Text = "No"
        Else : txtIsVisible.Text = "Yes"
        End If
        DisplayLogic()
        ' Steps are shown 1-based, so each array index below is the spinner value minus 1.
        UpDownWizardStep.Maximum = LogicWizard.WizardSteps
        If LogicWizard.WizardSteps > 0 Then
            UpDownWizardStep.Minimum = 1
            UpDownObjectNumber.Maximum = LogicWizard.NumberOfObjects(UpDownWizardStep.Value - 1)
            If LogicWizard.NumberOfObjects(UpDownWizardStep.Value - 1) > 0 Then
                UpDownObjectNumber.Minimum = 1
                UpDownObjectNumber.Enabled = True
                FillObjectInfo(UpDownWizardStep.Value - 1, UpDownObjectNumber.Value - 1)
            Else
                UpDownObjectNumber.Minimum = 0
                UpDownObjectNumber.Enabled = False
            End If
            UpDownWizardStep.Enabled = True
        Else
            ' A file without steps leaves the step spinner at 0 and disabled. The step and object
            ' handlers treat a value below 1 as "nothing to show".
            UpDownWizardStep.Minimum = 0
            UpDownWizardStep.Enabled = False
            UpDownObjectNumber.Enabled = False
        End If
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' Before any file is chosen, LogicBytes is Nothing and there is nothing to index.
        If LogicBytes Is Nothing Then Exit Sub
        'Display the byte value
        TxtByteValue.Text = LogicBytes(NumericUpDown1.Value)
    End Sub

    Private Sub DisplayLogic()
        Dim setmask() As Integer
        Dim setpattern() As Integer
        Dim clearmask() As Integer
        Dim clearpattern() As Integer
        Dim statemask() As Integer
        Dim statepattern() As Integer
        Dim outdelay() As Integer
        Dim outstate() As Integer
        Dim flags() As Integer
        Dim timer() As Integer
        Dim i, j As Integer
        ' The digits below are appended to each label, so the text must be cleared first.
        ' Otherwise a second file's bits would follow the first file's bits.
        For i = 0 To 3
            lblSetMask(i).Text = ""
            lblSetPattern(i).Text = ""
            lblClearMask(i).Text = ""
            lblClearPattern(i).Text = ""
            lblStateMask(i).Text = ""
            lblStatePattern(i).Text = ""
            lblOutDelay(i).Text = ""
            lblOutState(i).Text = ""
            lblFlags(i).Text = ""
            lblTimer(i).Text = ""
        Next
        ' Each array taken from LogicWizard must have at least four elements, because rows 0 to 3
        ' are indexed unconditionally.
        With LogicWizard
            setmask = .SetMask
            setpattern = .SetPattern
            clearmask = .ClearMask
            clearpattern = .ClearPattern
            statemask = .StateMask
            statepattern = .StatePattern
            outdelay = .OutDelay
            outstate = .OutState
            flags = .Flags
            timer = .Timer
        End With
        For i = 0 To 3
            ' Writes bits 7 down to 0, most significant first, so only the low eight bits appear.
            ' A set mask of 5 reads "00000101".
            For j = 7 To 0 Step -1
                If setmask(i) And 2 ^ j Then lblSetMask(i).Text = lblSetMask(i).Text & "1" Else lblSetMask(i).Text = lblSetMask(i).Text & "0"
                If setpattern(i) And 2 ^ j Then lblSetPattern(i).Text = lblSetPattern(i).Text & "1" Else lblSetPattern(i).Text = lblSetPattern(i).Text & "0"
                If clearmask(i) And 2 ^ j Then lblClearMask(i).Text = lblClearMask(i).Text & "1" Else lblClearMask(i).Text = lblClearMask(i).Text & "0"
                If clearpattern(i) And 2 ^ j Then lblClearPattern(i).Text = lblClearPattern(i).Text & "1" Else lblClearPattern(i).Text = lblClearPattern(i).Text & "0"
                If statemask(i) And 2 ^ j Then lblStateMask(i).Text = lblStateMask(i).Text & "1" Else lblStateMask(i).Text = lblStateMask(i).Text & "0"
                If statepattern(i) And 2 ^ j Then lblStatePattern(i).Text = lblStatePattern(i).Text & "1" Else lblStatePattern(i).Text = lblStatePattern(i).Text & "0"
                If outdelay(i) And 2 ^ j Then lblOutDelay(i).Text = lblOutDelay(i).Text & "1" Else lblOutDelay(i).Text = lblOutDelay(i).Text & "0"
                If outstate(i) And 2 ^ j Then lblOutState(i).Text = lblOutState(i).Text & "1" Else lblOutState(i).Text = lblOutState(i).Text & "0"
                If flags(i) And 2 ^ j Then lblFlags(i).Text = lblFlags(i).Text & "1" Else lblFlags(i).Text = lblFlags(i).Text & "0"
            Next
            ' The timer is not shown in binary but scaled by 0.005. A raw value of 200 displays as
            ' 1.
            lblTimer(i).Text = (timer(i) * 0.005).ToString
        Next
    End Sub

    Private Sub TestWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Binds the designer labels to the arrays so that index i is row i. DisplayLogic relies on
        ' all 40 entries being set, so this must run before any file is loaded.
        lblSetMask(0) = lblSetMask0
        lblSetPattern(0) = lblSetPattern0
        lblClearMask(0) = lblClearMask0
        lblClearPattern(0) = lblClearPattern0
        lblStateMask(0) = lblStateMask0
        lblStatePattern(0) = lblStatePattern0
        lblOutDelay(0) = lblOutDelay0
        lblOutState(0) = lblOutState0
        lblFlags(0) = lblFlags0
        lblTimer(0) = lblTimer0

        lblSetMask(1) = lblSetMask1
        lblSetPattern(1) = lblSetPattern1
        lblClearMask(1) = lblClearMask1
        lblClearPattern(1) = lblClearPattern1
        lblStateMask(1) = lblStateMask1
        lblStatePattern(1) = lblStatePattern1
        lblOutDelay(1) = lblOutDelay1
        lblOutState(1) = lblOutState1
        lblFlags(1) = lblFlags1
        lblTimer(1) = lblTimer1

        lblSetMask(2) = lblSetMask2
        lblSetPattern(2) = lblSetPattern2
        lblClearMask(2) = lblClearMask2
        lblClearPattern(2) = lblClearPattern2
        lblStateMask(2) = lblStateMask2
        lblStatePattern(2) = lblStatePattern2
        lblOutDelay(2) = lblOutDelay2
        lblOutState(2) = lblOutState2
        lblFlags(2) = lblFlags2
        lblTimer(2) = lblTimer2

        lblSetMask(3) = lblSetMask3
        lblSetPattern(3) = lblSetPattern3
        lblClearMask(3) = lblClearMask3
        lblClearPattern(3) = lblClearPattern3
        lblStateMask(3) = lblStateMask3
        lblStatePattern(3) = lblStatePattern3
        lblOutDelay(3) = lblOutDelay3
        lblOutState(3) = lblOutState3
        lblFlags(3) = lblFlags3
        lblTimer(3) = lblTimer3
    End Sub

    Private Sub FillObjectInfo(ByVal WizardStep As Integer, ByVal ObjectNumber As Integer)
        Dim ObjectType As Integer
        ' Maps the object type code to a name. Codes 0 to 5 and 255 are named, and any other value
        ' is shown as "Unknown".
        ObjectType = LogicWizard.ObjectType(WizardStep, ObjectNumber)
        If ObjectType = 0 Then
            txtObjectType.Text = "Button"
        ElseIf ObjectType = 1 Then 'Label
            txtObjectType.Text = "Label"
        ElseIf ObjectType = 2 Then 'Textbox
            txtObjectType.Text = "Textbox"
        ElseIf ObjectType = 3 Then 'Checkbox
            txtObjectType.Text = "Checkbox"
        ElseIf ObjectType = 4 Then 'Radiobutton
            txtObjectType.Text = "Radiobutton"
        ElseIf ObjectType = 5 Then 'Picturebox
            txtObjectType.Text = "Picturebox"
        ElseIf ObjectType = 255 Then
            txtObjectType.Text = "Self Type"
        Else
            txtObjectType.Text = "Unknown"
        End If
        txtObjectID.Text = LogicWizard.ObjectID(WizardStep, ObjectNumber).ToString
        txtObjectTop.Text = LogicWizard.ObjectTop(WizardStep, ObjectNumber).ToString
        txtObjectLeft.Text = LogicWizard.ObjectLeft(WizardStep, ObjectNumber).ToString
        txtObjectWidth.Text = LogicWizard.ObjectWidth(WizardStep, ObjectNumber).ToString
        txtObjectHeight.Text = LogicWizard.ObjectHeight(WizardStep, ObjectNumber).ToString
        ' Any positive border value counts as having a border.
        If LogicWizard.BordStyle(WizardStep, ObjectNumber) > 0 Then
            txtBorderStyle.Text = "Has Border"
        Else
            txtBorderStyle.Text = "None"
        End If
        ' Only a value of exactly 255 is shown as white; every other value is reported as
        ' transparent.
        If LogicWizard.BackColor(WizardStep, ObjectNumber) = 255 Then
            txtBackColor.Text = "White"
        Else
            txtBackColor.Text = "Transparent"
        End If
        txtFontSize.Text = LogicWizard.FontSize(WizardStep, ObjectNumber).ToString
        txtValue.Text = LogicWizard.Value(WizardStep, ObjectNumber).ToString
        ' Invisible and Disabled are inverted flags: zero means visible or enabled, and any other
        ' value means the opposite.
        If LogicWizard.Invisible(WizardStep, ObjectNumber) = 0 Then
            txtVisible.Text = "True"
        Else : txtVisible.Text = "False"
        End If
        If LogicWizard.Disabled(WizardStep, ObjectNumber) = 0 Then
            txtEnabled.Text = "True"
        Else : txtEnabled.Text = "False"
        End If
        txtObjectCaption.Text = LogicWizard.ObjectCaption(WizardStep, ObjectNumber)
        txtObjectCode.Text = LogicWizard.ObjectCode(WizardStep, ObjectNumber)
    End Sub

    Private Sub UpDownWizardStep_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpDownWizardStep.ValueChanged
        ' A value of 0 occurs only when the file has no steps and Minimum was set to 0, so there
        ' are no objects to look up.
        If UpDownWizardStep.Value < 1 Then Exit Sub
        ' Lowering Maximum can clamp the object spinner's value, which raises its ValueChanged
        ' event for the new step.
        UpDownObjectNumber.Maximum = LogicWizard.NumberOfObjects(UpDownWizardStep.Value - 1)
        If LogicWizard.NumberOfObjects(UpDownWizardStep.Value - 1) > 0 Then
            UpDownObjectNumber.Minimum = 1
            ' If the value was not already 1, this assignment raises
            ' UpDownObjectNumber_ValueChanged, which fills the fields. The explicit call below
            ' covers the case where it was already 1, so the fields may be filled twice.
            UpDownObjectNumber.Value = 1
            UpDownObjectNumber.Enabled = True
            FillObjectInfo(UpDownWizardStep.Value - 1, UpDownObjectNumber.Value - 1)
        Else
            UpDownObjectNumber.Minimum = 0
            UpDownObjectNumber.Enabled = False
        End If
    End Sub

    Private Sub UpDownObjectNumber_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpDownObjectNumber.ValueChanged
        ' When a step has no objects, Minimum is 0 and the value can be 0; no object index -1 is
        ' passed on.
        If UpDownObjectNumber.Value < 1 Then Exit Sub
        FillObjectInfo(UpDownWizardStep.Value - 1, UpDownObjectNumber.Value - 1)
    End Sub

End Class
