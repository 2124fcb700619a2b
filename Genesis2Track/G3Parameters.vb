''' <summary>
''' Holds a controller's configuration parameters and converts them to and from the byte frames
''' exchanged with it. GetParameterInfo sends a two-byte request through ZoneController.SendReceive
''' and, on an accepted reply, LoadParameterData unpacks the bytes into the properties.
''' WriteParameterInfo builds the outgoing frame from the same properties through WriteParameters
''' and sends it by the same route. Several small fields are bit-packed into bytes 3 and 4, followed
''' by up to four sets of mask, pattern, output and timer values. Only the first set travels unless
''' the size byte is 50, so values loaded from a controller can be edited and written back.
''' </summary>
Public Class G3Parameters
    ''' <summary>
    ''' Raw copy of the last accepted reply, resized to its length by LoadParameterData; every field
    ''' is decoded from it by position.
    ''' </summary>
    Protected m_ParameterBytes() As Byte

    'details contained in G2 Parameters memo
    Protected m_SizeByte As Byte

    ''' <summary>
    ''' These four share frame byte 3: SingulateSlug in bits 0-1, AccumulationDelay in bits 2-3,
    ''' ZoneOutputMode in bit 4 and JamProtection in bit 5.
    ''' </summary>
    Protected m_SingulateSlug As Integer
    Protected m_AccumulationDelay As Integer
    Protected m_ZoneOutputMode As Integer
    Protected m_JamProtection As Integer
    ''' <summary>
    ''' SensorConfiguration, ZoneOperatingMode and DiffuseSensitivity share byte 4 in bits 0-1, bit
    ''' 2 and bits 4-7.
    ''' </summary>
    Protected m_SensorConfiguration As Integer

    Protected m_ZoneOperatingMode As Integer
    Protected m_DiffuseSensitivity As Integer
    ''' <summary>
    ''' SleepTimer through LoadingTimer each fill one whole byte, 5 to 8, so they must stay within 0
    ''' to 255 for CByte to accept them when writing.
    ''' </summary>
    Protected m_SleepTimer As Integer
    Protected m_UnloadingTimer As Integer
    Protected m_ZoneStopMode As Integer
    Protected m_LoadingTimer As Integer
    ''' <summary>
    ''' Per-set arrays indexed 0 to 3: set 0 always sits in bytes 9-19, while sets 1 to 3 appear
    ''' only in the long frame, 11 bytes per set from byte 20.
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
    Protected m_TimerHigh(3) As Byte
    Protected m_TimerLow(3) As Byte
    ''' <summary>
    ''' Each timer goes on the wire as two bytes, low byte first, and only its lower 16 bits are
    ''' kept.
    ''' </summary>
    Protected m_Timer(3) As Integer


    Protected m_ParameterRequest(1) As Byte
    Private ReadOnly Property ParameterRequest() As Byte()
        Get
            ' The request is a space followed by byte 1 with no payload, and it is rebuilt in the
            ' shared buffer on every read.
            m_ParameterRequest(0) = Asc(" ")
            m_ParameterRequest(1) = Asc(Chr(&H1))
            Return m_ParameterRequest
        End Get
    End Property

    ''' <summary>
    ''' Buffer sized for the long frame, indices 0 to 52; WriteParameters resizes it on every read.
    ''' </summary>
    Protected m_WriteParameters(52) As Byte
    Public ReadOnly Property WriteParameters() As Byte()
        Get
            m_WriteParameters(0) = Asc("!")
            m_WriteParameters(1) = Asc(Chr(&H1))
            m_WriteParameters(2) = SizeByte
            ' Packs four fields into one byte by multiplying each by its bit weight. Example:
            ' SingulateSlug 2, AccumulationDelay 1, ZoneOutputMode 1 and JamProtection 0 give 2 +
            ' 4 + 16 = 22. A value wider than its bits spills into the next field, and a sum above
            ' 255 makes CByte throw an OverflowException.
            m_WriteParameters(3) = CByte(SingulateSlug + AccumulationDelay * 4 + _
                ZoneOutputMode * 16 + JamProtection * 32)
            ' Same packing for byte 4: SensorConfiguration 1, ZoneOperatingMode 1 and
            ' DiffuseSensitivity 3 give 1 + 4 + 48 = 53.
            m_WriteParameters(4) = CByte(SensorConfiguration + ZoneOperatingMode * 4 + _
                DiffuseSensitivity * 16)
            m_WriteParameters(5) = CByte(SleepTimer)
            m_WriteParameters(6) = CByte(UnloadingTimer)
            m_WriteParameters(7) = CByte(ZoneStopMode)
            m_WriteParameters(8) = CByte(LoadingTimer)
            m_WriteParameters(9) = SetMask(0)
            m_WriteParameters(10) = SetPattern(0)
            m_WriteParameters(11) = ClearMask(0)
            m_WriteParameters(12) = ClearPattern(0)
            m_WriteParameters(13) = StateMask(0)
            m_WriteParameters(14) = StatePattern(0)
            m_WriteParameters(15) = OutDelay(0)
            m_WriteParameters(16) = OutState(0)
            m_WriteParameters(17) = Flags(0)
            ' Splits Timer(0): 4660 (&H1234) gives high byte 18 and low byte 52, with the low byte
            ' placed first at index 18. Masking off the low byte first keeps the division exact,
            ' so CByte has nothing to round.
            m_TimerHigh(0) = CByte((Timer(0) And &HFF00) / 256)
            m_TimerLow(0) = CByte(Timer(0) And &HFF)
            m_WriteParameters(18) = m_TimerLow(0)
            m_WriteParameters(19) = m_TimerHigh(0)
            ' In the long form the size byte counts the payload after the three header bytes, 17 +
            ' 3 × 11 = 50, so the frame spans indices 0 to 52. Any other value sends only bytes 0
            ' to 19.
            If m_SizeByte = 50 Then
                ' Restores the full length if an earlier read shrank the buffer to 20 bytes;
                ' Preserve keeps the bytes 0 to 19 just written.
                ReDim Preserve m_WriteParameters(52)
                For i As Integer = 0 To 2
                    ' Set i+1 starts at 20 + 11 × i, so set 3 (i = 2) ends at 30 + 22 = 52, the
                    ' last index.
                    m_WriteParameters(20 + 11 * i) = SetMask(i + 1)
                    m_WriteParameters(21 + 11 * i) = SetPattern(i + 1)
                    m_WriteParameters(22 + 11 * i) = ClearMask(i + 1)
                    m_WriteParameters(23 + 11 * i) = ClearPattern(i + 1)
                    m_WriteParameters(24 + 11 * i) = StateMask(i + 1)
                    m_WriteParameters(25 + 11 * i) = StatePattern(i + 1)
                    m_WriteParameters(26 + 11 * i) = OutDelay(i + 1)
                    m_WriteParameters(27 + 11 * i) = OutState(i + 1)
                    m_WriteParameters(28 + 11 * i) = Flags(i + 1)
                    m_TimerHigh(i + 1) = CByte((Timer(i + 1) And &HFF00) / 256)
                    m_TimerLow(i + 1) = CByte(Timer(i + 1) And &HFF)
                    m_WriteParameters(29 + 11 * i) = m_TimerLow(i + 1)
                    m_WriteParameters(30 + 11 * i) = m_TimerHigh(i + 1)
                Next
            Else
                ' Truncates to 20 bytes so a short frame carries nothing from an earlier long one.
                ReDim Preserve m_WriteParameters(19)
            End If
            ' The same array instance is returned on every call, so a caller holding an earlier
            ' result sees it change.
            Return m_WriteParameters
        End Get
    End Property

    ''' <summary>
    ''' Not checked here; its value only selects the frame length in WriteParameters and
    ''' LoadParameterData.
    ''' </summary>
    Public Property SizeByte() As Byte
        Get
            Return m_SizeByte
        End Get
        Set(ByVal Value As Byte)
            m_SizeByte = Value
        End Set
    End Property
    Public Property SingulateSlug() As Integer
        Get
            Return m_SingulateSlug
        End Get
        Set(ByVal Value As Integer)
            m_SingulateSlug = Value
        End Set
    End Property

    Public Property AccumulationDelay() As Integer
        Get
            Return m_AccumulationDelay
        End Get
        Set(ByVal Value As Integer)
            m_AccumulationDelay = Value
        End Set
    End Property

    Public Property ZoneOutputMode() As Integer
        Get
            Return m_ZoneOutputMode
        End Get
        Set(ByVal Value As Integer)
            m_ZoneOutputMode = Value
        End Set
    End Property

    Public Property JamProtection() As Integer
        Get
            Return m_JamProtection
        End Get
        Set(ByVal Value As Integer)
            m_JamProtection = Value
        End Set
    End Property

    Public Property SensorConfiguration() As Integer
        Get
            Return m_SensorConfiguration
        End Get
        Set(ByVal Value As Integer)
            m_SensorConfiguration = Value
        End Set
    End Property

    Public Property ZoneOperatingMode() As Integer
        Get
            Return m_ZoneOperatingMode
        End Get
        Set(ByVal Value As Integer)
            m_ZoneOperatingMode = Value
        End Set
    End Property

    Public Property DiffuseSensitivity() As Integer
        Get
            Return m_DiffuseSensitivity
        End Get
        Set(ByVal Value As Integer)
            m_DiffuseSensitivity = Value
        End Set
    End Property

    Public Property SleepTimer() As Integer
        Get
            Return m_SleepTimer
        End Get
        Set(ByVal Value As Integer)
            m_SleepTimer = Value
        End Set
    End Property

    Public Property UnloadingTimer() As Integer
        Get
            Return m_UnloadingTimer
        End Get
        Set(ByVal Value As Integer)
            m_UnloadingTimer = Value
        End Set
    End Property

    Public Property ZoneStopMode() As Integer
        Get
            Return m_ZoneStopMode
        End Get
        Set(ByVal Value As Integer)
            m_ZoneStopMode = Value
        End Set
    End Property

    Public Property LoadingTimer() As Integer
        Get
            Return m_LoadingTimer
        End Get
        Set(ByVal Value As Integer)
            m_LoadingTimer = Value
        End Set
    End Property

    ''' <summary>
    ''' Array properties hand out the internal arrays themselves, so SetMask(0) = x in
    ''' LoadParameterData writes through the getter into m_SetMask. An array assigned through a
    ''' setter needs four elements when SizeByte is 50, otherwise at least one.
    ''' </summary>
    Public Property SetMask() As Byte()
        Get
            Return m_SetMask
        End Get
        Set(ByVal Value As Byte())
            m_SetMask = Value
        End Set
    End Property

    Public Property SetPattern() As Byte()
        Get
            Return m_SetPattern
        End Get
        Set(ByVal Value As Byte())
            m_SetPattern = Value
        End Set
    End Property

    Public Property ClearMask() As Byte()
        Get
            Return m_ClearMask
        End Get
        Set(ByVal Value As Byte())
            m_ClearMask = Value
        End Set
    End Property

    Public Property ClearPattern() As Byte()
        Get
            Return m_ClearPattern
        End Get
        Set(ByVal Value As Byte())
            m_ClearPattern = Value
        End Set
    End Property

    Public Property StateMask() As Byte()
        Get
            Return m_StateMask
        End Get
        Set(ByVal Value As Byte())
            m_StateMask = Value
        End Set
    End Property

    Public Property StatePattern() As Byte()
        Get
            Return m_StatePattern
        End Get
        Set(ByVal Value As Byte())
            m_StatePattern = Value
        End Set
    End Property

    Public Property OutDelay() As Byte()
        Get
            Return m_OutDelay
        End Get
        Set(ByVal Value As Byte())
            m_OutDelay = Value
        End Set
    End Property

    Public Property OutState() As Byte()
        Get
            Return m_OutState
        End Get
        Set(ByVal Value As Byte())
            m_OutState = Value
        End Set
    End Property

    Public Property Flags() As Byte()
        Get
            Return m_Flags
        End Get
        Set(ByVal Value As Byte())
            m_Flags = Value
        End Set
    End Property

    Public Property Timer() As Integer()
        Get
            Return m_Timer
        End Get
        Set(ByVal Value As Integer())
            m_Timer = Value
        End Set
    End Property

    Private Sub LoadParameterData(ByVal ReturnByteData() As Byte)
        ' The reply must reach index 19, or index 52 when byte 2 is &H32, or indexing below
        ' throws.
        ReDim m_ParameterBytes(ReturnByteData.GetUpperBound(0))
        For i As Integer = 0 To ReturnByteData.GetUpperBound(0)
            m_ParameterBytes(i) = ReturnByteData(i)
        Next

        SizeByte = m_ParameterBytes(2)
        ' Reverses the packing in WriteParameters: for byte 3 = 22, And &H3 gives 2, (22 And &HC)
        ' / 4 gives 1, (22 And &H10) / 16 gives 1 and And &H20 gives 0.
        SingulateSlug = m_ParameterBytes(3) And &H3
        AccumulationDelay = CInt((m_ParameterBytes(3) And &HC) / 4)
        ZoneOutputMode = CInt((m_ParameterBytes(3) And &H10) / 16)
        JamProtection = CInt((m_ParameterBytes(3) And &H20) / 32)

        SensorConfiguration = m_ParameterBytes(4) And &H3
        ZoneOperatingMode = CInt((m_ParameterBytes(4) And &H4) / 4)
        ' Bit 3 of byte 4 is not read, so writing these values back leaves it clear.
        DiffuseSensitivity = CInt((m_ParameterBytes(4) And &HF0) / 16)

        SleepTimer = m_ParameterBytes(5)
        UnloadingTimer = m_ParameterBytes(6)
        ZoneStopMode = m_ParameterBytes(7)
        LoadingTimer = m_ParameterBytes(8)

        SetMask(0) = m_ParameterBytes(9)
        SetPattern(0) = m_ParameterBytes(10)
        ClearMask(0) = m_ParameterBytes(11)
        ClearPattern(0) = m_ParameterBytes(12)
        StateMask(0) = m_ParameterBytes(13)
        StatePattern(0) = m_ParameterBytes(14)
        OutDelay(0) = m_ParameterBytes(15)
        OutState(0) = m_ParameterBytes(16)
        Flags(0) = m_ParameterBytes(17)
        m_TimerLow(0) = m_ParameterBytes(18)
        m_TimerHigh(0) = m_ParameterBytes(19)
        ' Rebuilds the 16-bit value: high 18 and low 52 give 18 × 256 + 52 = 4660.
        Timer(0) = m_TimerHigh(0) * 256 + m_TimerLow(0)

        ' &H32 is the same 50 tested in WriteParameters; for a short reply, sets 1 to 3 keep their
        ' earlier values.
        If m_SizeByte = &H32 Then
            For i As Integer = 0 To 2
                SetMask(i + 1) = m_ParameterBytes(20 + 11 * i)
                SetPattern(i + 1) = m_ParameterBytes(21 + 11 * i)
                ClearMask(i + 1) = m_ParameterBytes(22 + 11 * i)
                ClearPattern(i + 1) = m_ParameterBytes(23 + 11 * i)
                StateMask(i + 1) = m_ParameterBytes(24 + 11 * i)
                StatePattern(i + 1) = m_ParameterBytes(25 + 11 * i)
                OutDelay(i + 1) = m_ParameterBytes(26 + 11 * i)
                OutState(i + 1) = m_ParameterBytes(27 + 11 * i)
                Flags(i + 1) = m_ParameterBytes(28 + 11 * i)
                m_TimerLow(i + 1) = m_ParameterBytes(29 + 11 * i)
                m_TimerHigh(i + 1) = m_ParameterBytes(30 + 11 * i)
                Timer(i + 1) = m_TimerHigh(i + 1) * 256 + m_TimerLow(i + 1)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Asks the controller for its parameters and fills the properties on success; the two
    ''' addresses are passed on only in remote mode.
    ''' </summary>
    Public Function GetParameterInfo(ByVal LocalAddress As Integer, _
ByVal RemoteAddress As Integer) As Boolean
        'parameters are requested
        m_ParameterRequest = ParameterRequest
        ' RemoteMode picks the route: AccessRemoteController receives both addresses, while
        ' QueryDevice receives only the frame.
        With ZoneController.SendReceive
            If ZoneController.RemoteMode Then
                .ReturnBytesNew = .AccessRemoteController(m_ParameterRequest, _
                LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(m_ParameterRequest)
            End If

            ' A reply is accepted only when neither timeout flag is set and neither of its first
            ' two bytes is &HFF. On failure a message box is shown and the properties keep their
            ' earlier values.
            If Not .ReadTimeOut And Not .RemoteTimeOut _
                And Not (.ReturnBytesNew(0) = &HFF) _
                And Not (.ReturnBytesNew(1) = &HFF) Then
                LoadParameterData(.ReturnBytesNew)
                Return True
            Else
                MessageBox.Show("Didn't receive any data from Controller (Parameters)")
                Return False
            End If
        End With
    End Function


    ''' <summary>
    ''' Sends the frame built by WriteParameters, so every property must be in range first. The
    ''' controller's answer is judged by the same test as in GetParameterInfo, and its contents are
    ''' otherwise ignored.
    ''' </summary>
    Public Function WriteParameterInfo(ByVal LocalAddress As Integer, _
        ByVal RemoteAddress As Integer) As Boolean
        m_WriteParameters = WriteParameters
        With ZoneController.SendReceive
            If ZoneController.RemoteMode Then
                .ReturnBytesNew = .AccessRemoteController(m_WriteParameters, _
                LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(m_WriteParameters)
            End If

            If Not .ReadTimeOut And Not .RemoteTimeOut _
            And Not (.ReturnBytesNew(0) = &HFF) _
            And Not (.ReturnBytesNew(1) = &HFF) Then
                'then user has successfully entered selected standard parameters
                MessageBox.Show("Parameters were successfully written to the " & _
                "controller", "Standard Parameters")
                ' True only confirms that an accepted reply arrived; the properties are not
                ' reloaded from the controller.
                Return True
            Else
                MessageBox.Show("Didn't receive any data from Controller")
                Return False
            End If
        End With
    End Function

End Class
