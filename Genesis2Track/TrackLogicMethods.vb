' Builds a catalogue of tracking logic templates and uses it to name the logic held in three
' slots. GetLogicNames lists the files in the logic\Tracking folder into tracking.db.
' ReadLogicNames reads that list back and loads each template through the shared TrackLogicWizard
' instance. It copies each template's title, flags and per-block register values into tables
' indexed by template position, with position 0 reserved for a built-in Empty entry.
' IdentifyCurrentLogic compares the current register bytes against every block of every template
' and records what occupies each slot, so the three methods must run in that order.
Option Strict Off
Option Explicit On
Imports Genesis2Track.TrackLogicWizard
Imports System.Environment
Imports Microsoft.VisualBasic.CallType
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.FileIO.SearchOption
Public Class TrackLogicMethods
    ''' <summary>
    ''' These per-template lists are indexed by template position. ReadLogicNames grows them by one
    ''' entry per tracking.db line and also fills position 0 for the Empty entry.
    ''' </summary>
    Protected m_LogicFilename() As String
    Protected m_LogicTitle() As String
    Protected m_LogicDescription() As String
    Protected m_IsHidden() As Boolean
    Protected m_IsClonable() As Boolean
    ''' <summary>
    ''' This is the number of register blocks each template holds. IdentifyCurrentLogic compares
    ''' that many rows of the tables below, and treats a template as loaded only when its count of
    ''' matching slot and block pairs equals this number.
    ''' </summary>
    Protected m_NumberOfBlocks() As Integer
    ''' <summary>
    ''' The first index is the template position (0 to 20 until ReadLogicNames sizes it, with 0 being
    ''' Empty) and the second is the block within it (0 to 3).
    ''' </summary>
    Protected m_InputSelectRegister1(20, 3) As Integer
    Protected m_InputSelectRegister2(20, 3) As Integer
    Protected m_OutputSelectRegister1(20, 3) As Integer
    Protected m_OutputSelectRegister2(20, 3) As Integer
    Protected m_SetMask(20, 3) As Integer
    Protected m_SetPattern(20, 3) As Integer
    Protected m_ClearMask(20, 3) As Integer
    Protected m_ClearPattern(20, 3) As Integer
    Protected m_StateMask(20, 3) As Integer
    Protected m_StatePattern(20, 3) As Integer
    Protected m_OutDelay(20, 3) As Integer
    Protected m_OutState(20, 3) As Integer
    Protected m_Flags(20, 3) As Integer
    Protected m_Timer(20, 3) As Integer
    ''' <summary>
    ''' This is True when the wizard reported more than zero steps for the template.
    ''' </summary>
    Protected m_HasWizardSteps() As Boolean

    ' Identification() props
    Protected m_NumberOfFiles As Integer
    ''' <summary>
    ''' There is one entry per slot, 0 to 2. Each holds a template title, "Custom Logic", "Empty" or
    ''' "DoNotDisplay", and IdentifyCurrentLogic replaces the whole array on each call.
    ''' </summary>
    Protected m_LoadedLogic(2) As String
    ''' <summary>
    ''' This is the number of blocks counted against each slot. It is a template's block count on
    ''' the slot where its title was recorded, 1 for a custom slot, and otherwise 0.
    ''' </summary>
    Protected m_UsedLocations(2) As Integer
    ''' <summary>
    ''' This is the sum of UsedLocations over the slots whose label is neither Empty nor
    ''' DoNotDisplay.
    ''' </summary>
    Protected m_TotalLocationsUsed As Integer
    Protected m_LoadingZoneLoaded As Boolean
    ''' <summary>
    ''' This holds the position of the last fully matched template other than Empty.
    ''' IdentifyCurrentLogic does not reset it, so it keeps its earlier value when no template
    ''' matches.
    ''' </summary>
    Protected m_MatchingFunction As Integer

    ' Used by logic wizard
    Private IDLogicWizard As New TrackLogicWizard

    ''' <summary>
    ''' The array properties return the field arrays themselves, so a caller that writes into one
    ''' changes the tables IdentifyCurrentLogic compares against.
    ''' </summary>
    Public ReadOnly Property LogicFilename() As String()
        Get
            Return m_LogicFilename
        End Get
    End Property
    ''' <summary>
    ''' The setter swaps the whole title array. IdentifyCurrentLogic tests titles against "Empty",
    ''' so position 0 keeps its special handling only while its title stays "Empty".
    ''' </summary>
    Public Property LogicTitle() As String()
        Get
            Return m_LogicTitle
        End Get
        Set(ByVal Value As String())
            m_LogicTitle = Value
        End Set
    End Property
    Public ReadOnly Property LogicDescription() As String()
        Get
            Return m_LogicDescription
        End Get
    End Property
    ''' <summary>
    ''' This exposes m_IsHidden, which ReadLogicNames sets from the wizard's InvisibleLogic flag.
    ''' </summary>
    Public ReadOnly Property IsInvisible() As Boolean()
        Get
            Return m_IsHidden
        End Get
    End Property
    Public ReadOnly Property IsClonable() As Boolean()
        Get
            Return m_IsClonable
        End Get
    End Property
    Public ReadOnly Property HasWizardSteps() As Boolean()
        Get
            Return m_HasWizardSteps
        End Get
    End Property
    Public ReadOnly Property NumberOfBlocks() As Integer()
        Get
            Return m_NumberOfBlocks
        End Get
    End Property
    Public ReadOnly Property InputSelectRegister1() As Integer(,)
        Get
            Return m_InputSelectRegister1
        End Get
    End Property
    Public ReadOnly Property InputSelectRegister2() As Integer(,)
        Get
            Return m_InputSelectRegister2
        End Get
    End Property
    Public ReadOnly Property OutputSelectRegister1() As Integer(,)
        Get
            Return m_OutputSelectRegister1
        End Get
    End Property
    Public ReadOnly Property OutputSelectRegister2() As Integer(,)
        Get
            Return m_OutputSelectRegister2
        End Get
    End Property
    Public ReadOnly Property SetMask() As Integer(,)
        Get
            Return m_SetMask
        End Get
    End Property
    Public ReadOnly Property SetPattern() As Integer(,)
        Get
            Return m_SetPattern
        End Get
    End Property
    Public ReadOnly Property ClearMask() As Integer(,)
        Get
            Return m_ClearMask
        End Get
    End Property
    Public ReadOnly Property ClearPattern() As Integer(,)
        Get
            Return m_ClearPattern
        End Get
    End Property
    Public ReadOnly Property StateMask() As Integer(,)
        Get
            Return m_StateMask
        End Get
    End Property
    Public ReadOnly Property StatePattern() As Integer(,)
        Get
            Return m_StatePattern
        End Get
    End Property
    Public ReadOnly Property OutDelay() As Integer(,)
        Get
            Return m_OutDelay
        End Get
    End Property
    Public ReadOnly Property OutState() As Integer(,)
        Get
            Return m_OutState
        End Get
    End Property
    Public ReadOnly Property Flags() As Integer(,)
        Get
            Return m_Flags
        End Get
    End Property
    Public ReadOnly Property Timer() As Integer(,)
        Get
            Return m_Timer
        End Get
    End Property

    Public ReadOnly Property NumberOfFiles() As Integer
        Get
            Return m_NumberOfFiles
        End Get
    End Property
    Public ReadOnly Property LoadedLogic() As String()
        Get
            Return m_LoadedLogic
        End Get
    End Property
    Public ReadOnly Property UsedLocations() As Integer()
        Get
            Return m_UsedLocations
        End Get
    End Property
    Public ReadOnly Property TotalLocationsUsed() As Integer
        Get
            Return m_TotalLocationsUsed
        End Get
    End Property
    Public ReadOnly Property LoadingZoneLoaded() As Boolean
        Get
            Return m_LoadingZoneLoaded
        End Get
    End Property
    Public ReadOnly Property MatchingFunction() As Integer
        Get
            Return m_MatchingFunction
        End Get
    End Property

    ''' <summary>
    ''' This rewrites tracking.db from scratch in Output mode, writing one line per entry that Dir
    ''' returns from logic\Tracking, in Dir's order. That order becomes template positions 1, 2, 3
    ''' and so on in ReadLogicNames.
    ''' </summary>
    Public Sub GetLogicNames()
        Dim filenum As Long
        Dim filent As String
        filent = My.Application.Info.DirectoryPath & "\tracking.db"
        filenum = FreeFile()
        FileOpen(filenum, filent, OpenMode.Output)
        ' Dir with a folder path starts the listing. Each later Dir() call with no argument
        ' returns the next entry, and it returns an empty string when the listing is done, which
        ' ends the loop.
        filent = Dir(My.Application.Info.DirectoryPath & "\logic\Tracking\")
        ' Start the loop.
        Do While Len(filent) > 0
            ' Entries named . or .. and the four files _logic_0 to _logic_3 are skipped, so none
            ' of them becomes a template.
            If filent = "." Or filent = ".." Then
            ElseIf filent = "_logic_0" Or filent = "_logic_1" Or filent = "_logic_2" Or filent = "_logic_3" Then
            Else
                ' WriteLine wraps the name in double quotes, and ReadLogicNames strips the first
                ' and last character to undo this.
                WriteLine(filenum, filent)
            End If
            filent = Dir() ' Get next entry.
        Loop
        Dim CloseFileR() As Integer = {filenum}
        FileClose(CloseFileR)
    End Sub

    ''' <summary>
    ''' This rebuilds every table from tracking.db, so it must follow GetLogicNames or an earlier
    ''' run that left the file in place. It must also come before IdentifyCurrentLogic, which reads
    ''' NumberOfFiles and the tables.
    ''' </summary>
    Public Sub ReadLogicNames()

        Dim LogicFile As String
        Dim LogicData() As Byte
        Dim index As Integer
        ' The register tables get one row per listed template, plus row 0 for Empty.
        index = IO.File.ReadAllLines(My.Application.Info.DirectoryPath & "\tracking.db").Length
        ' ReDim without Preserve discards earlier contents, so a second call starts from zeroed
        ' tables. With five lines in tracking.db the tables become (5, 3), giving rows 0 to 5.
        ReDim m_InputSelectRegister1(index, 3), m_InputSelectRegister2(index, 3), m_OutputSelectRegister1(index, 3), m_OutputSelectRegister2(index, 3)
        ReDim m_SetMask(index, 3), m_SetPattern(index, 3), m_ClearMask(index, 3), m_ClearPattern(index, 3), m_StateMask(index, 3), m_StatePattern(index, 3)
        ReDim m_OutDelay(index, 3), m_OutState(index, 3), m_Flags(index, 3), m_Timer(index, 3)
        Using MyReader As New FileIO.TextFieldParser(My.Application.Info.DirectoryPath & "\tracking.db")
            Do While MyReader.EndOfData = False
                ' LineNumber is read before ReadLine, so the first file name lands at index 1 and
                ' index 0 stays free for the Empty entry. After the loop, index is the index of
                ' the last template, which becomes NumberOfFiles.
                index = MyReader.LineNumber
                LogicFile = MyReader.ReadLine
                ' For example, the line "abc" including its quotes has length 5, so Mid from
                ' position 2 for 3 characters gives abc.
                LogicFile = Mid(LogicFile, 2, LogicFile.Length - 2)
                ' The values copied below are read from IDLogicWizard after this call with the
                ' template's full path.
                LogicData = IDLogicWizard(My.Application.Info.DirectoryPath & "\logic\Tracking\" & LogicFile)

                ' ReDim Preserve grows the per-template arrays one entry at a time. The register
                ' tables were sized above and hold four blocks, so more than four blocks in one
                ' template runs past their bounds.
                ReDim Preserve m_LogicFilename(index)
                ReDim Preserve m_LogicTitle(index)
                ReDim Preserve m_LogicDescription(index)
                ReDim Preserve m_IsHidden(index)
                ReDim Preserve m_IsClonable(index)
                ReDim Preserve m_NumberOfBlocks(index)
                ReDim Preserve m_HasWizardSteps(index)

                m_LogicFilename(index) = LogicFile
                m_LogicTitle(index) = IDLogicWizard.Title
                m_LogicDescription(index) = IDLogicWizard.Description
                ' The wizard's flags are stored as plain True or False. HasWizardSteps becomes
                ' True for any step count above zero.
                If IDLogicWizard.InvisibleLogic Then m_IsHidden(index) = True Else m_IsHidden(index) = False
                If IDLogicWizard.Clonable Then m_IsClonable(index) = True Else m_IsClonable(index) = False
                If IDLogicWizard.WizardSteps > 0 Then m_HasWizardSteps(index) = True Else m_HasWizardSteps(index) = False
                ' ContainsLogic supplies the block count, which bounds both the copy loop below
                ' and the comparison loop in IdentifyCurrentLogic.
                m_NumberOfBlocks(index) = IDLogicWizard.ContainsLogic

                ' Block k maps to column k - 1, so a two-block template fills columns 0 and 1 and
                ' leaves columns 2 and 3 at zero.
                For k As Integer = 1 To m_NumberOfBlocks(index)
                    m_InputSelectRegister1(index, k - 1) = IDLogicWizard.InputSelectRegister1(k - 1)
                    m_InputSelectRegister2(index, k - 1) = IDLogicWizard.InputSelectRegister2(k - 1)
                    m_OutputSelectRegister1(index, k - 1) = IDLogicWizard.OutputSelectRegister1(k - 1)
                    m_OutputSelectRegister2(index, k - 1) = IDLogicWizard.OutputSelectRegister2(k - 1)
                    m_SetMask(index, k - 1) = IDLogicWizard.SetMask(k - 1)
                    m_SetPattern(index, k - 1) = IDLogicWizard.SetPattern(k - 1)
                    m_ClearMask(index, k - 1) = IDLogicWizard.ClearMask(k - 1)
                    m_ClearPattern(index, k - 1) = IDLogicWizard.ClearPattern(k - 1)
                    m_StateMask(index, k - 1) = IDLogicWizard.StateMask(k - 1)
                    m_StatePattern(index, k - 1) = IDLogicWizard.StatePattern(k - 1)
                    m_OutDelay(index, k - 1) = IDLogicWizard.OutDelay(k - 1)
                    m_OutState(index, k - 1) = IDLogicWizard.OutState(k - 1)
                    m_Flags(index, k - 1) = IDLogicWizard.Flags(k - 1)
                    m_Timer(index, k - 1) = IDLogicWizard.Timer(k - 1)
                Next

                ' The Empty entry is one block of all zeros except OutState 240, and
                ' IdentifyCurrentLogic labels a slot "Empty" when its bytes match it. The entry is
                ' written inside the loop, so it exists only after at least one line has been
                ' read.
                m_NumberOfBlocks(0) = 1
                m_LogicTitle(0) = "Empty"
                m_InputSelectRegister1(0, 0) = 0
                m_InputSelectRegister2(0, 0) = 0
                m_OutputSelectRegister1(0, 0) = 0
                m_OutputSelectRegister2(0, 0) = 0
                m_SetMask(0, 0) = 0
                m_SetPattern(0, 0) = 0
                m_ClearMask(0, 0) = 0
                m_ClearPattern(0, 0) = 0
                m_StateMask(0, 0) = 0
                m_StatePattern(0, 0) = 0
                m_OutDelay(0, 0) = 0
                m_OutState(0, 0) = 240
                m_Flags(0, 0) = 0
                m_Timer(0, 0) = 0
            Loop
        End Using
        ' With five lines, index ends at 5, so IdentifyCurrentLogic searches positions 0 to 5.
        m_NumberOfFiles = index
    End Sub

    ''' <summary>
    ''' This returns a display name for the current logic: a single template title, "Multiple...",
    ''' or "Empty". Along the way it refreshes LoadedLogic, UsedLocations and TotalLocationsUsed,
    ''' and sets MatchingFunction when a template matches.
    ''' </summary>
    Public Function IdentifyCurrentLogic() As String

        Dim multipleLocation() As Boolean = {False, False, False}
        Dim matches As Integer = 0
        Dim LoadedFunctions(2) As String
        Dim numberloaded(2) As Integer
        For d As Integer = 0 To 2
            LoadedFunctions(d) = ""
            numberloaded(d) = 0
            multipleLocation(d) = False
        Next
        m_TotalLocationsUsed = 0
        m_LoadingZoneLoaded = False
        ' lastSlot is the highest slot index checked, so slots 0 to 2 are compared.
        Dim lastSlot As Integer = 2
        Dim location As Integer = 99
        Dim loopmatch As Boolean
        Dim matchtotal As Integer
        Dim matchuntil As Integer

        Dim CurrentInputSelectRegister1() As Byte
        Dim CurrentInputSelectRegister2() As Byte
        Dim CurrentOutputSelectRegister1() As Byte
        Dim CurrentOutputSelectRegister2() As Byte
        Dim CurrentSetMask() As Byte
        Dim CurrentSetPattern() As Byte
        Dim CurrentClearMask() As Byte
        Dim CurrentClearPattern() As Byte
        Dim CurrentStateMask() As Byte
        Dim CurrentStatePattern() As Byte
        Dim CurrentOutDelay() As Byte
        Dim CurrentOutState() As Byte
        Dim CurrentFlags() As Byte
        Dim CurrentTimer() As Integer
        ' Register bytes come from the preview configuration in preview mode, from the edit
        ' controller in edit mode, and from the zone controller otherwise. Each array is indexed
        ' below by slot, from 0 to lastSlot.
        If Genesis.PreviewMode Then
            With Genesis.ConfigFiles
                CurrentInputSelectRegister1 = .InputSelectRegister1
                CurrentInputSelectRegister2 = .InputSelectRegister2
                CurrentOutputSelectRegister1 = .OutputSelectRegister1
                CurrentOutputSelectRegister2 = .OutputSelectRegister2
                CurrentSetMask = .TSetMask
                CurrentSetPattern = .TSetPattern
                CurrentClearMask = .TClearMask
                CurrentClearPattern = .TClearPattern
                CurrentStateMask = .TStateMask
                CurrentStatePattern = .TStatePattern
                CurrentOutDelay = .TOutDelay
                CurrentOutState = .TOutState
                CurrentFlags = .TFlags
                CurrentTimer = .TTimer
            End With
        ElseIf Genesis.EditMode Then
            With Genesis.EditController.EnhancedLogic
                CurrentInputSelectRegister1 = .InputSelectRegister1
                CurrentInputSelectRegister2 = .InputSelectRegister2
                CurrentOutputSelectRegister1 = .OutputSelectRegister1
                CurrentOutputSelectRegister2 = .OutputSelectRegister2
                CurrentSetMask = .SetMask
                CurrentSetPattern = .SetPattern
                CurrentClearMask = .ClearMask
                CurrentClearPattern = .ClearPattern
                CurrentStateMask = .QualifierMask
                CurrentStatePattern = .QualifierPattern
                CurrentOutDelay = .OutDelay
                CurrentOutState = .OutState
                CurrentFlags = .Flags
                CurrentTimer = .Timer
            End With
        Else
            With Genesis.MyZoneController.EnhancedLogic
                CurrentInputSelectRegister1 = .InputSelectRegister1
                CurrentInputSelectRegister2 = .InputSelectRegister2
                CurrentOutputSelectRegister1 = .OutputSelectRegister1
                CurrentOutputSelectRegister2 = .OutputSelectRegister2
                CurrentSetMask = .SetMask
                CurrentSetPattern = .SetPattern
                CurrentClearMask = .ClearMask
                CurrentClearPattern = .ClearPattern
                CurrentStateMask = .QualifierMask
                CurrentStatePattern = .QualifierPattern
                CurrentOutDelay = .OutDelay
                CurrentOutState = .OutState
                CurrentFlags = .Flags
                CurrentTimer = .Timer
            End With
        End If

        ' Every position from 0 (Empty) to NumberOfFiles is tried. A single block that matches two
        ' slots adds 2 to matchtotal.
        For position As Integer = 0 To NumberOfFiles
            loopmatch = True
            matchtotal = 0
            For m As Integer = 0 To NumberOfBlocks(position) - 1
                For x As Integer = 0 To lastSlot
                    ' loopmatch is reset for each slot, so a failing field rejects only that slot
                    ' and block pair.
                    loopmatch = True
                    ' Each select byte is treated as two nibbles. Bit 3 must agree, and only when
                    ' both sides have it clear must bits 0 to 2 agree too; bits 7 and 4 to 6
                    ' follow the same rule. For example, &H0A against &H0C share bit 3, so the low
                    ' nibble matches. By contrast, &H02 against &H03 both have bit 3 clear and
                    ' differ in bits 0 to 2, so they fail.
                    If Not (CurrentInputSelectRegister1(x) And &H8) = (m_InputSelectRegister1(position, m) And &H8) Then loopmatch = False
                    If (CurrentInputSelectRegister1(x) And &H8) = 0 And (m_InputSelectRegister1(position, m) And &H8) = 0 Then If Not (CurrentInputSelectRegister1(x) And &H7) = (m_InputSelectRegister1(position, m) And &H7) Then loopmatch = False
                    If Not (CurrentInputSelectRegister1(x) And &H80) = (m_InputSelectRegister1(position, m) And &H80) Then loopmatch = False
                    If (CurrentInputSelectRegister1(x) And &H80) = 0 And (m_InputSelectRegister1(position, m) And &H80) = 0 Then If Not (CurrentInputSelectRegister1(x) And &H70) = (m_InputSelectRegister1(position, m) And &H70) Then loopmatch = False

                    If Not (CurrentInputSelectRegister2(x) And &H8) = (m_InputSelectRegister2(position, m) And &H8) Then loopmatch = False
                    If (CurrentInputSelectRegister2(x) And &H8) = 0 And (m_InputSelectRegister2(position, m) And &H8) = 0 Then If Not (CurrentInputSelectRegister2(x) And &H7) = (m_InputSelectRegister2(position, m) And &H7) Then loopmatch = False
                    If Not (CurrentInputSelectRegister2(x) And &H80) = (m_InputSelectRegister2(position, m) And &H80) Then loopmatch = False
                    If (CurrentInputSelectRegister2(x) And &H80) = 0 And (m_InputSelectRegister2(position, m) And &H80) = 0 Then If Not (CurrentInputSelectRegister2(x) And &H70) = (m_InputSelectRegister2(position, m) And &H70) Then loopmatch = False

                    If Not (CurrentOutputSelectRegister1(x) And &H8) = (m_OutputSelectRegister1(position, m) And &H8) Then loopmatch = False
                    If (CurrentOutputSelectRegister1(x) And &H8) = 0 And (m_OutputSelectRegister1(position, m) And &H8) = 0 Then If Not (CurrentOutputSelectRegister1(x) And &H7) = (m_OutputSelectRegister1(position, m) And &H7) Then loopmatch = False
                    If Not (CurrentOutputSelectRegister1(x) And &H80) = (m_OutputSelectRegister1(position, m) And &H80) Then loopmatch = False
                    If (CurrentOutputSelectRegister1(x) And &H80) = 0 And (m_OutputSelectRegister1(position, m) And &H80) = 0 Then If Not (CurrentOutputSelectRegister1(x) And &H70) = (m_OutputSelectRegister1(position, m) And &H70) Then loopmatch = False

                    If Not (CurrentOutputSelectRegister2(x) And &H8) = (m_OutputSelectRegister2(position, m) And &H8) Then loopmatch = False
                    If (CurrentOutputSelectRegister2(x) And &H8) = 0 And (m_OutputSelectRegister2(position, m) And &H8) = 0 Then If Not (CurrentOutputSelectRegister2(x) And &H7) = (m_OutputSelectRegister2(position, m) And &H7) Then loopmatch = False
                    If Not (CurrentOutputSelectRegister2(x) And &H80) = (m_OutputSelectRegister2(position, m) And &H80) Then loopmatch = False
                    If (CurrentOutputSelectRegister2(x) And &H80) = 0 And (m_OutputSelectRegister2(position, m) And &H80) = 0 Then If Not (CurrentOutputSelectRegister2(x) And &H70) = (m_OutputSelectRegister2(position, m) And &H70) Then loopmatch = False

                    ' The remaining compared fields must be equal byte for byte.
                    If Not CurrentSetMask(x) = m_SetMask(position, m) Then loopmatch = False
                    If Not CurrentSetPattern(x) = m_SetPattern(position, m) Then loopmatch = False
                    If Not CurrentClearMask(x) = m_ClearMask(position, m) Then loopmatch = False
                    If Not CurrentClearPattern(x) = m_ClearPattern(position, m) Then loopmatch = False
                    If Not CurrentOutDelay(x) = m_OutDelay(position, m) Then loopmatch = False
                    If Not CurrentOutState(x) = m_OutState(position, m) Then loopmatch = False
                    If Not CurrentFlags(x) = m_Flags(position, m) Then loopmatch = False
                    If loopmatch Then
                        matchtotal += 1
                        ' This marks any slot matched by any block of any template, including
                        ' partial and Empty matches. The loop after the search uses it to tell
                        ' DoNotDisplay from Custom Logic.
                        multipleLocation(x) = True
                        ' The Empty label is set as soon as a slot matches the Empty block, even
                        ' when more than one slot matches it.
                        If m_LogicTitle(position) = "Empty" Then LoadedFunctions(x) = m_LogicTitle(position)
                        ' location is the last slot matched, so a multi-block template's title and
                        ' block count are recorded on its highest matched slot only.
                        location = x
                    End If
                Next
            Next
            ' A template counts as loaded when its matching slot and block pairs equal its block
            ' count. For example, a two-block template whose blocks match slots 0 and 1 gives
            ' matchtotal 2. It records its title and count 2 on slot 1, and leaves slot 0 without
            ' a title.
            If matchtotal = m_NumberOfBlocks(position) Then
                If Not m_LogicTitle(position) = "Empty" Then
                    matches += 1
                    LoadedFunctions(location) = m_LogicTitle(position)
                    m_MatchingFunction = position
                End If
                ' Empty also reaches this line when exactly one slot matches it, giving that slot
                ' a count of 1, which the TotalLocationsUsed loop later skips.
                numberloaded(location) = m_NumberOfBlocks(position)
            End If
        Next
        ' A slot with no label that no block ever matched becomes Custom Logic, counting as one
        ' match and one block. A slot that was matched but got no title becomes DoNotDisplay. In
        ' the two-block example, slot 0 becomes DoNotDisplay and an unmatched slot 2 becomes
        ' Custom Logic.
        For d As Integer = 0 To 2
            If LoadedFunctions(d) = "" Then
                If Not multipleLocation(d) Then
                    LoadedFunctions(d) = "Custom Logic"
                    numberloaded(d) = 1
                    matches += 1
                Else
                    LoadedFunctions(d) = "DoNotDisplay"
                End If
            End If
        Next
        ' matches counts the fully matched templates other than Empty plus the custom
        ' slots. Two or more gives "Multiple...", one gives that name, and none gives "Empty".
        matchuntil = matches
        Dim loadedas As String
        If matchuntil > 1 Then
            loadedas = "Multiple..."
        ElseIf matchuntil = 1 Then
            ' With exactly one match, the last slot whose label is neither Empty nor DoNotDisplay
            ' supplies the returned name.
            For d As Integer = 0 To 2
                If Not (LoadedFunctions(d) = "Empty" Or LoadedFunctions(d) = "DoNotDisplay") Then
                    loadedas = LoadedFunctions(d)
                End If
            Next
        Else
            loadedas = "Empty"
        End If
        If loadedas = vbNullString And lastSlot = 0 Then loadedas = "Empty"
        ' The local arrays themselves become the fields, so the arrays returned by an earlier call
        ' keep their old contents.
        m_LoadedLogic = LoadedFunctions
        m_UsedLocations = numberloaded
        ' Continuing the example, slot 1 adds 2 and custom slot 2 adds 1, giving a total of 3.
        ' Since matches is 2 in that case, the method returns "Multiple...".
        For d As Integer = 0 To 2
            If Not m_LoadedLogic(d) = "Empty" And Not m_LoadedLogic(d) = "DoNotDisplay" Then
                m_TotalLocationsUsed += m_UsedLocations(d)
            End If
        Next
        Return loadedas
    End Function

End Class
