''' <summary>
''' Groups the controller link with one helper object per query type. The Shared connection members
''' are common to all instances, and the helper classes use SendReceive and RemoteMode from here
''' directly.
''' </summary>
Public Class ZoneController
    'Connection information
    Public Shared Commands As New Commands
    Public Shared Addressing As New Addressing
    Public Shared ControllerConnected As Boolean
    Public Shared SendReceive As New SendReceiveUSB
    Public Shared RemoteMode As Boolean


    Public Whois As New WhoIs

    Public DeviceStatus As New DeviceStatus
    Public LinkStatus As New LinkStatus
    Public RunDiagnostic As New RunDiagnostic
    Public G3Parameters As New G3Parameters
    Public ReadDiagnostics As New ReadDiagnostics
    Public Configuration As New Configuration
    Public BoxTracking As New BoxTracking
    Public EnhancedLogic As New EnhancedLogic


End Class
