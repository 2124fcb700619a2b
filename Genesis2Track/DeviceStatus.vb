''' <summary>
''' Requests a status reply from the zone controller and unpacks it into single-bit flags and one
''' scaled reading. The two-byte request from StatusRequest goes out through the shared
''' ZoneController.SendReceive link. GetDeviceStatus sends it either directly or, when
''' ZoneController.RemoteMode is set, relayed through a remote controller. A reply that passes the
''' timeout and &amp;HFF checks goes to LoadStatusData, which copies it into m_StatusBytes and
''' splits bytes 2 to 4 into one 0-or-1 field per bit. The read-only properties only return those
''' stored values, so they reflect the last successful load and are zero before any.
''' </summary>
Public Class DeviceStatus

#Region "Declarations"
    ''' <summary>
    ''' Starts with six elements, indices 0 to 5, but LoadStatusData replaces it with an array sized
    ''' to each reply.
    ''' </summary>
    Protected m_StatusBytes() As Byte = New Byte(5) {}

    'first byte returns 0x11
    'second byte returns 0x00
    Protected m_DriveOpen As Byte                   'bit 0 - 0x01
    Protected m_LowVoltage As Byte                  'bit 1 - 0x02
    Protected m_ShortCircuit As Byte 'bit 2 - 0x04
    Protected m_DriveStatus As Byte             'bit 3 - 0x08
    Protected m_SleepStatus As Byte             'bit 4 - 0x10
    Protected m_JamStatus As Byte                       'bit 5 - 0x20 ' JAM STATUS
    Protected m_ZoneFull As Byte                    'bit 6 - 0x40
    Protected m_LongBox As Byte                 'bit 7 - 0x80

    ''' <summary>
    ''' Same scheme for reply byte 3.
    ''' </summary>
    Protected m_Down2Drive As Byte              'bit 0 - 0x01
    Protected m_Down2Full As Byte   'bit 1 - 0x02
    Protected m_Down1Drive As Byte              'bit 2 - 0x04
    Protected m_Down1Full As Byte   'bit 3 - 0x08
    Protected m_Up2Drive As Byte                    'bit 4 - 0x010
    Protected m_Up2Full As Byte         'bit 5 - 0x020
    Protected m_Up1Drive As Byte                    'bit 6 - 0x040
    Protected m_Up1Full As Byte     'bit 7 - 0x080

    ''' <summary>
    ''' Same scheme for reply byte 4.
    ''' </summary>
    Protected m_ZoneIsInfeed As Byte                    'bit 0 - 0x01
    Protected m_ZoneIsDischarge As Byte 'bit 1 - 0x02
    Protected m_StandardEnhanced As Byte    'bit 2 - 0x04
    Protected m_ActiveSlug As Byte  'bit 3 - 0x08
    Protected m_SlugNode As Byte        'bit 4 - 0x10
    Protected m_DirectionNode As Byte           'bit 5 - 0x20
    Protected m_SlugSignalType As Byte   'bit 6 - 0x40
    Protected m_DirectionState As Byte  'bit 7 - 0x80

    Protected m_LineVoltage As Single


    ''' <summary>
    ''' Two-element buffer that StatusRequest fills and returns on every call, rather than building
    ''' a new array each time.
    ''' </summary>
    Protected m_StatusRequest(1) As Byte
#End Region

#Region "Properties"
    ''' <summary>
    ''' Rewrites both bytes before returning the shared buffer, so any change made to a previously
    ''' returned array is overwritten before the next send.
    ''' </summary>
    Private ReadOnly Property StatusRequest() As Byte()
        Get
            m_StatusRequest(0) = &H11
            m_StatusRequest(1) = &H0

            Return (m_StatusRequest)
        End Get
    End Property
    Public ReadOnly Property DriveOpen() As Byte
        Get
            Return (m_DriveOpen)
        End Get
    End Property
    Public ReadOnly Property LowVoltage() As Byte
        Get
            Return (m_LowVoltage)
        End Get
    End Property
    Public ReadOnly Property ShortCircuit() As Byte
        Get
            Return (m_ShortCircuit)
        End Get
    End Property
    Public ReadOnly Property DriveStatus() As Byte
        Get
            Return (m_DriveStatus)
        End Get
    End Property
    Public ReadOnly Property SleepStatus() As Byte
        Get
            Return (m_SleepStatus)
        End Get
    End Property
    Public ReadOnly Property JamStatus() As Byte
        Get
            Return (m_JamStatus)
        End Get
    End Property
    Public ReadOnly Property ZoneFull() As Byte
        Get
            Return (m_ZoneFull)
        End Get
    End Property
    Public ReadOnly Property LongBox() As Byte
        Get
            Return (m_LongBox)
        End Get
    End Property
    Public ReadOnly Property Down2Drive() As Byte
        Get
            Return (m_Down2Drive)
        End Get
    End Property
    Public ReadOnly Property Down2Full() As Byte
        Get
            Return (m_Down2Full)
        End Get
    End Property
    Public ReadOnly Property Down1Drive() As Byte
        Get
            Return (m_Down1Drive)
        End Get
    End Property
    Public ReadOnly Property Down1Full() As Byte
        Get
            Return (m_Down1Full)
        End Get
    End Property
    Public ReadOnly Property Up2Drive() As Byte
        Get
            Return (m_Up2Drive)
        End Get
    End Property
    Public ReadOnly Property Up2Full() As Byte
        Get
            Return (m_Up2Full)
        End Get
    End Property
    Public ReadOnly Property Up1Drive() As Byte
        Get
            Return (m_Up1Drive)
        End Get
    End Property
    Public ReadOnly Property Up1Full() As Byte
        Get
            Return (m_Up1Full)
        End Get
    End Property
    Public ReadOnly Property ZoneIsInfeed() As Byte
        Get
            Return (m_ZoneIsInfeed)
        End Get
    End Property
    Public ReadOnly Property ZoneIsDischarge() As Byte
        Get
            Return (m_ZoneIsDischarge)
        End Get
    End Property
    Public ReadOnly Property StandardEnhanced() As Byte
        Get
            Return (m_StandardEnhanced)
        End Get
    End Property
    Public ReadOnly Property ActiveSlug() As Byte
        Get
            Return (m_ActiveSlug)
        End Get
    End Property
    Public ReadOnly Property SlugNode() As Byte
        Get
            Return (m_SlugNode)
        End Get
    End Property
    Public ReadOnly Property DirectionNode() As Byte
        Get
            Return (m_DirectionNode)
        End Get
    End Property
    Public ReadOnly Property SlugSignalType() As Byte
        Get
            Return (m_SlugSignalType)
        End Get
    End Property
    Public ReadOnly Property DirectionState() As Byte
        Get
            Return (m_DirectionState)
        End Get
    End Property
    ''' <summary>
    ''' LoadStatusData sets this to reply byte 5 times 0.137, so a raw 100 gives 13.7; the product
    ''' is a Double that is narrowed to Single.
    ''' </summary>
    Public ReadOnly Property LineVoltage() As Single
        Get
            Return (m_LineVoltage)
        End Get
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Needs a reply of at least six bytes, because bytes 2 to 5 are read unconditionally; a
    ''' shorter array raises IndexOutOfRangeException. Bytes 0 and 1 are copied but not decoded
    ''' here.
    ''' </summary>
    Private Sub LoadStatusData(ByVal ReturnByteData() As Byte)
        'transfers all data from controller to local variables
        ReDim m_StatusBytes(ReturnByteData.GetUpperBound(0))
        ' Copying element by element into the freshly sized array keeps m_StatusBytes separate
        ' from the array passed in.
        For i As Integer = 0 To ReturnByteData.GetUpperBound(0)
            m_StatusBytes(i) = ReturnByteData(i)
        Next

        'byte 2 decoding
        m_DriveOpen = m_StatusBytes(2) And &H1
        ' Each flag masks one bit and divides by that bit's value to bring it down to 0 or 1; the
        ' division is floating point and the result is narrowed back to Byte. Example: byte 2 =
        ' &H24 gives ShortCircuit = 4 / 4 = 1 and JamStatus = &H20 / 32 = 1, with every other flag
        ' in this group 0.
        m_LowVoltage = (m_StatusBytes(2) And &H2) / 2
        m_ShortCircuit = (m_StatusBytes(2) And &H4) / 4
        m_DriveStatus = (m_StatusBytes(2) And &H8) / 8
        m_SleepStatus = (m_StatusBytes(2) And &H10) / 16
        m_JamStatus = (m_StatusBytes(2) And &H20) / 32
        m_ZoneFull = (m_StatusBytes(2) And &H40) / 64
        m_LongBox = (m_StatusBytes(2) And &H80) / 128

        'byte 3 decoding
        m_Down2Drive = m_StatusBytes(3) And &H1
        m_Down2Full = (m_StatusBytes(3) And &H2) / 2
        m_Down1Drive = (m_StatusBytes(3) And &H4) / 4
        m_Down1Full = (m_StatusBytes(3) And &H8) / 8
        m_Up2Drive = (m_StatusBytes(3) And &H10) / 16
        m_Up2Full = (m_StatusBytes(3) And &H20) / 32
        m_Up1Drive = (m_StatusBytes(3) And &H40) / 64
        m_Up1Full = (m_StatusBytes(3) And &H80) / 128

        'byte 4 decoding
        m_ZoneIsInfeed = m_StatusBytes(4) And &H1
        m_ZoneIsDischarge = (m_StatusBytes(4) And &H2) / 2
        m_StandardEnhanced = (m_StatusBytes(4) And &H4) / 4
        m_ActiveSlug = (m_StatusBytes(4) And &H8) / 8
        m_SlugNode = (m_StatusBytes(4) And &H10) / 16
        m_DirectionNode = (m_StatusBytes(4) And &H20) / 32
        m_SlugSignalType = (m_StatusBytes(4) And &H40) / 64
        m_DirectionState = (m_StatusBytes(4) And &H80) / 128

        'byte 5 decoding
        m_LineVoltage = m_StatusBytes(5) * 0.137

    End Sub
    ''' <summary>
    ''' Sends the status request through QueryDevice only, then reads the reply from ReturnBytesNew,
    ''' and judges success solely by ReadTimeOut.
    ''' </summary>
    Public Function GetStatusForTracking() As Boolean
        Dim CommandBytes() As Byte
        Dim QueryUnsuccessful As Boolean

        CommandBytes = StatusRequest()

        With ZoneController.SendReceive
            .QueryDevice(CommandBytes)

            QueryUnsuccessful = .ReadTimeOut

            ' On a timeout nothing is loaded, so the flags keep their previous values.
            If QueryUnsuccessful = False Then
                LoadStatusData(.ReturnBytesNew)
                GetStatusForTracking = True
            Else

                GetStatusForTracking = False
            End If
        End With


    End Function
    ''' <summary>
    ''' LocalAddress and RemoteAddress matter only in remote mode, where AccessRemoteController
    ''' relays the request; otherwise QueryDevice talks to the attached controller. Either way the
    ''' reply is stored in ReturnBytesNew before it is checked.
    ''' </summary>
    Public Function GetDeviceStatus(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        Dim CommandBytes() As Byte = StatusRequest
        With ZoneController.SendReceive
            If ZoneController.RemoteMode Then
                .ReturnBytesNew = .AccessRemoteController(CommandBytes, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(CommandBytes)
            End If

            ' Success requires no read or remote timeout and neither of the first two reply bytes
            ' equal to &HFF. On failure the earlier flags remain and False is returned.
            If (.ReadTimeOut = False) And (.RemoteTimeOut = False) _
                        And (.ReturnBytesNew(0) <> &HFF) And (.ReturnBytesNew(1) <> &HFF) Then
                LoadStatusData(.ReturnBytesNew)
                Return True
            Else
                Return False
            End If

        End With

    End Function

#End Region

End Class
