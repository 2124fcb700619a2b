<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Plays the person at the screen: answers the program's modal dialogs in turn, each action
''' getting the newest open form that isn't the main window, and starts the program the way
''' Application.Run does, by showing the main form.
''' </summary>
Public Module Driver
    Private Pending As New Queue(Of Action(Of Form))
    Private WithEvents Ticker As New Timer With {.Interval = 100}

    Public Sub Answer(ByVal ParamArray actions() As Action(Of Form))
        For Each a In actions
            Pending.Enqueue(a)
        Next
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        If Pending.Count = 0 Then Ticker.Stop() : Exit Sub
        Dim top As Form = Nothing
        For Each f As Form In Application.OpenForms
            If f.Visible AndAlso f.Modal Then top = f
        Next
        If top IsNot Nothing Then
            Ticker.Stop()
            Pending.Dequeue()(top)
            Ticker.Start()
        End If
    End Sub

    ''' <summary>Closes a dialog (a message box too) with the given result.</summary>
    Public Function Reply(ByVal result As DialogResult) As Action(Of Form)
        Return Sub(f) f.DialogResult = result
    End Function

    ''' <summary>Clicks a button of the dialog after this tick, so that what it opens is answered next.</summary>
    Public Function Press(ByVal button As Func(Of Form, Button)) As Action(Of Form)
        Return Sub(f) f.BeginInvoke(New MethodInvoker(Sub() button(f).PerformClick()))
    End Function

    ''' <summary>Presses Save or Open in a file dialog, for the file name the program gave it.</summary>
    Public Function PickFile() As Action(Of Form)
        Return Press(Function(f)
                         For Each c As Control In f.Controls
                             If c.Text = "Save" OrElse c.Text = "Open" Then Return c
                         Next
                         Return Nothing
                     End Function)
    End Function

    ''' <summary>Starts the program with a fresh main form, answering its start-up dialogs.</summary>
    Public Function Start(ByVal ParamArray actions() As Action(Of Form)) As Genesis
        Global.Genesis2Track.My.MyProject.Forms.Genesis = Nothing
        Global.Genesis2Track.My.MyProject.Forms.StartupDialog = Nothing
        Pending.Clear()
        Answer(actions)
        Dim g = Global.Genesis2Track.My.MyProject.Forms.Genesis
        g.Show()
        Application.DoEvents()
        Return g
    End Function

    ''' <summary>The offline start: No to the connection question, then the given model.</summary>
    Public Function StartOffline(Optional ByVal model As Integer = 0) As Genesis
        Return Start(Reply(DialogResult.No), Sub(f)
                                                 CType(f, StartupDialog).rdoModel.Checked = True
                                                 CType(f, StartupDialog).cboModels.SelectedIndex = model
                                                 f.DialogResult = DialogResult.OK
                                             End Sub)
    End Function

    ''' <summary>Opens the Lorriria menu the only way there is, once Password is True.</summary>
    Public Function Lorriria(ByVal g As Genesis) As Genesis
        g.Password = True
        Invoke(g, "OnKeyUp", New KeyEventArgs(Keys.H Or Keys.Control Or Keys.Alt Or Keys.Shift))
        Assert.True(g.LorririaToolStripMenuItem.Visible)
        Return g
    End Function

    Public Function Invoke(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function
End Module
