''' <summary>
''' Asks the controller to identify itself and formats the reply into model, firmware, hardware and
''' manufacture strings. GetWhoIsInfo sends the two-byte request, accepts only a reply whose first
''' byte echoes &amp;H10, and copies that reply into m_WhoIsBytes. Each public property then decodes
''' its bytes afresh on every read, and IsEnhanced and IsTracking are derived from the formatted
''' hardware and model strings. A successful GetWhoIsInfo must come first, because m_WhoIsBytes is
''' Nothing until then.
''' </summary>
Public Class WhoIs

#Region "Declarations"

    Protected m_WhoIsBytes() As Byte
    Protected m_ModelNumber As String = "No Data Read yet"
    Protected m_FirmwareRevision As String
    Protected m_HardwareRevision As String
    Protected m_DOM As String
    Protected m_IsEnhanced As Boolean
    Protected m_IsTracking As Boolean

    Protected m_WhoIsRequest(1) As Byte
#End Region

#Region "Properties"
    Private ReadOnly Property WhoIsRequest() As Byte()
        Get
            m_WhoIsRequest(0) = &H10
            m_WhoIsRequest(1) = &H0

            Return (m_WhoIsRequest)
        End Get
    End Property

    Private ReadOnly Property WhoIsBytes(ByVal ByteNumber) As Byte
        Get
            Return (m_WhoIsBytes(ByteNumber))
        End Get
    End Property

    ''' <summary>
    ''' Declared without a type, so this and the next three properties return Object holding the
    ''' string built by the matching Get function.
    ''' </summary>
    Public ReadOnly Property ModelNumber()
        Get
            m_ModelNumber = GetModelNumber()
            Return (m_ModelNumber)
        End Get
    End Property
    Public ReadOnly Property FirmwareRevision()
        Get
            m_FirmwareRevision = GetFirmwareRevision()
            Return (m_FirmwareRevision)
        End Get
    End Property
    Public ReadOnly Property HardwareRevision()
        Get
            m_HardwareRevision = GetHardwareRevision()
            Return (m_HardwareRevision)
        End Get
    End Property
    Public ReadOnly Property DOM()
        Get
            m_DOM = GetDOM()
            Return (m_DOM)
        End Get
    End Property
    Public ReadOnly Property IsEnhanced() As Boolean
        Get
            ' Mid is 1-based, so this tests the eighth character of the formatted hardware string,
            ' which is the last digit of the five-digit middle group; "12-34562 REV 89" counts as
            ' enhanced.
            If Mid(HardwareRevision, 8, 1) = "2" Then
                m_IsEnhanced = True
            Else
                m_IsEnhanced = False
            End If
            Return (m_IsEnhanced)

        End Get
    End Property

    Public ReadOnly Property IsTracking() As Boolean
        Get
            ' Val reads the dotted model string as a number: "032.523" gives 32.523, which is
            ' above the threshold, so the result is True.
            If Val(ModelNumber) > 32.507 Then
                m_IsTracking = True
            Else
                m_IsTracking = False
            End If

            Return (m_IsTracking)
        End Get
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Builds a hex string from bytes 5, 4, 3 and 2 in that order, so byte 5 is most significant,
    ''' padding each to two digits. It converts that to a decimal string, adds a leading 0 if none
    ''' is present, and puts a dot after the third character. Example: bytes 2 to 5 = &amp;H0B,
    ''' &amp;H7F, 0, 0 give "00007F0B", then 32523, then "032523", then "032.523".
    ''' </summary>
    Private Function GetModelNumber()
        Dim x As Integer
        Dim LoBytes(4) As String
        Dim WhoIs As String = ""                                    'temp string description
        Dim MyNumber As Integer

        x = 3                                                  'start at address of first char bit
        Do While x >= 0
            LoBytes(x) = Hex(WhoIsBytes(x + 2))            'which byte of string to copy
            If Len(LoBytes(x)) = 1 Then
                LoBytes(x) = "0" & LoBytes(x)
            End If
            WhoIs = WhoIs & LoBytes(x)                              'hex value
            x = x - 1
        Loop

        MyNumber = CInt("&H" & WhoIs) 'converts to integer
        WhoIs = MyNumber.ToString
        If (WhoIs.StartsWith("0") = False) Then
            WhoIs = "0" & WhoIs
        End If
        WhoIs = WhoIs.Insert(3, ".")

        Return (WhoIs)
    End Function

    ''' <summary>
    ''' Byte 7 becomes the part before the dot and byte 6 the part after; the Hex and CInt round
    ''' trip only recovers each byte's value. A minor value under 10 gets a leading zero, so byte 7
    ''' = 2 with byte 6 = 5 gives "2.05", while byte 6 = 12 gives "2.12".
    ''' </summary>
    Private Function GetFirmwareRevision()
        Dim x As Integer
        Dim FirmwareVersion As String

        Dim FirmBytes(2) As String
        FirmwareVersion = ""
        x = 1
        Do While x >= 0
            FirmBytes(x) = Hex(WhoIsBytes(x + 6))
            If Len(FirmBytes(x)) = 1 Then
                FirmBytes(x) = "0" & FirmBytes(x)
            End If
            x = x - 1
        Loop


        If CInt("&H" & FirmBytes(0)) < 10 Then
            FirmwareVersion = CInt("&H" & FirmBytes(1)) & ".0" & CInt("&H" & FirmBytes(0))
        Else
            FirmwareVersion = CInt("&H" & FirmBytes(1)) & "." & CInt("&H" & FirmBytes(0))
        End If

        Return (FirmwareVersion)
    End Function

    ''' <summary>
    ''' Combines bytes 8 to 11, byte 11 most significant, into one decimal string, then slices it as
    ''' two digits, a dash, five digits, " REV " and two digits; "123456789" becomes "12-34567 REV
    ''' 89".
    ''' </summary>
    Private Function GetHardwareRevision()
        Dim LoBytes(4) As String
        Dim WhoIs As String = ""

        Dim x As Integer = 3
        Do While x >= 0
            LoBytes(x) = Hex(WhoIsBytes(x + 8))            'which byte of string to copy

            If Len(LoBytes(x)) = 1 Then LoBytes(x) = "0" & LoBytes(x)
            WhoIs = WhoIs & LoBytes(x)                              'hex value
            x = x - 1
        Loop
        WhoIs = CLng("&H" & WhoIs) 'converts to integer

        Dim HWVersion(4) As String
        HWVersion(0) = Mid(WhoIs, 1, 2)
        HWVersion(1) = "-"
        HWVersion(2) = Mid(WhoIs, 3, 5)
        HWVersion(3) = " REV "
        HWVersion(4) = Mid(WhoIs, 8, 2)

        Dim HardwareRevisionNumber As String = String.Concat(HWVersion)

        Return (HardwareRevisionNumber)
    End Function

    ''' <summary>
    ''' Reads bytes 12 to 15 the same way, byte 15 most significant, as a decimal number laid out as
    ''' month, day and four-digit year. A seven-digit value gets one leading zero so the month keeps
    ''' two digits before the cut into MM/DD/YYYY.
    ''' </summary>
    Private Function GetDOM()

        Dim LoBytes(4) As String
        Dim DOMString As String = ""
        Dim LoMonth, LoYear, LoDay As String


        Dim x As Integer

        x = 3
        Do While x >= 0
            LoBytes(x) = Hex(WhoIsBytes(x + 12))            'which byte of string to copy
            If Len(LoBytes(x)) = 1 Then
                LoBytes(x) = "0" & LoBytes(x)
            End If
            DOMString = DOMString & LoBytes(x)                              'hex value
            x = x - 1
        Loop
        DOMString = CLng("&H" & DOMString) 'converts to integer

        If Len(DOMString) < 8 Then DOMString = "0" & DOMString

        LoMonth = Mid(DOMString, 1, 2)
        LoDay = Mid(DOMString, 3, 2)
        LoYear = Mid(DOMString, 5, 4)

        Dim StringToConvert() As String = {LoMonth, "/", LoDay, "/", LoYear}

        Dim DateOfManufacture As String = String.Concat(StringToConvert)

        Return (DateOfManufacture)
    End Function

    Private Sub LoadWhoIsData(ByVal ReturnByteData() As Byte)
        'Transfers data from controller to local variables
        ReDim m_WhoIsBytes(ReturnByteData.GetUpperBound(0))
        For i As Integer = 0 To ReturnByteData.GetUpperBound(0)
            m_WhoIsBytes(i) = ReturnByteData(i)
        Next
    End Sub

    Public Function GetWhoIsInfo(ByVal LocalAddress As Integer, ByVal RemoteAddress As Integer) As Boolean
        ' Any runtime error jumps to ErrorHandler, which ends the function with whatever return
        ' value was assigned so far, or False if none was set.
        On Error GoTo ErrorHandler

        Dim CommandBytes() As Byte = WhoIsRequest

        With ZoneController.SendReceive
            If ZoneController.RemoteMode Then
                .ReturnBytesNew = .AccessRemoteController(CommandBytes, LocalAddress, RemoteAddress)
            Else
                .ReturnBytesNew = .QueryDevice(CommandBytes)
            End If
            ' Besides the timeout and &HFF checks, the first byte must echo the &H10 request code;
            ' a rejected reply shows a message box and leaves earlier data in place.
            If (.ReadTimeOut = False) And (.RemoteTimeOut = False) _
                        And (.ReturnBytesNew(0) <> &HFF) And (.ReturnBytesNew(1) <> &HFF) _
                        And (.ReturnBytesNew(0) = &H10) Then
                GetWhoIsInfo = True
                LoadWhoIsData(.ReturnBytesNew)
            Else
                MessageBox.Show("Didn't receive any data from Controller (WhoIs)")
                Return False
            End If
        End With

        Exit Function
ErrorHandler:
    End Function

#End Region

End Class
