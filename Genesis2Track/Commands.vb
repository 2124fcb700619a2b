''' <summary>
''' Builds the byte frames for a controller reached through ZoneController.SendReceive, and runs the
''' send-and-check exchanges for them. Commands sends fixed two-byte commands. Addressing only
''' assembles frames from address values set beforehand and sends nothing. BoxTracking reads and
''' writes a four-byte ID. EnhancedLogic loads a 64-byte parameter reply into fields and writes
''' those fields back in the same layout. Every frame getter refills its backing field array and
''' returns that same array. Every exchange reads ReturnBytesNew afterwards, counts a reply as good
''' only when no timeout flag is set and neither leading byte is &amp;HFF, and otherwise shows a
''' MessageBox.
''' </summary>
Public Class Commands
    ''' <summary>
    ''' Each two-element array backs one getter below, which rewrites it on every read. Callers
    ''' receive this same array instance, so writing into it changes the field until the next read
    ''' overwrites both bytes.
    ''' </summary>
    Protected m_G2CloneUpstream(1) As Byte
    Protected m_G3CloneUpstream(1) As Byte
    Protected m_G3CloneDownstream(1) As Byte
    Protected m_G3CloneBothDirections(1) As Byte
    Protected m_ResetDiagnosticsLocal(1) As Byte
    Protected m_AutoConfigure(1) As Byte
    Protected m_ResetDiagnosticsUpstream(1) As Byte
    Protected m_ResetDiagnosticsDownstream(1) As Byte
    Protected m_ResetDiagnosticsBothDirections(1) As Byte
    Protected m_TrackCloneUpstream(1) As Byte
    Protected m_TrackCloneDownstream(1) As Byte
    Protected m_TrackCloneBothDirections(1) As Byte

    ''' <summary>
    ''' Every getter in this class writes &amp;H22 as byte 0 and a different byte 1, from &amp;H1 to
    ''' &amp;HC, so byte 1 alone tells the twelve commands apart.
    ''' </summary>
    Private ReadOnly Property G2CloneUpstream() As Byte()
        Get
            m_G2CloneUpstream(0) = &H22
            m_G2CloneUpstream(1) = &H1
            Return m_G2CloneUpstream
        End Get
    End Property

    Private ReadOnly Property G3CloneUpstream() As Byte()
        Get
            m_G3CloneUpstream(0) = &H22
            m_G3CloneUpstream(1) = &H2
            Return m_G3CloneUpstream
        End Get
    End Property

    Private ReadOnly Property G3Clonedownstream() As Byte()
        Get
            m_G3CloneDownstream(0) = &H22
            m_G3CloneDownstream(1) = &H3
            Return m_G3CloneDownstream
        End Get
    End Property

    Private ReadOnly Property G3CloneBothDirections() As Byte()
        Get
            m_G3CloneBothDirections(0) = &H22
            m_G3CloneBothDirections(1) = &H4
            Return m_G3CloneBothDirections
        End Get
    End Property

    Private ReadOnly Property ResetDiagnosticsLocal() As Byte()
        Get
            m_ResetDiagnosticsLocal(0) = &H22
            m_ResetDiagnosticsLocal(1) = &H5
            Return m_ResetDiagnosticsLocal
        End Get
    End Property

    Private ReadOnly Property AutoConfigure() As Byte()
        Get
            m_AutoConfigure(0) = &H22
            m_AutoConfigure(1) = &H6
            Return m_AutoConfigure
        End Get
    End Property

    Private ReadOnly Property ResetDiagnosticsUpstream() As Byte()
        Get
            m_ResetDiagnosticsUpstream(0) = &H22
            m_ResetDiagnosticsUpstream(1) = &H7
            Return m_ResetDiagnosticsUpstream
        End Get
    End Property

    Private ReadOnly Property ResetDiagnosticsDownstream() As Byte()
        Get
            m_ResetDiagnosticsDownstream(0) = &H22
            m_ResetDiagnosticsDownstream(1) = &H8
            Return m_ResetDiagnosticsDownstream
        End Get
    End Property

    Private ReadOnly Property ResetdiagnosticsBothDirections() As Byte()
        Get
            m_ResetDiagnosticsBothDirections(0) = &H22
            m_ResetDiagnosticsBothDirections(1) = &H9
            Return m_ResetDiagnosticsBothDirections
        End Get
    End Property

    Private ReadOnly Property TrackCloneUpstream() As Byte()
        Get
            m_TrackCloneUpstream(0) = &H22
            m_TrackCloneUpstream(1) = &HA
            Return m_TrackCloneUpstream
        End Get
    End Property

    Private ReadOnly Property TrackClonedownstream() As Byte()
        Get
            m_TrackCloneDownstream(0) = &H22
            m_TrackCloneDownstream(1) = &HB
            Return m_TrackCloneDownstream
        End Get
    End Property

    Private ReadOnly Property TrackCloneBothDirections() As Byte()
        Get
            m_TrackCloneBothDirections(0) = &H22
            m_TrackCloneBothDirections(1) = &HC
            Return m_TrackCloneBothDirections
        End Get
    End Property

    ''' <summary>
    ''' ZoneController.RemoteMode picks the transport. When it is True, the frame goes through
    ''' AccessRemoteController with both addresses. Otherwise QueryDevice sends it directly and
    ''' LocalAddress and RemoteAddress are not used. The reply is stored in ReturnBytesNew either
    ''' way.
    ''' </summary>
    Public Function SendCloneUpstream(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        '==== The Clone upstream command 'G3CloneUpstream' is sent to the Controller ====
        Dim bSendData() As Byte     'This Byte array is sends the desired data
        bSendData = Me.G3CloneUpstream 'Set the sent data

        With ZoneController.SendReceive
            'If the connection is established through an intermediate controller 
            If ZoneController.RemoteMode = True Then
                .ReturnBytesNew = .AccessRemoteController(bSendData, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(bSendData)
            End If

            ' A reply is good only when neither timeout flag is set and neither of its first two
            ' bytes is &HFF. And evaluates every operand, so ReturnBytesNew is indexed even after
            ' a timeout and must hold at least two bytes.
            If .ReadTimeOut = False And .RemoteTimeOut = False And .ReturnBytesNew(0) <> &HFF And .ReturnBytesNew(1) <> &HFF Then
                Return True
            Else
                ' On failure the user sees a modal message and execution falls through to Return
                ' False, so callers only get the Boolean.
                System.Windows.Forms.MessageBox.Show("Didn't receive a good response from Controller (Clone Upstream)")
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' Same flow as SendCloneUpstream. Only the frame (byte 1 is &amp;H3) and the message text
    ''' differ.
    ''' </summary>
    Public Function SendCloneDownstream(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        '==== The Clone downstream command 'G3Clonedownstream' is sent to the Controller ====
        Dim bSendData() As Byte     'This Byte array is sends the desired data
        bSendData = Me.G3Clonedownstream 'Set the sent data

        With ZoneController.SendReceive
            'If the connection is established through an intermediate controller 
            If ZoneController.RemoteMode = True Then
                .ReturnBytesNew = .AccessRemoteController(bSendData, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(bSendData)
            End If

            If .ReadTimeOut = False And .RemoteTimeOut = False And .ReturnBytesNew(0) <> &HFF And .ReturnBytesNew(1) <> &HFF Then
                Return True
            Else
                System.Windows.Forms.MessageBox.Show("Didn't receive a good response from Controller (Clone Downstream)")
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' Takes no addresses and always uses QueryDevice, ignoring RemoteMode, unlike the upstream and
    ''' downstream clone methods.
    ''' </summary>
    Public Function SendCloneBothDirections() As Boolean
        '==== The Clone Both Directions command 'G3CloneBothDirections' is sent to the Controller ====
        Dim bSendData() As Byte     'This Byte array is sends the desired data
        bSendData = Me.G3CloneBothDirections 'Set the sent data

        With ZoneController.SendReceive
            .ReturnBytesNew = .QueryDevice(bSendData)
            ' RemoteTimeOut is not tested because this method never calls AccessRemoteController.
            ' Only ReadTimeOut and the two leading reply bytes decide the result.
            If .ReadTimeOut = False And .ReturnBytesNew(0) <> &HFF And .ReturnBytesNew(1) <> &HFF Then
                Return True
            Else
                System.Windows.Forms.MessageBox.Show("Didn't receive a good response from Controller (Clone Both Directions)")
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' Same routing and reply test as SendCloneUpstream, with the frame whose byte 1 is &amp;HA.
    ''' </summary>
    Public Function SendTrackCloneUpstream(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        '==== The Track Clone upstream command 'TrackCloneUpstream' is sent to the Controller ====
        Dim bSendData() As Byte     'This Byte array is sends the desired data
        bSendData = Me.TrackCloneUpstream 'Set the sent data

        With ZoneController.SendReceive
            'If the connection is established through an intermediate controller 
            If ZoneController.RemoteMode = True Then
                .ReturnBytesNew = .AccessRemoteController(bSendData, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(bSendData)
            End If

            If .ReadTimeOut = False And .RemoteTimeOut = False And .ReturnBytesNew(0) <> &HFF And .ReturnBytesNew(1) <> &HFF Then
                Return True
            Else
                System.Windows.Forms.MessageBox.Show("Didn't receive a good response from Controller (Track Clone Upstream)")
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' Same routing and reply test as SendCloneDownstream, with the frame whose byte 1 is &amp;HB.
    ''' </summary>
    Public Function SendTrackCloneDownstream(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        '==== The Track Clone downstream command 'TrackClonedownstream' is sent to the Controller ====
        Dim bSendData() As Byte     'This Byte array is sends the desired data
        bSendData = Me.TrackClonedownstream 'Set the sent data

        With ZoneController.SendReceive
            'If the connection is established through an intermediate controller 
            If ZoneController.RemoteMode = True Then
                .ReturnBytesNew = .AccessRemoteController(bSendData, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(bSendData)
            End If

            If .ReadTimeOut = False And .RemoteTimeOut = False And .ReturnBytesNew(0) <> &HFF And .ReturnBytesNew(1) <> &HFF Then
                Return True
            Else
                System.Windows.Forms.MessageBox.Show("Didn't receive a good response from Controller (Track Clone Downstream)")
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' Like SendCloneBothDirections, this always goes direct through QueryDevice. The frame's byte
    ''' 1 is &amp;HC.
    ''' </summary>
    Public Function SendTrackCloneBothDirections() As Boolean
        '==== The Track Clone Both Directions command 'TrackCloneBothDirections' is sent to the Controller ====
        Dim bSendData() As Byte     'This Byte array is sends the desired data
        bSendData = Me.TrackCloneBothDirections 'Set the sent data

        With ZoneController.SendReceive
            .ReturnBytesNew = .QueryDevice(bSendData)
            If .ReadTimeOut = False And .ReturnBytesNew(0) <> &HFF And .ReturnBytesNew(1) <> &HFF Then
                Return True
            Else
                System.Windows.Forms.MessageBox.Show("Didn't receive a good response from Controller (Track Clone Both Directions)")
            End If
        End With
        Return False
    End Function

    Public Function ExecuteAutoConfigure() As Boolean
        '==== The Auto Configure routine is sent to the Controller 
        Dim bSendData() As Byte     'This Byte array is sends the desired data
        ' Reads the frame from the shared ZoneController.Commands instance rather than Me. VB
        ' allows a Private member of another instance of the same class, and the bytes match
        ' either way because the getter writes only constants. The array filled, however, is that
        ' instance's field.
        bSendData = ZoneController.Commands.AutoConfigure       'Set the sent data

        With ZoneController.SendReceive
            .ReturnBytesNew = .QueryDevice(bSendData)
            If .ReadTimeOut = False And .ReturnBytesNew(0) <> &HFF And .ReturnBytesNew(1) <> &HFF Then
                Return True
            Else
                System.Windows.Forms.MessageBox.Show("Didn't receive a good response from Controller (Auto Configure)")
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' The only reset method here that honours RemoteMode and takes addresses. Its frame's byte 1
    ''' is &amp;H5.
    ''' </summary>
    Public Function ResetDiagnosticInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        '=== The Reset Diagnostics Locally command 'ResetDiagnosticsLocal' is sent to the Controller ===
        Dim bSendData() As Byte     'This Byte array is sends the desired data
        bSendData = Me.ResetDiagnosticsLocal        'Set the sent data 

        With ZoneController.SendReceive
            'If the connection is established through an intermediate controller 
            If ZoneController.RemoteMode = True Then
                .ReturnBytesNew = .AccessRemoteController(bSendData, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(bSendData)
            End If

            If .ReadTimeOut = False And .RemoteTimeOut = False And .ReturnBytesNew(0) <> &HFF And .ReturnBytesNew(1) <> &HFF Then
                Return True
            Else
                ' This failure text does not name the command, unlike the other methods in this
                ' class.
                System.Windows.Forms.MessageBox.Show("Didn't receive any data from Controller")
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' Always sent through QueryDevice, so this frame is never routed through
    ''' AccessRemoteController regardless of RemoteMode.
    ''' </summary>
    Public Function SendResetDiagnosticsUpstream() As Boolean
        '=== The Reset Diagnostics Upstream command 'ResetDiagnosticsUpstream' is sent to the Controller ===
        Dim bSendData() As Byte     'This Byte array is sends the desired data
        bSendData = Me.ResetDiagnosticsUpstream        'Set the sent data 

        With ZoneController.SendReceive
            .ReturnBytesNew = .QueryDevice(bSendData)
            If .ReadTimeOut = False And .ReturnBytesNew(0) <> &HFF And .ReturnBytesNew(1) <> &HFF Then
                Return True
            Else
                System.Windows.Forms.MessageBox.Show("Didn't receive a good response from Controller (Reset Diagnostics Upstream)")
            End If
        End With
        Return False
    End Function

    Public Function SendResetDiagnosticsDownstream() As Boolean
        '=== The Reset Diagnostics Downstream command 'ResetDiagnosticsDownstream' is sent to the Controller ===
        Dim bSendData() As Byte     'This Byte array is sends the desired data
        bSendData = Me.ResetDiagnosticsDownstream        'Set the sent data 

        With ZoneController.SendReceive
            .ReturnBytesNew = .QueryDevice(bSendData)
            If .ReadTimeOut = False And .ReturnBytesNew(0) <> &HFF And .ReturnBytesNew(1) <> &HFF Then
                Return True
            Else
                System.Windows.Forms.MessageBox.Show("Didn't receive a good response from Controller (Reset Diagnostics Downstream)")
            End If
        End With
        Return False
    End Function

    Public Function SendResetDiagnosticsBothDirections() As Boolean
        '=== The Reset Diagnostics Both Directions command 'ResetDiagnosticsBothDirections' is sent to the Controller ===
        Dim bSendData() As Byte     'This Byte array is sends the desired data
        ' Like ExecuteAutoConfigure, this takes the frame from ZoneController.Commands instead of
        ' Me.
        bSendData = ZoneController.Commands.ResetdiagnosticsBothDirections    'Set the sent data 

        With ZoneController.SendReceive
            .ReturnBytesNew = .QueryDevice(bSendData)
            If .ReadTimeOut = False And .ReturnBytesNew(0) <> &HFF And .ReturnBytesNew(1) <> &HFF Then
                Return True
            Else
                System.Windows.Forms.MessageBox.Show("Didn't receive a good response from Controller (Reset Diagnostics Both Directions)")
            End If
        End With
        Return False
    End Function

End Class
''' <summary>
''' Callers first set RemoteSizeByte, RemoteAddress or StartingAddress, then read a frame property,
''' which copies the current bytes in at that moment. Fields never set are sent as 0.
''' </summary>
Public Class Addressing
    ''' <summary>
    ''' Array sizes match frame lengths: five bytes for the addressed frames, two for the status
    ''' frames.
    ''' </summary>
    Protected m_ExecuteMIDatAddress(4) As Byte
    Protected m_CheckRemoteMIDStatus(1) As Byte
    Protected m_ResetRemoteMIDStatus(1) As Byte
    Protected m_InitializeAddressingUpstream(4) As Byte
    Protected m_InitializeAddressingDownstream(4) As Byte
    Protected m_RemoteSizeByte As Byte
    Protected m_RemoteAddress As Integer
    Protected m_RemoteAddressLow As Byte
    Protected m_RemoteAddressHigh As Byte
    Protected m_StartingAddress As Integer
    Protected m_StartingAddressLow As Byte
    Protected m_StartingAddressHigh As Byte
    ''' <summary>
    ''' Fixed byte values exposed read-only through the PARM_ properties. This class never reads
    ''' them itself.
    ''' </summary>
    Protected m_PARM_WAITING As Byte = &HE0
    Protected m_PARM_NOT_WAITING As Byte = &HE1
    Protected m_PARM_SUCCESS As Byte = &H0

    ''' <summary>
    ''' Layout is &amp;H23, &amp;H1, the size byte, then the remote address low byte before its high
    ''' byte. With RemoteSizeByte = 2 and RemoteAddress = 4660 (&amp;H1234), the frame is &amp;H23
    ''' &amp;H01 &amp;H02 &amp;H34 &amp;H12.
    ''' </summary>
    Public ReadOnly Property ExecuteMIDatAddress() As Byte()
        Get
            m_ExecuteMIDatAddress(0) = &H23
            m_ExecuteMIDatAddress(1) = &H1
            m_ExecuteMIDatAddress(2) = m_RemoteSizeByte
            m_ExecuteMIDatAddress(3) = m_RemoteAddressLow
            m_ExecuteMIDatAddress(4) = m_RemoteAddressHigh

            Return m_ExecuteMIDatAddress
        End Get
    End Property

    Public ReadOnly Property PARM_WAITING() As Byte
        Get
            Return m_PARM_WAITING
        End Get
    End Property

    Public ReadOnly Property PARM_NOT_WAITING() As Byte
        Get
            Return m_PARM_NOT_WAITING
        End Get
    End Property

    Public ReadOnly Property PARM_SUCCESS() As Byte
        Get
            Return m_PARM_SUCCESS
        End Get
    End Property

    Public WriteOnly Property RemoteSizeByte() As Byte
        Set(ByVal value As Byte)
            m_RemoteSizeByte = value
        End Set
    End Property

    Public WriteOnly Property RemoteAddress() As Integer
        Set(ByVal value As Integer)
            ' Splits the value into low and high bytes. Masking with &HFF00 leaves a multiple of
            ' 256, so the Double division by 256# is exact and CByte has nothing to round. Bits
            ' above 16 are dropped: 70000 (&H11170) gives low &H70 and high &H11.
            m_RemoteAddressLow = CByte(value And &HFF)
            m_RemoteAddressHigh = CByte((value And &HFF00) / 256#)
        End Set
    End Property

    Public WriteOnly Property StartingAddress() As Integer
        Set(ByVal value As Integer)
            ' Same low/high split as RemoteAddress. It feeds bytes 3 and 4 of both
            ' InitializeAddressing frames, so one call serves both.
            m_StartingAddressLow = CByte(value And &HFF)
            m_StartingAddressHigh = CByte((value And &HFF00) / 256#)
        End Set
    End Property

    ''' <summary>
    ''' Two-byte frames that share the &amp;H23 lead byte with ExecuteMIDatAddress. They carry no
    ''' address, so the setters never affect them.
    ''' </summary>
    Public ReadOnly Property CheckRemoteMIDStatus() As Byte()
        Get
            m_CheckRemoteMIDStatus(0) = &H23
            m_CheckRemoteMIDStatus(1) = &H2
            Return m_CheckRemoteMIDStatus
        End Get
    End Property

    Public ReadOnly Property ResetRemoteMIDStatus() As Byte()
        Get
            m_ResetRemoteMIDStatus(0) = &H23
            m_ResetRemoteMIDStatus(1) = &H3
            Return m_ResetRemoteMIDStatus
        End Get
    End Property

    ''' <summary>
    ''' Byte 2 is fixed at &amp;H2, matching the two address bytes after it. SendTrackingID and
    ''' WriteELogic follow the same count rule with &amp;H4 and &amp;H3D. Example: StartingAddress =
    ''' 1 gives &amp;H26 &amp;H01 &amp;H02 &amp;H01 &amp;H00.
    ''' </summary>
    Public ReadOnly Property InitializeAddressingUpstream() As Byte()
        Get
            m_InitializeAddressingUpstream(0) = &H26
            m_InitializeAddressingUpstream(1) = &H1
            m_InitializeAddressingUpstream(2) = &H2
            m_InitializeAddressingUpstream(3) = m_StartingAddressLow
            m_InitializeAddressingUpstream(4) = m_StartingAddressHigh
            Return m_InitializeAddressingUpstream
        End Get
    End Property

    ''' <summary>
    ''' Identical to the upstream frame except that byte 1 is &amp;H2.
    ''' </summary>
    Public ReadOnly Property InitializeAddressingDownstream() As Byte()
        Get
            m_InitializeAddressingDownstream(0) = &H26
            m_InitializeAddressingDownstream(1) = &H2
            m_InitializeAddressingDownstream(2) = &H2
            m_InitializeAddressingDownstream(3) = m_StartingAddressLow
            m_InitializeAddressingDownstream(4) = m_StartingAddressHigh
            Return m_InitializeAddressingDownstream
        End Get
    End Property

End Class
Public Class BoxTracking
    Protected m_TrackingBytes() As Byte
    Protected m_SizeByte As Byte
    ''' <summary>
    ''' Holds the four ID bytes, least significant first. The read path (LoadTrackingIDData) and the
    ''' write path (WriteTrackingID, SendTrackingID) share it, and the TrackingID property hands out
    ''' or replaces this very array.
    ''' </summary>
    Protected m_TrackingID(3) As Byte
    Protected m_SendTrackingID(6) As Byte
    Protected m_TrackingIDRequest(1) As Byte
    Protected m_FCS As Byte

    ''' <summary>
    ''' Request frame &amp;H20 &amp;H5. EnhancedLogic's request shares the &amp;H20 lead byte with
    ''' &amp;H6.
    ''' </summary>
    Private ReadOnly Property TrackingIDRequest() As Byte()
        Get
            m_TrackingIDRequest(0) = &H20
            m_TrackingIDRequest(1) = &H5
            Return m_TrackingIDRequest
        End Get
    End Property

    ''' <summary>
    ''' Declared without a type, so it returns Object, and WriteTrackingID's assignment to a Byte()
    ''' relies on implicit conversion. The seven bytes are &amp;H21, &amp;HD, a count of &amp;H4 for
    ''' the four ID bytes that follow, then m_TrackingID(0) to (3), low byte first.
    ''' </summary>
    Private ReadOnly Property SendTrackingID()
        Get
            m_SendTrackingID(0) = &H21
            m_SendTrackingID(1) = &HD
            m_SendTrackingID(2) = &H4
            m_SendTrackingID(3) = m_TrackingID(0)
            m_SendTrackingID(4) = m_TrackingID(1)
            m_SendTrackingID(5) = m_TrackingID(2)
            m_SendTrackingID(6) = m_TrackingID(3)
            Return m_SendTrackingID
        End Get
    End Property

    ''' <summary>
    ''' The setter stores the caller's array itself, so later changes made through WriteTrackingID
    ''' or LoadTrackingIDData are seen by the caller. The array needs at least four elements, or
    ''' those methods throw IndexOutOfRangeException.
    ''' </summary>
    Public Property TrackingID() As Byte()
        Get
            Return m_TrackingID
        End Get
        Set(ByVal value As Byte())
            m_TrackingID = value
        End Set
    End Property

    Private Sub LoadTrackingIDData(ByVal ReturnByteData() As Byte)
        ' The buffer is resized to the reply's length before copying. The reply must have at least
        ' 7 bytes for the reads of indexes 2 to 6.
        ReDim m_TrackingBytes(ReturnByteData.GetUpperBound(0))
        For iRow = 0 To ReturnByteData.GetUpperBound(0)
            m_TrackingBytes(iRow) = ReturnByteData(iRow)
        Next

        m_SizeByte = m_TrackingBytes(2)
        ' Reply bytes 3 to 6 are stored in order, with index 3 as the least significant byte, as
        ' GetTrackingID weights them.
        m_TrackingID(0) = m_TrackingBytes(3)
        m_TrackingID(1) = m_TrackingBytes(4)
        m_TrackingID(2) = m_TrackingBytes(5)
        m_TrackingID(3) = m_TrackingBytes(6)
    End Sub

    ''' <summary>
    ''' Returns the ID as a Double built from four bytes, so the range is 0 to 4294967295. A failed
    ''' exchange also returns 0, so a zero ID and a failure look the same by value.
    ''' </summary>
    Public Function GetTrackingID() As Double
        '---- This function will request the location ID from the Tracking box 
        Dim GetData() As Byte
        Dim trackingidValue As Double = 0
        GetData = Me.TrackingIDRequest()
        With ZoneController.SendReceive
            .QueryDevice(GetData)
            ' Same good-reply test as in Commands, without RemoteTimeOut because only QueryDevice
            ' is used.
            If .ReadTimeOut = False And .ReturnBytesNew(0) <> &HFF And .ReturnBytesNew(1) <> &HFF Then
                Me.LoadTrackingIDData(.ReturnBytesNew)
                ' Weights the bytes by 1, 256, 65536 and 16777216. Example: &H78 &H56 &H34 &H12
                ' gives 120 + 86*256 + 52*65536 + 18*16777216 = 305419896 (&H12345678).
                trackingidValue = m_TrackingID(0)
                trackingidValue = trackingidValue + (m_TrackingID(1) * 256#)
                trackingidValue = trackingidValue + (m_TrackingID(2) * 65536#)
                ' The # suffixes keep each product in Double. With an Integer constant, 255 *
                ' 16777216 would exceed Integer.MaxValue and throw OverflowException.
                trackingidValue = trackingidValue + (m_TrackingID(3) * 16777216#)
            Else
                System.Windows.Forms.MessageBox.Show("Didn't receive any data from Controller")
            End If
        End With

        Return trackingidValue
    End Function

    ''' <summary>
    ''' Inverse of GetTrackingID: splits the value into four bytes, least significant first, and
    ''' sends them in the SendTrackingID frame. CLng rounds a fraction to the nearest whole number,
    ''' with halves going to even (2.5 becomes 2). Example: 305419896 gives &amp;H78 &amp;H56
    ''' &amp;H34 &amp;H12.
    ''' </summary>
    Public Sub WriteTrackingID(ByVal SendData As Double)
        ' The bytes are changed before the exchange, so TrackingID holds the new value even when
        ' the controller gives no good reply.
        m_TrackingID(0) = CLng(SendData) And &HFF&
        m_TrackingID(1) = (CLng(SendData) And &HFF00&) / 256
        m_TrackingID(2) = (CLng(SendData) And &HFF0000&) / 65536
        m_TrackingID(3) = (CLng(SendData) And &HFF000000&) / &H1000000
        Dim GetData() As Byte = Me.SendTrackingID()

        With ZoneController.SendReceive
            .QueryDevice(GetData)
            ' The outcome shows only as a message box on failure. Success takes the empty branch,
            ' and the Sub returns nothing to its caller.
            If .ReadTimeOut = False And .ReturnBytesNew(0) <> &HFF And .ReturnBytesNew(1) <> &HFF Then
            Else
                System.Windows.Forms.MessageBox.Show("Didn't receive any data from Controller")
            End If
        End With
    End Sub

End Class
Public Class EnhancedLogic
    Protected m_ELogicBytes() As Byte
    Protected m_SizeByte As Byte
    Protected m_ZoneLength As Byte
    Protected m_SpeedCode As Byte
    Protected m_DivertIDMask(3) As Byte
    ''' <summary>
    ''' Each three-element array holds one value per block; index a (0 to 2) maps to the a-th
    ''' 15-byte block of the frame and reply.
    ''' </summary>
    Protected m_InputSelectRegister1(2) As Byte
    Protected m_InputSelectRegister2(2) As Byte
    Protected m_OutputSelectRegister1(2) As Byte
    Protected m_OutputSelectRegister2(2) As Byte
    Protected m_SetMask(2) As Byte
    Protected m_SetPattern(2) As Byte
    Protected m_ClearMask(2) As Byte
    Protected m_ClearPattern(2) As Byte
    Protected m_QualifierMask(2) As Byte
    Protected m_QualifierPattern(2) As Byte
    Protected m_OutDelay(2) As Byte
    Protected m_OutState(2) As Byte
    Protected m_Flags(2) As Byte
    Protected m_TimerHigh(2) As Byte
    Protected m_TimerLow(2) As Byte
    ''' <summary>
    ''' m_Timer holds the 16-bit values callers work with. m_TimerHigh and m_TimerLow are their byte
    ''' halves, recomputed from m_Timer by WriteELogic and from the reply by LoadELogicData.
    ''' </summary>
    Protected m_Timer(2) As Integer
    Protected m_ELogicRequest(1) As Byte
    ''' <summary>
    ''' 64-byte buffer (indexes 0 to 63), every byte of which WriteELogic fills.
    ''' </summary>
    Protected m_WriteELogic(63) As Byte

    ''' <summary>
    ''' Request frame &amp;H20 &amp;H6. A good reply is parsed by LoadELogicData.
    ''' </summary>
    Private ReadOnly Property ELogicRequest() As Byte()
        Get
            m_ELogicRequest(0) = &H20
            m_ELogicRequest(1) = &H6
            Return m_ELogicRequest
        End Get
    End Property

    ''' <summary>
    ''' Layout: three header bytes, zone length at 3, speed code at 4, zeros at 5-6, divert mask at
    ''' 7-10 and zeros at 11-18. Then come three 15-byte blocks starting at 19, 34 and 49, the last
    ''' ending at index 63. Byte 2 is &amp;H3D (61), the count of bytes after it.
    ''' </summary>
    Public ReadOnly Property WriteELogic() As Byte()
        Get
            m_WriteELogic(0) = &H21
            m_WriteELogic(1) = &HE
            m_WriteELogic(2) = &H3D
            m_WriteELogic(3) = m_ZoneLength
            m_WriteELogic(4) = m_SpeedCode
            m_WriteELogic(5) = &H0
            m_WriteELogic(6) = &H0
            m_WriteELogic(7) = m_DivertIDMask(0)
            m_WriteELogic(8) = m_DivertIDMask(1)
            m_WriteELogic(9) = m_DivertIDMask(2)
            m_WriteELogic(10) = m_DivertIDMask(3)
            m_WriteELogic(11) = &H0
            m_WriteELogic(12) = &H0
            m_WriteELogic(13) = &H0
            m_WriteELogic(14) = &H0
            m_WriteELogic(15) = &H0
            m_WriteELogic(16) = &H0
            m_WriteELogic(17) = &H0
            m_WriteELogic(18) = &H0

            ' Block a spans indexes 19+15a to 33+15a. For example, block 1 starts at 34 with
            ' InputSelectRegister1(1) and ends at 48 with its timer high byte.
            For a = 0 To 2
                m_WriteELogic(19 + (15 * a)) = m_InputSelectRegister1(a)
                m_WriteELogic(20 + (15 * a)) = m_InputSelectRegister2(a)
                m_WriteELogic(21 + (15 * a)) = m_OutputSelectRegister1(a)
                m_WriteELogic(22 + (15 * a)) = m_OutputSelectRegister2(a)
                m_WriteELogic(23 + (15 * a)) = m_SetMask(a)
                m_WriteELogic(24 + (15 * a)) = m_SetPattern(a)
                m_WriteELogic(25 + (15 * a)) = m_ClearMask(a)
                m_WriteELogic(26 + (15 * a)) = m_ClearPattern(a)
                m_WriteELogic(27 + (15 * a)) = m_QualifierMask(a)
                m_WriteELogic(28 + (15 * a)) = m_QualifierPattern(a)
                m_WriteELogic(29 + (15 * a)) = m_OutDelay(a)
                m_WriteELogic(30 + (15 * a)) = m_OutState(a)
                m_WriteELogic(31 + (15 * a)) = m_Flags(a)
                ' The timer is split low byte first. Example: Timer(a) = 1000 (&H03E8) puts &HE8
                ' (232) at 32+15a and &H03 at 33+15a. Bits above 16 are dropped by the masks.
                m_TimerHigh(a) = CByte((m_Timer(a) And &HFF00) / 256#)
                m_TimerLow(a) = CByte(m_Timer(a) And &HFF)
                m_WriteELogic(32 + (15 * a)) = m_TimerLow(a)
                m_WriteELogic(33 + (15 * a)) = m_TimerHigh(a)
            Next

            Return m_WriteELogic
        End Get
    End Property

    ''' <summary>
    ''' Loaded from reply byte 2, but WriteELogic always sends &amp;H3D there, so setting SizeByte
    ''' does not change the written frame.
    ''' </summary>
    Public Property SizeByte() As Byte
        Get
            Return m_SizeByte
        End Get
        Set(ByVal value As Byte)
            m_SizeByte = value
        End Set
    End Property

    Public Property ZoneLength() As Byte
        Get
            Return m_ZoneLength
        End Get
        Set(ByVal value As Byte)
            m_ZoneLength = value
        End Set
    End Property

    Public Property SpeedCode() As Byte
        Get
            Return m_SpeedCode
        End Get
        Set(ByVal value As Byte)
            m_SpeedCode = value
        End Set
    End Property

    ''' <summary>
    ''' Array setters store the caller's array itself. WriteELogic and LoadELogicData index
    ''' DivertIDMask 0 to 3 and the other arrays 0 to 2, so shorter arrays throw
    ''' IndexOutOfRangeException there.
    ''' </summary>
    Public Property DivertIDMask() As Byte()
        Get
            Return m_DivertIDMask
        End Get
        Set(ByVal value As Byte())
            m_DivertIDMask = value
        End Set
    End Property

    Public Property InputSelectRegister1() As Byte()
        Get
            Return m_InputSelectRegister1
        End Get
        Set(ByVal value As Byte())
            m_InputSelectRegister1 = value
        End Set
    End Property
    Public Property InputSelectRegister2() As Byte()
        Get
            Return m_InputSelectRegister2
        End Get
        Set(ByVal value As Byte())
            m_InputSelectRegister2 = value
        End Set
    End Property
    Public Property OutputSelectRegister1() As Byte()
        Get
            Return m_OutputSelectRegister1
        End Get
        Set(ByVal value As Byte())
            m_OutputSelectRegister1 = value
        End Set
    End Property
    Public Property OutputSelectRegister2() As Byte()
        Get
            Return m_OutputSelectRegister2
        End Get
        Set(ByVal value As Byte())
            m_OutputSelectRegister2 = value
        End Set
    End Property
    Public Property SetMask() As Byte()
        Get
            Return m_SetMask
        End Get
        Set(ByVal value As Byte())
            m_SetMask = value
        End Set
    End Property
    Public Property SetPattern() As Byte()
        Get
            Return m_SetPattern
        End Get
        Set(ByVal value As Byte())
            m_SetPattern = value
        End Set
    End Property
    Public Property ClearMask() As Byte()
        Get
            Return m_ClearMask
        End Get
        Set(ByVal value As Byte())
            m_ClearMask = value
        End Set
    End Property
    Public Property ClearPattern() As Byte()
        Get
            Return m_ClearPattern
        End Get
        Set(ByVal value As Byte())
            m_ClearPattern = value
        End Set
    End Property
    Public Property QualifierMask() As Byte()
        Get
            Return m_QualifierMask
        End Get
        Set(ByVal value As Byte())
            m_QualifierMask = value
        End Set
    End Property
    Public Property QualifierPattern() As Byte()
        Get
            Return m_QualifierPattern
        End Get
        Set(ByVal value As Byte())
            m_QualifierPattern = value
        End Set
    End Property
    Public Property OutDelay() As Byte()
        Get
            Return m_OutDelay
        End Get
        Set(ByVal value As Byte())
            m_OutDelay = value
        End Set
    End Property
    Public Property OutState() As Byte()
        Get
            Return m_OutState
        End Get
        Set(ByVal value As Byte())
            m_OutState = value
        End Set
    End Property
    Public Property Flags() As Byte()
        Get
            Return m_Flags
        End Get
        Set(ByVal value As Byte())
            m_Flags = value
        End Set
    End Property
    ''' <summary>
    ''' Each value is sent as 16 bits; see WriteELogic for the split.
    ''' </summary>
    Public Property Timer() As Integer()
        Get
            Return m_Timer
        End Get
        Set(ByVal value As Integer())
            m_Timer = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same offsets as WriteELogic, so a read followed by a write sends the same field
    ''' values back, with the skipped bytes 5-6 and 11-18 as zero. The reply must have at least 64
    ''' bytes, because block 2's timer high byte is read at index 63.
    ''' </summary>
    Private Sub LoadELogicData(ByVal ReturnByteData() As Byte)
        ReDim m_ELogicBytes(ReturnByteData.GetUpperBound(0))
        For iRow = 0 To ReturnByteData.GetUpperBound(0)
            m_ELogicBytes(iRow) = ReturnByteData(iRow)
        Next

        m_SizeByte = m_ELogicBytes(2)
        m_ZoneLength = m_ELogicBytes(3)
        m_SpeedCode = m_ELogicBytes(4)
        m_DivertIDMask(0) = m_ELogicBytes(7)
        m_DivertIDMask(1) = m_ELogicBytes(8)
        m_DivertIDMask(2) = m_ELogicBytes(9)
        m_DivertIDMask(3) = m_ELogicBytes(10)

        For a = 0 To 2
            m_InputSelectRegister1(a) = m_ELogicBytes(19 + (15 * a))
            m_InputSelectRegister2(a) = m_ELogicBytes(20 + (15 * a))
            m_OutputSelectRegister1(a) = m_ELogicBytes(21 + (15 * a))
            m_OutputSelectRegister2(a) = m_ELogicBytes(22 + (15 * a))
            m_SetMask(a) = m_ELogicBytes(23 + (15 * a))
            m_SetPattern(a) = m_ELogicBytes(24 + (15 * a))
            m_ClearMask(a) = m_ELogicBytes(25 + (15 * a))
            m_ClearPattern(a) = m_ELogicBytes(26 + (15 * a))
            m_QualifierMask(a) = m_ELogicBytes(27 + (15 * a))
            m_QualifierPattern(a) = m_ELogicBytes(28 + (15 * a))
            m_OutDelay(a) = m_ELogicBytes(29 + (15 * a))
            m_OutState(a) = m_ELogicBytes(30 + (15 * a))
            m_Flags(a) = m_ELogicBytes(31 + (15 * a))
            m_TimerLow(a) = m_ELogicBytes(32 + (15 * a))
            m_TimerHigh(a) = m_ELogicBytes(33 + (15 * a))
            ' Byte times Integer widens to Integer, so high &H03 and low &HE8 rebuild 3*256 + 232
            ' = 1000 without overflow.
            m_Timer(a) = m_TimerHigh(a) * 256 + m_TimerLow(a)
        Next
    End Sub

    ''' <summary>
    ''' Refreshes the fields and returns True only on a good reply. On failure every field keeps its
    ''' previous value.
    ''' </summary>
    Public Function GetTrackingParameterInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        Dim GetData() As Byte
        GetData = Me.ELogicRequest
        With ZoneController.SendReceive

            'If the connection is established through an intermediate controller
            If ZoneController.RemoteMode = True Then
                .ReturnBytesNew = .AccessRemoteController(GetData, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(GetData)
            End If

            If .ReadTimeOut = False And .RemoteTimeOut = False And .ReturnBytesNew(0) <> &HFF And .ReturnBytesNew(1) <> &HFF Then
                Me.LoadELogicData(.ReturnBytesNew)
                Return True
            Else
                System.Windows.Forms.MessageBox.Show("Didn't receive any data from Controller (Tracking Parameters)")
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' Sends whatever the fields hold now. A field neither set by the caller nor loaded by
    ''' GetTrackingParameterInfo goes out as 0, the default for a new Byte array. Calling
    ''' GetTrackingParameterInfo first and changing only the wanted fields keeps the rest as the
    ''' controller reported them.
    ''' </summary>
    Public Function WriteTrackingParameterInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        Dim SendData() As Byte
        SendData = Me.WriteELogic
        With ZoneController.SendReceive

            'If the connection is established through an intermediate controller
            If ZoneController.RemoteMode = True Then
                .ReturnBytesNew = .AccessRemoteController(SendData, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(SendData)
            End If

            If .ReadTimeOut = False And .RemoteTimeOut = False And .ReturnBytesNew(0) <> &HFF And .ReturnBytesNew(1) <> &HFF Then
                ' Success is shown to the user here as well as returned, while the Commands
                ' methods show a box only on failure.
                MessageBox.Show("Tracking Parameters were successfully written to the controller", "Tracking Parameters")
                Return True
            Else
                System.Windows.Forms.MessageBox.Show("Didn't receive any data from Controller")
            End If
        End With
        Return False
    End Function

End Class
