' Map settings dialog that shows the tile providers held in a shared TileProviders collection and
' lets the user add, edit or delete them through the SettingsMapTileProvider dialog. It also picks
' track and waypoint colours with ColorChooser. After every change the list is rebuilt by stepping
' the collection's current-provider position through each index, so list rows match collection
' indices. Edit and delete act only when exactly one row is selected and GotoProvider accepts that
' index.
Imports System.Windows.Forms

Public Class SettingsMap

    ''' <summary>
    ''' Must be assigned before the list is filled or any menu handler runs, since they all
    ''' dereference it.
    ''' </summary>
    Public TileProviders As TileProviders

    Public Sub UpdateTileProvidersList()
        Me.lstTileProviders.Items.Clear()
        For i As Integer = 0 To Me.TileProviders.Count - 1

            ' Moving the current position is how each name is read, so the collection is left on
            ' the last provider afterwards.
            Me.TileProviders.GotoProvider(i)
            Me.lstTileProviders.Items.Add(New ListViewItem(Me.TileProviders.GetCurrentName))
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub trackColorPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trackColorPreview.Click
        Dim chooser As New ColorChooser
        ' Seeding the chooser with the current colour means a cancelled dialog leaves the preview
        ' unchanged.
        chooser.SelectedColor = Me.trackColorPreview.BackColor
        If chooser.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.trackColorPreview.BackColor = chooser.SelectedColor
        End If

    End Sub

    Private Sub waypointColorPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles waypointColorPreview.Click
        Dim chooser As New ColorChooser
        chooser.SelectedColor = Me.waypointColorPreview.BackColor
        If chooser.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.waypointColorPreview.BackColor = chooser.SelectedColor
        End If
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        ' If the list had focus, moving focus away fires its LostFocus handler, which disables
        ' MenuItem1.
        Me.chkDrawtrack.Focus()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click


        ' Every field is reset because the same dialog instance is reused for edits; new providers
        ' default to zoom 5 to 17.
        With SettingsMapTileProvider
            .TileProviders = Me.TileProviders
            .txtTileProviderName.Text = ""
            .lblTileStorageFolder.Text = ""
            .cmboServerURLs.Text = ""
            .minzoom.Text = "5"
            .maxzoom.Text = "17"
            .ShowDialog()
        End With
        ' Refreshed whatever the dialog returned, since it may have changed the shared collection.
        Me.UpdateTileProvidersList()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click

        If Me.lstTileProviders.SelectedIndices.Count = 1 Then
            ' A False result skips the edit, so no dialog opens for an index the collection
            ' rejects.
            If Me.TileProviders.GotoProvider(Me.lstTileProviders.SelectedIndices(0)) Then
                With SettingsMapTileProvider
                    .TileProviders = Me.TileProviders
                    .txtTileProviderName.Text = Me.TileProviders.GetCurrentName
                    .lblTileStorageFolder.Text = Me.TileProviders.GetCurrentFolderName
                    .cmboServerURLs.Text = Me.TileProviders.GetCurrentURL
                    .minzoom.Text = Me.TileProviders.GetCurrentMinZoom.ToString
                    .maxzoom.Text = Me.TileProviders.GetCurrentMaxZoom.ToString
                    .ShowDialog()
                End With
                Me.UpdateTileProvidersList()
            End If
        End If
    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click

        If Me.lstTileProviders.SelectedIndices.Count = 1 Then
            If Me.TileProviders.GotoProvider(Me.lstTileProviders.SelectedIndices(0)) Then
                ' DeleteCurrent removes whichever provider is current, which is why GotoProvider
                ' must run first.
                Me.TileProviders.DeleteCurrent()
                Me.UpdateTileProvidersList()
            End If
        End If

    End Sub

    Private Sub lstTileProviders_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTileProviders.GotFocus
        ' MenuItem1 is enabled only while the provider list has focus.
        Me.MenuItem1.Enabled = True

    End Sub

    Private Sub lstTileProviders_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTileProviders.LostFocus
        Me.MenuItem1.Enabled = False
    End Sub
End Class
