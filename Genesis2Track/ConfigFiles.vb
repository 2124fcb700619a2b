''' <summary>
''' Reads and writes a binary configuration layout built from little-endian four-byte words: a
''' header, an optional model name, system settings, four per-zone blocks, eight IOP words and, for
''' some types, a smart-sensor block. Reading goes through the default FileBytes property, which
''' loads a file and hands it to ParseEZLEZD. That routine pulls fields in a fixed order through
''' AddBytes and ReadString, which share the ByteNumber cursor. SaveData writes the same fields back
''' out through DataToBytes and WriteString on that same cursor, then patches a checksum into bytes
''' 16 and 17. GetConfigFileNames lists the defaults folder into models.lst, and ReadModelNames must
''' run after it, loading each listed file to collect its name and model title. Every load
''' overwrites the same fields, so afterwards they describe only the last file parsed.
''' </summary>
Public Class ConfigFiles

    ''' <summary>
    ''' Read/write cursor shared by AddBytes, ReadString, DataToBytes and WriteString. ParseEZLEZD
    ''' and SaveData each reset it to 0 before starting, so interleaving a parse and a save on one
    ''' instance would move each other's position.
    ''' </summary>
    Private ByteNumber As Int64 = 0

    ''' <summary>
    ''' Raw bytes of the file last loaded by FileBytes. The getter returns this same array reference
    ''' to the caller.
    ''' </summary>
    Protected m_FileBytes() As Byte
    ''' <summary>
    ''' Holds the upper bound of m_FileBytes (length minus one), not the byte count. A 100-byte file
    ''' stores 99. AddBytes compares the last index it would touch against it.
    ''' </summary>
    Protected m_TotalBytes As Integer
    Protected m_MajorVersion As Integer
    Protected m_MinorVersion As Integer
    Protected m_DataLength As Integer
    Protected m_EOHPtr As Integer
    ''' <summary>
    ''' ParseEZLEZD fills it from the word at offset 16. In SaveData it first serves as the running
    ''' byte sum, and then its low two bytes are stored at offsets 16 and 17.
    ''' </summary>
    Protected m_Checksum As Int64
    Protected m_Type As Integer
    Protected m_ModelLength As Integer
    Protected m_Model As String
    Protected m_SleepTimer As Integer
    Protected m_SingulateSlug As Integer
    Protected m_ZoneOutputMode As Integer
    Protected m_JamProtection As Integer
    Protected m_DiffuseSensitivity As Integer
    Protected m_ZoneOperatingMode As Integer
    Protected m_SensorConfiguration As Integer
    Protected m_ZoneStopMode As Integer
    Protected m_AccumulationDelay As Integer
    Protected m_LoadingTimer As Integer
    Protected m_UnloadingTimer As Integer
    Protected m_AuxInMode As Integer
    Protected m_AuxOutMode As Integer
    Protected m_TransOutPolarity As Integer
    Protected m_BlockedStoppedPolarity As Integer
    Protected m_LogicOutPolarity As Integer
    Protected m_AuxOutPolarity As Integer
    Protected m_ZoneStopPolarity As Integer
    ''' <summary>
    ''' Per-zone settings, one element for each of the four zones. ParseEZLEZD fills them in zone
    ''' order and SaveData writes them back in the same order.
    ''' </summary>
    Protected m_SetMask(3) As Byte
    Protected m_SetPattern(3) As Byte
    Protected m_ClearMask(3) As Byte
    Protected m_ClearPattern(3) As Byte
    Protected m_StateMask(3) As Byte
    Protected m_StatePattern(3) As Byte
    Protected m_OutDelay(3) As Byte
    Protected m_OutState(3) As Byte
    Protected m_Flags(3) As Byte
    Protected m_Timer(3) As Integer
    Protected m_TimerLow(3) As Integer
    Protected m_TimerHigh(3) As Integer
    Protected m_ZoneLength As Byte
    Protected m_SpeedCode As Byte
    Protected m_DivertIDMask(3) As Byte
    ''' <summary>
    ''' Smart-sensor arrays with three elements each. They are read and written only when m_Type is
    ''' 4 or 5.
    ''' </summary>
    Protected m_InputSelectRegister1(2) As Byte
    Protected m_InputSelectRegister2(2) As Byte
    Protected m_OutputSelectRegister1(2) As Byte
    Protected m_OutputSelectRegister2(2) As Byte
    Protected m_TSetMask(2) As Byte
    Protected m_TSetPattern(2) As Byte
    Protected m_TClearMask(2) As Byte
    Protected m_TClearPattern(2) As Byte
    Protected m_TStateMask(2) As Byte
    Protected m_TStatePattern(2) As Byte
    Protected m_TOutDelay(2) As Byte
    Protected m_TOutState(2) As Byte
    Protected m_TFlags(2) As Byte
    Protected m_TTimer(2) As Integer
    ''' <summary>
    ''' Paired with m_DivertIDMask. In the file they alternate as mask then ID for each of the four
    ''' inputs.
    ''' </summary>
    Protected m_DivertID(3) As Integer
    Protected m_IOPOperationMode As Byte
    Protected m_ForceIOP As Integer
    Protected m_ChanAPolarity As Integer
    Protected m_ChanBPolarity As Integer
    ''' <summary>
    ''' Eight IOP words, read after the zone blocks for every file type.
    ''' </summary>
    Protected m_IOP(7) As Integer
    ''' <summary>
    ''' ReadModelNames indexes this by models.lst line number, which starts at 1, so element 0 stays
    ''' Nothing. Both name arrays stay Nothing until at least one line has been read.
    ''' </summary>
    Protected m_ModelFilename() As String
    Protected m_ModelTitle() As String
    Protected m_NumberOfFiles As Integer
    ''' <summary>
    ''' Output buffer for SaveData. The starting size does not last, because the first DataToBytes
    ''' call re-dimensions it to five elements and it grows from there.
    ''' </summary>
    Protected m_BytesToFile(294) As Byte


    ''' <summary>
    ''' Loads a file and parses it as a side effect, so reading this property replaces every field
    ''' with values from that file. Before loading, it zeroes the previous array in place. Earlier
    ''' calls returned that same array, so a caller still holding an earlier result sees it turn to
    ''' zeros.
    ''' </summary>
    Default Public ReadOnly Property FileBytes(ByVal ConfigFile As String) As Byte()
        Get

            'Reset FileBytes.
            If Not m_FileBytes Is Nothing Then
                For f = 0 To m_FileBytes.GetUpperBound(0)
                    m_FileBytes(f) = 0
                Next
            End If

            'Read bytes
            m_FileBytes = My.Computer.FileSystem.ReadAllBytes(ConfigFile)
            ' This must be set before ParseEZLEZD runs, because the bounds check in AddBytes reads
            ' it.
            m_TotalBytes = m_FileBytes.GetUpperBound(0)

            'Parse ezl/ezd file into variables.
            ParseEZLEZD()

            'Return result.
            Return (m_FileBytes)

        End Get
    End Property

    ''' <summary>
    ''' The scalar setters only store the value. They reach output only through SaveData, which
    ''' reads the fields directly.
    ''' </summary>
    Public Property MajorVersion() As Integer
        Get
            Return (m_MajorVersion)
        End Get
        Set(ByVal value As Integer)
            m_MajorVersion = value
        End Set
    End Property

    Public Property MinorVersion() As Integer
        Get
            Return (m_MinorVersion)
        End Get
        Set(ByVal value As Integer)
            m_MinorVersion = value
        End Set
    End Property

    Public Property DataLength() As Integer
        Get
            Return (m_DataLength)
        End Get
        Set(ByVal value As Integer)
            m_DataLength = value
        End Set
    End Property

    Public Property EOHPtr() As Integer
        Get
            Return (m_EOHPtr)
        End Get
        Set(ByVal value As Integer)
            m_EOHPtr = value
        End Set
    End Property

    Public Property Checksum() As Integer
        Get
            Return (m_Checksum)
        End Get
        Set(ByVal value As Integer)
            m_Checksum = value
        End Set
    End Property

    ''' <summary>
    ''' Type selects the optional sections: 1 or 5 adds the model length word and string, and 4 or 5
    ''' adds the smart-sensor block. ParseEZLEZD and SaveData both branch on it the same way.
    ''' </summary>
    Public Property Type() As Integer
        Get
            Return (m_Type)
        End Get
        Set(ByVal value As Integer)
            m_Type = value
        End Set
    End Property

    ''' <summary>
    ''' Byte count of the model string in the file. SaveData writes exactly this many characters
    ''' from Model, so Model must be at least this long before saving.
    ''' </summary>
    Public Property ModelLength() As Integer
        Get
            Return (m_ModelLength)
        End Get
        Set(ByVal value As Integer)
            m_ModelLength = value
        End Set
    End Property

    ''' <summary>
    ''' Empty after parsing any file whose Type is not 1 or 5, because ParseEZLEZD clears it and
    ''' reads a string only for those types. ReadModelNames stores it as the title.
    ''' </summary>
    Public Property Model() As String
        Get
            Return (m_Model)
        End Get
        Set(ByVal value As String)
            m_Model = value
        End Set
    End Property

    Public Property SleepTimer() As Integer
        Get
            Return (m_SleepTimer)
        End Get
        Set(ByVal value As Integer)
            m_SleepTimer = value
        End Set
    End Property

    Public Property SingulateSlug() As Integer
        Get
            Return (m_SingulateSlug)
        End Get
        Set(ByVal value As Integer)
            m_SingulateSlug = value
        End Set
    End Property

    Public Property ZoneOutputMode() As Integer
        Get
            Return (m_ZoneOutputMode)
        End Get
        Set(ByVal value As Integer)
            m_ZoneOutputMode = value
        End Set
    End Property

    Public Property JamProtection() As Integer
        Get
            Return (m_JamProtection)
        End Get
        Set(ByVal value As Integer)
            m_JamProtection = value
        End Set
    End Property

    Public Property DiffuseSensitivity() As Integer
        Get
            Return (m_DiffuseSensitivity)
        End Get
        Set(ByVal value As Integer)
            m_DiffuseSensitivity = value
        End Set
    End Property

    Public Property ZoneOperatingMode() As Integer
        Get
            Return (m_ZoneOperatingMode)
        End Get
        Set(ByVal value As Integer)
            m_ZoneOperatingMode = value
        End Set
    End Property

    Public Property SensorConfiguration() As Integer
        Get
            Return (m_SensorConfiguration)
        End Get
        Set(ByVal value As Integer)
            m_SensorConfiguration = value
        End Set
    End Property

    Public Property ZoneStopMode() As Integer
        Get
            Return (m_ZoneStopMode)
        End Get
        Set(ByVal value As Integer)
            m_ZoneStopMode = value
        End Set
    End Property

    Public Property AccumulationDelay() As Integer
        Get
            Return (m_AccumulationDelay)
        End Get
        Set(ByVal value As Integer)
            m_AccumulationDelay = value
        End Set
    End Property

    Public Property LoadingTimer() As Integer
        Get
            Return (m_LoadingTimer)
        End Get
        Set(ByVal value As Integer)
            m_LoadingTimer = value
        End Set
    End Property

    Public Property UnloadingTimer() As Integer
        Get
            Return (m_UnloadingTimer)
        End Get
        Set(ByVal value As Integer)
            m_UnloadingTimer = value
        End Set
    End Property

    Public Property AuxInMode() As Integer
        Get
            Return (m_AuxInMode)
        End Get
        Set(ByVal value As Integer)
            m_AuxInMode = value
        End Set
    End Property

    Public Property AuxOutMode() As Integer
        Get
            Return (m_AuxOutMode)
        End Get
        Set(ByVal value As Integer)
            m_AuxOutMode = value
        End Set
    End Property

    Public Property TransOutPolarity() As Integer
        Get
            Return (m_TransOutPolarity)
        End Get
        Set(ByVal value As Integer)
            m_TransOutPolarity = value
        End Set
    End Property

    Public Property BlockedStoppedPolarity() As Integer
        Get
            Return (m_BlockedStoppedPolarity)
        End Get
        Set(ByVal value As Integer)
            m_BlockedStoppedPolarity = value
        End Set
    End Property

    Public Property LogicOutPolarity() As Integer
        Get
            Return (m_LogicOutPolarity)
        End Get
        Set(ByVal value As Integer)
            m_LogicOutPolarity = value
        End Set
    End Property

    Public Property AuxOutPolarity() As Integer
        Get
            Return (m_AuxOutPolarity)
        End Get
        Set(ByVal value As Integer)
            m_AuxOutPolarity = value
        End Set
    End Property

    Public Property ZoneStopPolarity() As Integer
        Get
            Return (m_ZoneStopPolarity)
        End Get
        Set(ByVal value As Integer)
            m_ZoneStopPolarity = value
        End Set
    End Property

    ''' <summary>
    ''' Array properties return the live array, so editing an element changes what SaveData writes.
    ''' A replacement must keep four elements, because ParseEZLEZD clears and fills indices 0 to 3.
    ''' </summary>
    Public Property SetMask() As Byte()
        Get
            Return (m_SetMask)
        End Get
        Set(ByVal value As Byte())
            m_SetMask = value
        End Set
    End Property

    Public Property SetPattern() As Byte()
        Get
            Return (m_SetPattern)
        End Get
        Set(ByVal value As Byte())
            m_SetPattern = value
        End Set
    End Property

    Public Property ClearMask() As Byte()
        Get
            Return (m_ClearMask)
        End Get
        Set(ByVal value As Byte())
            m_ClearMask = value
        End Set
    End Property

    Public Property ClearPattern() As Byte()
        Get
            Return (m_ClearPattern)
        End Get
        Set(ByVal value As Byte())
            m_ClearPattern = value
        End Set
    End Property

    Public Property StateMask() As Byte()
        Get
            Return (m_StateMask)
        End Get
        Set(ByVal value As Byte())
            m_StateMask = value
        End Set
    End Property

    Public Property StatePattern() As Byte()
        Get
            Return (m_StatePattern)
        End Get
        Set(ByVal value As Byte())
            m_StatePattern = value
        End Set
    End Property

    Public Property OutDelay() As Byte()
        Get
            Return (m_OutDelay)
        End Get
        Set(ByVal value As Byte())
            m_OutDelay = value
        End Set
    End Property

    Public Property OutState() As Byte()
        Get
            Return (m_OutState)
        End Get
        Set(ByVal value As Byte())
            m_OutState = value
        End Set
    End Property

    Public Property Flags() As Byte()
        Get
            Return (m_Flags)
        End Get
        Set(ByVal value As Byte())
            m_Flags = value
        End Set
    End Property

    Public Property Timer() As Integer()
        Get
            Return (m_Timer)
        End Get
        Set(ByVal value As Integer())
            m_Timer = value
        End Set
    End Property

    Public Property ZoneLength() As Byte
        Get
            Return (m_ZoneLength)
        End Get
        Set(ByVal value As Byte)
            m_ZoneLength = value
        End Set
    End Property

    Public Property SpeedCode() As Byte
        Get
            Return (m_SpeedCode)
        End Get
        Set(ByVal value As Byte)
            m_SpeedCode = value
        End Set
    End Property

    Public Property DivertIDMask() As Byte()
        Get
            Return (m_DivertIDMask)
        End Get
        Set(ByVal value As Byte())
            m_DivertIDMask = value
        End Set
    End Property

    ''' <summary>
    ''' A replacement must keep three elements, because ParseEZLEZD clears indices 0 to 2 and fills
    ''' them when m_Type is 4 or 5.
    ''' </summary>
    Public Property InputSelectRegister1() As Byte()
        Get
            Return (m_InputSelectRegister1)
        End Get
        Set(ByVal value As Byte())
            m_InputSelectRegister1 = value
        End Set
    End Property

    Public Property InputSelectRegister2() As Byte()
        Get
            Return (m_InputSelectRegister2)
        End Get
        Set(ByVal value As Byte())
            m_InputSelectRegister2 = value
        End Set
    End Property

    Public Property OutputSelectRegister1() As Byte()
        Get
            Return (m_OutputSelectRegister1)
        End Get
        Set(ByVal value As Byte())
            m_OutputSelectRegister1 = value
        End Set
    End Property

    Public Property OutputSelectRegister2() As Byte()
        Get
            Return (m_OutputSelectRegister2)
        End Get
        Set(ByVal value As Byte())
            m_OutputSelectRegister2 = value
        End Set
    End Property

    Public Property TSetMask() As Byte()
        Get
            Return (m_TSetMask)
        End Get
        Set(ByVal value As Byte())
            m_TSetMask = value
        End Set
    End Property

    Public Property TSetPattern() As Byte()
        Get
            Return (m_TSetPattern)
        End Get
        Set(ByVal value As Byte())
            m_TSetPattern = value
        End Set
    End Property

    Public Property TClearMask() As Byte()
        Get
            Return (m_TClearMask)
        End Get
        Set(ByVal value As Byte())
            m_TClearMask = value
        End Set
    End Property

    Public Property TClearPattern() As Byte()
        Get
            Return (m_TClearPattern)
        End Get
        Set(ByVal value As Byte())
            m_TClearPattern = value
        End Set
    End Property

    Public Property TStateMask() As Byte()
        Get
            Return (m_TStateMask)
        End Get
        Set(ByVal value As Byte())
            m_TStateMask = value
        End Set
    End Property

    Public Property TStatePattern() As Byte()
        Get
            Return (m_TStatePattern)
        End Get
        Set(ByVal value As Byte())
            m_TStatePattern = value
        End Set
    End Property

    Public Property TOutDelay() As Byte()
        Get
            Return (m_TOutDelay)
        End Get
        Set(ByVal value As Byte())
            m_TOutDelay = value
        End Set
    End Property

    Public Property TOutState() As Byte()
        Get
            Return (m_TOutState)
        End Get
        Set(ByVal value As Byte())
            m_TOutState = value
        End Set
    End Property

    Public Property TFlags() As Byte()
        Get
            Return (m_TFlags)
        End Get
        Set(ByVal value As Byte())
            m_TFlags = value
        End Set
    End Property

    Public Property TTimer() As Integer()
        Get
            Return (m_TTimer)
        End Get
        Set(ByVal value As Integer())
            m_TTimer = value
        End Set
    End Property

    Public Property DivertID() As Integer()
        Get
            Return (m_DivertID)
        End Get
        Set(ByVal value As Integer())
            m_DivertID = value
        End Set
    End Property

    Public Property IOPOperationMode() As Integer
        Get
            Return (m_IOPOperationMode)
        End Get
        Set(ByVal value As Integer)
            m_IOPOperationMode = value
        End Set
    End Property

    Public Property ForceIOP() As Integer
        Get
            Return (m_ForceIOP)
        End Get
        Set(ByVal value As Integer)
            m_ForceIOP = value
        End Set
    End Property

    Public Property ChanAPolarity() As Integer
        Get
            Return (m_ChanAPolarity)
        End Get
        Set(ByVal value As Integer)
            m_ChanAPolarity = value
        End Set
    End Property

    Public Property ChanBPolarity() As Integer
        Get
            Return (m_ChanBPolarity)
        End Get
        Set(ByVal value As Integer)
            m_ChanBPolarity = value
        End Set
    End Property

    ''' <summary>
    ''' A replacement must keep eight elements, because ParseEZLEZD zeroes and fills indices 0 to 7.
    ''' </summary>
    Public Property IOP() As Integer()
        Get
            Return (m_IOP)
        End Get
        Set(ByVal value As Integer())
            m_IOP = value
        End Set
    End Property

    ''' <summary>
    ''' Filled only by ReadModelNames, starting at index 1.
    ''' </summary>
    Public ReadOnly Property ModelFilename() As String()
        Get
            Return (m_ModelFilename)
        End Get
    End Property

    Public ReadOnly Property ModelTitle() As String()
        Get
            Return (m_ModelTitle)
        End Get
    End Property

    ''' <summary>
    ''' Set to the last line number read from models.lst, which equals the number of files listed.
    ''' It is 0 when the list is empty.
    ''' </summary>
    Public ReadOnly Property NumberOfFiles() As Integer
        Get
            Return (m_NumberOfFiles)
        End Get
    End Property

    ''' <summary>
    ''' Resets every field, then reads words in fixed file order, with Type and MajorVersion
    ''' deciding which sections exist. Layout: six header words at offsets 0–23, an optional model
    ''' length word and string, 13 system words, five polarity words after version 1, 40 zone words,
    ''' 8 IOP words, and then 56 smart-sensor words for types 4 and 5.
    ''' </summary>
    Private Sub ParseEZLEZD()
        Dim byteSum As Integer = 0
        Dim i As Integer

        'Clear all variables.
        m_MajorVersion = 0
        m_MinorVersion = 0
        m_DataLength = 0
        m_EOHPtr = 0
        m_Checksum = 0
        m_Type = 0
        m_ModelLength = 0
        m_Model = ""

        'System.
        m_SleepTimer = 0
        m_SingulateSlug = 0
        m_ZoneOutputMode = 0
        m_JamProtection = 0
        m_DiffuseSensitivity = 0
        m_ZoneOperatingMode = 0
        m_SensorConfiguration = 0
        m_ZoneStopMode = 0
        m_AccumulationDelay = 0
        m_LoadingTimer = 0
        m_UnloadingTimer = 0
        m_AuxInMode = 0
        m_AuxOutMode = 0
        m_TransOutPolarity = 0
        m_BlockedStoppedPolarity = 0
        m_LogicOutPolarity = 0
        m_AuxOutPolarity = 0
        m_ZoneStopPolarity = 0

        'Clear zone-specific variables.
        Array.Clear(m_SetMask, 0, 4)
        Array.Clear(m_SetPattern, 0, 4)
        Array.Clear(m_ClearMask, 0, 4)
        Array.Clear(m_ClearPattern, 0, 4)
        Array.Clear(m_StateMask, 0, 4)
        Array.Clear(m_StatePattern, 0, 4)
        Array.Clear(m_OutDelay, 0, 4)
        Array.Clear(m_OutState, 0, 4)
        Array.Clear(m_Flags, 0, 4)
        Array.Clear(m_Timer, 0, 4)

        'Set all outputs to 0xF0 = "off"
        For b = 0 To 3
            m_OutState(b) = 240
        Next

        'Clear IOP's.
        For IOPnumber = 0 To 7
            m_IOP(IOPnumber) = 0
        Next

        'Clear smart sensor variables.
        m_ZoneLength = 0
        m_SpeedCode = 0
        Array.Clear(m_DivertIDMask, 0, 4)
        Array.Clear(m_InputSelectRegister1, 0, 3)
        Array.Clear(m_InputSelectRegister2, 0, 3)
        Array.Clear(m_OutputSelectRegister1, 0, 3)
        Array.Clear(m_OutputSelectRegister2, 0, 3)
        Array.Clear(m_TSetMask, 0, 3)
        Array.Clear(m_TSetPattern, 0, 3)
        Array.Clear(m_TClearMask, 0, 3)
        Array.Clear(m_TClearPattern, 0, 3)
        Array.Clear(m_TStateMask, 0, 3)
        Array.Clear(m_TStatePattern, 0, 3)
        Array.Clear(m_TOutDelay, 0, 3)
        Array.Clear(m_TOutState, 0, 3)
        Array.Clear(m_TFlags, 0, 3)
        Array.Clear(m_TTimer, 0, 3)
        Array.Clear(m_DivertID, 0, 4)
        m_IOPOperationMode = 0
        m_ForceIOP = 0
        m_ChanAPolarity = 0
        m_ChanBPolarity = 0

        'Add Genesis file identifiers and interpret...

        'Reset global byte counter.
        ByteNumber = 0

        'Genesis file identifiers.
        m_MajorVersion = AddBytes()
        m_MinorVersion = AddBytes()
        m_DataLength = AddBytes()
        m_EOHPtr = AddBytes()
        m_Checksum = AddBytes()
        m_Type = AddBytes()

        'Determine if model is defined.
        If (m_Type = 1) Or (m_Type = 5) Then
            ' The length word is at offset 24 and the string starts at 28, with its length taken
            ' from the file. A length of 0 yields an empty model. Every later word shifts by that
            ' many bytes, so later words need not be four-byte aligned.
            m_ModelLength = AddBytes()
            m_Model = ReadString(m_ModelLength)
        End If

        'System.
        m_SleepTimer = AddBytes()
        m_SingulateSlug = AddBytes()
        m_ZoneOutputMode = AddBytes()
        ' Version 1 files store these values scaled by a power of two, so the word is divided
        ' down. Dividing an Integer with /= works in Double and rounds back to even: 48 / 16 gives
        ' 3, but 40 / 16 = 2.5 gives 2 and 56 / 16 = 3.5 gives 4.
        If m_MajorVersion = 1 Then
            m_ZoneOutputMode /= 16
        End If
        m_JamProtection = AddBytes()
        If m_MajorVersion = 1 Then
            m_JamProtection /= 32
        End If
        m_DiffuseSensitivity = AddBytes()
        If m_MajorVersion = 1 Then
            m_DiffuseSensitivity /= 16
        End If
        m_ZoneOperatingMode = AddBytes()
        If m_MajorVersion = 1 Then
            m_ZoneOperatingMode /= 4
        End If
        m_SensorConfiguration = AddBytes()
        m_ZoneStopMode = AddBytes()
        m_AccumulationDelay = AddBytes()
        If m_MajorVersion = 1 Then
            m_AccumulationDelay /= 4
        End If
        m_LoadingTimer = AddBytes()
        m_UnloadingTimer = AddBytes()
        m_AuxInMode = AddBytes()
        m_AuxOutMode = AddBytes()
        ' Only files after major version 1 carry the five polarity words. For version 1 they stay
        ' 0 from the reset above, and the zone blocks follow the AuxOutMode word directly.
        If m_MajorVersion > 1 Then
            m_TransOutPolarity = AddBytes()
            m_BlockedStoppedPolarity = AddBytes()
            m_LogicOutPolarity = AddBytes()
            m_AuxOutPolarity = AddBytes()
            m_ZoneStopPolarity = AddBytes()
        End If

        'Zone-specific.
        'Four (4) zones total (0-3).
        Dim jj As Integer
        'Set Mask:
        For jj = 0 To 3
            ' Each zone takes ten consecutive words, 40 in all. The mask, pattern, delay, state
            ' and flags words are narrowed into Byte elements, so each must hold 0 to 255 for the
            ' assignment to succeed. Timer is an Integer array and accepts wider values.
            m_SetMask(jj) = AddBytes()
            m_SetPattern(jj) = AddBytes()
            m_ClearMask(jj) = AddBytes()
            m_ClearPattern(jj) = AddBytes()
            m_StateMask(jj) = AddBytes()
            m_StatePattern(jj) = AddBytes()
            m_OutDelay(jj) = AddBytes()
            m_OutState(jj) = AddBytes()
            m_Flags(jj) = AddBytes()
            m_Timer(jj) = AddBytes()
        Next

        'IOP number related to triggered output when "flash" mode "on".
        'Eight (8) IOP's total (0-7).
        For jj = 0 To 7
            ' Eight words, read for every file type.
            m_IOP(jj) = AddBytes()
        Next

        'Smart sensor variables, diverts...
        If (m_Type = 4) Or (m_Type = 5) Then

            'Length of large zone and slug used for singulation.
            m_ZoneLength = AddBytes()
            'Sleep timer code for ezl's.
            m_SpeedCode = AddBytes()
            'DivertID mask and ID.
            'Four (4) selectable inputs total (0-3).
            'Div = 2, + 4 * SSR
            'Div = 3, SSL + 4 * SSR
            'Div = 4, + 4 * SSL + 4 * SSR
            For jj = 0 To 3
                ' Mask and ID alternate for each input, eight words in all, with the mask first.
                m_DivertIDMask(jj) = AddBytes()
                m_DivertID(jj) = AddBytes()
            Next

            'Three (3) IOP's total (0-2) for smart sensors/diverts.
            'Set Mask:
            For jj = 0 To 2
                ' Each of the three entries is fourteen consecutive words in this field order, 42
                ' words in total. SaveData writes them back in the same order.
                m_InputSelectRegister1(jj) = AddBytes()
                m_InputSelectRegister2(jj) = AddBytes()
                m_OutputSelectRegister1(jj) = AddBytes()
                m_OutputSelectRegister2(jj) = AddBytes()
                m_TSetMask(jj) = AddBytes()
                m_TSetPattern(jj) = AddBytes()
                m_TClearMask(jj) = AddBytes()
                m_TClearPattern(jj) = AddBytes()
                m_TStateMask(jj) = AddBytes()
                m_TStatePattern(jj) = AddBytes()
                m_TOutDelay(jj) = AddBytes()
                m_TOutState(jj) = AddBytes()
                m_TFlags(jj) = AddBytes()
                m_TTimer(jj) = AddBytes()
            Next

            'Smart sensor variables, non-diverts...
            m_IOPOperationMode = AddBytes()
            ' These four words close the smart-sensor block, which totals 2 + 8 + 42 + 4 = 56
            ' words.
            m_ForceIOP = AddBytes()
            m_ChanAPolarity = AddBytes()
            m_ChanBPolarity = AddBytes()
        End If

        'Checksum considers all data to the last byte.
        For i = 0 To m_FileBytes.GetUpperBound(0)
            ' The sum runs over every byte in the file, including bytes past the last parsed
            ' field. Bytes 18 and 19, the upper half of the checksum word, stay in the sum.
            ' Example: if the bytes total 1200, with 176 at offset 16 and 3 at offset 17, byteSum
            ' ends at 1021.
            byteSum += m_FileBytes(i)
        Next

        'Checksum considers all bytes in file except bytes 16 & 17 (checksum).
        'Any unused bytes which contain data from previous configurations must be included.
        byteSum -= m_FileBytes(16)
        byteSum -= m_FileBytes(17)

        'If byteSum = Checksum then everything worked as intended.
        If byteSum <> m_Checksum Then
        End If
    End Sub

    ''' <summary>
    ''' Returns the unsigned little-endian 32-bit value at ByteNumber and advances the cursor by 4.
    ''' Example: bytes 16, 2, 0, 0 give 16 + 2*256 = 528. The guard needs indices ByteNumber to
    ''' ByteNumber+3 within the upper bound, so in an 8-byte file (upper bound 7) a read at 4
    ''' succeeds and a read at 8 returns 0. Only the top byte is widened with CLng, because a value
    ''' of 128 or more times 16777216 would exceed Integer.
    ''' </summary>
    Private Function AddBytes() As Int64
        'Converts byte/byte pair to Int64 variable and increments byteNumber counter.
        'Accepts nothing.
        'Returns Int64.

        'Check for out-of-bounds errors.
        If ByteNumber + 3 > m_TotalBytes Then
            ' With fewer than four bytes left the cursor is not advanced, so every later field reads as 0.
            Return (0)
        End If

        'Convert bytes to Int64.
        Dim result As Int64 = (m_FileBytes(ByteNumber)) + (m_FileBytes(ByteNumber + 1) * 256) + _
                        (m_FileBytes(ByteNumber + 2) * 65536) + (CLng(m_FileBytes(ByteNumber + 3)) * 16777216)

        'Increment global byte counter by 4.  ByteNumber begins a zero.
        ByteNumber += 4

        'Return result.
        Return (result)
    End Function

    ''' <summary>
    ''' Reads ByteCount bytes from the cursor, one character per byte through Chr, and then advances
    ''' the cursor by ByteCount. A count of 0 returns an empty string and leaves the cursor
    ''' unchanged. Each byte is indexed directly, so the count must not run past the end of
    ''' m_FileBytes.
    ''' </summary>
    Private Function ReadString(ByVal ByteCount As Integer) As String
        'Returns string data stored in binary file.
        'Accepts 1 argument: Integer ByteCount = number of bytes to read/convert.
        'Returns String of converted characters.

        'Local variables.
        Dim result As String = ""
        Dim i As Integer

        For i = 0 To ByteCount - 1
            ' Chr maps values above 127 through the system ANSI code page, which matches Asc in
            ' WriteString.
            result += Chr(m_FileBytes(ByteNumber + i))
        Next
        ByteNumber += ByteCount

        'Check for out-of-bounds error.
        If ByteNumber > m_TotalBytes Then
        End If

        Return (result)
    End Function

    ''' <summary>
    ''' Rewrites models.lst in the application folder with one line for each file found in the
    ''' defaults subfolder, for ReadModelNames to read back. OpenMode.Output truncates any existing
    ''' list, so files removed from the folder drop out.
    ''' </summary>
    Public Sub GetConfigFileNames()
        'Writes the names of all files in the defaults folder to models.lst.

        'Open models.lst for enumeration.
        Dim ModelLst As String = My.Application.Info.DirectoryPath + "\models.lst"
        ' FreeFile supplies an unused file number for the FileOpen, WriteLine and FileClose calls.
        Dim FileNumber As Int64 = FreeFile()
        FileOpen(FileNumber, ModelLst, OpenMode.Output)

        'Add all files found to list.
        Dim ConfigFile As String = Dir(My.Application.Info.DirectoryPath + "\defaults\", FileAttribute.Normal)
        ' Dir with a path returns the first match, and Dir() without arguments continues the same
        ' search, so the loop stops once the listing runs out.
        Do Until Len(ConfigFile) <= 0
            If (ConfigFile = ".") Or (ConfigFile = "..") Then
            Else
                ' WriteLine encloses the string in double quotes, which is why ReadModelNames
                ' strips the first and last character of each line.
                WriteLine(FileNumber, ConfigFile)
            End If
            ConfigFile = Dir()
        Loop

        'Close models.lst.
        FileClose(FileNumber)
    End Sub

    ''' <summary>
    ''' Requires the models.lst written by GetConfigFileNames. For each listed file it reparses that
    ''' file through FileBytes and stores the file name and its Model text at the line's index.
    ''' Afterwards every other field holds the last file's values. An empty list leaves both arrays
    ''' Nothing and NumberOfFiles 0.
    ''' </summary>
    Public Sub ReadModelNames()
        'Fills ModelFilename() and ModelTitle().

        'Declare local variables.
        Dim LineCounter As Integer
        Dim LineData As String
        Dim configbytes() As Byte

        Using Reader As New Microsoft.VisualBasic.FileIO.TextFieldParser(My.Application.Info.DirectoryPath + "\models.lst")

            Do Until Reader.EndOfData

                'Count lines = models.
                LineCounter = Reader.LineNumber

                'Read line from file and strip leading and trailing " marks.
                LineData = Reader.ReadLine
                ' A quoted line of length 7 becomes Mid(line, 2, 5), the five characters between
                ' the quotes. A line shorter than two characters gives a negative length, and Mid
                ' raises an error.
                LineData = Mid(LineData, 2, LineData.Length - 2)

                'Read ezl/ezd file from allocated space.
                configbytes = Me.FileBytes(My.Application.Info.DirectoryPath + "\defaults\" + LineData)

                'Redimension model filename and title variables.
                ReDim Preserve m_ModelFilename(LineCounter)
                ReDim Preserve m_ModelTitle(LineCounter)

                'Set new model filename and string.
                m_ModelFilename(LineCounter) = LineData
                ' Model comes from the parse FileBytes just ran, so it is empty for files whose
                ' Type is not 1 or 5.
                m_ModelTitle(LineCounter) = Me.Model

            Loop

        End Using

        'Set NumberOfFiles.
        m_NumberOfFiles = LineCounter
    End Sub

    ''' <summary>
    ''' Serializes the fields in the parser's order into m_BytesToFile and returns it. The function
    ''' is declared without As, so callers receive the array typed as Object. It writes the five
    ''' polarity words for every MajorVersion and stores the scalar fields as they are, with no
    ''' rescaling.
    ''' </summary>
    Public Function SaveData()
        'Saves all data variables to binary array.

        'Local variables.
        Dim i As Integer

        'Reset checksum.
        m_Checksum = 0

        'Reset byte counter.
        ByteNumber = 0

        'Genesis Files.
        DataToBytes(m_MajorVersion)
        DataToBytes(m_MinorVersion)
        DataToBytes(m_DataLength)
        DataToBytes(m_EOHPtr)
        ' m_Checksum was zeroed above, so the checksum word goes out as four zero bytes and adds
        ' nothing to the sum computed later. Only then are its low two bytes patched in.
        DataToBytes(m_Checksum)
        DataToBytes(m_Type)
        If (m_Type = 1) Or (m_Type = 5) Then
            DataToBytes(m_ModelLength)
            ' Writes exactly m_ModelLength characters of m_Model. Any characters beyond that count
            ' are not written.
            WriteString(m_ModelLength, m_Model)
        End If
        DataToBytes(m_SleepTimer)
        DataToBytes(m_SingulateSlug)
        DataToBytes(m_ZoneOutputMode)
        DataToBytes(m_JamProtection)
        DataToBytes(m_DiffuseSensitivity)
        DataToBytes(m_ZoneOperatingMode)
        DataToBytes(m_SensorConfiguration)
        DataToBytes(m_ZoneStopMode)
        DataToBytes(m_AccumulationDelay)
        DataToBytes(m_LoadingTimer)
        DataToBytes(m_UnloadingTimer)
        DataToBytes(m_AuxInMode)
        DataToBytes(m_AuxOutMode)
        DataToBytes(m_TransOutPolarity)
        DataToBytes(m_BlockedStoppedPolarity)
        DataToBytes(m_LogicOutPolarity)
        DataToBytes(m_AuxOutPolarity)
        DataToBytes(m_ZoneStopPolarity)

        For i = 0 To 3
            DataToBytes(m_SetMask(i))
            DataToBytes(m_SetPattern(i))
            DataToBytes(m_ClearMask(i))
            DataToBytes(m_ClearPattern(i))
            DataToBytes(m_StateMask(i))
            DataToBytes(m_StatePattern(i))
            DataToBytes(m_OutDelay(i))
            DataToBytes(m_OutState(i))
            DataToBytes(m_Flags(i))
            DataToBytes(m_Timer(i))
        Next

        For i = 0 To 7
            DataToBytes(m_IOP(i))
        Next

        'Smart sensor variables, diverts...
        If (m_Type = 4) Or (m_Type = 5) Then

            'Length of large zone and slug used for singulation.
            DataToBytes(m_ZoneLength)
            'Sleep timer code for ezl's.
            DataToBytes(m_SpeedCode)
            'DivertID mask and ID.
            'Four (4) selectable inputs total (0-3)
            'Div = 2, + 4 * SSR
            'Div = 3, SSL + 4 * SSR
            'Div = 4, + 4 * SSL + 4 * SSR
            For i = 0 To 3
                DataToBytes(m_DivertIDMask(i))
                DataToBytes(m_DivertID(i))
            Next

            'Three (3) IOP's total (0-2) for smart sensors/diverts.
            'Set Mask:
            For i = 0 To 2
                DataToBytes(m_InputSelectRegister1(i))
                DataToBytes(m_InputSelectRegister2(i))
                DataToBytes(m_OutputSelectRegister1(i))
                DataToBytes(m_OutputSelectRegister2(i))
                DataToBytes(m_TSetMask(i))
                DataToBytes(m_TSetPattern(i))
                DataToBytes(m_TClearMask(i))
                DataToBytes(m_TClearPattern(i))
                DataToBytes(m_TStateMask(i))
                DataToBytes(m_TStatePattern(i))
                DataToBytes(m_TOutDelay(i))
                DataToBytes(m_TOutState(i))
                DataToBytes(m_TFlags(i))
                DataToBytes(m_TTimer(i))
            Next

            'Smart sensor variables, non-diverts...
            DataToBytes(m_IOPOperationMode)
            DataToBytes(m_ForceIOP)
            DataToBytes(m_ChanAPolarity)
            DataToBytes(m_ChanBPolarity)
        End If

        'Resize output array by dropping the last byte.
        ReDim Preserve m_BytesToFile(m_BytesToFile.GetUpperBound(0) - 1)

        'Calculate checksums.  Must do this when all data is final.
        'Checksum considers all data to the last byte.
        For i = 0 To m_BytesToFile.GetUpperBound(0)
            ' The sum covers every output byte while the checksum word is still zero. It therefore
            ' equals what the parser computes for a file written here after dropping bytes 16 and
            ' 17.
            m_Checksum += m_BytesToFile(i)
        Next

        'Store checksum values.  Must have all data variables loaded.
        m_BytesToFile(16) = m_Checksum And &HFF                   'Add low byte.
        ' Example: a sum of 1021 (hex 03FD) stores 253 at offset 16 and 3 at offset 17. Bits above
        ' the low 16 are masked off, so a sum of 65536 or more keeps only its low two bytes. Bytes
        ' 18 and 19 stay 0.
        m_BytesToFile(17) = (m_Checksum And &HFF00) / 256       'Add high byte.

        'Return array.
        Return m_BytesToFile
    End Function

    ''' <summary>
    ''' Appends WriteValue at the cursor as four little-endian bytes, the reverse of AddBytes, and
    ''' advances the cursor by 4. Example: 528 gives 528 And 255 = 16, then 512 / 256 = 2, then 0
    ''' and 0. Each mask isolates one byte before the division, so every quotient is a whole number
    ''' that fits a Byte.
    ''' </summary>
    Private Sub DataToBytes(ByVal WriteValue As Double)
        'Stores bytes.

        'Resize array and truncate data if necessary.
        ReDim Preserve m_BytesToFile(ByteNumber + 4)

        m_BytesToFile(ByteNumber) = (WriteValue) And (&HFF)                     'Write low byte.
        m_BytesToFile(ByteNumber + 1) = ((WriteValue) And (&HFF00)) / 256       'Write high byte 1.
        m_BytesToFile(ByteNumber + 2) = ((WriteValue) And (&HFF0000)) / 65536   'High byte 2.
        m_BytesToFile(ByteNumber + 3) = ((WriteValue) And (&HFF000000)) / 16777216  'High byte 3.

        'Increment byteNumber.
        ByteNumber += 4
    End Sub

    ''' <summary>
    ''' Writes the first StringLength characters of StringData at the cursor, one byte each via Asc,
    ''' and then advances the cursor by StringLength. StringData must hold at least that many
    ''' characters, because Mid past the end returns an empty string and Asc of it raises an error.
    ''' The spare slot left by the re-dimension is resized away by the next DataToBytes call.
    ''' </summary>
    Private Sub WriteString(ByVal StringLength As Double, ByVal StringData As String)
        'Writes string to binary.

        'Resize array.
        ReDim Preserve m_BytesToFile(ByteNumber + StringLength)

        'Write data.
        Dim j As Integer
        For j = 0 To StringLength - 1
            m_BytesToFile(ByteNumber + j) = Asc(Mid(StringData, j + 1, 1))
        Next

        ByteNumber += StringLength
    End Sub

End Class
