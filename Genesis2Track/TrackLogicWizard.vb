''' <summary>
''' Parses a logic file into fields, into two-dimensional object arrays indexed by wizard step and
''' object, and into decoded strings. Properties return and replace the internal arrays themselves,
''' so a caller that edits a returned array edits this object, and the next parse overwrites those
''' edits.
''' </summary>
Public Class TrackLogicWizard


    ''' <summary>
    ''' Shared read and write position. ParseTLB resets it to 0, but DataToBytes and WriteString
    ''' carry on from wherever it was left, so writing has to begin with it set to the intended
    ''' offset.
    ''' </summary>
    Private ByteNumber As Long = 0          ' used to add bytes from file
    ' logic file structure variables
    Protected m_LogicBytes() As Byte                    ' logic file byte array
    Protected m_BytesToFile() As Byte                    ' logic file byte array to write
    ''' <summary>
    ''' Index of the last byte, not the byte count: a 10-byte file gives 9 and an empty file gives
    ''' -1. The bound checks in AddBytes and ReadString compare against this index.
    ''' </summary>
    Protected m_TotalBytes As Integer                   ' size of logic file
    Protected m_LogicFile As String                     ' logic file name

    'TLB Variables
    '-------------
    Protected m_MajorVersion As Integer                    ' logic file major version number
    Protected m_MinorVersion As Integer                    ' logic file minor version number
    Protected m_DataLength As Integer                      ' logic file data length
    Protected m_EOHPtr As Integer                          ' logic file End Of Header pointer
    Protected m_Checksum As Integer                        ' wizard checksum
    Protected m_Type As Integer                            ' logic file type
    Protected m_DescriptionLength As Integer               ' length of Description String
    Protected m_Description As String                      ' Description String
    Protected m_TitleLength As Integer                     ' length of Title String
    Protected m_Title As String                            ' Title String
    Protected m_ContainsLogic As Integer                   ' designates if the file has logic 
    Protected m_InvisibleLogic As Integer                  ' invisible Logic
    Protected m_Clonable As Integer                        ' makes the object clonable  (0- not clonable, 1 - clonable)
    Protected m_JUMPWord1 As Integer                       ' indicates the number of Reserve Words following this word
    Protected m_ReservedWord_N As Integer                  ' reserved word
    ''' <summary>
    ''' The three-element arrays match the at most three logic blocks allowed by CheckCount in
    ''' ParseTLB. A replacement array with fewer than three elements makes the next parse throw at
    ''' Array.Clear.
    ''' </summary>
    Protected m_InputSelectRegister1(2) As Byte            ' selects one of the inputs (0-7) that are affected by this object
    Protected m_InputSelectRegister2(2) As Byte            ' selects one of the inputs that are affected by this object
    Protected m_OutputSelectRegister1(2) As Byte           ' selects one of the outputs (0-7) that are affected by this object
    Protected m_OutputSelectRegister2(2) As Byte           ' selects one of the outputs (0-7) that are affected by this object
    Protected m_SetMask(2) As Integer                      ' mask that determines which (multiple is possible) wizards will be turned active by 1 (bit)
    Protected m_SetPattern(2) As Integer                    ' pattern that determines to which state the wization will set the wizards (one state 0 or 1)
    Protected m_ClearMask(2) As Integer                     ' mask that determines which (multiple is possible) wizards will be turned not active by 1 (bit)
    Protected m_ClearPattern(2) As Integer                  ' pattern that determines to which state the wization will clear the wizards (one state 0 or 1)
    Protected m_StateMask(2) As Integer                     ' mask that determines which (multiple is possible) wizards will be checked for active state by 1 (bit)
    Protected m_StatePattern(2) As Integer                  ' pattern that determines the state that will be checked for to be true (one state 0 or 1)
    Protected m_OutDelay(2) As Integer                      ' delay between outputs
    Protected m_OutState(2) As Integer                      ' output state
    Protected m_Flags(2) As Integer                         ' flag to start the timer or stop the timer (0000000x) < - timer bit to set (0000x0000) < - timer bit to reset
    Protected m_Timer(2) As Integer                         ' the time after which the outputs are activated 
    Protected m_WizardSteps As Integer                      ' number of wizards for the shapes logic
    ''' <summary>
    ''' Dimensions 0 to 20 give 21 wizard steps and 21 objects per step, and ParseTLB rejects counts
    ''' above these lengths.
    ''' </summary>
    Protected m_NumberOfObjects(20) As Integer              ' number of objects for each wizard
    Protected m_ObjectType(20, 20) As Integer               ' object type
    Protected m_ObjectID(20, 20) As Integer                 ' object ID number
    Protected m_ObjectTop(20, 20) As Integer                ' object top location
    Protected m_ObjectLeft(20, 20) As Integer               ' object left location
    Protected m_ObjectWidth(20, 20) As Integer              ' object width
    Protected m_ObjectHeight(20, 20) As Integer             ' object height
    Protected m_BorderStyle(20, 20) As Integer              ' object border style
    Protected m_BackColor(20, 20) As Double                 ' object back ground color
    Protected m_FontSize(20, 20) As Integer                 ' font size
    Protected m_Value(20, 20) As Integer                    ' internal value
    Protected m_Invisible(20, 20) As Integer                ' invisibility flag
    Protected m_Disabled(20, 20) As Integer                 ' disable flag
    Protected m_EncriptionType(20, 20) As Integer           ' encription type
    Protected m_ReservedWord_7(20, 20) As Integer           ' reserved word
    Protected m_ReservedWord_8(20, 20) As Integer           ' reserved word
    Protected m_JUMPWord2(20, 20) As Integer                ' value descibes the following reserve word length
    Protected m_Filler As Integer                           ' reserve word
    Protected m_CaptionLength(20, 20) As Integer            ' object caption length
    Protected m_ObjectCaption(20, 20) As String             ' object caption
    Protected m_ObjectCodeLength(20, 20) As Integer         ' object code length
    Protected m_ObjectCode(20, 20) As String                ' object code

    ''' <summary>
    ''' Each Get reads the named file again, reparses it and resets all fields. File system errors
    ''' and InvalidDataException from parsing reach the caller. The previous array is zeroed before
    ''' it is replaced.
    ''' </summary>
    Default Public ReadOnly Property LogicBytes(ByVal LogicFile As String) As Byte()

        Get
            If Not m_LogicBytes Is Nothing Then
                For i As Integer = 0 To m_LogicBytes.GetUpperBound(0)
                    m_LogicBytes(i) = 0
                Next
            End If
            m_LogicBytes = My.Computer.FileSystem.ReadAllBytes(LogicFile)
            m_TotalBytes = m_LogicBytes.GetUpperBound(0)
            ParseTLB()
            Return m_LogicBytes
        End Get
    End Property

    Property MajorVersion() As Integer
        Get
            Return m_MajorVersion
        End Get
        Set(ByVal value As Integer)
            m_MajorVersion = value
        End Set
    End Property

    Property MinorVersion() As Integer
        Get
            Return m_MinorVersion
        End Get
        Set(ByVal value As Integer)
            m_MinorVersion = value
        End Set
    End Property

    Property DataLength() As Integer
        Get
            Return m_DataLength
        End Get
        Set(ByVal value As Integer)
            m_DataLength = value
        End Set
    End Property

    Property EOHPtr() As Integer
        Get
            Return m_EOHPtr
        End Get
        Set(ByVal value As Integer)
            m_EOHPtr = value
        End Set
    End Property

    Property Checksum() As Integer
        Get
            Return m_Checksum
        End Get
        Set(ByVal value As Integer)
            m_Checksum = value
        End Set
    End Property

    Property Type() As Integer
        Get
            Return m_Type
        End Get
        Set(ByVal value As Integer)
            m_Type = value
        End Set
    End Property

    Property DescriptionLength() As Integer
        Get
            Return m_DescriptionLength
        End Get
        Set(ByVal value As Integer)
            m_DescriptionLength = value
        End Set
    End Property

    Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal value As String)
            m_Description = value
        End Set
    End Property

    Property TitleLength() As Integer
        Get
            Return m_TitleLength
        End Get
        Set(ByVal value As Integer)
            m_TitleLength = value
        End Set
    End Property

    Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal value As String)
            m_Title = value
        End Set
    End Property

    Property ContainsLogic() As Integer
        Get
            Return m_ContainsLogic
        End Get
        Set(ByVal value As Integer)
            m_ContainsLogic = value
        End Set
    End Property

    Property InvisibleLogic() As Integer
        Get
            Return m_InvisibleLogic
        End Get
        Set(ByVal value As Integer)
            m_InvisibleLogic = value
        End Set
    End Property

    Property Clonable() As Integer
        Get
            Return m_Clonable
        End Get
        Set(ByVal value As Integer)
            m_Clonable = value
        End Set
    End Property

    Property JUMPWord1() As Integer
        Get
            Return m_JUMPWord1
        End Get
        Set(ByVal value As Integer)
            m_JUMPWord1 = value
        End Set
    End Property

    Property ReservedWord_N() As Integer
        Get
            Return m_ReservedWord_N
        End Get
        Set(ByVal value As Integer)
            m_ReservedWord_N = value
        End Set
    End Property

    Property InputSelectRegister1() As Byte()
        Get
            Return m_InputSelectRegister1
        End Get
        Set(ByVal value As Byte())
            m_InputSelectRegister1 = value
        End Set
    End Property

    Property InputSelectRegister2() As Byte()
        Get
            Return m_InputSelectRegister2
        End Get
        Set(ByVal value As Byte())
            m_InputSelectRegister2 = value
        End Set
    End Property

    Property OutputSelectRegister1() As Byte()
        Get
            Return m_OutputSelectRegister1
        End Get
        Set(ByVal value As Byte())
            m_OutputSelectRegister1 = value
        End Set
    End Property

    Property OutputSelectRegister2() As Byte()
        Get
            Return m_OutputSelectRegister2
        End Get
        Set(ByVal value As Byte())
            m_OutputSelectRegister2 = value
        End Set
    End Property

    Property SetMask() As Integer()
        Get
            Return m_SetMask
        End Get
        Set(ByVal value As Integer())
            m_SetMask = value
        End Set
    End Property

    Property SetPattern() As Integer()
        Get
            Return m_SetPattern
        End Get
        Set(ByVal value As Integer())
            m_SetPattern = value
        End Set
    End Property

    Property ClearMask() As Integer()
        Get
            Return m_ClearMask
        End Get
        Set(ByVal value As Integer())
            m_ClearMask = value
        End Set
    End Property

    Property ClearPattern() As Integer()
        Get
            Return m_ClearPattern
        End Get
        Set(ByVal value As Integer())
            m_ClearPattern = value
        End Set
    End Property

    Property StateMask() As Integer()
        Get
            Return m_StateMask
        End Get
        Set(ByVal value As Integer())
            m_StateMask = value
        End Set
    End Property

    Property StatePattern() As Integer()
        Get
            Return m_StatePattern
        End Get
        Set(ByVal value As Integer())
            m_StatePattern = value
        End Set
    End Property

    Property OutDelay() As Integer()
        Get
            Return m_OutDelay
        End Get
        Set(ByVal value As Integer())
            m_OutDelay = value
        End Set
    End Property

    Property OutState() As Integer()
        Get
            Return m_OutState
        End Get
        Set(ByVal value As Integer())
            m_OutState = value
        End Set
    End Property

    Property Flags() As Integer()
        Get
            Return m_Flags
        End Get
        Set(ByVal value As Integer())
            m_Flags = value
        End Set
    End Property

    Property Timer() As Integer()
        Get
            Return m_Timer
        End Get
        Set(ByVal value As Integer())
            m_Timer = value
        End Set
    End Property

    Property WizardSteps() As Integer
        Get
            Return m_WizardSteps
        End Get
        Set(ByVal value As Integer)
            m_WizardSteps = value
        End Set
    End Property

    Property NumberOfObjects() As Integer()
        Get
            Return m_NumberOfObjects
        End Get
        Set(ByVal value As Integer())
            m_NumberOfObjects = value
        End Set
    End Property

    Property ObjectType() As Integer(,)
        Get
            Return m_ObjectType
        End Get
        Set(ByVal value As Integer(,))
            m_ObjectType = value
        End Set
    End Property

    Property ObjectID() As Integer(,)
        Get
            Return m_ObjectID
        End Get
        Set(ByVal value As Integer(,))
            m_ObjectID = value
        End Set
    End Property

    Property ObjectTop() As Integer(,)
        Get
            Return m_ObjectTop
        End Get
        Set(ByVal value As Integer(,))
            m_ObjectTop = value
        End Set
    End Property

    Property ObjectLeft() As Integer(,)
        Get
            Return m_ObjectLeft
        End Get
        Set(ByVal value As Integer(,))
            m_ObjectLeft = value
        End Set
    End Property

    Property ObjectWidth() As Integer(,)
        Get
            Return m_ObjectWidth
        End Get
        Set(ByVal value As Integer(,))
            m_ObjectWidth = value
        End Set
    End Property

    Property ObjectHeight() As Integer(,)
        Get
            Return m_ObjectHeight
        End Get
        Set(ByVal value As Integer(,))
            m_ObjectHeight = value
        End Set
    End Property

    Property BordStyle() As Integer(,)
        Get
            Return m_BorderStyle
        End Get
        Set(ByVal value As Integer(,))
            m_BorderStyle = value
        End Set
    End Property

    Property BackColor() As Double(,)
        Get
            Return m_BackColor
        End Get
        Set(ByVal value As Double(,))
            m_BackColor = value
        End Set
    End Property

    Property FontSize() As Integer(,)
        Get
            Return m_FontSize
        End Get
        Set(ByVal value As Integer(,))
            m_FontSize = value
        End Set
    End Property

    Property Value() As Integer(,)
        Get
            Return m_Value
        End Get
        Set(ByVal value As Integer(,))
            m_Value = value
        End Set
    End Property

    Property Invisible() As Integer(,)
        Get
            Return m_Invisible
        End Get
        Set(ByVal value As Integer(,))
            m_Invisible = value
        End Set
    End Property

    Property Disabled() As Integer(,)
        Get
            Return m_Disabled
        End Get
        Set(ByVal value As Integer(,))
            m_Disabled = value
        End Set
    End Property

    Property EncriptionType() As Integer(,)
        Get
            Return m_EncriptionType
        End Get
        Set(ByVal value As Integer(,))
            m_EncriptionType = value
        End Set
    End Property

    Property ReservedWord_7() As Integer(,)
        Get
            Return m_ReservedWord_7
        End Get
        Set(ByVal value As Integer(,))
            m_ReservedWord_7 = value
        End Set
    End Property

    Property ReservedWord_8() As Integer(,)
        Get
            Return m_ReservedWord_8
        End Get
        Set(ByVal value As Integer(,))
            m_ReservedWord_8 = value
        End Set
    End Property

    Property JUMPWord2() As Integer(,)
        Get
            Return m_JUMPWord2
        End Get
        Set(ByVal value As Integer(,))
            m_JUMPWord2 = value
        End Set
    End Property

    Property CaptionLength() As Integer(,)
        Get
            Return m_CaptionLength
        End Get
        Set(ByVal value As Integer(,))
            m_CaptionLength = value
        End Set
    End Property

    Property ObjectCaption() As String(,)
        Get
            Return m_ObjectCaption
        End Get
        Set(ByVal value As String(,))
            m_ObjectCaption = value
        End Set
    End Property

    Property ObjectCodeLength() As Integer(,)
        Get
            Return m_ObjectCodeLength
        End Get
        Set(ByVal value As Integer(,))
            m_ObjectCodeLength = value
        End Set
    End Property

    Property ObjectCode() As String(,)
        Get
            Return m_ObjectCode
        End Get
        Set(ByVal value As String(,))
            m_ObjectCode = value
        End Set
    End Property

    ''' <summary>
    ''' Fields are read in a fixed file order, each number as a four-byte little-endian word, so any
    ''' change in the order shifts every later field.
    ''' </summary>
    Private Sub ParseTLB()

        ' Parse TLB file

        'Set all control arrays to their default values
        ' this has to be done first as some of these values are changed when the file is parsed

        Array.Clear(InputSelectRegister1, 0, 3)
        Array.Clear(InputSelectRegister2, 0, 3)
        Array.Clear(OutputSelectRegister1, 0, 3)
        Array.Clear(OutputSelectRegister2, 0, 3)

        ' Clearing comes first because a file with fewer blocks, steps or objects than the
        ' previous one would otherwise leave the old values in the unused slots.
        Array.Clear(m_SetMask, 0, 3)
        Array.Clear(m_SetPattern, 0, 3)
        Array.Clear(m_ClearMask, 0, 3)
        Array.Clear(m_ClearPattern, 0, 3)
        Array.Clear(m_StateMask, 0, 3)
        Array.Clear(m_StatePattern, 0, 3)
        Array.Clear(m_OutDelay, 0, 3)
        Array.Clear(m_OutState, 0, 3)
        Array.Clear(m_Flags, 0, 3)
        Array.Clear(m_Timer, 0, 3)
        Array.Clear(m_NumberOfObjects, 0, m_NumberOfObjects.Length)


        Dim i As Integer
        Dim j As Integer

        For i = 0 To 20
            For j = 0 To 20
                m_ObjectType(i, j) = 0
                m_ObjectID(i, j) = 0
                m_ObjectTop(i, j) = 0
                m_ObjectLeft(i, j) = 0
                m_ObjectWidth(i, j) = 0
                m_ObjectHeight(i, j) = 0
                m_BorderStyle(i, j) = 0
                m_BackColor(i, j) = 0
                m_FontSize(i, j) = 0
                m_Value(i, j) = 0
                m_Invisible(i, j) = 0
                m_Disabled(i, j) = 0
                m_EncriptionType(i, j) = 0
                m_ReservedWord_7(i, j) = 0
                m_ReservedWord_8(i, j) = 0
                m_JUMPWord2(i, j) = 0
                m_CaptionLength(i, j) = 0
                m_ObjectCaption(i, j) = vbNullString
                m_ObjectCodeLength(i, j) = 0
                m_ObjectCode(i, j) = vbNullString

            Next
        Next

        ' prime the pump 
        ByteNumber = 0  ' setup position pointer

        ' this is a state that is present when a wizard is deleted from the logic and the Genesis is powered up, so that you can assign any state on its first power.  

        Dim s As Integer
        For i = 0 To 2
            ' Set after clearing and before parsing, so only the blocks the file does not supply
            ' keep &HF0.
            m_OutState(i) = &HF0
        Next
        ' General Info
        m_MajorVersion = AddBytes()
        ' A word above 2147483647 throws OverflowException when it is stored in an Integer field.
        m_MinorVersion = AddBytes()
        m_DataLength = AddBytes()
        m_EOHPtr = AddBytes()
        m_Checksum = AddBytes()
        m_Type = AddBytes() ' type of logic file
        m_DescriptionLength = AddBytes()
        m_Description = ReadString(m_DescriptionLength)
        m_TitleLength = AddBytes()
        m_Title = ReadString(m_TitleLength)
        m_ContainsLogic = AddBytes()
        m_InvisibleLogic = AddBytes()
        m_Clonable = AddBytes()
        ' number of reserved words as specifcied in m_JUMPWord1
        m_JUMPWord1 = AddBytes()
        ' determines the number of reserved words in this 
        For i = 1 To m_JUMPWord1
            ' Only the last reserved word is kept, and the loop mostly serves to advance the
            ' position. With a count of zero the previous value stays.
            m_ReservedWord_N = AddBytes()
        Next
        ' Inputs and outputs and states
        CheckCount(m_ContainsLogic, 3)
        ' ContainsLogic is the number of blocks, from 0 to 3. Zero reads none and leaves the
        ' cleared defaults in place.
        For j = 1 To m_ContainsLogic
            ' These Byte fields take only word values 0 to 255, and larger values throw
            ' OverflowException.
            m_InputSelectRegister1(j - 1) = AddBytes()
            m_InputSelectRegister2(j - 1) = AddBytes()
            m_OutputSelectRegister1(j - 1) = AddBytes()
            m_OutputSelectRegister2(j - 1) = AddBytes()

            m_SetMask(j - 1) = AddBytes()
            m_SetPattern(j - 1) = AddBytes()
            m_ClearMask(j - 1) = AddBytes()
            m_ClearPattern(j - 1) = AddBytes()
            m_StateMask(j - 1) = AddBytes()
            m_StatePattern(j - 1) = AddBytes()
            m_OutDelay(j - 1) = AddBytes()
            m_OutState(j - 1) = AddBytes()
            m_Flags(j - 1) = AddBytes()
            m_Timer(j - 1) = AddBytes()
        Next
        ' Wizard objects
        m_WizardSteps = AddBytes()
        ' The limit is 21, the smaller of the two array lengths, so a step count of 22 throws
        ' InvalidDataException before any step is read.
        CheckCount(m_WizardSteps, Math.Min(m_NumberOfObjects.Length, m_ObjectType.GetLength(0)))
        For i = 1 To m_WizardSteps
            ' Step i of the file is stored at index i - 1, and object j at index j - 1.
            m_NumberOfObjects(i - 1) = AddBytes()
            CheckCount(m_NumberOfObjects(i - 1), m_ObjectType.GetLength(1))
            ' mNumberOfObjects() is then number of objects in the wizard
            For j = 1 To m_NumberOfObjects(i - 1)
                m_ObjectType(i - 1, j - 1) = AddBytes()
                m_ObjectID(i - 1, j - 1) = AddBytes()
                m_ObjectTop(i - 1, j - 1) = AddBytes()
                m_ObjectLeft(i - 1, j - 1) = AddBytes()
                m_ObjectWidth(i - 1, j - 1) = AddBytes()
                m_ObjectHeight(i - 1, j - 1) = AddBytes()
                m_BorderStyle(i - 1, j - 1) = AddBytes()
                m_BackColor(i - 1, j - 1) = AddBytes()
                m_FontSize(i - 1, j - 1) = AddBytes()
                m_Value(i - 1, j - 1) = AddBytes()
                m_Invisible(i - 1, j - 1) = AddBytes()
                m_Disabled(i - 1, j - 1) = AddBytes()
                m_EncriptionType(i - 1, j - 1) = AddBytes()
                m_ReservedWord_7(i - 1, j - 1) = AddBytes()
                m_ReservedWord_8(i - 1, j - 1) = AddBytes()
                m_JUMPWord2(i - 1, j - 1) = AddBytes()
                ' the number of four byte reserve words that follow and are skipped
                For s = 1 To m_JUMPWord2(i - 1, j - 1)
                    ' Each skipped word is four bytes. This count is not range-checked, so a large
                    ' count runs into the end of the data and AddBytes throws.
                    m_Filler = AddBytes()
                Next

                    m_CaptionLength(i - 1, j - 1) = AddBytes()
                    ' Decoding is applied to every caption and code string, whatever the
                    ' EncriptionType value is.
                    m_ObjectCaption(i - 1, j - 1) = SimpleDecrypt(ReadString(m_CaptionLength(i - 1, j - 1)))

                    m_ObjectCodeLength(i - 1, j - 1) = AddBytes()
                    m_ObjectCode(i - 1, j - 1) = SimpleDecrypt(ReadString(m_ObjectCodeLength(i - 1, j - 1)))


            Next
        Next

    End Sub

    ''' <summary>
    ''' Zero is accepted and makes the following loop read nothing. The limit itself is also
    ''' allowed.
    ''' </summary>
    Private Sub CheckCount(ByVal count As Integer, ByVal limit As Integer)
        If count < 0 OrElse count > limit Then
            Throw New System.IO.InvalidDataException("Logic file count is out of range.")
        End If
    End Sub

    ''' <summary>
    ''' Returns Double so that an unsigned 32-bit value fits: bytes 01 02 00 00 give 1 + 2 * 256 =
    ''' 513, and FF FF FF FF give 4294967295.
    ''' </summary>
    Private Function AddBytes() As Double

        ' add four bytes together to get the value byte and add byte number pointer up four

        If ByteNumber < 0 OrElse ByteNumber + 3 > m_TotalBytes Then
            ' Four bytes must remain from ByteNumber to the last index. With 10 bytes (last index
            ' 9), a read at 6 passes and a read at 7 throws.
            Throw New System.IO.InvalidDataException("Logic file is truncated.")
        End If

        AddBytes = m_LogicBytes(ByteNumber) _
        + m_LogicBytes(ByteNumber + 1) * 256.0# _
        + m_LogicBytes(ByteNumber + 2) * 65536.0# _
        + m_LogicBytes(ByteNumber + 3) * 16777216.0#
        ByteNumber = ByteNumber + 4
        If ByteNumber > m_TotalBytes Then
            Exit Function
        End If

    End Function

    Private Function ReadString(ByVal ByteCount As Integer) As String
        ' Read a string (descripton, title, object caption and object code)
        Dim j As Integer
        Dim strBrackets As String

        ' A zero length passes, returns an empty string and leaves the position unchanged. A
        ' negative length from the file throws.
        If ByteCount < 0 OrElse ByteNumber < 0 OrElse ByteNumber + ByteCount - 1 > m_TotalBytes Then
            Throw New System.IO.InvalidDataException("Logic file is truncated.")
        End If

        strBrackets = ""
        For j = 0 To ByteCount - 1
            ' One character per byte. Chr maps bytes 128 to 255 through the current system code
            ' page, so those characters can differ between machines.
            strBrackets = strBrackets + Chr(m_LogicBytes(ByteNumber + j))
        Next
        ReadString = strBrackets
        ByteNumber = ByteNumber + ByteCount
        If ByteNumber > m_TotalBytes Then
            Exit Function
        End If

    End Function

    Private Function GetColor() As Long
        GetColor = m_LogicBytes(ByteNumber + 1)
        ByteNumber = ByteNumber + 4
        If ByteNumber > m_TotalBytes Then
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Each output character is the input character XORed with the running key byte. The next key
    ''' byte is chosen by the decoded character modulo 6, so each character depends on all earlier
    ''' ones and decoding must start at the first character of the string.
    ''' </summary>
    Public Function SimpleDecrypt(ByVal data As String) As String
        ' Simple encryption used by Wizard language
        ' for object name and not comments
        Dim i As Long
        Dim Rndm As Byte
        Dim RandomBytes(6) As Byte
        ' key bytes
        RandomBytes(0) = &H0
        RandomBytes(1) = &H0
        RandomBytes(2) = &H0
        RandomBytes(3) = &H0
        RandomBytes(4) = &H0
        RandomBytes(5) = &H0
        Rndm = RandomBytes(4)

        SimpleDecrypt = ""
        ' Empty input returns an empty string.
        For i = 1 To Len(data)
            SimpleDecrypt = SimpleDecrypt + Chr(Asc(Mid(data, i, 1)) Xor Rndm)
            Rndm = RandomBytes((Asc(Mid(data, i, 1)) Xor Rndm) Mod 6)
        Next


    End Function

    ''' <summary>
    ''' Writes the value as four little-endian bytes at ByteNumber, the reverse of AddBytes: 513
    ''' becomes 01 02 00 00. The buffer is regrown on every call.
    ''' </summary>
    Private Sub DataToBytes(ByVal WriteValue As Double)

        ' resize array to hold new four bytes
        ReDim Preserve m_BytesToFile(ByteNumber + 4)

        ' put the four bytes into the the array
        m_BytesToFile(ByteNumber) = CByte(WriteValue And &HFF)
        m_BytesToFile(ByteNumber + 1) = CByte((WriteValue And &HFF00) / 256)
        m_BytesToFile(ByteNumber + 2) = CByte((WriteValue And &HFF0000) / 65536)
        m_BytesToFile(ByteNumber + 3) = CByte((WriteValue And &HFF000000) / 16777216.0#)
        ' increment the pointer to the ByteNumber array
        ByteNumber = ByteNumber + 4

    End Sub

    Private Sub WriteString(ByVal StringLength As Double, ByVal StringData As String)

        ' resize array to hold new string
        ReDim Preserve m_BytesToFile(ByteNumber + StringLength)

        ' StringData must hold at least StringLength characters. Past the end Mid returns an empty
        ' string, and Asc then throws ArgumentException.
        Dim i As Integer
        For i = 0 To StringLength - 1
            ' Asc maps characters back through the system code page, matching Chr in ReadString on
            ' the same machine.
            m_BytesToFile(ByteNumber + i) = Asc(Mid(StringData, i + 1, 1))
        Next
        ' increment the pointer to the ByteNumber array
        ByteNumber = ByteNumber + StringLength

    End Sub


End Class
