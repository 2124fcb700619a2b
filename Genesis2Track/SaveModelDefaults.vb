Option Explicit On

Public Class SaveModelDefaults
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim bSaveModelDefaults As Boolean = True

        ' Make sure that we return OK and tell the Genesis form the model that was chosen
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        ' txtModelLength is disabled, starts at "0" and is set only from the name's length, so
        ' CInt gets a whole number.
        Genesis.ConfigFiles.ModelLength = CInt(Me.txtModelLength.Text)
        Genesis.ConfigFiles.Model = Me.txtModelName.Text

        ' Save the configuration in the Genesis Form
        Genesis.SaveConfigurationFile(bSaveModelDefaults)

        ' Close the form since we are done with it
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Make sure that we return Cancel and tell the Genesis form
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ' Clears any model set earlier so nothing from this dialog stays on ConfigFiles.
        Genesis.ConfigFiles.ModelLength = 0
        Genesis.ConfigFiles.Model = ""

        ' Close the form since we are done with it
        Me.Close()
    End Sub


    Private Sub txtModelName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtModelName.TextChanged
        ' This file lacks Option Strict, so the Integer from Len is converted to text implicitly.
        Me.txtModelLength.Text = Len(Me.txtModelName.Text)
    End Sub
End Class
