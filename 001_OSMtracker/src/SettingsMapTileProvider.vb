''' <summary>
''' Dialog that collects a tile provider's name, storage folder, server URL and zoom range, then
''' registers it through the TileProviders field, which the caller must set before OK is clicked.
''' The constructor fills both zoom lists. The zoom handler keeps min at or below max. OK closes the
''' form only when AddTileProvider returns True.
''' </summary>
Public Class SettingsMapTileProvider
    Public TileProviders As TileProviders
    Private Sub minzoom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles minzoom.SelectedIndexChanged, maxzoom.SelectedIndexChanged
        ' Example: min 15 with max 12 sets min to 12. Both lists share this handler, so lowering
        ' max also pulls min down, and an empty box skips the parse.
        If Not maxzoom.Text = "" AndAlso Not minzoom.Text = "" AndAlso Integer.Parse(minzoom.Text) > Integer.Parse(maxzoom.Text) Then
            minzoom.Text = maxzoom.Text
        End If
    End Sub

    Private Sub lblTileStorageFolder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lblTileStorageFolder.KeyDown
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            With New frmFileFolderSelectDialog(False)
                .SelectedElement = lblTileStorageFolder.Text
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    lblTileStorageFolder.Text = .SelectedElement
                End If
            End With
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If txtTileProviderName.Text = "" OrElse _
            lblTileStorageFolder.Text = "" Then
            MsgBox("Name and storage folder must be set!", MsgBoxStyle.Exclamation)
        Else
            ' If this returns False, the dialog stays open so the entries can be corrected.
            If TileProviders.AddTileProvider(txtTileProviderName.Text, lblTileStorageFolder.Text, cmboServerURLs.Text, _
                                             minzoom.Text, maxzoom.Text, True) Then
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    Public Sub New()
        InitializeComponent()

        minzoom.Items.Clear()
        maxzoom.Items.Clear()

        For i As Integer = MIN_ZOOM To MAX_ZOOM
            minzoom.Items.Add(i)
            maxzoom.Items.Add(i)
        Next i
    End Sub

End Class
