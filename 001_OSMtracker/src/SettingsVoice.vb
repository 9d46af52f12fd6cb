''' <summary>
''' Dialog whose OK button closes the form, returning DialogResult.OK.
''' </summary>
Public Class SettingsVoice

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
