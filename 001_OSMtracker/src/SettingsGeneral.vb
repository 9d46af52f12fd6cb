' Dialog for general settings. Pressing Enter on the storage folder label opens a folder picker
' seeded with the current path. The chosen path is written back only when the picker returns OK.
Imports System.Windows.Forms
Public Class SettingsGeneral

#Region "Form Event Handlers"

    Private Sub lblStorageFolder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lblStorageFolder.KeyDown

        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            With New frmFileFolderSelectDialog(False)
                .SelectedElement = lblStorageFolder.Text

                If .ShowDialog() = DialogResult.OK Then
                    lblStorageFolder.Text = .SelectedElement
                End If
                ' The picker is disposed whether or not a folder was chosen.
                .Dispose()
            End With
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#End Region

End Class
