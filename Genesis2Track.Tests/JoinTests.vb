''' <summary>
''' The jobs that were unjoined: each is reached the way a person reaches it, through the menu
''' item, button or label of the running program, and the form or question it opens is recorded.
''' </summary>
Public Class JoinTests
    Private Seen As New List(Of String)

    ''' <summary>Records the modal form's caption, then runs the action on it.</summary>
    Private Function Note(ByVal action As Action(Of Form)) As Action(Of Form)
        Return Sub(f)
                   Seen.Add(f.Text)
                   action(f)
               End Sub
    End Function

    ''' <summary>Starts against the stand-in controller chain, whose controllers are tracking ones.</summary>
    Private Function StartConnected() As Genesis
        Dim g = Start(Reply(DialogResult.Yes))
        Assert.True(g.IsTracking)
        Return g
    End Function

    Private Function Edit(ByVal g As Genesis) As Genesis
        g.btn_Edit.PerformClick()
        Return g
    End Function

    <Fact>
    Public Sub TimersEditsTheLogicTimersProtected()
        Dim g = Edit(StartOffline())
        Dim protect As Boolean
        Answer(Note(Sub(f)
                        Dim block = CType(f, frm_LogicBlock)
                        protect = block.Protect
                        block.Timer0.Value = 500
                        Invoke(block.Timer0, "OnLeave", EventArgs.Empty)
                        block.btnDone.PerformClick()
                    End Sub))
        g.TimingsToolStripMenuItem.PerformClick()
        Assert.Equal({"Special Logic Timers"}, Seen)
        Assert.True(protect)
        Assert.Equal(100, g.EditController.G3Parameters.Timer(0))
    End Sub

    <Fact>
    Public Sub AdvancedOptionsOpensTheAdvancedTrackingForm()
        Dim g = StartConnected()
        Invoke(g, "OnKeyUp", New KeyEventArgs(Keys.F7 Or Keys.Alt))
        ' At the form's normal width the menu bar makes room for it.
        Assert.Equal(437, g.ClientSize.Width)
        Assert.Equal(ToolStripItemPlacement.Main, g.AdvancedToolStripMenuItem.Placement)
        Answer(Note(Reply(DialogResult.Cancel)))
        g.AdvancedSettingsMenuItem.PerformClick()
        Assert.Equal({"Advanced Options"}, Seen)
    End Sub

    <Fact>
    Public Sub LorririaSpecialLogicOpensTheLogicEditorUnprotected()
        Dim g = Lorriria(Edit(StartOffline()))
        Dim protect As Boolean = True
        Answer(Note(Sub(f)
                        protect = CType(f, frm_LogicBlock).Protect
                        f.DialogResult = DialogResult.Cancel
                    End Sub))
        g.SpecialLogicToolStripMenuItem.PerformClick()
        Assert.Equal({"Special Logic"}, Seen)
        Assert.False(protect)
    End Sub

    <Fact>
    Public Sub LorririaTrackingLogicShowsTheTrackingBlockEditor()
        Dim g = Lorriria(Edit(StartConnected()))
        g.TrackingLogicToolStripMenuItem.PerformClick()
        Dim blocks = Global.Genesis2Track.My.MyProject.Forms.EnhancedBlocks
        Assert.True(blocks.Visible)
        blocks.Close()
    End Sub

    Private ReadOnly CloneQuestions() As String = {"Clone settings upstream", "Clone settings downstream", "Clone settings both directions"}

    ''' <summary>The zone length held by the controller at an address of the stand-in chain.</summary>
    Private Shared Function ZoneLength(ByVal address As Integer) As Integer
        Dim t As New EnhancedLogic
        ZoneController.RemoteMode = address <> 2050
        Assert.True(t.GetTrackingParameterInfo(2050, address))
        ZoneController.RemoteMode = False
        Return t.ZoneLength
    End Function

    ''' <summary>Edits the local zone length and presses Done, which writes it.</summary>
    Private Shared Sub SetZoneLength(ByVal g As Genesis, ByVal length As Integer)
        g.btn_Edit.PerformClick()
        g.EditController.EnhancedLogic.ZoneLength = length
        Answer(Reply(DialogResult.OK))
        g.btn_Edit.PerformClick()
    End Sub

    <Fact>
    Public Sub CloneTrackingMenuItemsCopyTheTrackingSettingsAlongTheChain()
        Dim g = StartConnected()
        ' A length that neither neighbour (2049 downstream, 2051 upstream) has.
        Dim length = Math.Max(ZoneLength(2049), ZoneLength(2051)) + 1
        SetZoneLength(g, length)
        Answer(Note(Reply(DialogResult.Yes)))
        g.CloneTrackingUpstreamToolStripMenuItem.PerformClick()
        Assert.Equal(length, ZoneLength(2051))
        Assert.NotEqual(length, ZoneLength(2049))
        Answer(Note(Reply(DialogResult.Yes)))
        g.CloneTrackingDownstreamToolStripMenuItem.PerformClick()
        Assert.Equal(length, ZoneLength(2049))
        SetZoneLength(g, length + 1)
        Answer(Note(Reply(DialogResult.Yes)))
        g.CloneTrackingBothDirectionsToolStripMenuItem.PerformClick()
        Assert.Equal({length + 1, length + 1}, {ZoneLength(2049), ZoneLength(2051)})
        ' The toolbar buttons ask the same questions; No clones nothing.
        SetZoneLength(g, length + 2)
        For Each button In {g.TrackCloneUpToolStripButton, g.TrackCloneDownToolStripButton, g.TrackCloneBothToolStripButton}
            Answer(Note(Reply(DialogResult.No)))
            button.PerformClick()
        Next
        Assert.Equal({length + 1, length + 1}, {ZoneLength(2049), ZoneLength(2051)})
        Assert.Equal(CloneQuestions.Concat(CloneQuestions), Seen)
    End Sub

    <Fact>
    Public Sub TrackingWizardLooksOnlyThroughTheTrackingFiles()
        ' The stand-in controllers hold tracking logic that no tracking file matches ("Custom
        ' Logic"), so Continue goes through the whole tracking list, finds nothing to configure,
        ' and the tracking wizard says it has nothing to start.
        Dim g = Edit(StartConnected())
        Answer(Sub(f)
                   Dim w = CType(f, SpecialWizardTracking)
                   w.btnNext.PerformClick()
                   f.BeginInvoke(Sub() w.btnContinue.PerformClick())
               End Sub, Note(Reply(DialogResult.OK)))
        Invoke(g.lbl_TrackFunction, "OnDoubleClick", EventArgs.Empty)
        Assert.Equal({"Genesis2Track"}, Seen)
        Assert.Equal("Multiple...", g.lbl_TrackFunction.Text)
    End Sub

    <Fact>
    Public Sub ChosenSpecialFunctionKeepsItsOwnDescriptionAfterNext()
        Dim g = Edit(StartOffline())
        Dim title As String = Nothing, shown As String = Nothing
        Answer(Sub(f)
                   Dim w = CType(f, SpecialWizardEnhanced)
                   w.lstAvailableFunctions.SelectedIndex = w.lstAvailableFunctions.Items.Count - 1
                   w.btnAddFunction.PerformClick()
                   w.btnNext.PerformClick()
                   title = w.lstAvailableFunctions.Items(w.lstAvailableFunctions.Items.Count - 1)
                   w.lstAvailableFunctions.SelectedIndex = w.lstAvailableFunctions.Items.Count - 1
                   shown = w.lblDescription.Text
                   w.btnCancel.PerformClick()
               End Sub)
        Invoke(g.lbl_SpecialLogic, "OnDoubleClick", EventArgs.Empty)
        Dim logic = g.LogicMethods
        Assert.Equal(logic.LogicDescription(Array.IndexOf(logic.LogicTitle, title)), shown)
    End Sub

    <Fact>
    Public Sub HelpContentsShowsTheHelpFile()
        ' Mono starts the program in MONO_HELP_VIEWER with the help file: here a script that keeps a copy.
        Dim viewer = Path.Combine(Path.GetTempPath(), "viewer.sh")
        Dim shown = Path.Combine(Path.GetTempPath(), "shown.chm")
        File.Delete(shown)
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "cp ""$1"" '" & shown & "'" & vbLf)
        Process.Start("chmod", "+x " & viewer).WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        ' The program's own folder, as README's start command has it.
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Try
            Dim g = StartOffline()
            g.ContentsToolStripMenuItem.PerformClick()
            For tries = 1 To 50
                If File.Exists(shown) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            ' A compiled help file.
            Assert.Equal("ITSF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(shown), 0, 4))
        Finally
            Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Nothing)
        End Try
    End Sub

    ''' <summary>A folder of the stand-in update server, stubs/UpdateServer of the repository.</summary>
    Private Function Served(ByVal folder As String) As String
        Dim root = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(root, "stubs", "UpdateServer"))
            root = Path.GetDirectoryName(root.TrimEnd("/"c))
        Loop
        Return Path.Combine(root, "stubs", "UpdateServer", folder)
    End Function

    ''' <summary>
    ''' Serves one folder of the stand-in update server over loopback and points the program's
    ''' update host at it, as the README's start command does.
    ''' </summary>
    Private Function Serve(ByVal folder As String) As Process
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        Dim server = Process.Start(New ProcessStartInfo("python3", String.Format("-m http.server --bind 127.0.0.1 {0} --directory ""{1}""", port, Served(folder))) With {.UseShellExecute = False})
        For tries = 1 To 100
            Try
                Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Global.Genesis2Track.My.MySettings.Default("UpdateHost") = String.Format("http://127.0.0.1:{0}/", port)
        Return server
    End Function

    ''' <summary>Help > About..., then its Check for Updates button, answering what follows.</summary>
    Private Sub CheckForUpdates(ByVal g As Genesis, ByVal ParamArray actions() As Action(Of Form))
        ' The update form of a new session: it keeps its host and a failed check from the last one.
        Global.Genesis2Track.My.MyProject.Forms.frmWebUpdate = Nothing
        Answer(Press(Function(f) CType(f, frmAbout).btnUpdate))
        Answer(actions)
        g.AboutToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub CheckForUpdatesSaysUpToDate()
        Dim server = Serve("current")
        Try
            Dim g = StartOffline()
            CheckForUpdates(g, Note(Reply(DialogResult.OK)), Reply(DialogResult.Cancel))
            Assert.Equal({"No updates available"}, Seen)
            Assert.True(g.Visible)
        Finally
            server.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub CheckForUpdatesDownloadsTheUpdateAndStartsThePatcher()
        Dim patch = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Patch.exe")
        File.Delete(patch)
        ' Built from stubs/UpdateServer/Patch; without it the program's Process.Start fails.
        Assert.True(File.Exists(Path.Combine(Served("newer"), "tools", "0", "Patch.exe")))
        Dim server = Serve("newer")
        Try
            Dim g = StartOffline()
            CheckForUpdates(g, Note(Reply(DialogResult.Yes)), Note(Reply(DialogResult.OK)))
            Assert.Equal({"Update now?", "Download complete"}, Seen)
            Assert.True(File.Exists(patch))
            ' The program closes itself for the patcher.
            Assert.False(g.Visible)
        Finally
            server.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub CheckForUpdatesStopsWhenAFileCannotBeDownloaded()
        ' This list names a wizard, and the patcher, that the server does not hold.
        Dim server = Serve("missing")
        Try
            Dim g = StartOffline()
            CheckForUpdates(g, Note(Reply(DialogResult.Yes)), Note(Reply(DialogResult.OK)), Reply(DialogResult.Cancel))
            Assert.Equal({"Update now?", "Download failed"}, Seen)
            Assert.True(g.Visible)
        Finally
            server.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub CheckForUpdatesWithoutTheServerSaysItIsUnavailable()
        Dim server = Serve("current")
        server.Kill()
        server.WaitForExit()
        Dim g = StartOffline()
        CheckForUpdates(g, Note(Reply(DialogResult.OK)), Reply(DialogResult.Cancel))
        Assert.Equal({"Error communicating with update server"}, Seen)
    End Sub
End Class
