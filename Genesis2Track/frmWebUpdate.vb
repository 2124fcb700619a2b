Imports System.Math
Imports System.Net.Sockets
Imports System.Drawing.Printing
Imports System.Drawing.Printing.PrinterSettings
Imports System.Net.Mail

Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

''' <summary>
''' Checks a remote update list against the installed application revision and local version
''' records, downloads whatever is newer, then starts Patch.exe. On load the form resets its state
''' and runs GetUpdatedFiles. That method fetches the list text into data, lets find_upgradePlan
''' fill the parallel Download arrays, then downloads each entry and records its version. Version
''' records are kept as one .ver file per data file under the ver folder, read by CurrentLogic and
''' written by RegisterLogic. Network and parsing failures set comm_error, which GetUpdatedFiles
''' reads to choose its message.
''' </summary>
Public Class frmWebUpdate

    ''' <summary>
    ''' Website update system that connects to a remote update system to download the latest changes
    ''' </summary>

    'exit sig -- user wants to halt operations

    ''' <summary>
    ''' Build the list of files to download from the remote update list
    ''' </summary>
    Private Function find_upgradePlan() As Boolean

        find_upgradePlan = False

        ' The running revision in hex is the starting point of the version chain. Update entries
        ' are matched against it as plain strings.
        Dim rev As String = Hex(My.Application.Info.Version.Revision)

        Dim tmp As Long
        Dim x As Long
        Dim y As Long

        Dim u, v, s As String
        Dim st As String

        'attempt on old file
        st = My.Application.Info.DirectoryPath & "\upgrade.lst"

        v = rev

        Dim k As Boolean = True

        x = 1

        On Error GoTo error1

        tmp = FreeFile()
        ' Opening for Output and closing at once leaves upgrade.lst empty before any Update block
        ' is accepted.
        FileOpen(tmp, st, OpenMode.Output, OpenAccess.Default)
        FileClose(tmp)

        Dim t2, t As String

        ' Slot 0 always holds Patch.exe from the tools folder of the original revision, so the
        ' planned list starts at length 1.
        DownloadListLen = 1
        DownloadPath(0) = "\"
        DownloadList(0) = "Patch.exe"
        DownloadDir(0) = "tools/" & rev & "/"
        DownloadSize(0) = 42

        u = getXMLTag(data, "Update", x)

        While u <> ""
            ' Chains upgrades in list order. With rev "1A", an entry 1A->1C passes because
            ' HexValue("1C") = 28 > 26, and rev then becomes "1C". A later entry 1C->1F is then
            ' taken too, but only if it appears further down the list. An unparsable TargetVersion
            ' gives -1 and is never accepted.
            If getXMLTag(u, "SourceVersion", 1) = rev And HexValue(getXMLTag(u, "TargetVersion", 1)) > HexValue(v) Then
                v = getXMLTag(u, "TargetVersion", 1)
                rev = v

                t2 = getXMLTag(u, "Add", y)

                tmp = FreeFile()
                ' Output mode rewrites the file, so upgrade.lst ends up holding only the last
                ' accepted Update block.
                FileOpen(tmp, st, OpenMode.Output, OpenAccess.Default)
                PrintLine(tmp, u)
                FileClose(tmp)
                y = 1

                ' The yth Add pairs with the yth Filename inside the same block. Each file is
                ' fetched from the target version's folder into the tmp folder.
                While getXMLTag(u, "Add", y) <> ""
                    DownloadPath(DownloadListLen) = "\tmp\"
                    DownloadList(DownloadListLen) = getXMLTag(u, "Filename", y)
                    DownloadDir(DownloadListLen) = v & "/"
                    DownloadSize(DownloadListLen) = 42

                    DownloadListLen += 1
                    y += 1
                End While
            End If

            x += 1
            u = getXMLTag(data, "Update", x)
        End While

        ' Logic, Models, Wizards and Tracking sections share one pattern. Each differs only in its
        ' local folder and remote prefix.
        x = 1
        u = getXMLTag(data, "Logic", 1)
        s = getXMLTag(u, "File", x)

        While s <> ""
            st = getXMLTag(s, "Filename", 1)
            t = getXMLTag(s, "Version", 1)

            If IsNumeric(t) Then
                ' CurrentLogic returns 0 when no record exists, so any positive listed version
                ' downloads a file that has never been recorded.
                If Int(t) > CurrentLogic(st) Then

                    find_upgradePlan = True

                    DownloadPath(DownloadListLen) = "\logic\auto\"
                    DownloadList(DownloadListLen) = st
                    DownloadDir(DownloadListLen) = "logic2/" & t & "/"
                    DownloadSize(DownloadListLen) = 42
                    DownloadVer(DownloadListLen) = t

                    DownloadListLen += 1
                End If
            End If

            x += 1
            s = getXMLTag(u, "File", x)
        End While

        x = 1
        u = getXMLTag(data, "Models", 1)
        s = getXMLTag(u, "File", x)

        While s <> ""
            st = getXMLTag(s, "Filename", 1)
            t = getXMLTag(s, "Version", 1)

            If IsNumeric(t) Then
                If Int(t) > CurrentLogic(st) Then

                    find_upgradePlan = True

                    DownloadPath(DownloadListLen) = "\defaults\"
                    DownloadList(DownloadListLen) = st
                    DownloadDir(DownloadListLen) = "defaults2/" & t & "/"
                    DownloadSize(DownloadListLen) = 42
                    DownloadVer(DownloadListLen) = t

                    DownloadListLen += 1
                End If
            End If

            x += 1
            s = getXMLTag(u, "File", x)
        End While

        x = 1
        u = getXMLTag(data, "Wizards", 1)
        s = getXMLTag(u, "File", x)

        While s <> ""
            st = getXMLTag(s, "Filename", 1)
            t = getXMLTag(s, "Version", 1)

            If IsNumeric(t) Then
                If Int(t) > CurrentLogic(st) Then

                    find_upgradePlan = True

                    DownloadPath(DownloadListLen) = "\logic\"
                    DownloadList(DownloadListLen) = st
                    DownloadDir(DownloadListLen) = "wizards2/" & t & "/"
                    DownloadSize(DownloadListLen) = 42
                    DownloadVer(DownloadListLen) = t

                    DownloadListLen += 1
                End If
            End If

            x += 1
            s = getXMLTag(u, "File", x)
        End While

        x = 1
        u = getXMLTag(data, "Tracking", 1)
        s = getXMLTag(u, "File", x)

        While s <> ""
            st = getXMLTag(s, "Filename", 1)
            t = getXMLTag(s, "Version", 1)

            If IsNumeric(t) Then
                If Int(t) > CurrentLogic(st) Then

                    find_upgradePlan = True

                    DownloadPath(DownloadListLen) = "\logic\Tracking\"
                    DownloadList(DownloadListLen) = st
                    DownloadDir(DownloadListLen) = "tracking/" & t & "/"
                    DownloadSize(DownloadListLen) = 42
                    DownloadVer(DownloadListLen) = t

                    DownloadListLen += 1
                End If
            End If

            x += 1
            s = getXMLTag(u, "File", x)
        End While

        ' k stays True only if the revision chain advanced. Data-file downloads alone make the
        ' result True through find_upgradePlan.
        If v = Hex(My.Application.Info.Version.Revision) Then k = False
        If DownloadListLen = 0 Then k = False

        If find_upgradePlan = True Then Return True
        If k = True Then Return True

        Exit Function
' Any runtime error while parsing lands here. Setting comm_error lets the caller tell a failure
' apart from being up to date.
error1:
        comm_error = True
        Return False
    End Function

    Private Function HexValue(ByVal s As String) As Long
        Dim n As Long
        ' Parses hexadecimal with invariant culture. Anything unparsable maps to -1.
        If Long.TryParse(s, System.Globalization.NumberStyles.HexNumber, System.Globalization.CultureInfo.InvariantCulture, n) Then Return n
        Return -1
    End Function

    Private Sub RegisterLogic(ByVal filename As String, ByVal ver As Long)
        On Error GoTo done

        Dim folder As String = My.Application.Info.DirectoryPath & "\ver\"
        ' Refuses names that resolve outside the ver folder, for example ones containing "..", and
        ' writes nothing.
        If Not IsInsideFolder(folder, filename & ".ver") Then GoTo done

        filename = folder & filename & ".ver"
        Dim fileNum As Long = FreeFile()
        FileOpen(fileNum, filename, OpenMode.Output, OpenAccess.Default)
        ' WriteLine stores the value in the same format that Input reads back in CurrentLogic.
        WriteLine(fileNum, ver)
        FileClose(fileNum)
done:
    End Sub

    Private Function CurrentLogic(ByVal filename As String) As Long
        Dim tmp As Long

        ' A missing file, a rejected name or unreadable content all end at done and report version
        ' 0.
        On Error GoTo done

        Dim folder As String = My.Application.Info.DirectoryPath & "\ver\"
        If Not IsInsideFolder(folder, filename & ".ver") Then GoTo done

        filename = folder & filename & ".ver"

        Dim fileNum As Integer = FreeFile()
        FileOpen(fileNum, filename, OpenMode.Input, OpenAccess.Default)
        Input(fileNum, tmp)
        FileClose(fileNum)

        Return tmp
done:
        Return 0
    End Function

    Private Function IsInsideFolder(ByVal folder As String, ByVal name As String) As Boolean
        Try
            ' The trailing separator on root keeps a sibling folder such as "ver2" from matching a
            ' "ver" prefix. GetFullPath resolves relative segments before the comparison.
            Dim root As String = System.IO.Path.GetFullPath(folder).TrimEnd("\"c, "/"c) & System.IO.Path.DirectorySeparatorChar
            Dim full As String = System.IO.Path.GetFullPath(folder & name)
            Return full.StartsWith(root, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

    '[UPDATE]
    ReadOnly base_url As String = My.Settings.UpdateHost

    'VAR DECLARES
    Dim data As String
    Dim working As Boolean
    Dim StepCheck As Long
    ''' <summary>
    ''' Parallel arrays indexed 0 to DownloadListLen - 1. One entry is one file: local subfolder,
    ''' file name, remote folder and recorded version.
    ''' </summary>
    Dim DownloadPath(400) As String, DownloadList(400) As String, DownloadSize(400) As Long, DownloadDir(400) As String, DownloadListLen As Long, CurrentDownload As Long
    Dim DownloadVer(400) As String
    ''' <summary>
    ''' comm_error is set by the network helpers and the parser. GetUpdatedFiles reads it after each
    ''' stage.
    ''' </summary>
    Dim mode As Boolean, exit_sig As Boolean, comm_error As Boolean, knownMode As Boolean

    Function GetUpdateList(ByVal sURL As String) As String
        On Error GoTo Err_Handler

        Dim updateClient As New System.Net.WebClient

        ' On a failed request the handler sets comm_error and the function returns Nothing.
        Return updateClient.DownloadString(sURL)

        Exit Function
Err_Handler:
        comm_error = True

        Exit Function
    End Function
    Function GetRemoteFiles(ByVal sURL As String, ByVal DownDir As String) As Boolean
        On Error GoTo Err_Handler

        Dim updateClient As New System.Net.WebClient

        ' Sends the current Windows credentials with the file request.
        updateClient.UseDefaultCredentials = True

        updateClient.DownloadFile(sURL, DownDir)
        lblBusy.Text = "Download complete."
        Return True

        Exit Function
Err_Handler:
        ' Exiting here returns the Boolean default False, which GetUpdatedFiles treats as a failed
        ' download.
        comm_error = True

        Exit Function
    End Function
    Private Sub GetUpdatedFiles()
        data = GetUpdateList(base_url & "update_list2.txt")

        If comm_error = True Then
            MsgBox("Web updates are temporarily unavailable. Please try again later.", MsgBoxStyle.Information, "Error communicating with update server")
        Else
            ' comm_error is checked again because find_upgradePlan returns False both on error and
            ' when nothing is newer.
            If find_upgradePlan() = False Then
                If comm_error = True Then
                    MsgBox("The update list could not be processed. Please try again later.", MsgBoxStyle.Information, "Error reading update list")
                Else
                    MsgBox("Your software is up to date. Please check again later for future updates.", MsgBoxStyle.Information, "No updates available")
                End If
            Else
                If exit_sig Then GoTo done
                If MsgBox("Updates are currently available. Would you like to update your software now?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Update now?") = MsgBoxResult.Yes Then
                    lblBusy.Text = "Downloading updates"
                    Dim k As Long

                    For k = 0 To DownloadListLen - 1
                        knownMode = True

                        ' Entries whose name resolves outside their target folder are skipped
                        ' silently and never downloaded.
                        If Not IsInsideFolder(My.Application.Info.DirectoryPath & DownloadPath(k), DownloadList(k)) Then Continue For

                        If GetRemoteFiles(base_url & DownloadDir(k) & DownloadList(k), My.Application.Info.DirectoryPath & DownloadPath(k) & DownloadList(k)) Then
                            ' A version is recorded only after its file downloads, so a later run
                            ' does not fetch it again. Application files have an empty DownloadVer
                            ' and are not recorded.
                            If DownloadVer(k) <> "" Then RegisterLogic(DownloadList(k), DownloadVer(k))
                        Else
                            MsgBox("Downloading updates failed. Please try again later.", MsgBoxStyle.Information, "Download failed")
                            ' Files already downloaded and recorded before the failure remain in
                            ' place.
                            GoTo done
                        End If
                    Next k

                    MsgBox("Downloading complete, the update process can now begin. Note: you will have to restart Genesis.", MsgBoxStyle.Information, "Download complete")

                    ' Patch.exe was placed in the application folder by slot 0 of the plan. It is
                    ' started before the open forms are closed.
                    Process.Start(My.Application.Info.DirectoryPath & "\Patch.exe")

                    Me.Close()
                    frmAbout.Close()
                    Genesis.Close()
                End If
            End If
        End If
done:
        Me.Close()
    End Sub
    Private Sub frmWebUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblBusy.Text = ""

        exit_sig = False
        ' State is reset before GetUpdatedFiles, which then runs the whole check and download
        ' inside the Load handler.
        reset_lisp_machine()

        StepCheck = 0
        DownloadListLen = 0
        CurrentDownload = 0
        knownMode = False

        GetUpdatedFiles()
    End Sub
End Class
