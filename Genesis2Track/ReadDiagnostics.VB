Public Class ReadDiagnostics
    Protected m_DiagBytes() As Byte
    'values gotten from page 12 of the Genesis diagnostics document
    'values in hrs' increased by a factor of ten due to a scaling difference

    Protected m_SizeByte As Byte
    Protected m_LifetimePowerOn As Long
    Protected m_TimeSinceLastReset As Long
    Protected m_TimeSinceLastUpstreamError As Long
    Protected m_TimeSinceLastDownstreamError As Long
    Protected m_TimeSinceLastShortCircuit As Long
    Protected m_NumberOfZoneActuations As Long
    Protected m_NumberOfUpstreamReceiveErrors As Integer
    Protected m_NumberOfUpstreamTransmitErrors As Integer
    Protected m_NumberOfDownstreamReceiveErrors As Integer
    Protected m_NumberOfDownstreamTransmitErrors As Integer
    Protected m_NumberOfShortCircuits As Integer
    Protected m_NumberOfPowerOnResets As Integer
    Protected m_NumberOfBrownOutResets As Integer

    Protected m_DiagnosticsRequest(1) As Byte
    Private ReadOnly Property DiagnosticsRequest() As Byte()
        Get
            m_DiagnosticsRequest(0) = Asc(" ")
            m_DiagnosticsRequest(1) = Asc(Chr(&H2))
            Return m_DiagnosticsRequest
        End Get
    End Property


    Public ReadOnly Property SizeByte() As Byte
        Get
            Return m_SizeByte
        End Get
    End Property
    Public ReadOnly Property LifetimePowerOn() As Long
        Get
            Return m_LifetimePowerOn
        End Get
    End Property

    Public ReadOnly Property TimeSinceLastReset() As Long
        Get
            Return m_TimeSinceLastReset
        End Get
    End Property

    Public ReadOnly Property TimeSinceLastUpstreamError() As Long
        Get
            Return m_TimeSinceLastUpstreamError
        End Get
    End Property

    Public ReadOnly Property TimeSinceLastDownstreamError() As Long
        Get
            Return m_TimeSinceLastDownstreamError
        End Get
    End Property

    Public ReadOnly Property TimeSinceLastShortCircuit() As Long
        Get
            Return m_TimeSinceLastShortCircuit
        End Get
    End Property

    Public ReadOnly Property NumberOfZoneActuations() As Long
        Get
            Return m_NumberOfZoneActuations
        End Get
    End Property

    Public ReadOnly Property NumberOfUpstreamReceiveErrors() As Integer
        Get
            Return m_NumberOfUpstreamReceiveErrors
        End Get
    End Property

    Public ReadOnly Property NumberOfUpstreamTransmitErrors() As Integer
        Get
            Return m_NumberOfUpstreamTransmitErrors
        End Get
    End Property

    Public ReadOnly Property NumberOfDownstreamReceiveErrors() As Integer
        Get
            Return m_NumberOfDownstreamReceiveErrors
        End Get
    End Property

    Public ReadOnly Property NumberOfDownstreamTransmitErrors() As Integer
        Get
            Return m_NumberOfDownstreamTransmitErrors
        End Get
    End Property

    Public ReadOnly Property NumberOfShortCircuits() As Integer
        Get
            Return m_NumberOfShortCircuits
        End Get
    End Property

    Public ReadOnly Property NumberOfPowerOnResets() As Integer
        Get
            Return m_NumberOfPowerOnResets
        End Get
    End Property

    Public ReadOnly Property NumberOfBrownOutResets() As Integer
        Get
            Return m_NumberOfBrownOutResets
        End Get
    End Property


    Private Sub LoadDiagnosticsData(ByVal ReturnByteData() As Byte)
        ReDim m_DiagBytes(ReturnByteData.GetUpperBound(0))
        For i As Integer = 0 To ReturnByteData.GetUpperBound(0)
            m_DiagBytes(i) = ReturnByteData(i)
        Next

        m_SizeByte = m_DiagBytes(2)
        m_LifetimePowerOn = (m_DiagBytes(3) + m_DiagBytes(4) * 256 + m_DiagBytes(5) * _
            65536 + m_DiagBytes(6) * 16777216) * 10
        m_TimeSinceLastReset = (m_DiagBytes(7) + m_DiagBytes(8) * 256 + m_DiagBytes(9) * _
            65536 + m_DiagBytes(10) * 16777216) * 10
        m_TimeSinceLastUpstreamError = (m_DiagBytes(11) + m_DiagBytes(12) * 256 + _
            m_DiagBytes(13) * 65536 + m_DiagBytes(14) * 16777216) * 10
        m_TimeSinceLastDownstreamError = (m_DiagBytes(15) + m_DiagBytes(16) * 256 + _
            m_DiagBytes(17) * 65536 + m_DiagBytes(18) * 16777216) * 10
        m_TimeSinceLastShortCircuit = (m_DiagBytes(19) + m_DiagBytes(20) * 256 + _
            m_DiagBytes(21) * 65536 + m_DiagBytes(22) * 16777216) * 10
        m_NumberOfZoneActuations = m_DiagBytes(23) + m_DiagBytes(24) * 256 + _
            m_DiagBytes(25) * 65536 + m_DiagBytes(26) * 16777216
        m_NumberOfUpstreamReceiveErrors = m_DiagBytes(27) + m_DiagBytes(28) * 256
        m_NumberOfUpstreamTransmitErrors = m_DiagBytes(29) + m_DiagBytes(30) * 256
        m_NumberOfDownstreamReceiveErrors = m_DiagBytes(31) + m_DiagBytes(32) * 256
        m_NumberOfDownstreamTransmitErrors = m_DiagBytes(33) + m_DiagBytes(34) * 256
        m_NumberOfShortCircuits = m_DiagBytes(35) + m_DiagBytes(36) * 256
        m_NumberOfPowerOnResets = m_DiagBytes(37) + m_DiagBytes(38) * 256
        m_NumberOfBrownOutResets = m_DiagBytes(39) + m_DiagBytes(40) * 256
    End Sub

    Public Function GetDiagnosticInfo(ByVal LocalAddress As Integer, _
ByVal RemoteAddress As Integer) As Boolean
        'send request for Diagnostics
        m_DiagnosticsRequest = DiagnosticsRequest
        With ZoneController.SendReceive
            If ZoneController.RemoteMode Then
                .ReturnBytesNew = .AccessRemoteController(m_DiagnosticsRequest, _
                LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(m_DiagnosticsRequest)
            End If

            If Not .ReadTimeOut And Not .RemoteTimeOut _
            And Not (.ReturnBytesNew(0) = &HFF) _
                And Not (.ReturnBytesNew(1) = &HFF) Then
                LoadDiagnosticsData(.ReturnBytesNew)
                Return True
            Else
                MessageBox.Show("Didn't receive any data from Controller (diagnostics)")
                Return False
            End If
        End With
    End Function
End Class
