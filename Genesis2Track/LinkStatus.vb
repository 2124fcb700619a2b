''' <summary>
''' Holds the decoded reply to a link query. LinkRequest supplies the two-byte command, and
''' LoadLinkData turns a reply into two channel flags from bytes 2 and 3 plus eight 0-or-1 values
''' from the bits of byte 4. Nothing in this class sends the request: the caller transmits
''' LinkRequest and hands the reply to LoadLinkData. After that the read-only properties return the
''' stored values.
''' </summary>
Public Class LinkStatus

#Region "Declarations"
    ''' <summary>
    ''' Five elements by default; LoadLinkData resizes it to match each reply.
    ''' </summary>
    Protected m_LinkBytes() As Byte = New Byte(4) {}

    'first byte returns $12
    'second byte returns $00
    Protected m_ChAQuery As Boolean
    Protected m_ChBQuery As Boolean
    ''' <summary>
    ''' Each of these holds 0 or 1 from the bit of reply byte 4 given in its comment.
    ''' </summary>
    Protected m_ChAState As Byte                        'bit 0 - $01
    Protected m_ChBState As Byte                    'bit 1 - $02
    Protected m_HdweDriveState As Byte  'bit 2 - $004
    Protected m_HdweZCType As Byte      'bit 3 - $008
    Protected m_HdweZCTest As Byte 'bit 4 - $010
    Protected m_HdweIOPEnabled As Byte  'bit 5 - $020  ' IOP STATUS
    Protected m_HdweRedLED As Byte                  'bit 6 - $40
    Protected m_HdweGreenLED As Byte    'bit 7 - $80


    Protected m_LinkRequest(1) As Byte
#End Region

#Region "Properties"

    ''' <summary>
    ''' Public so callers can send the request themselves; both bytes are rewritten on each read,
    ''' and the same array is returned every time.
    ''' </summary>
    Public ReadOnly Property LinkRequest() As Byte()
        Get
            m_LinkRequest(0) = &H12
            m_LinkRequest(1) = &H0

            Return (m_LinkRequest)
        End Get
    End Property

    Public ReadOnly Property ChAQueryIsDiffuse() As Boolean
        Get
            Return (m_ChAQuery)
        End Get
    End Property
    Public ReadOnly Property ChBQueryIsDiffuse() As Boolean
        Get
            Return (m_ChBQuery)
        End Get
    End Property
    Public ReadOnly Property ChAState() As Byte
        Get
            Return (m_ChAState)
        End Get
    End Property
    Public ReadOnly Property ChBState() As Byte
        Get
            Return (m_ChBState)
        End Get
    End Property
    Public ReadOnly Property HdweDriveState() As Byte
        Get
            Return (m_HdweDriveState)
        End Get
    End Property
    Public ReadOnly Property HdweZCType() As Byte
        Get
            Return (m_HdweZCType)
        End Get
    End Property
    Public ReadOnly Property HdweZCTest() As Byte
        Get
            Return (m_HdweZCTest)
        End Get
    End Property
    Public ReadOnly Property HdweIOPEnabled() As Byte
        Get
            Return (m_HdweIOPEnabled)
        End Get
    End Property
    Public ReadOnly Property HdweRedLED() As Byte
        Get
            Return (m_HdweRedLED)
        End Get
    End Property
    Public ReadOnly Property HdweGreenLED() As Byte
        Get
            Return (m_HdweGreenLED)
        End Get
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Needs at least five bytes, since byte 4 is read directly; a shorter array raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Public Sub LoadLinkData(ByVal ReturnByteData() As Byte)
        'Transfers returned data from Link Query to local variables
        ReDim m_LinkBytes(ReturnByteData.GetUpperBound(0))
        For i As Integer = 0 To ReturnByteData.GetUpperBound(0)
            m_LinkBytes(i) = ReturnByteData(i)
        Next

        ' Any nonzero value in byte 2 or byte 3 counts as True for the matching channel, so &H01
        ' and &HFF decode the same.
        If m_LinkBytes(2) = &H0 Then
            m_ChAQuery = False
        Else
            m_ChAQuery = True
        End If

        If m_LinkBytes(3) = &H0 Then
            m_ChBQuery = False
        Else
            m_ChBQuery = True
        End If

        ' Mask and divide bring each bit down to 0 or 1; for example byte 4 = &HC1 gives ChAState
        ' 1, HdweRedLED &H40 / 64 = 1 and HdweGreenLED &H80 / 128 = 1, with the rest 0.
        m_ChAState = m_LinkBytes(4) And &H1
        m_ChBState = (m_LinkBytes(4) And &H2) / 2
        m_HdweDriveState = (m_LinkBytes(4) And &H4) / 4
        m_HdweZCType = (m_LinkBytes(4) And &H8) / 8
        m_HdweZCTest = (m_LinkBytes(4) And &H10) / 16
        m_HdweIOPEnabled = (m_LinkBytes(4) And &H20) / 32
        m_HdweRedLED = (m_LinkBytes(4) And &H40) / 64
        m_HdweGreenLED = (m_LinkBytes(4) And &H80) / 128

    End Sub
#End Region

End Class
