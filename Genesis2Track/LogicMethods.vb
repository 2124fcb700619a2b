' Builds an in-memory table of logic functions from files on disk, then works out which of them
' the attached Genesis currently holds. GetLogicNames writes an index of the files to logic.db.
' ReadLogicNames must run after it: it loads each indexed file through a LogicWizard into parallel
' arrays, with a built-in Empty entry at index 0 and Loading Zone at the last index.
' IdentifyCurrentLogic needs those tables. It compares the controller's block parameters with
' every entry, then fills the per-location results and the location total exposed by the read-only
' properties.
Imports Microsoft.VisualBasic.FileIO

Public Class LogicMethods

    ''' <summary>
    ''' Per-entry arrays are indexed by entry number: 0 is Empty, 1 up to the last line of logic.db
    ''' are files on disk, and the last index is Loading Zone.
    ''' </summary>
    Protected m_LogicFilename As String() 'array
    Protected m_LogicTitle As String() 'array
    Protected m_LogicDescription As String() 'array
    Protected m_IsHidden As Boolean() 'array
    Protected m_IsClonable As Boolean() 'array
    Protected m_NumberOfBlocks As Integer() 'array
    ''' <summary>
    ''' The first index is the entry (0 to 50) and the second is the block within it (0 to 4). These
    ''' tables are never resized, so at most 51 entries of at most five blocks each fit.
    ''' </summary>
    Protected m_SetMask(50, 4), m_SetPattern(50, 4) As Integer 'arrays
    Protected m_ClearMask(50, 4), m_ClearPattern(50, 4) As Integer 'arrays
    Protected m_StateMask(50, 4), m_StatePattern(50, 4) As Integer 'arrays
    Protected m_OutDelay(50, 4), m_OutState(50, 4) As Integer 'arrays
    Protected m_Flags(50, 4), m_Timer(50, 4) As Integer 'arrays
    Protected m_HasWizardSteps As Boolean() 'array
    ''' <summary>
    ''' Holds the index of the last entry (Loading Zone), not a count, so loops run 0 To
    ''' NumberOfFiles.
    ''' </summary>
    Protected m_NumberOfFiles As Integer
    ''' <summary>
    ''' Results of the last IdentifyCurrentLogic, one slot per controller location 0 to 3.
    ''' </summary>
    Protected m_LoadedLogic(3) As String
    Protected m_UsedLocations(3) As Integer
    Protected m_TotalLocationsUsed As Integer
    Protected m_LoadingZoneLoaded As Boolean
    ''' <summary>
    ''' Index of the last non-Empty entry that fully matched; it keeps its earlier value when
    ''' nothing matches.
    ''' </summary>
    Protected m_MatchingFunction As Integer

    ''' <summary>
    ''' Loads one logic file per call; its Title, ContainsLogic and block properties are read right
    ''' after each load as describing that file.
    ''' </summary>
    Private IDLogicWizard As New LogicWizard

    ''' <summary>
    ''' The properties return the field arrays themselves, so element changes made by a caller are
    ''' seen here; LogicTitle's setter replaces the whole array.
    ''' </summary>
    Public ReadOnly Property LogicFilename() As String()
        Get
            Return m_LogicFilename
        End Get
    End Property

    Public Property LogicTitle() As String()
        Get
            Return m_LogicTitle
        End Get
        Set(ByVal value As String())
            m_LogicTitle = value
        End Set
    End Property

    Public ReadOnly Property LogicDescription() As String()
        Get
            Return m_LogicDescription
        End Get
    End Property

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

    Public Sub GetLogicNames()

        'enumerate the logic files in the logic directory and save names in a database

        Dim reply As String
        Dim fileNumber As Long

        fileNumber = FreeFile()
        reply = My.Application.Info.DirectoryPath & "\logic.db"
        ' OpenMode.Output truncates any existing logic.db, so the index is rebuilt from scratch on
        ' each call.
        FileOpen(fileNumber, reply, OpenMode.Output)
        ' Dir with a path starts enumerating files in logic\auto; each later Dir() returns the
        ' next name, and an empty string when none are left.
        reply = Dir(My.Application.Info.DirectoryPath & "\logic\auto\", vbNormal)
        Do While Len(reply) > 0
            ' Directory entries and the files _logic_0 to _logic_3 are kept out of the index.
            If reply = "." Or reply = ".." Then
                'ignore
            ElseIf reply = "_logic_0" Or reply = "_logic_1" Or reply = "_logic_2" Or reply = "_logic_3" Then
                'ignore
            Else
                ' WriteLine encloses each string in quotation marks, which ReadLogicNames strips
                ' again.
                WriteLine(fileNumber, reply)
            End If
            reply = Dir()
        Loop
        FileClose(fileNumber)

    End Sub

    Public Sub ReadLogicNames()

        'assumes that GetLogicNames has already saved an index of logic file names (as logic.db)

        Dim reply As String
        Dim loc As Integer
        Dim bytes As Byte()
        Dim x, y As Integer

        Using parser As New TextFieldParser(My.Application.Info.DirectoryPath & "\logic.db")
        While Not parser.EndOfData
            ' LineNumber is the number of the line about to be read, starting at 1, so the first
            ' file lands at index 1 and index 0 is left for Empty; three names fill indexes 1, 2
            ' and 3.
            loc = parser.LineNumber
            reply = parser.ReadLine
            ' Mid from character 2 for Length - 2 characters drops the quotation marks WriteLine
            ' added, so a 5-character line of abc in quotes becomes abc.
            reply = Mid(reply, 2, reply.Length - 2) 'delete prefix from name of logic file

            'read individual logic file from disk ---------------------------------------------
            bytes = IDLogicWizard(My.Application.Info.DirectoryPath & "\logic\auto\" & reply) 'function returns byte array containing individual ELB

            ' ReDim Preserve grows each per-entry array by one slot per line while keeping earlier
            ' entries.
            ReDim Preserve m_LogicFilename(loc) 'add to bottom of list
            ReDim Preserve m_LogicTitle(loc) 'add to bottom of list
            ReDim Preserve m_LogicDescription(loc) 'add to bottom of list
            ReDim Preserve m_IsHidden(loc)
            ReDim Preserve m_IsClonable(loc)
            ReDim Preserve m_NumberOfBlocks(loc) 'add to bottom of list
            ReDim Preserve m_HasWizardSteps(loc)
            'copy identifying number to D_LOGIC.DAT
            m_LogicFilename(loc) = reply 'this will point back to logic file names on disk

            'copy settings from individual logic file to D_LOGIC --------------------------------
            m_LogicTitle(loc) = IDLogicWizard.Title
            m_LogicDescription(loc) = IDLogicWizard.Description
            ' Any nonzero InvisibleLogic value marks the entry hidden.
            If IDLogicWizard.InvisibleLogic <> 0 Then
                m_IsHidden(loc) = True
            Else
                m_IsHidden(loc) = False
            End If
            If IDLogicWizard.Clonable Then
                m_IsClonable(loc) = True
            Else
                m_IsClonable(loc) = False
            End If
            If IDLogicWizard.WizardSteps > 0 Then
                m_HasWizardSteps(loc) = True
            Else
                m_HasWizardSteps(loc) = False
            End If
            ' ContainsLogic is the block count that drives the copy loop: with 0 no block row is
            ' written, and above 5 the column index passes the table bounds.
            m_NumberOfBlocks(loc) = IDLogicWizard.ContainsLogic
            For x = 1 To m_NumberOfBlocks(loc)
                m_SetMask(loc, x - 1) = IDLogicWizard.SetMask(x - 1)
                m_SetPattern(loc, x - 1) = IDLogicWizard.SetPattern(x - 1)
                m_ClearMask(loc, x - 1) = IDLogicWizard.ClearMask(x - 1)
                m_ClearPattern(loc, x - 1) = IDLogicWizard.ClearPattern(x - 1)
                m_StateMask(loc, x - 1) = IDLogicWizard.StateMask(x - 1)
                m_StatePattern(loc, x - 1) = IDLogicWizard.StatePattern(x - 1)
                m_OutDelay(loc, x - 1) = IDLogicWizard.OutDelay(x - 1)
                m_OutState(loc, x - 1) = IDLogicWizard.OutState(x - 1)
                m_Flags(loc, x - 1) = IDLogicWizard.Flags(x - 1)
                m_Timer(loc, x - 1) = IDLogicWizard.Timer(x - 1)
            Next

            'explicitly add "Empty" function to the top of D_LOGIC (this function will never appear in LOGIC.DB) -----
            m_NumberOfBlocks(0) = 1
            ' Index 0 is rewritten as Empty on every pass: one block with every field zero except
            ' OutState 240. Because this sits inside the loop, it is set only when logic.db has at
            ' least one line.
            m_LogicTitle(0) = "Empty"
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

        End While
        End Using

        'explicitly add "Loading Zone" function to the end of D_LOGIC (this function will never appear in LOGIC.DB) -----
        loc += 1
        ' loc still holds the index of the last entry read, so Loading Zone goes one past it; with
        ' three indexed files it gets index 4. LoadZone.elb is read from the logic folder, not
        ' from auto, so it never appears in the index.
        bytes = IDLogicWizard(My.Application.Info.DirectoryPath & "\logic\LoadZone.elb") 'function returns byte array containing individual ELB
        ' Only the title and block-count arrays grow to this index; the filename, description,
        ' hidden, clonable and wizard-step arrays end one index earlier.
        ReDim Preserve m_LogicTitle(loc) 'add to bottom of list
        ReDim Preserve m_NumberOfBlocks(loc) 'add to bottom of list
        m_LogicTitle(loc) = IDLogicWizard.Title
        m_NumberOfBlocks(loc) = IDLogicWizard.ContainsLogic
        For y = 1 To m_NumberOfBlocks(loc)
            m_SetMask(loc, y - 1) = IDLogicWizard.SetMask(y - 1)
            m_SetPattern(loc, y - 1) = IDLogicWizard.SetPattern(y - 1)
            m_ClearMask(loc, y - 1) = IDLogicWizard.ClearMask(y - 1)
            m_ClearPattern(loc, y - 1) = IDLogicWizard.ClearPattern(y - 1)
            m_StateMask(loc, y - 1) = IDLogicWizard.StateMask(y - 1)
            m_StatePattern(loc, y - 1) = IDLogicWizard.StatePattern(y - 1)
            m_OutDelay(loc, y - 1) = IDLogicWizard.OutDelay(y - 1)
            m_OutState(loc, y - 1) = IDLogicWizard.OutState(y - 1)
            m_Flags(loc, y - 1) = IDLogicWizard.Flags(y - 1)
            m_Timer(loc, y - 1) = IDLogicWizard.Timer(y - 1)
        Next

        ' With three indexed files this is 4, so loops to NumberOfFiles visit all five entries,
        ' Empty and Loading Zone included.
        m_NumberOfFiles = loc

    End Sub

    ''' <summary>
    ''' Compares the controller's blocks at each checked location with every entry's blocks and
    ''' records which function occupies each location and how many locations it takes. It returns
    ''' one function's title, "Multiple..." or "Empty".
    ''' </summary>
    Public Function IdentifyCurrentLogic() As String

        Dim retval As String
        Dim seeker, matches As Integer
        Dim location As Integer
        Dim LoadedFunctions(3) As String
        Dim UsedLocations(3) As Integer
        Dim equivalent As Boolean
        Dim x, y As Integer
        Dim essentialLogic As Integer = 0
        Dim multipleLocation(3) As Boolean
        Dim maximum As Integer
        Dim sm, sp, cm, cp, stm, stp, od, os, fl As Byte()
        Dim t As Integer()
        Dim cf As ConfigFiles

        For seeker = 0 To 3
            LoadedFunctions(seeker) = "" 'default= empty
            UsedLocations(seeker) = 0 'default= empty
            multipleLocation(seeker) = False 'default= not multiple location
        Next
        m_TotalLocationsUsed = 0 'default= empty
        m_LoadingZoneLoaded = False 'default= None

        'get essential logic for attached Genesis
        If Genesis.PreviewMode Then
            ' Block parameters come from the config files in preview mode, from the edit
            ' controller in edit mode, and otherwise from the zone controller; each array is
            ' indexed by location.
            cf = Genesis.ConfigFiles
            sm = cf.SetMask
            sp = cf.SetPattern
            cm = cf.ClearMask
            cp = cf.ClearPattern
            stm = cf.StateMask
            stp = cf.StatePattern
            od = cf.OutDelay
            os = cf.OutState
            fl = cf.Flags
            t = cf.Timer
            cf = Nothing
        ElseIf Genesis.EditMode Then
            With Genesis.EditController.G3Parameters
                sm = .SetMask
                sp = .SetPattern
                cm = .ClearMask
                cp = .ClearPattern
                stm = .StateMask
                stp = .StatePattern
                od = .OutDelay
                os = .OutState
                fl = .Flags
                t = .Timer
            End With
        Else
            With Genesis.MyZoneController.G3Parameters
                sm = .SetMask
                sp = .SetPattern
                cm = .ClearMask
                cp = .ClearPattern
                stm = .StateMask
                stp = .StatePattern
                od = .OutDelay
                os = .OutState
                fl = .Flags
                t = .Timer
            End With
        End If


        'count locations that contain essential logic
        If Not ZoneController.ControllerConnected Then
            ' essentialLogic is the highest location index checked: 3 (locations 0 to 3) when no
            ' controller is connected or it is enhanced, otherwise 0 (location 0 only).
            essentialLogic = 3 'assume maximum under these conditions
        ElseIf Genesis.MyZoneController.Whois.IsEnhanced Then
            essentialLogic = 3 'assume maximum under these conditions
        Else
            essentialLogic = 0
        End If

        'init parameters
        location = 99
        ' location starts at 99 and changes only on a match, so it carries over from earlier
        ' entries instead of resetting for each one.
        matches = 0

        'step through all available logic
        For seeker = 0 To NumberOfFiles

            'step through essential logic and compare each location in the Genesis with D_LOGIC
            equivalent = True
                ' maximum counts matching (block, location) pairs for this entry, not distinct
                ' blocks.
                maximum = 0

                'subject active Genesis to each available logic block
                For y = 0 To (NumberOfBlocks(seeker) - 1)
                    ' Every block of the entry is tried against every checked location.
                    For x = 0 To essentialLogic

                        'check essential logic against the current D_LOGIC block at this location
                        equivalent = True
                        ' Seven fields decide the match; state mask, state pattern and timer are
                        ' fetched but not compared.
                        If sm(x) <> SetMask(seeker, y) Then
                            equivalent = False
                        End If
                        If sp(x) <> SetPattern(seeker, y) Then
                            equivalent = False
                        End If
                        If cm(x) <> ClearMask(seeker, y) Then
                            equivalent = False
                        End If
                        If cp(x) <> ClearPattern(seeker, y) Then
                            equivalent = False
                        End If
                        If od(x) <> OutDelay(seeker, y) Then
                            equivalent = False
                        End If
                        If os(x) <> OutState(seeker, y) Then
                            equivalent = False
                        End If
                        If fl(x) <> Flags(seeker, y) Then
                            equivalent = False
                        End If

                        ' A single-block Loading Zone never matches when locations 1 to 3 are also
                        ' checked.
                        If LogicTitle(seeker) = "Loading Zone" And NumberOfBlocks(seeker) = 1 And essentialLogic > 0 Then equivalent = False

                        'if matched with current D_LOGIC block, get running tally
                        If equivalent Then
                            maximum += 1
                            ' Marks that location x matched some block of some entry, even if that
                            ' entry never fully matches.
                            multipleLocation(x) = True
                            ' An Empty match names the location at once; other titles are assigned
                            ' only after the whole entry matches.
                            If LogicTitle(seeker) = "Empty" Then LoadedFunctions(x) = LogicTitle(seeker)
                            location = x
                        End If

                    Next

                Next

                'essential logic is contained within D_LOGIC_0
                If maximum = NumberOfBlocks(seeker) Then
                    ' A full match is a pair count equal to the block count. A two-block entry
                    ' whose block 0 matches location 0 and block 1 matches location 1 gives
                    ' maximum 2, so its title goes to location 1 (the last match) and
                    ' UsedLocations(1) becomes 2. A later full match at the same location
                    ' overwrites the name, but matches counts both.
                    If Not LogicTitle(seeker) = "Empty" Then
                        matches += 1
                        LoadedFunctions(location) = LogicTitle(seeker)
                        m_MatchingFunction = seeker
                    End If
                    ' Empty also records its block count, so a location matching Empty gets
                    ' UsedLocations 1.
                    UsedLocations(location) = NumberOfBlocks(seeker)
                End If

        Next

        'assign non-essential logic
        For seeker = 0 To essentialLogic
            ' A checked location with no name is Custom Logic using one location if nothing
            ' matched there at all. If some block matched there but no name was assigned, it is
            ' DoNotDisplay and skipped later.
            If LoadedFunctions(seeker) = "" Then
                If Not multipleLocation(seeker) Then
                    LoadedFunctions(seeker) = "Custom Logic"
                    UsedLocations(seeker) = 1
                    matches += 1
                Else
                    LoadedFunctions(seeker) = "DoNotDisplay"
                End If
            End If
        Next

        ' matches counts full non-Empty matches plus Custom Logic locations, so one function plus
        ' one custom location gives 2 and "Multiple...".
        Select Case matches

            Case Is > 1
                retval = "Multiple..."
            Case 1
                ' With one match, the last checked location named neither Empty nor DoNotDisplay
                ' supplies the result.
                For seeker = 0 To essentialLogic
                    If Not LoadedFunctions(seeker) = "Empty" And Not LoadedFunctions(seeker) = "DoNotDisplay" Then retval = LoadedFunctions(seeker)
                Next
            Case Else
                retval = "Empty"

        End Select

        ' Nothing compares equal to vbNullString, so a retval left unset by case 1 becomes Empty
        ' when only location 0 is checked; otherwise it is returned as is.
        If retval = vbNullString And essentialLogic = 0 Then retval = "Empty"
        ' The local arrays are assigned themselves, so arrays a caller got earlier from
        ' LoadedLogic or UsedLocations are replaced, not updated.
        m_LoadedLogic = LoadedFunctions
        m_UsedLocations = UsedLocations

        ' All four slots are summed; slots above essentialLogic keep "" and add their
        ' UsedLocations value, which stays 0 unless set above.
        For seeker = 0 To 3
            If Not m_LoadedLogic(seeker) = "Empty" And Not m_LoadedLogic(seeker) = "DoNotDisplay" Then
                m_TotalLocationsUsed += m_UsedLocations(seeker)
                ' LoadingZoneLoaded is set when any counted slot is named Loading Zone.
                If m_LoadedLogic(seeker) = "Loading Zone" Then
                    m_LoadingZoneLoaded = True
                End If
            End If
        Next


        Return retval

    End Function

End Class
