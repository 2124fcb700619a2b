''' <summary>
''' Holds a controller's configuration, decodes it from the controller's configuration reply and
''' encodes each setting into its own write packet. GetConfigInfo sends a two-byte request through
''' ZoneController.SendReceive, directly or by the remote route, and on a good reply LoadConfigData
''' unpacks bit fields into the protected fields behind the public properties. To write, a caller
''' sets a property, then calls the matching Write...Info function, whose packet property copies
''' that field into a reused buffer laid out as '!', setting code, data byte count, data. An
''' exchange is good only when no timeout flag is set and neither of the first two reply bytes is
''' &amp;HFF.
''' </summary>
Public Class Configuration
    ''' <summary>
    ''' Private copy of the whole last good configuration reply, sized to match it by
    ''' LoadConfigData; it stays Nothing until GetConfigInfo first succeeds.
    ''' </summary>
    Protected m_ConfigBytes() As Byte
    Protected m_SizeByte As Byte
    Protected m_DeviceAddress As Long
    ''' <summary>
    ''' Reply bytes 5 and 6 land here in order, and WriteAppCodeByte sends them back in that same
    ''' order.
    ''' </summary>
    Protected m_AppCodeByte(1) As Byte       '2 bytes
    Protected m_AuxOutMode As Integer
    Protected m_ZoneStopPolarity As Integer
    Protected m_CloneProtection As Integer
    Protected m_AuxInMode As Integer
    Protected m_AuxOutPolarity As Integer
    Protected m_TransOutPolarity As Integer
    Protected m_BlockedStoppedPolarity As Integer
    Protected m_LogicOutPolarity As Integer
    ''' <summary>
    ''' Eight 4-bit values, two per reply byte from bytes 9 to 12; each must stay within 0 to 15 for
    ''' WriteIOP to pack it back into a single nibble.
    ''' </summary>
    Protected m_IOP(7) As Integer
    ''' <summary>
    ''' Two-byte request with a space as lead byte instead of the '!' that every write uses, and
    ''' with no count or data bytes; the reply it draws is what LoadConfigData decodes.
    ''' </summary>
    Private ReadOnly Property ConfigRequest() As Byte()
        Get
            m_ConfigRequest(0) = Asc(" ")
            m_ConfigRequest(1) = 3
            Return m_ConfigRequest
        End Get
    End Property
    ''' <summary>
    ''' Single-setting layout shared by most packet properties: '!', a setting code (3 here), a
    ''' count of 1, then the field value. A property declared without a type returns Object, which
    ''' the caller's Byte() variable converts back to the array.
    ''' </summary>
    Private ReadOnly Property WriteAuxInMode
        Get
            m_WriteAuxInMode(0) = Asc("!")
            m_WriteAuxInMode(1) = 3
            m_WriteAuxInMode(2) = 1
            ' The field is read when the packet is built, not when the property is set, so the
            ' packet carries whatever AuxInMode holds when WriteAuxInModeInfo runs. A value
            ' outside 0 to 255 throws an OverflowException on this byte assignment.
            m_WriteAuxInMode(3) = m_AuxInMode
            Return m_WriteAuxInMode
        End Get
    End Property
    ''' <summary>
    ''' Setting code 4; LoadConfigData reads this flag from bit 0 of reply byte 8, so only 0 and 1
    ''' round-trip.
    ''' </summary>
    Private ReadOnly Property WriteCloneProtection
        Get
            ' Each get refills and returns this same field array rather than a new one, so a later
            ' get overwrites a packet a caller still holds.
            m_WriteCloneProtection(0) = Asc("!")
            m_WriteCloneProtection(1) = 4
            m_WriteCloneProtection(2) = 1
            m_WriteCloneProtection(3) = m_CloneProtection
            Return m_WriteCloneProtection
        End Get
    End Property
    ''' <summary>
    ''' Setting code 5 with four data bytes, the reverse of the nibble unpacking in LoadConfigData.
    ''' </summary>
    Private ReadOnly Property WriteIOP
        Get
            m_WriteIOP(0) = Asc("!")
            m_WriteIOP(1) = 5
            m_WriteIOP(2) = 4
            ' Even index goes in the low nibble, odd index in the high one: IOP(0) = 3 and IOP(1)
            ' = 2 give 3 + 2 * 16 = 35 (&H23). An odd-index value of 16 or more pushes the sum
            ' past 255 and the byte assignment throws.
            m_WriteIOP(3) = m_IOP(0) + (m_IOP(1) * 16)
            m_WriteIOP(4) = m_IOP(2) + (m_IOP(3) * 16)
            m_WriteIOP(5) = m_IOP(4) + (m_IOP(5) * 16)
            m_WriteIOP(6) = m_IOP(6) + (m_IOP(7) * 16)
            Return m_WriteIOP
        End Get
    End Property
    ''' <summary>
    ''' Setting code 6; read back from bit 4 of reply byte 8, so 0 or 1.
    ''' </summary>
    Private ReadOnly Property WriteAuxOutPolarity
        Get
            m_WriteAuxOutPolarity(0) = Asc("!")
            m_WriteAuxOutPolarity(1) = 6
            m_WriteAuxOutPolarity(2) = 1
            m_WriteAuxOutPolarity(3) = m_AuxOutPolarity
            Return m_WriteAuxOutPolarity
        End Get
    End Property
    ''' <summary>
    ''' Setting code 7; read back from bit 5 of reply byte 8.
    ''' </summary>
    Private ReadOnly Property WriteTransOutPolarity
        Get
            m_WriteTransOutPolarity(0) = Asc("!")
            m_WriteTransOutPolarity(1) = 7
            m_WriteTransOutPolarity(2) = 1
            m_WriteTransOutPolarity(3) = m_TransOutPolarity
            Return m_WriteTransOutPolarity
        End Get
    End Property
    ''' <summary>
    ''' Setting code 8; read back from bit 6 of reply byte 8.
    ''' </summary>
    Private ReadOnly Property WriteBlockedStoppedPolarity
        Get
            m_WriteBlockedStoppedPolarity(0) = Asc("!")
            m_WriteBlockedStoppedPolarity(1) = 8
            m_WriteBlockedStoppedPolarity(2) = 1
            m_WriteBlockedStoppedPolarity(3) = m_BlockedStoppedPolarity
            Return m_WriteBlockedStoppedPolarity
        End Get
    End Property
    ''' <summary>
    ''' Setting code 9; read back from bit 7 of reply byte 8.
    ''' </summary>
    Private ReadOnly Property WriteLogicOutPolarity
        Get
            m_WriteLogicOutPolarity(0) = Asc("!")
            m_WriteLogicOutPolarity(1) = 9
            m_WriteLogicOutPolarity(2) = 1
            m_WriteLogicOutPolarity(3) = m_LogicOutPolarity
            Return m_WriteLogicOutPolarity
        End Get
    End Property
    ''' <summary>
    ''' Setting code 10; LoadConfigData takes it from bits 4 and 5 of reply byte 7, so loaded values
    ''' run 0 to 3.
    ''' </summary>
    Private ReadOnly Property WriteAuxOutMode
        Get
            m_WriteAuxOutMode(0) = Asc("!")
            m_WriteAuxOutMode(1) = 10
            m_WriteAuxOutMode(2) = 1
            m_WriteAuxOutMode(3) = m_AuxOutMode
            Return m_WriteAuxOutMode
        End Get
    End Property
    ''' <summary>
    ''' Setting code 11 with two data bytes, so the array has five entries and the count byte is 2.
    ''' </summary>
    Private ReadOnly Property WriteAppCodeByte
        Get
            m_WriteAppCodeByte(0) = Asc("!")
            m_WriteAppCodeByte(1) = 11
            m_WriteAppCodeByte(2) = 2
            ' Indexes 0 and 1 are read from whatever array AppCodeByte currently holds, so a
            ' replacement array must have at least two elements.
            m_WriteAppCodeByte(3) = m_AppCodeByte(0)
            m_WriteAppCodeByte(4) = m_AppCodeByte(1)
            Return m_WriteAppCodeByte
        End Get
    End Property
    ''' <summary>
    ''' Setting code 12; read back from bit 6 of reply byte 7, so 0 or 1.
    ''' </summary>
    Private ReadOnly Property WriteZoneStopPolarity
        Get
            m_WriteZoneStopPolarity(0) = Asc("!")
            m_WriteZoneStopPolarity(1) = 12
            m_WriteZoneStopPolarity(2) = 1
            m_WriteZoneStopPolarity(3) = m_ZoneStopPolarity
            Return m_WriteZoneStopPolarity
        End Get
    End Property
    ''' <summary>
    ''' Packet buffers, each sized to three header bytes plus as many data bytes as its count byte
    ''' states; m_WriteIOP(6), for example, holds 3 + 4 = 7 bytes.
    ''' </summary>
    Protected m_ConfigRequest(1) As Byte
    Protected m_WriteIOP(6) As Byte
    Protected m_WriteAuxInMode(3) As Byte
    Protected m_WriteCloneProtection(3) As Byte
    Protected m_WriteAuxOutPolarity(3) As Byte
    Protected m_WriteTransOutPolarity(3) As Byte
    Protected m_WriteBlockedStoppedPolarity(3) As Byte
    Protected m_WriteLogicOutPolarity(3) As Byte
    Protected m_WriteAuxOutMode(3) As Byte
    Protected m_WriteAppCodeByte(4) As Byte
    Protected m_WriteZoneStopPolarity(3) As Byte
    ''' <summary>
    ''' Four IDs taken from reply bytes 13 to 16 on long replies; short replies set them to -1, 0,
    ''' 0, 0.
    ''' </summary>
    Protected m_DivertID(3) As Integer
    ''' <summary>
    ''' Four data bytes, one per divert ID, so the count byte is 4. Each ID must lie in 0 to 255 to
    ''' fit its byte, except the -1 that a short response leaves in the first, which goes out as 255.
    ''' </summary>
    Private ReadOnly Property WriteDivertID
        Get
            m_WriteDivertID(0) = Asc("!")
            m_WriteDivertID(1) = 15
            m_WriteDivertID(2) = 4
            m_WriteDivertID(3) = m_DivertID(0) And &HFF
            ' Unlike index 0 these are not masked, so a value outside 0 to 255 throws an
            ' OverflowException here rather than being cut down to a byte.
            m_WriteDivertID(4) = m_DivertID(1)
            m_WriteDivertID(5) = m_DivertID(2)
            m_WriteDivertID(6) = m_DivertID(3)
            Return m_WriteDivertID
        End Get
    End Property
    Protected m_WriteDivertID(6) As Byte
    ''' <summary>
    ''' Raw reply byte 17, kept only on long replies and zeroed on short ones; bits 0 to 2, 3, 5 and
    ''' 6 are decoded into IOPOperationMode, ForceIOP, ChanAPolarity and ChanBPolarity.
    ''' </summary>
    Protected m_EBlockFlags As Byte
    Protected m_WriteIOPOperationMode(3) As Byte
    ''' <summary>
    ''' Stored as a Byte although the IOPOperationMode property takes an Integer, so setting it
    ''' outside 0 to 255 throws; LoadConfigData only ever puts 0 to 7 here.
    ''' </summary>
    Protected m_IOPOperationMode As Byte
    ''' <summary>
    ''' Setting code 16; after a long reply ForceIOP is 0 or 1 from bit 3 of reply byte 17.
    ''' </summary>
    Private ReadOnly Property WriteForceIOP
        Get
            m_WriteForceIOP(0) = Asc("!")
            m_WriteForceIOP(1) = 16
            m_WriteForceIOP(2) = 1
            m_WriteForceIOP(3) = m_ForceIOP
            Return m_WriteForceIOP
        End Get
    End Property
    ''' <summary>
    ''' Setting code 17, carrying the three-bit mode from the low bits of reply byte 17.
    ''' </summary>
    Private ReadOnly Property WriteIOPOperationMode
        Get
            m_WriteIOPOperationMode(0) = Asc("!")
            m_WriteIOPOperationMode(1) = 17
            m_WriteIOPOperationMode(2) = 1
            m_WriteIOPOperationMode(3) = m_IOPOperationMode
            Return m_WriteIOPOperationMode
        End Get
    End Property
    Protected m_WriteForceIOP(3) As Byte
    ''' <summary>
    ''' The short-reply branch of LoadConfigData does not touch this field, so after a short reply
    ''' it keeps the value it had before.
    ''' </summary>
    Protected m_ForceIOP As Integer
    Protected m_WriteChanAPolarity(3) As Byte
    Protected m_WriteChanBPolarity(3) As Byte
    Protected m_ChanAPolarity As Integer
    Protected m_ChanBPolarity As Integer
    ''' <summary>
    ''' Setting code 18; after a long reply the value is bit 5 of reply byte 17.
    ''' </summary>
    Private ReadOnly Property WriteChanAPolarity
        Get
            m_WriteChanAPolarity(0) = Asc("!")
            m_WriteChanAPolarity(1) = 18
            m_WriteChanAPolarity(2) = 1
            m_WriteChanAPolarity(3) = m_ChanAPolarity
            Return m_WriteChanAPolarity
        End Get
    End Property
    ''' <summary>
    ''' Setting code 19; after a long reply the value is bit 6 of reply byte 17.
    ''' </summary>
    Private ReadOnly Property WriteChanBPolarity
        Get
            m_WriteChanBPolarity(0) = Asc("!")
            m_WriteChanBPolarity(1) = 19
            m_WriteChanBPolarity(2) = 1
            m_WriteChanBPolarity(3) = m_ChanBPolarity
            Return m_WriteChanBPolarity
        End Get
    End Property
    ''' <summary>
    ''' Reply byte 2 after a load; setting it changes only this object, as no write packet here
    ''' carries it.
    ''' </summary>
    Public Property SizeByte As Byte
        Get
            Return m_SizeByte
        End Get
        Set(ByVal Value As Byte)
            m_SizeByte = Value
        End Set
    End Property
    ''' <summary>
    ''' Reply bytes 3 and 4 after a load; like SizeByte, it is not sent by any write packet here.
    ''' </summary>
    Public Property DeviceAddress As Long
        Get
            Return m_DeviceAddress
        End Get
        Set(ByVal value As Long)
            m_DeviceAddress = value
        End Set
    End Property
    ''' <summary>
    ''' Hands out and replaces the array itself, not a copy, so edits through the returned array
    ''' change what WriteAppCodeByte sends, and LoadConfigData overwrites its elements in place.
    ''' </summary>
    Public Property AppCodeByte As Byte()
        Get
            Return m_AppCodeByte
        End Get
        Set(ByVal value() As Byte)
            m_AppCodeByte = value
        End Set
    End Property
    Public Property AuxOutMode As Integer
        Get
            Return m_AuxOutMode
        End Get
        Set(ByVal value As Integer)
            m_AuxOutMode = value
        End Set
    End Property
    Public Property ZoneStopPolarity As Integer
        Get
            Return m_ZoneStopPolarity
        End Get
        Set(ByVal value As Integer)
            m_ZoneStopPolarity = value
        End Set
    End Property
    Public Property CloneProtection As Integer
        Get
            Return m_CloneProtection
        End Get
        Set(ByVal value As Integer)
            m_CloneProtection = value
        End Set
    End Property
    Public Property AuxInMode As Integer
        Get
            Return m_AuxInMode
        End Get
        Set(ByVal value As Integer)
            m_AuxInMode = value
        End Set
    End Property
    Public Property AuxOutPolarity As Integer
        Get
            Return m_AuxOutPolarity
        End Get
        Set(ByVal value As Integer)
            m_AuxOutPolarity = value
        End Set
    End Property
    Public Property TransOutPolarity As Integer
        Get
            Return m_TransOutPolarity
        End Get
        Set(ByVal value As Integer)
            m_TransOutPolarity = value
        End Set
    End Property
    Public Property BlockedStoppedPolarity As Integer
        Get
            Return m_BlockedStoppedPolarity
        End Get
        Set(ByVal value As Integer)
            m_BlockedStoppedPolarity = value
        End Set
    End Property
    Public Property LogicOutPolarity As Integer
        Get
            Return m_LogicOutPolarity
        End Get
        Set(ByVal value As Integer)
            m_LogicOutPolarity = value
        End Set
    End Property
    ''' <summary>
    ''' Shares the array itself; an assigned array needs at least eight elements, because
    ''' LoadConfigData and WriteIOP both index 0 to 7.
    ''' </summary>
    Public Property IOP As Integer()
        Get
            Return m_IOP
        End Get
        Set(ByVal value() As Integer)
            m_IOP = value
        End Set
    End Property
    ''' <summary>
    ''' Shares the array itself; an assigned array needs at least four elements for LoadConfigData
    ''' and WriteDivertID.
    ''' </summary>
    Public Property DivertID As Integer()
        Get
            Return m_DivertID
        End Get
        Set(ByVal value() As Integer)
            m_DivertID = value
        End Set
    End Property
    ''' <summary>
    ''' The Integer is narrowed into a Byte field on set, so values outside 0 to 255 throw.
    ''' </summary>
    Public Property IOPOperationMode As Integer
        Get
            Return m_IOPOperationMode
        End Get
        Set(ByVal value As Integer)
            m_IOPOperationMode = value
        End Set
    End Property
    Public Property ForceIOP As Integer
        Get
            Return m_ForceIOP
        End Get
        Set(ByVal value As Integer)
            m_ForceIOP = value
        End Set
    End Property
    Public Property ChanAPolarity As Integer
        Get
            Return m_ChanAPolarity
        End Get
        Set(ByVal value As Integer)
            m_ChanAPolarity = value
        End Set
    End Property
    Public Property ChanBPolarity As Integer
        Get
            Return m_ChanBPolarity
        End Get
        Set(ByVal value As Integer)
            m_ChanBPolarity = value
        End Set
    End Property
    ''' <summary>
    ''' Decodes a reply of at least 13 bytes, since indexes up to 12 are read unconditionally.
    ''' Replies of 18 or more bytes also fill the divert IDs and the flag-byte settings, and shorter
    ''' ones get the defaults below instead.
    ''' </summary>
    Private Sub LoadConfigData(ByVal ReturnByteData() As Byte)
        Dim i As Integer

        ' ReDim to the reply's upper bound, then an element copy, keeps a private copy that later
        ' changes to the passed array cannot alter.
        ReDim m_ConfigBytes(ReturnByteData.GetUpperBound(0))

        For i = 0 To ReturnByteData.GetUpperBound(0)
            m_ConfigBytes(i) = ReturnByteData(i)
        Next i

        m_SizeByte = m_ConfigBytes(2)
        ' Byte 3 is the low byte: bytes 3 = &H34 and 4 = &H12 give 18 * 256 + 52 = 4660 (&H1234).
        ' The literal 256 is an Integer, so the product does not overflow a Byte.
        m_DeviceAddress = (m_ConfigBytes(4) * 256) + m_ConfigBytes(3)
        m_AppCodeByte(0) = m_ConfigBytes(5)
        m_AppCodeByte(1) = m_ConfigBytes(6)
        ' Masking, then dividing by the mask's lowest bit, shifts the field down; the division is
        ' exact, so the Double converts to a whole number. Byte 7 = &H35 gives &H30 / 16 = 3.
        m_AuxOutMode = (m_ConfigBytes(7) And &H30) / 16         '0000 0000 0011 0000
        m_ZoneStopPolarity = (m_ConfigBytes(7) And &H40) / 64   '0000 0000 0100 0000
        m_CloneProtection = m_ConfigBytes(8) And &H1
        ' Three bits, so AuxInMode comes out 0 to 7; byte 8 = &H0B gives &H0A / 2 = 5, while bit 0
        ' sets CloneProtection to 1.
        m_AuxInMode = (m_ConfigBytes(8) And &HE) / 2            '0000 0000 0000 1110
        m_AuxOutPolarity = (m_ConfigBytes(8) And &H10) / 16     '0000 0000 0001 0000
        m_TransOutPolarity = (m_ConfigBytes(8) And &H20) / 32   '0000 0000 0010 0000
        m_BlockedStoppedPolarity = (m_ConfigBytes(8) And &H40) / 64  '0000 0000 0100 0000
        m_LogicOutPolarity = (m_ConfigBytes(8) And &H80) / 128  '0000 0000 1000 0000
        m_IOP(0) = m_ConfigBytes(9) And &HF
        ' High nibble: byte 9 = &H23 gives IOP(0) = 3 and IOP(1) = &H20 / 16 = 2, the pair
        ' WriteIOP packs back to &H23.
        m_IOP(1) = ((m_ConfigBytes(9) And &HF0) / 16)
        m_IOP(2) = m_ConfigBytes(10) And &HF
        m_IOP(3) = ((m_ConfigBytes(10) And &HF0) / 16)
        m_IOP(4) = m_ConfigBytes(11) And &HF
        m_IOP(5) = ((m_ConfigBytes(11) And &HF0) / 16)
        m_IOP(6) = m_ConfigBytes(12) And &HF
        m_IOP(7) = ((m_ConfigBytes(12) And &HF0) / 16)
        ' An upper bound above 16 means index 17 exists, so this branch needs a reply of at least
        ' 18 bytes.
        If (m_ConfigBytes.GetUpperBound(0)) > 16 Then
            m_DivertID(0) = m_ConfigBytes(13)
            m_DivertID(1) = m_ConfigBytes(14)
            m_DivertID(2) = m_ConfigBytes(15)
            m_DivertID(3) = m_ConfigBytes(16)
            m_EBlockFlags = m_ConfigBytes(17)
            ' Low three bits, 0 to 7; bits 4 and 7 of the flag byte are not decoded into any
            ' field.
            m_IOPOperationMode = (m_EBlockFlags And &H7)
            ' A nonzero masked value converts to True, so each of these flags becomes exactly 0 or
            ' 1 whatever the weight of its bit.
            If (m_EBlockFlags And &H8) Then
                m_ForceIOP = 1
            Else
                m_ForceIOP = 0
            End If
            If (m_EBlockFlags And &H20) Then
                m_ChanAPolarity = 1
            Else
                m_ChanAPolarity = 0
            End If
            If (m_EBlockFlags And &H40) Then 'Bit 6
                m_ChanBPolarity = 1
            Else
                m_ChanBPolarity = 0
            End If
        Else 'Defaults for Genesis refund tracks.
            ' These values replace whatever an earlier long reply loaded, so IDs and channel
            ' polarities do not carry over; ForceIOP is the one flag field left as it was.
            m_DivertID(0) = -1
            m_DivertID(1) = 0
            m_DivertID(2) = 0
            m_DivertID(3) = 0
            m_IOPOperationMode = 0
            m_EBlockFlags = 0
            m_ChanAPolarity = 0
            m_ChanBPolarity = 0
        End If

    End Sub
    ''' <summary>
    ''' Returns True only after a good reply has been decoded; on failure it shows a modal message,
    ''' leaves every field unchanged and returns False. LocalAddress and RemoteAddress matter only
    ''' in remote mode.
    ''' </summary>
    Public Function GetConfigInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        Dim ByteToWrite() As Byte = ConfigRequest

        With ZoneController.SendReceive
            ' RemoteMode picks the route: the remote call passes both addresses along with the
            ' packet, while QueryDevice sends only the packet.
            If ZoneController.RemoteMode Then
                .ReturnBytesNew = .AccessRemoteController(ByteToWrite, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(ByteToWrite)
            End If
            ' And does not short-circuit, so ReturnBytesNew must hold at least two bytes even
            ' after a timeout. A first or second byte of &HFF counts as no reply.
            If (Not .ReadTimeOut) And (Not .RemoteTimeOut) And (Not .ReturnBytesNew(0) = &HFF) And (Not .ReturnBytesNew(1) = &HFF) Then
                LoadConfigData(.ReturnBytesNew)
                Return True
            Else
                MessageBox.Show("Didn't receive any data from Controller")
                Return False
            End If
        End With

    End Function
    ''' <summary>
    ''' Sends the current AuxInMode; the reply is checked only for timeouts and the &amp;HFF marker
    ''' and is not otherwise read. Each Write...Info function below keeps this same send-and-check
    ''' shape and differs only in its packet and message text.
    ''' </summary>
    Public Function WriteAuxInModeInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean 'Returns true or false depending on whether data was received from unit.
        Dim ByteToWrite() As Byte = WriteAuxInMode
        With ZoneController.SendReceive
            If (ZoneController.RemoteMode) Then
                .ReturnBytesNew = .AccessRemoteController(ByteToWrite, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(ByteToWrite)
            End If
            If (Not .ReadTimeOut) And (Not .RemoteTimeOut) And (Not .ReturnBytesNew(0) = &HFF) And (Not .ReturnBytesNew(1) = &HFF) Then
                Return True
            Else
                MessageBox.Show("Didn't receive a good response from Controller (Aux In Mode)")
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' Sends ZoneStopPolarity under setting code 12; set the property first, because the packet
    ''' reads the field at call time.
    ''' </summary>
    Public Function WriteZoneStopPolarityInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean 'Returns true or false depending on whether data was received from unit.
        Dim ByteToWrite() As Byte = WriteZoneStopPolarity
        With ZoneController.SendReceive
            If (ZoneController.RemoteMode) Then
                .ReturnBytesNew = .AccessRemoteController(ByteToWrite, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(ByteToWrite)
            End If
            If (Not .ReadTimeOut) And (Not .RemoteTimeOut) And (Not .ReturnBytesNew(0) = &HFF) And (Not .ReturnBytesNew(1) = &HFF) Then
                Return True
            Else
                MessageBox.Show("Didn't receive a good response from Controller (Zone Stop Polarity)")
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' Sends AuxOutMode under setting code 10; values outside 0 to 255 throw while the packet is
    ''' built, before anything is sent.
    ''' </summary>
    Public Function WriteAuxOutModeInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean 'Returns true or false depending on whether data was received from unit.
        Dim ByteToWrite() As Byte = WriteAuxOutMode
        With ZoneController.SendReceive
            If (ZoneController.RemoteMode) Then
                .ReturnBytesNew = .AccessRemoteController(ByteToWrite, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(ByteToWrite)
            End If
            If (Not .ReadTimeOut) And (Not .RemoteTimeOut) And (Not .ReturnBytesNew(0) = &HFF) And (Not .ReturnBytesNew(1) = &HFF) Then
                Return True
            Else
                MessageBox.Show("Didn't receive a good response from Controller (Aux Out Mode)")
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' Sends AuxOutPolarity under setting code 6.
    ''' </summary>
    Public Function WriteAuxOutPolarityInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        Dim ByteToWrite() As Byte = WriteAuxOutPolarity

        With ZoneController.SendReceive
            If ZoneController.RemoteMode Then
                .ReturnBytesNew = .AccessRemoteController(ByteToWrite, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(ByteToWrite)
            End If

            If (Not .ReadTimeOut) And (Not .RemoteTimeOut) And (Not .ReturnBytesNew(0) = &HFF) And (Not .ReturnBytesNew(1) = &HFF) Then
                Return True
            Else
                MessageBox.Show("Didn't receive any response from Controller")
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' Sends TransOutPolarity under setting code 7.
    ''' </summary>
    Public Function WriteTransOutPolarityInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean 'Returns true or false depending on whether data was received from unit.
        Dim ByteToWrite() As Byte = WriteTransOutPolarity
        With ZoneController.SendReceive
            If (ZoneController.RemoteMode) Then
                .ReturnBytesNew = .AccessRemoteController(ByteToWrite, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(ByteToWrite)
            End If
            If (Not .ReadTimeOut) And (Not .RemoteTimeOut) And (Not .ReturnBytesNew(0) = &HFF) And (Not .ReturnBytesNew(1) = &HFF) Then
                Return True
            Else
                MessageBox.Show("Didn't receive a good response from Controller (Transducer Output Polarity)")
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' Sends BlockedStoppedPolarity under setting code 8.
    ''' </summary>
    Public Function WriteBlockedStoppedPolarityInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean 'Returns true or false depending on whether data was received from unit.
        Dim ByteToWrite() As Byte = WriteBlockedStoppedPolarity
        With ZoneController.SendReceive
            If (ZoneController.RemoteMode) Then
                .ReturnBytesNew = .AccessRemoteController(ByteToWrite, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(ByteToWrite)
            End If
            If (Not .ReadTimeOut) And (Not .RemoteTimeOut) And (Not .ReturnBytesNew(0) = &HFF) And (Not .ReturnBytesNew(1) = &HFF) Then
                Return True
            Else
                MessageBox.Show("Didn't receive a good response from Controller (Blocked Stopped Polarity)")
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' Sends LogicOutPolarity under setting code 9.
    ''' </summary>
    Public Function WriteLogicOutPolarityInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean 'Returns true or false depending on whether data was received from unit.
        Dim ByteToWrite() As Byte = WriteLogicOutPolarity
        With ZoneController.SendReceive
            If (ZoneController.RemoteMode) Then
                .ReturnBytesNew = .AccessRemoteController(ByteToWrite, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(ByteToWrite)
            End If
            If (Not .ReadTimeOut) And (Not .RemoteTimeOut) And (Not .ReturnBytesNew(0) = &HFF) And (Not .ReturnBytesNew(1) = &HFF) Then
                Return True
            Else
                MessageBox.Show("Didn't receive a good response from Controller (Logic Out Polarity)")
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' Sends CloneProtection under setting code 4.
    ''' </summary>
    Public Function WriteCloneProtectionInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean 'Returns true or false depending on whether data was received from unit.
        Dim ByteToWrite() As Byte = WriteCloneProtection
        With ZoneController.SendReceive
            If (ZoneController.RemoteMode) Then
                .ReturnBytesNew = .AccessRemoteController(ByteToWrite, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(ByteToWrite)
            End If
            If (Not .ReadTimeOut) And (Not .RemoteTimeOut) And (Not .ReturnBytesNew(0) = &HFF) And (Not .ReturnBytesNew(1) = &HFF) Then
                Return True
            Else
                MessageBox.Show("Didn't receive a good response from Controller (Clone Protection)")
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' Sends all eight IOP values at once as four packed bytes; one value cannot be written alone,
    ''' so the other seven must already hold the intended values, for example from GetConfigInfo.
    ''' </summary>
    Public Function WriteIOPInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        Dim ByteToWrite() As Byte = WriteIOP

        With ZoneController.SendReceive
            If ZoneController.RemoteMode Then
                .ReturnBytesNew = .AccessRemoteController(ByteToWrite, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(ByteToWrite)
            End If
            If (Not .ReadTimeOut) And (Not .RemoteTimeOut) And (Not .ReturnBytesNew(0) = &HFF) And (Not .ReturnBytesNew(1) = &HFF) Then
                Return True
            Else
                MessageBox.Show("Didn't receive any response from Controller")
                Return False
            End If
        End With
    End Function
#Region "EBlock"
    ''' <summary>
    ''' Sends all four divert IDs in one packet under setting code 15, with the first ID masked to a
    ''' byte and the rest sent as they are.
    ''' </summary>
    Public Function WriteDivertIDInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean 'Returns true or false depending on whether data was received from unit.
        Dim ByteToWrite() As Byte = WriteDivertID
        With ZoneController.SendReceive
            If (ZoneController.RemoteMode) Then
                .ReturnBytesNew = .AccessRemoteController(ByteToWrite, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(ByteToWrite)
            End If
            If (Not .ReadTimeOut) And (Not .RemoteTimeOut) And (Not .ReturnBytesNew(0) = &HFF) And (Not .ReturnBytesNew(1) = &HFF) Then
                Return True
            Else
                MessageBox.Show("Didn't receive a good response from Controller (Divert ID)")
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' Sends ForceIOP under setting code 16.
    ''' </summary>
    Public Function WriteForceIOPInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean 'Returns true or false depending on whether data was received from unit.
        Dim ByteToWrite() As Byte = WriteForceIOP
        With ZoneController.SendReceive
            If (ZoneController.RemoteMode) Then
                .ReturnBytesNew = .AccessRemoteController(ByteToWrite, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(ByteToWrite)
            End If
            If (Not .ReadTimeOut) And (Not .RemoteTimeOut) And (Not .ReturnBytesNew(0) = &HFF) And (Not .ReturnBytesNew(1) = &HFF) Then
                Return True
            Else
                MessageBox.Show("Didn't receive any data from Controller")
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' Sends the IOP operation mode under setting code 17; the Byte field already limits it to 0 to
    ''' 255.
    ''' </summary>
    Public Function WriteIOPOperationModeInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean 'Returns true or false depending on whether data was received from unit.
        Dim ByteToWrite() As Byte = WriteIOPOperationMode
        With ZoneController.SendReceive
            If (ZoneController.RemoteMode) Then
                .ReturnBytesNew = .AccessRemoteController(ByteToWrite, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(ByteToWrite)
            End If
            If (Not .ReadTimeOut) And (Not .RemoteTimeOut) And (Not .ReturnBytesNew(0) = &HFF) And (Not .ReturnBytesNew(1) = &HFF) Then
                Return True
            Else
                MessageBox.Show("Didn't receive any data from Controller")
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' Sends ChanAPolarity under setting code 18.
    ''' </summary>
    Public Function WriteChannelAPolarity(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        Dim ByteToWrite() As Byte = WriteChanAPolarity

        With ZoneController.SendReceive
            If ZoneController.RemoteMode Then
                .ReturnBytesNew = .AccessRemoteController(ByteToWrite, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(ByteToWrite)
            End If

            If (Not .ReadTimeOut) And (Not .RemoteTimeOut) And (Not .ReturnBytesNew(0) = &HFF) And (Not .ReturnBytesNew(1) = &HFF) Then
                Return True
            Else
                MessageBox.Show("Didn't receive any data from Controller")
                Return False
            End If
        End With
    End Function
    ''' <summary>
    ''' Sends ChanBPolarity under setting code 19.
    ''' </summary>
    Public Function WriteChannelBPolarity(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        Dim ByteToWrite() As Byte = WriteChanBPolarity

        With ZoneController.SendReceive
            If ZoneController.RemoteMode Then
                .ReturnBytesNew = .AccessRemoteController(ByteToWrite, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(ByteToWrite)
            End If

            If (Not .ReadTimeOut) And (Not .RemoteTimeOut) And (Not .ReturnBytesNew(0) = &HFF) And (Not .ReturnBytesNew(1) = &HFF) Then
                Return True
            Else
                MessageBox.Show("Didn't receive any data from Controller")
                Return False
            End If
        End With
    End Function
#End Region
End Class
