''' <summary>
''' Closes this dialog with an OK result when the OK button is clicked.
''' </summary>
Public Class SettingsLogging

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
