Public Class frmMonitor
    Private Sub frmMonitor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If ZoneController.RemoteMode Then
            Me.Text = "Zone Status Monitor - Address" & Str(Genesis.RemoteAddress - 2048)
        Else
            Me.Text = "Zone Status Monitor - Local Controller"
        End If
        ReadStatus()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ReadStatus()
    End Sub

    Private Sub chkAutoRefresh_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoRefresh.CheckedChanged
        Me.tmrRefresh.Enabled = Me.chkAutoRefresh.Checked
    End Sub

    Private Sub tmrRefresh_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRefresh.Tick
        ' Stopped during the read so that a slow remote reply or its message box does not stack
        ' ticks. A read without a reply ends the timed refresh.
        Me.tmrRefresh.Enabled = False
        If Not ReadStatus() Then Me.chkAutoRefresh.Checked = False
        Me.tmrRefresh.Enabled = Me.chkAutoRefresh.Checked
    End Sub

    Private Sub frmMonitor_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The form is only hidden by Close, so its timer is stopped here.
        Me.chkAutoRefresh.Checked = False
    End Sub

    ''' <summary>
    ''' Reads status, link and run diagnostic of the controller at Genesis' addresses (through the
    ''' remote controller in remote mode) and shows them. Returns False if any read got no reply;
    ''' its rows keep their last values.
    ''' </summary>
    Private Function ReadStatus() As Boolean
        Dim LocalAddress As Integer = Genesis.LocalAddress
        Dim RemoteAddress As Integer = Genesis.RemoteAddress
        Dim Replied As Boolean = True

        Cursor.Current = Cursors.WaitCursor
        With Genesis.MyZoneController.DeviceStatus
            If .GetDeviceStatus(LocalAddress, RemoteAddress) Then
                ShowFlag("Zone full", .ZoneFull)
                ShowFlag("Drive on", .DriveStatus)
                ShowFlag("Jam", .JamStatus)
                ShowFlag("Sleeping", .SleepStatus)
                ShowFlag("Long box", .LongBox)
                ShowFlag("Drive open", .DriveOpen)
                ShowFlag("Short circuit", .ShortCircuit)
                ShowFlag("Low voltage", .LowVoltage)
                ShowValue("Line voltage", Format(.LineVoltage, "0.0") & " V")
                ShowFlag("Upstream 1 full", .Up1Full)
                ShowFlag("Upstream 1 drive", .Up1Drive)
                ShowFlag("Upstream 2 full", .Up2Full)
                ShowFlag("Upstream 2 drive", .Up2Drive)
                ShowFlag("Downstream 1 full", .Down1Full)
                ShowFlag("Downstream 1 drive", .Down1Drive)
                ShowFlag("Downstream 2 full", .Down2Full)
                ShowFlag("Downstream 2 drive", .Down2Drive)
                ShowFlag("Infeed zone", .ZoneIsInfeed)
                ShowFlag("Discharge zone", .ZoneIsDischarge)
                ShowFlag("Enhanced controller", .StandardEnhanced)
                ShowFlag("Slug input", .SlugNode)
                ShowFlag("Slug active", .ActiveSlug)
                ShowFlag("Slug signal type", .SlugSignalType)
                ShowFlag("Direction input", .DirectionNode)
                ShowFlag("Direction state", .DirectionState)
            Else
                Replied = False
            End If
        End With

        With Genesis.MyZoneController.LinkStatus
            If GetLinkStatus(LocalAddress, RemoteAddress) Then
                ShowFlag("Channel A", .ChAState)
                ShowFlag("Channel B", .ChBState)
                ShowValue("Channel A diffuse", IIf(.ChAQueryIsDiffuse, "Yes", "No"))
                ShowValue("Channel B diffuse", IIf(.ChBQueryIsDiffuse, "Yes", "No"))
                ShowFlag("Hardware drive", .HdweDriveState)
                ShowFlag("Hardware ZC type", .HdweZCType)
                ShowFlag("Hardware ZC test", .HdweZCTest)
                ShowFlag("IOP enabled", .HdweIOPEnabled)
                ShowFlag("Red LED", .HdweRedLED)
                ShowFlag("Green LED", .HdweGreenLED)
            Else
                Replied = False
            End If
        End With

        With Genesis.MyZoneController.RunDiagnostic
            If .GetRunDiagnosticInfo(LocalAddress, RemoteAddress) Then
                ShowValue("Line power voltage", Format(.LinePowerVoltage, "0.0") & " V")
                ShowValue("Fused line voltage", Format(.FusedLineVoltage, "0.0") & " V")
                ShowValue("Solenoid voltage", Format(.SolenoidVoltage, "0.0") & " V")
                ShowValue("Solenoid current", Format(.SolenoidCurrent, "0.000") & " A")
            Else
                Replied = False
            End If
        End With
        Cursor.Current = Cursors.Default

        If Replied Then
            Me.lblReply.Text = "Read at " & TimeOfDay.ToLongTimeString
        Else
            Me.lblReply.Text = "No reply from the zone controller."
        End If
        Return Replied
    End Function

    ''' <summary>
    ''' LinkStatus has no query of its own: the link request is sent as DeviceStatus sends its
    ''' request, and the reply is passed to LoadLinkData.
    ''' </summary>
    Private Function GetLinkStatus(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        Dim CommandBytes() As Byte = Genesis.MyZoneController.LinkStatus.LinkRequest
        With ZoneController.SendReceive
            If ZoneController.RemoteMode Then
                .ReturnBytesNew = .AccessRemoteController(CommandBytes, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(CommandBytes)
            End If

            If (.ReadTimeOut = False) And (.RemoteTimeOut = False) _
                        And (.ReturnBytesNew(0) <> &HFF) And (.ReturnBytesNew(1) <> &HFF) Then
                Genesis.MyZoneController.LinkStatus.LoadLinkData(.ReturnBytesNew)
                Return True
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' Rows are keyed by their caption and updated in place, so a timed refresh keeps the list
    ''' still.
    ''' </summary>
    Private Sub ShowValue(ByVal Caption As String, ByVal Value As String)
        If Not Me.lvwStatus.Items.ContainsKey(Caption) Then Me.lvwStatus.Items.Add(Caption, Caption, -1).SubItems.Add("")
        Me.lvwStatus.Items(Caption).SubItems(1).Text = Value
    End Sub

    Private Sub ShowFlag(ByVal Caption As String, ByVal Flag As Byte)
        ShowValue(Caption, IIf(Flag = 0, "No", "Yes"))
    End Sub
End Class
