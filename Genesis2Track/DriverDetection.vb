Imports System.Configuration.Install
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Security.Principal
Imports System.Reflection
Imports System.IO
Imports System.Security.AccessControl


''''''FOR REFERENCE
''''''http://www.siliconlabs.com/support/application_notes/pages/AN197.aspx
<RunInstaller(True)> Public Class DriverDetection
    Inherits System.Configuration.Install.Installer

#Region "Designer Code"

    'Installer overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even when disposing the component container
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#End Region

#Region "Declarations"
    ''' <summary>
    ''' LoadLibrary and GetProcAddress let the code look up IsWow64Process at run time, so a
    ''' kernel32 without that export yields a null pointer instead of a failed call.
    ''' </summary>
    Public Declare Auto Function LoadLibrary Lib "kernel32" (ByVal libraryName As String) As IntPtr
    Public Declare Auto Function GetProcAddress Lib "kernel32" (ByVal hwnd As IntPtr, ByVal procedureName As String) As IntPtr

    ''' <summary>
    ''' Set in the constructor to the file of the running assembly; Commit grants permissions on the
    ''' parent of its folder.
    ''' </summary>
    Private mFileInfo As FileInfo
    ''' <summary>
    ''' An 8-byte pointer means a 64-bit process, which implies a 64-bit OS. A 4-byte pointer only
    ''' means a 32-bit process, so WOW64 is then asked whether the OS underneath is 64-bit.
    ''' </summary>
    Public Shared Function IsOS64Bit() As Boolean
        Return IntPtr.Size = 8 OrElse (IntPtr.Size = 4 AndAlso Is32BitProcessOn64BitProcessor())
    End Function

    ''' <summary>
    ''' Returns Nothing when either kernel32 or the IsWow64Process export cannot be found.
    ''' </summary>
    Private Shared Function GetIsWow64ProcessDelegate() As IsWow64ProcessDelegate

        Dim handle As IntPtr = LoadLibrary("kernel32")

        If handle <> IntPtr.Zero Then

            Dim fnPtr As IntPtr = GetProcAddress(handle, "IsWow64Process")

            If fnPtr <> IntPtr.Zero Then
                Return DirectCast(Marshal.GetDelegateForFunctionPointer(fnPtr, GetType(IsWow64ProcessDelegate)), IsWow64ProcessDelegate)
            End If

        End If

        Return Nothing

    End Function

    Private Shared Function Is32BitProcessOn64BitProcessor() As Boolean

        Dim fnDelegate As IsWow64ProcessDelegate = GetIsWow64ProcessDelegate()

        ' A missing function is treated as a 32-bit OS.
        If fnDelegate Is Nothing Then
            Return False
        End If

        Dim isWow64 As Boolean
        Dim retVal As Boolean

        ' The native call reports its result through the isWow64 out parameter. The Boolean return
        ' only says whether the call itself succeeded.
        retVal = fnDelegate.Invoke(Process.GetCurrentProcess.Handle, isWow64)

        ' A failed call is also treated as not WOW64, so the OS is reported as 32-bit.
        If retVal = False Then
            Return False
        Else
            Return isWow64
        End If

    End Function

    ''' <summary>
    ''' The In and Out attributes match the native signature: the process handle is passed in, and
    ''' the flag is written back by reference.
    ''' </summary>
    Private Delegate Function IsWow64ProcessDelegate(<[In]()> ByVal handle As IntPtr, <Out()> ByRef isWow64Process As Boolean) As Boolean



#End Region

#Region "Properties and member variables"

#End Region

#Region "Events: Method handlers, Property Changed events etc."

#End Region

#Region "Methods"

    Public Sub New()
        MyBase.New()
        ' CodeBase is a file URI whose AbsolutePath keeps escapes such as %20 for a space.
        ' UnescapeDataString turns them back so FileInfo gets a usable path.
        mFileInfo = New FileInfo(Uri.UnescapeDataString(New Uri(Assembly.GetExecutingAssembly().CodeBase).AbsolutePath))
        InitializeComponent()
    End Sub

    <System.Security.Permissions.SecurityPermission( _
System.Security.Permissions.SecurityAction.Demand)> _
    Public Overrides Sub Commit(ByVal savedState As System.Collections.IDictionary)
        ' The base Commit runs before the custom steps.
        MyBase.Commit(savedState)

        ' The folder one level above the one holding this assembly gets the permission change.
        SetEveryoneFullControlPermissions(mFileInfo.Directory.Parent.FullName)

        MsgBox("Check Driver")
        ' On a 64-bit OS the 32-bit registry view lives under Wow6432Node, so each branch checks
        ' its own path.
        If DriverDetection.IsOS64Bit = True Then
            MsgBox("64 Bit OS Detected")
            ' The install prompt runs only when OpenSubKey returns Nothing, that is when the key
            ' cannot be opened.
            If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\Silicon Laboratories, Inc.\Silicon Laboratories Driver Installations\USBXpress\SIUSBXP&10C4&EA61", True) Is Nothing = True Then
                MsgBox("Found Key")
                If (MsgBox("Genesis has determined that your system is missing a mandatory driver, please choose Install on the setup that follows this message.", MsgBoxStyle.SystemModal, "Driver missing.")) = MsgBoxResult.Ok Then

                    ''Driver Setup   
                    MsgBox("Starting Driver Install")
                    ' Process.Start returns without waiting for the installer, so Commit finishes
                    ' while it may still be running.
                    System.Diagnostics.Process.Start(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "driver"), "USBXpressInstaller.exe"))
                End If
            End If

        Else ''Its a 32 bit operating system
            '' 32 bit Operating System Installed
            MsgBox("32 Bit OS Detected")
            ' Same check as the 64-bit branch, but against the native registry path.
            If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Silicon Laboratories, Inc.\Silicon Laboratories Driver Installations\USBXpress\SIUSBXP&10C4&EA61", True) Is Nothing = True Then

                MsgBox("Found Key")
                If (MsgBox("Genesis has determined that your system is missing a mandatory driver, please choose Install on the setup that follows this message.", MsgBoxStyle.SystemModal, "Driver missing.")) = MsgBoxResult.Ok Then
                    MsgBox("Starting Driver Install")
                    System.Diagnostics.Process.Start(Path.Combine(Path.Combine(My.Application.Info.DirectoryPath, "driver"), "USBXpressInstaller.exe"))
                End If
            End If

        End If

    End Sub

    Public Sub SetEveryoneFullControlPermissions(ByVal strPath As String)

        ' Any exception, including denied access, is swallowed, so the commit goes on without the
        ' permission change.
        Try
            ' Quotes are stripped so that a quoted path still matches an existing folder.
            strPath = strPath.Replace("""", "")
            If My.Computer.FileSystem.DirectoryExists(strPath) Then

                strPath = My.Computer.FileSystem.GetDirectoryInfo(strPath).FullName
                Dim di As New System.IO.DirectoryInfo(strPath)
                ' WorldSid is the Everyone group, and no domain SID is needed for it.
                Dim sid As New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing)
                Dim ds As New DirectorySecurity

                '' get the current security settings
                ds = di.GetAccessControl()

                ' This rule applies to the folder itself only.
                ds.AddAccessRule(New FileSystemAccessRule(sid, FileSystemRights.FullControl, InheritanceFlags.None, PropagationFlags.NoPropagateInherit, AccessControlType.Allow))
                ' This rule is inherit-only, so it reaches subfolders and files but not the
                ' folder. Together with the first rule, it gives full control over the whole tree.
                ds.AddAccessRule(New FileSystemAccessRule(sid, FileSystemRights.FullControl, InheritanceFlags.ContainerInherit Or InheritanceFlags.ObjectInherit, PropagationFlags.InheritOnly, AccessControlType.Allow))
                di.SetAccessControl(ds)

            End If
        Catch ex As Exception
        End Try

    End Sub


#End Region

End Class
