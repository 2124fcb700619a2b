' Declarations of the Silicon Labs USBXpress driver DLL (SiUSBXp.dll, see AN197) that
' SendReceiveUSB and Genesis.CheckForController call. Every function returns an SI_STATUS:
' 0 = success, &HFF = device not found.
Public Module USBDLLModule
    ''' <summary>
    ''' Shared by every caller, since module fields hold one value each.
    ''' </summary>
    Public Status As Integer
    ''' <summary>
    ''' Filled by SI_Open through cyHandle, then passed to each per-device call.
    ''' </summary>
    Public hUSBDevice As IntPtr
    Public NumDevices As Integer

    ''' <summary>
    ''' Integer is 32 bits here; ByRef parameters go to the DLL as pointers it writes into.
    ''' </summary>
    Public Declare Function SI_GetNumDevices Lib "SiUSBXp.dll" (ByRef lpdwNumDevices As Integer) As Integer
    Public Declare Function SI_Open Lib "SiUSBXp.dll" (ByVal dwDevice As Integer, ByRef cyHandle As IntPtr) As Integer
    Public Declare Function SI_Close Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr) As Integer
    ''' <summary>
    ''' Passing a Byte array's first element ByRef hands the DLL the buffer's address, so the count
    ''' must not exceed the array's length.
    ''' </summary>
    Public Declare Function SI_Read Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByRef lpBuffer As Byte, ByVal dwBytesToRead As Integer, ByRef lpdwBytesReturned As Integer, ByVal o As IntPtr) As Integer
    Public Declare Function SI_Write Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByRef lpBuffer As Byte, ByVal dwBytesToWrite As Integer, ByRef lpdwBytesWritten As Integer, ByVal o As IntPtr) As Integer
    Public Declare Function SI_FlushBuffers Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByVal FlushTransmit As Byte, ByVal FlushReceive As Byte) As Integer
    Public Declare Function SI_SetTimeouts Lib "SiUSBXp.dll" (ByVal dwReadTimeout As Integer, ByVal dwWriteTimeout As Integer) As Integer
    Public Declare Function SI_CheckRXQueue Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByRef lpdwNumBytesInQueue As Integer, ByRef lpdwQueueStatus As Integer) As Integer
    Public Declare Function SI_SetBaudRate Lib "SiUSBXp.dll" (ByVal cyHandle As IntPtr, ByVal dwBaudRate As Integer) As Integer
End Module
