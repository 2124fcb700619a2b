''' <summary>
''' Extends ZoneController with connection settings and box tracking shortcuts. The adapter and port
''' properties read and write the shared SendReceive link, so they affect every ZoneController
''' instance. The tracking methods either pass straight through to BoxTracking or run a fresh status
''' query through DeviceStatus and test one flag.
''' </summary>
Public Class TrackController
    Inherits ZoneController

#Region "Declarations"

    Protected m_AdapterIsUSB As Boolean
    Protected m_ComPortName As String

#End Region

#Region "Properties"

    ''' <summary>
    ''' Get refreshes the field from SendReceive on every read; Set stores the flag on the link,
    ''' then calls OpenCom when True or CloseUSB when False.
    ''' </summary>
    Public Property AdapterIsUsb() As Boolean
        Get
            m_AdapterIsUSB = SendReceive.AdapterIsUSB

            Return m_AdapterIsUSB
        End Get
        Set(ByVal Value As Boolean)
            m_AdapterIsUSB = Value
            SendReceive.AdapterIsUSB = m_AdapterIsUSB

            If m_AdapterIsUSB Then SendReceive.OpenCom() Else SendReceive.CloseUSB()
        End Set
    End Property

    Public Property ComPortName() As String
        Get
            m_ComPortName = SendReceive.ComPort.PortName

            Return m_ComPortName
        End Get
        Set(ByVal Value As String)
            m_ComPortName = Value
            SendReceive.ComPort.PortName = m_ComPortName
        End Set
    End Property


#End Region

#Region "Functions"

#Region "Tracking"
    Public Sub WriteTrackingID(ByVal SendData As Double)
        BoxTracking.WriteTrackingID(SendData)
    End Sub

    Public Function GetTrackingID() As Double
        GetTrackingID = BoxTracking.GetTrackingID
    End Function

    ''' <summary>
    ''' Returns the ZoneFull flag after a status query; if that query times out, the flag holds what
    ''' the last successful load stored, or False before any load.
    ''' </summary>
    Public Function ZoneIsFull() As Boolean
        Dim SuccessfulRead As Boolean

        SuccessfulRead = DeviceStatus.GetStatusForTracking


        If DeviceStatus.ZoneFull = &H0 Then
            ZoneIsFull = False
        Else
            ZoneIsFull = True
        End If
    End Function

    Public Function UpZoneIsFull() As Boolean
        Dim SuccessfulRead As Boolean

        SuccessfulRead = DeviceStatus.GetStatusForTracking


        ' Up1Full is bit 7 of reply byte 3.
        If DeviceStatus.Up1Full = &H0 Then
            UpZoneIsFull = False
        Else
            UpZoneIsFull = True
        End If
    End Function
#End Region

#End Region

End Class
