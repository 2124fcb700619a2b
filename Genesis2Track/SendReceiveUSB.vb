Imports System.IO.Ports
Imports System.Windows.Forms

Public Class SendReceiveUSB
    Public WithEvents ComPort As New SerialPort
    Private ReturnBytes() As Byte
    Private ByteCount, QueueStatus As Integer
    Public AdapterIsUSB, ReadTimeOut, RemoteTimeOut As Boolean     ' AdapterIsUSB is true if the device is connected by USB, but is false if the device is connected by serial cable.
    Public ReturnBytesNew() As Byte
    Public Const LOCALTIMEERROR As Byte = 130
    Public Const REMOTETIMEERROR As Byte = 131

    Sub OpenCom()
        ' Open the communications port.
        Status = SI_SetTimeouts(1000, 1000)
        Status = SI_Open(0, hUSBDevice)
        If Status <> 0 Then
            MessageBox.Show("Didn't open (" + Status.ToString + ")")
        Else
            ' The baud rate is set only when the open succeeded.
            Status = SI_SetBaudRate(hUSBDevice, 9600)
        End If
    End Sub

    ''' <summary>
    ''' Returns {first command byte, LOCALTIMEERROR} when no reply arrives within 0.5 s. A
    ''' {&amp;HFF, &amp;HFF} reply marks a bad frame, and the command is sent again. After three
    ''' such replies that reply is returned.
    ''' </summary>
    Public Function QueryDevice(ByVal CommandToSend() As Byte) As Byte()
        ' Transmit CommandToSend to the Genesis 2 Zone Controller, read the response, and return the resulting data. 
        ' the parameter, "CommandToSend," is the command to be sent to the Zone Controller. "CommandToSend" serves
        ' to indicate the process to be performed. For example:

        ' We seek to change the temperature to 80 degrees. There are three steps in accomplishing this goal:
        ' 1. We set the desired temperature to 80 degrees.
        ' 2. We turn on heating or cooling, as needed.
        ' 3. We start the fan.

        ' Steps 1, 2, and 3 will correspond to three queries to the Genesis 2. Also, the first step might be sub-divided into several
        ' queries.

        ' The process followed here is to send the command to the Genesis 2, wait for the Genesis 2 to respond, and
        ' stick the returned data into an array that represents the command that was sent. The function of this array will
        ' be to store the data returned by the queried device.

        Dim readTimeLimit As Double = 0.5
        Dim listIndex As Integer
        Dim errorCount As Integer = 0
        Dim commandRoot As Byte



        commandRoot = CommandToSend(0)
        ReadTimeOut = False
        Do
            SendData(CommandToSend)
            Dim TimeTimer As Double = DateAndTime.Timer
            ' For USB the reply is read inside SendData, so DataReturned is already True here
            ' after a good write and a complete reply. For a serial cable this loop waits for the
            ' DataReceived handler.
            Do
                If DataReturned Then Exit Do
                If (DateAndTime.Timer - TimeTimer > readTimeLimit) Then
                    ReadTimeOut = True
                    Exit Do
                End If
            Loop

            ' The serial port is closed after every exchange, and SendDataCOM reopens it for the
            ' next one.
            If ComPort.IsOpen Then ComPort.Close()
            If ReadTimeOut Then
                ReDim ReturnBytesNew(1)
                ReturnBytesNew(0) = commandRoot
                ReturnBytesNew(1) = LOCALTIMEERROR
                Return ReturnBytesNew
            End If

            ReDim ReturnBytesNew(MessageSize)
            For listIndex = 0 To MessageSize
                ReturnBytesNew(listIndex) = MessageReceived(listIndex)
            Next
            If (ReturnBytesNew(0) = &HFF And ReturnBytesNew(1) = &HFF) Then
                errorCount += 1
                If errorCount = 3 Then Return ReturnBytesNew
            Else
                Exit Do
            End If
        Loop
        Return ReturnBytesNew
    End Function

    ''' <summary>
    ''' Sends RootCommand to the remote controller inside the ExecuteMIDatAddress prefix, then polls
    ''' CheckRemoteMIDStatus until success, failure or timeout. It returns the reply without its
    ''' three status bytes. On timeout it returns {first byte of RootCommand, REMOTETIMEERROR}, and
    ''' {&amp;HFF, &amp;HFF} if the user declines to retry.
    ''' </summary>
    Public Function AccessRemoteController(ByVal RootCommand() As Byte, ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Byte()

        ' AccessRemoteController accesses the zone controller whose address is at RemoteAddress. From there,
        ' we can relay and receive commands from a proxy module attached to the remote zone controller.
        ' RootCommand is the command to be transmitted to the proxy module, which is obtained from the remote
        ' location.

        Dim ReturnValue() As Byte   ' Store the return value from the proxy
        Const RemotePauseFactor = 1.2   ' allow extra time above the nominal time required to complete communicaiton. Nominal time
        ' is linearly proportional to the number of bits transmitted.
        Dim TimeTimer As Double
        Dim RetryComm, ExitNow As Boolean
        Dim Response As DialogResult
        Dim RootCommandLength As Integer
        Dim delayFactor As Integer
        RetryComm = False
        ExitNow = False
        RemoteTimeOut = False

        ' The root command is the command needed to allow communication with the proxy at the remote zone controller. 
        ' It is wrapped inside the command needed to gain access to the remote controller over the inter-controller 
        ' communication line.


        RootCommandLength = RootCommand.Length + 2
        ' The size counts RootCommand plus two bytes, so a 4-byte command gives 6.
        ZoneController.Addressing.RemoteSizeByte = RootCommandLength
        ZoneController.Addressing.RemoteAddress = RemoteAddress
        Dim ExecuteMIDatAddress() As Byte = ZoneController.Addressing.ExecuteMIDatAddress
        Dim RemoteCommand() As Byte = ArrayConcat(ExecuteMIDatAddress, RootCommand)
        ' The allowed polling time grows with the distance between the addresses, at 1.2 s per
        ' step. A local address of 2 and a remote address of 5 give 3.6 s.
        delayFactor = System.Math.Abs(RemoteAddress - LocalAddress)

        Do
            RetryComm = False
            ReturnBytesNew = ZoneController.SendReceive.QueryDevice(RemoteCommand)


            ' ReturnBytesNew(0) indicates the status of the remote request.
            ' ReturnBytesNew(1) is used to help determine the status of the remote request.
            Dim CheckRemoteMIDStatus() As Byte = ZoneController.Addressing.CheckRemoteMIDStatus

            TimeTimer = DateAndTime.Timer
            Do
                ReturnBytesNew = ZoneController.SendReceive.QueryDevice(CheckRemoteMIDStatus)
                ' A local read timeout leaves ReturnValue unset, so the caller gets Nothing.
                If ReadTimeOut Then Exit Do
                If (DateAndTime.Timer - TimeTimer > RemotePauseFactor * delayFactor) Then
                    RemoteTimeOut = True
                    ReturnValue = New Byte(1) {}
                    ReturnValue(0) = RootCommand(0)
                    ReturnValue(1) = REMOTETIMEERROR
                    ' This calls QueryDevice, so it overwrites ReturnBytesNew and ReadTimeOut.
                    CancelRemoteAction()
                    Exit Do
                End If
                ' Byte 0 must be &H23 before byte 1 is read as a status. Any other value asks the
                ' user whether to retry.
                If Not ReturnBytesNew(0) = &H23 Then
                    ' If the remote request was not properly sent to the remote zone controller, ask the user
                    ' whether the remote request should be sent again.
                    Response = MessageBox.Show("An error occurred while trying to connect to a remote zone controller. Do you want to retry?", _
                                 "Remote communication error", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                    If Response = vbYes Then
                        RetryComm = True
                    Else
                        ExitNow = True
                    End If
                    Exit Do
                ElseIf ReturnBytesNew(1) = ZoneController.Addressing.PARM_NOT_WAITING Then
                    ' If the remote request was not properly sent to the remote zone controller, ask the user
                    ' whether the remote request should be sent again.
                    Response = MessageBox.Show("An error occurred while trying to connect to a remote zone controller. Do you want to retry?", _
                                 "Remote communication error", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                    If Response = vbYes Then
                        RetryComm = True
                    Else
                        ExitNow = True
                    End If
                    Exit Do
                ElseIf ReturnBytesNew(1) = ZoneController.Addressing.PARM_SUCCESS Then
                    ' If the remote request was properly sent to the remote zone controller and the requested data received, strip out
                    ' the header which provides status information regarding the transmission of the remote request and 
                    ' read the requested data.

                    ReDim ReturnValue(ReturnBytesNew.GetUpperBound(0) - 3)
                    Array.Copy(ReturnBytesNew, 3, ReturnValue, 0, ReturnBytesNew.Length - 3)
                    Exit Do
                ElseIf Not ReturnBytesNew(1) = ZoneController.Addressing.PARM_WAITING Then
                    ' This else-if occurs when we received an unacccounted for return value
                    Response = MessageBox.Show("An error occurred while trying to connect to a remote zone controller. Do you want to retry?", _
                                 "Remote communication error", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                    If Response = vbYes Then
                        RetryComm = True
                    Else
                        ExitNow = True
                    End If
                    Exit Do
                End If
            Loop

            ' The program pauses until the wait time for remote communication exceeds a preset threshold. 
        Loop While RetryComm
        If ExitNow Then
            ReturnValue = New Byte() {&HFF, &HFF}
        End If
        If Not ReturnValue Is Nothing Then
            Return ReturnValue
        End If
    End Function

    Private Sub CancelRemoteAction()
        ' If the remote zone controller cannot be reached (this could mean that the remote address does not 
        ' exist or that the remote address is spurious), then there is a risk that the local zone controller
        ' cannot service any calls. As soon as a request to the remote zone controller times-out (or equivalently
        ' when a request times-out)), we immediately reset the local zone controller. 

        Dim RootCommand() As Byte
        RootCommand = ZoneController.Addressing.ResetRemoteMIDStatus
        ReturnBytesNew = QueryDevice(RootCommand)
        If ReadTimeOut Or ReturnBytesNew(0) = &HFF Or ReturnBytesNew(1) = &HFF Then
            MessageBox.Show("Didn't receive any data from Controller")
        End If
    End Sub

    Private Sub SendData(ByVal BytesToSend() As Byte)
        ' SendData determines if the bits can be sent through USB or if they must be sent using a COM port
        If AdapterIsUSB Then
            SendDataUSB(BytesToSend)
        Else
            SendDataCOM(BytesToSend)
        End If
    End Sub

    Private Sub SendDataUSB(ByVal BytesToSend() As Byte)
        ' Write string to port and get return string
        Dim RX As Integer
        Dim Buffer() As Byte
        FlushBuffers()
        Buffer = FrameData(BytesToSend)
        ' The extra byte is never sent. The write count is the upper bound after growing the
        ' array, and that equals the framed length.
        ReDim Preserve Buffer(Buffer.GetUpperBound(0) + 1)
        ' Cleared before sending, so QueryDevice waits for this reply and not an earlier one.
        m_DataReturned = False

        Status = SI_Write(hUSBDevice, Buffer(0), Buffer.GetUpperBound(0), RX, 0)
        ' A failed write closes the device and skips the read, so QueryDevice reports
        ' LOCALTIMEERROR.
        If RX <> Buffer.GetUpperBound(0) Or Status <> 0 Then
            MessageBox.Show("Didn't write properly (" + RX.ToString + ") (" + Status.ToString + ")")
            CloseUSB()
        Else
            ' Receive data from port
            ReceiveUSBData()
        End If

    End Sub

    Private Sub SendDataCOM(ByVal BytesToSend() As Byte)
        ' Send the indicated bits through a serial port.

        Dim Buffer() As Byte ' an array to put the string data and byte index into

        Buffer = FrameData(BytesToSend)

        ' As in SendDataUSB, the added byte lies past the count passed to Write.
        ReDim Preserve Buffer(Buffer.GetUpperBound(0) + 1)

        If ComPort.IsOpen Then ComPort.Close() ' close the port if it is already open 
        ComPort.ReadBufferSize = 8192 ' set up the read buffer to receive String data
        m_DataReturned = False

        ' An open or write failure is swallowed. DataReturned then stays False, and QueryDevice
        ' returns LOCALTIMEERROR after 0.5 s.
        Try
            ' Open the port
            ComPort.Open()   ' open the port
            ComPort.Write(Buffer, 0, Buffer.GetUpperBound(0))  ' write the data to the port 
        Catch ex As Exception
            ' we end up here when there is either a timeout or there is no response when the port is being opened
        End Try
    End Sub

    Private Sub FlushBuffers()
        ' clears out buffers
        Status = SI_FlushBuffers(hUSBDevice, True, True)
    End Sub


    Sub CloseUSB()
        ' close USB device
        Status = SI_Close(hUSBDevice)
    End Sub

    Private Sub ReceiveUSBData()
        Dim RX As Integer
        Dim TimeOut, GoodHeader As Boolean
        Dim Buffer() As Byte
        Dim DisplayString(40) As String
        Dim DataString As String = ""
        ' Index 0 is a placeholder, so the first received byte lands at index 1. FormatData
        ' expects the first header byte at that position.
        Dim RXBuffer(0) As Byte
        Dim EndTime As Double
        Dim DataBuffer As String
        Dim NumSeconds As Double
        Dim ExpectedLength As Integer
        Dim Index, ByteTotal, StartIndex As Integer
        StartIndex = 0
        ByteTotal = 0
        ExpectedLength = 1
        GoodHeader = False
        DataBuffer = ""
        NumSeconds = 0.5
        Index = 0
        EndTime = DateAndTime.Timer
        RXBuffer(0) = 0
        Do
            Status = SI_CheckRXQueue(hUSBDevice, ByteCount, QueueStatus)
            If ByteCount > 0 Then
                ByteTotal = ByteCount
                ExpectedLength = ExpectedLength + ByteTotal
                ReDim Preserve Buffer(ByteCount - 1)
                Status = SI_Read(hUSBDevice, Buffer(0), ByteCount, RX, 0)
                RXBuffer = ArrayConcat(RXBuffer, Buffer)

                StartIndex = ExpectedLength
                If ExpectedLength > 2 Then
                    ' Index keeps its place between reads, so each byte is scanned only once. An
                    ' &H5 skips the byte after it, so only an unescaped &H4 ends the read.
                    Do While Index < ExpectedLength
                        If RXBuffer(Index) = &H5 Then
                            Index += 1
                        ElseIf RXBuffer(Index) = &H4 Then
                            GoodHeader = True
                        End If
                        Index += 1
                    Loop
                End If
            End If
            ' The 0.5 s limit runs from the start of the read, not from the last byte received.
            If DateAndTime.Timer - EndTime > NumSeconds Then
                TimeOut = True
                Exit Do
            End If
        Loop While GoodHeader = False And TimeOut = False
        If GoodHeader Then FormatData(RXBuffer)
    End Sub

    ''' <summary>
    ''' Returns a new array. With two empty arrays the result is empty.
    ''' </summary>
    Private Function ArrayConcat(ByVal x() As Byte, ByVal y() As Byte) As Byte()
        Dim tempArray() As Byte
        ReDim tempArray(x.Length + y.Length - 1)
        x.CopyTo(tempArray, 0)
        y.CopyTo(tempArray, x.Length)
        Return tempArray

    End Function

    ''' <summary>
    ''' SerialPort raises this event on a worker thread, so m_DataReturned is set while QueryDevice
    ''' spins on its own thread. The handler keeps reading until an unescaped &amp;H4 arrives or
    ''' QueryDevice sets ReadTimeOut.
    ''' </summary>
    Private Sub ComPort_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles ComPort.DataReceived
        Dim ByteCounter As Integer
        Dim GoodHeader As Boolean
        Dim Index As Integer
        Dim DisplayString(40) As String
        Dim DataString As String = ""
        Dim RXBuffer(0) As Byte

        Dim ExpectedLength As Integer
        Dim ReadOffset As Integer = 1
        ByteCounter = 0
        ExpectedLength = 1
        GoodHeader = False
        Index = 0
        RXBuffer(0) = 0

        Try
            Do
                ByteCounter = ComPort.BytesToRead
                ExpectedLength = ExpectedLength + ByteCounter
                ReDim Preserve RXBuffer(ExpectedLength - 1)
                ' New bytes are appended after the ones already read. ReadOffset starts at 1 to leave the same
                ' placeholder at index 0 as in ReceiveUSBData.
                ComPort.Read(RXBuffer, ReadOffset, ByteCounter)
                ReadOffset = ExpectedLength
                If ExpectedLength > 1 Then
                    Do While Index < ExpectedLength
                        If RXBuffer(Index) = &H5 Then
                            Index += 1
                        ElseIf RXBuffer(Index) = &H4 Then
                            GoodHeader = True
                        End If
                        Index += 1
                    Loop
                End If
            Loop While GoodHeader = False And ReadTimeOut = False


            ComPort.DiscardInBuffer()
            ComPort.Close()
        Catch ex As Exception
            ' QueryDevice closed the port after it stopped waiting for this reply.
            Return
        End Try

        FormatData(RXBuffer)

    End Sub


    ''' <summary>
    ''' Checks and unescapes one received frame. buffer(0) is the placeholder byte added by the
    ''' readers, and buffer(1) and buffer(2) must be the &amp;HF header. On success the result holds
    ''' the payload, then the checksum, then the &amp;H4 terminator. Any failure gives {&amp;HFF,
    ''' &amp;HFF} instead.
    ''' </summary>
    Private Sub FormatData(ByVal buffer() As Byte)
        Dim DataSum As Long
        Dim ReceivedCheckSum, CheckSumByte, Index As Integer
        Dim UnescapedCount As Integer = 0
        Dim DisplayString(40) As String
        Dim DataString As String = ""


        DataSum = 0

        ReDim ReturnBytes(70)


        If buffer.GetUpperBound(0) < 2 Then
            ReDim ReturnBytes(1)
            ReturnBytes(0) = 255
            ReturnBytes(1) = 255
        ElseIf buffer(1) <> &HF Or buffer(2) <> &HF Then
            ' An error occurred with node to node communication
            ReDim ReturnBytes(1)
            ReturnBytes(0) = 255
            ReturnBytes(1) = 255
        Else
            ' The relevant data is read starting at buffer(3)
            Index = 3
            ' An &H5 is dropped and the byte after it is kept as data, so an escaped &H4 is not
            ' taken for the end of the frame.
            Do Until (Index = buffer.GetUpperBound(0) + 1)
                If buffer(Index) = &H5 Then
                    Index += 1
                End If
                ReturnBytes(UnescapedCount) = buffer(Index)
                Index += 1
                UnescapedCount += 1
            Loop


            ReDim Preserve ReturnBytes(UnescapedCount - 1)

            ' The last byte must be &H4, and the checksum sits just before it. The bytes from 0 to
            ' UnescapedCount - 3 are the payload, so a payload of 01 02 passes only with a checksum of FD.
            If ReturnBytes(UnescapedCount - 1) <> &H4 Then
                ReDim ReturnBytes(1)
                ReturnBytes(0) = 255
                ReturnBytes(1) = 255
            Else
                For Index = 0 To UnescapedCount - 3
                    DataSum += ReturnBytes(Index)
                Next
                If DataSum = 0 Then
                    ReceivedCheckSum = 0
                Else
                    CheckSumByte = CInt(DataSum And &HFF)
                    ReceivedCheckSum = ((Not CheckSumByte) + 1) And &HFF
                End If
                If ReceivedCheckSum <> ReturnBytes(UnescapedCount - 2) Then
                    ReDim ReturnBytes(1)
                    ReturnBytes(0) = 255
                    ReturnBytes(1) = 255
                End If
            End If
        End If

        ReDim m_MessageReceived(ReturnBytes.GetUpperBound(0))


        For Index = 0 To ReturnBytes.GetUpperBound(0)
            m_MessageReceived(Index) = ReturnBytes(Index)
        Next

        ' This flag is set last. QueryDevice polls it and then reads m_MessageReceived, so the
        ' message has to be in place before the flag turns True.
        m_DataReturned = True
    End Sub


    ''' <summary>
    ''' Builds a frame: two &amp;HF header bytes, then the payload with an &amp;H5 put before any
    ''' &amp;HF, &amp;H5 or &amp;H4, then a checksum, then a closing &amp;H4. The checksum makes the
    ''' payload bytes plus the checksum sum to 0 modulo 256, and it is escaped like data. For the
    ''' payload {&amp;H01, &amp;H02} the sum is 3 and the frame is 0F 0F 01 02 FD 04. For {&amp;H0F}
    ''' the frame is 0F 0F 05 0F F1 04.
    ''' </summary>
    Private Function FrameData(ByVal BytesToSend() As Byte) As Byte()

        Dim DataSum As Long
        Dim CheckSum, CheckSumByte As Integer
        Dim BytesSend(1) As Byte
        Dim StartIndex As Integer
        Dim Index As Integer = 2
        Dim DisplayString(40) As String
        Dim DataString As String = ""

        DataSum = 0
        BytesSend(0) = &HF
        BytesSend(1) = &HF
        For StartIndex = 0 To BytesToSend.GetUpperBound(0)
            If (BytesToSend(StartIndex) = &HF Or BytesToSend(StartIndex) = &H5 Or BytesToSend(StartIndex) = &H4) Then
                ' Values that match a framing byte are escaped with &H5
                ReDim Preserve BytesSend(BytesSend.GetUpperBound(0) + 2)
                BytesSend(Index) = &H5
                BytesSend(Index + 1) = BytesToSend(StartIndex)
                Index += 2
            Else
                ReDim Preserve BytesSend(BytesSend.GetUpperBound(0) + 1)
                BytesSend(Index) = BytesToSend(StartIndex)
                Index += 1
            End If
            ' The checksum covers the unescaped payload bytes, not the &H5 escape bytes.
            DataSum += BytesToSend(StartIndex)
        Next

        ' A sum of 0 gives the same checksum the formula would give, because the two's complement
        ' of 0 is 0.
        If DataSum = 0 Then
            CheckSum = 0
        Else
            CheckSumByte = CInt(DataSum And &HFF)
            CheckSum = ((Not CheckSumByte) + 1) And &HFF
        End If
        If CheckSum = &HF Or CheckSum = &H5 Or CheckSum = &H4 Then
            ReDim Preserve BytesSend(BytesSend.GetUpperBound(0) + 3)
            BytesSend(BytesSend.GetUpperBound(0) - 2) = 5
            BytesSend(BytesSend.GetUpperBound(0) - 1) = CheckSum
            BytesSend(BytesSend.GetUpperBound(0)) = &H4
        Else
            ReDim Preserve BytesSend(BytesSend.GetUpperBound(0) + 2)
            BytesSend(BytesSend.GetUpperBound(0) - 1) = CheckSum
            BytesSend(BytesSend.GetUpperBound(0)) = &H4
        End If

        Return BytesSend
    End Function

    Protected m_DataReturned As Boolean = False

    Protected m_MessageReceived As Byte()

    Protected m_MessageSize As Integer

    Private ReadOnly Property MessageSize()
        Get
            Return m_MessageReceived.GetUpperBound(0)
        End Get
    End Property


    Private ReadOnly Property DataReturned() As Boolean
        Get
            Return m_DataReturned
        End Get
    End Property

    Private ReadOnly Property MessageReceived(ByVal ByteNumber) As Byte
        Get
            Return m_MessageReceived(ByteNumber)
        End Get
    End Property

    Protected m_TempRawReturn As Byte()
End Class
