''' <summary>
''' Runs a diagnostic query and converts four reply bytes into scaled readings. GetRunDiagnosticInfo
''' sends the two-byte request from RunDiagnosticRequest through the shared
''' ZoneController.SendReceive, relayed when RemoteMode is set. On a valid reply,
''' LoadRunDiagnosticData stores the bytes and multiplies bytes 4 to 7 by fixed factors. The
''' properties return those results until the next successful run.
''' </summary>
Public Class RunDiagnostic

#Region "Declarations"
    ''' <summary>
    ''' Fourteen elements by default, replaced by an array sized to each reply.
    ''' </summary>
    Protected m_RunDiagnosticBytes() As Byte = New Byte(13) {}

    Protected m_LinePowerVoltage As Single
    Protected m_SolenoidVoltage As Single
    Protected m_SolenoidCurrent As Single
    Protected m_FusedLineVoltage As Single

    Protected m_RunDiagnosticRequest(1) As Byte
#End Region

#Region "Properties"
    Private ReadOnly Property RunDiagnosticRequest() As Byte()
        Get
            m_RunDiagnosticRequest(0) = &H13
            m_RunDiagnosticRequest(1) = &H0

            Return (m_RunDiagnosticRequest)
        End Get
    End Property

    Public ReadOnly Property LinePowerVoltage() As Single
        Get
            Return m_LinePowerVoltage
        End Get
    End Property
    Public ReadOnly Property SolenoidVoltage() As Single
        Get
            Return m_SolenoidVoltage
        End Get
    End Property
    Public ReadOnly Property SolenoidCurrent() As Single
        Get
            Return m_SolenoidCurrent
        End Get
    End Property
    Public ReadOnly Property FusedLineVoltage() As Single
        Get
            Return m_FusedLineVoltage
        End Get
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Reads bytes 4 to 7, so a reply needs at least eight bytes. Each raw byte times its factor
    ''' gives a Double narrowed to Single; for example byte 4 = 200 gives LinePowerVoltage 27.4, and
    ''' byte 6 = 100 gives SolenoidCurrent 0.163.
    ''' </summary>
    Private Sub LoadRunDiagnosticData(ByVal ReturnByteData() As Byte)
        'transfers all data from controller to local variables
        ReDim m_RunDiagnosticBytes(ReturnByteData.GetUpperBound(0))
        For i As Integer = 0 To ReturnByteData.GetUpperBound(0)
            m_RunDiagnosticBytes(i) = ReturnByteData(i)
        Next

        'decodes response and calculates values
        m_LinePowerVoltage = m_RunDiagnosticBytes(4) * 0.137
        m_SolenoidVoltage = m_RunDiagnosticBytes(5) * 0.137
        m_SolenoidCurrent = m_RunDiagnosticBytes(6) * 0.00163
        m_FusedLineVoltage = m_RunDiagnosticBytes(7) * 0.547
    End Sub

    Public Function GetRunDiagnosticInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        Dim CommandBytes() As Byte = RunDiagnosticRequest

        With ZoneController.SendReceive
            If ZoneController.RemoteMode Then
                .ReturnBytesNew = .AccessRemoteController(CommandBytes, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(CommandBytes)
            End If


            ' A reply is accepted only with no read or remote timeout and neither leading byte
            ' equal to &HFF; otherwise the earlier readings are kept and False is returned.
            If (.ReadTimeOut = False) And (.RemoteTimeOut = False) _
                        And (.ReturnBytesNew(0) <> &HFF) And (.ReturnBytesNew(1) <> &HFF) Then
                LoadRunDiagnosticData(.ReturnBytesNew)
                Return True
            Else
                Return False
            End If
        End With

    End Function

#End Region
End Class
