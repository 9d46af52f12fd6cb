Imports System.Globalization
Public Class Form1
    ''' <summary>
    ''' The form keeps one TileManager for its lifetime, and every handler below reads or changes
    ''' that instance's state.
    ''' </summary>
    Private myTileManager As New TileManager
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Each provider key becomes one combo item, and the selected key is later passed back to
        ' GotoProvider.
        For Each key As String In myTileManager.TileProviderList()
            tileProvider.Items.Add(key)
        Next
        If tileProvider.Items.Count = 0 Then
            ' The close comes after Load, so Exit Sub is needed; otherwise SelectedIndex = 0
            ' would run on an empty list.
            MsgBox("No tile providers with a storage directory defined. Exiting now.", MsgBoxStyle.Information)
            BeginInvoke(New MethodInvoker(AddressOf Close))
            Exit Sub
        End If
        ' Zoom, latitude and longitude start from the manager's current values, so the form first
        ' shows whatever the manager holds.
        zoom.Value = myTileManager.Zoom
        txtLat.Text = myTileManager.Latitude.ToString
        txtLon.Text = myTileManager.Longitude.ToString
        tileProvider.SelectedIndex = 0 'initializes TileProviders.GotoProvider()
        ' The picked date is the cutoff passed to the delete, update and info buttons; it defaults
        ' to two weeks ago and cannot be later than yesterday.
        DatePicker.MaxDate = Now.AddDays(-1)
        DatePicker.Value = Now.AddDays(-14)

    End Sub
    ''' <summary>
    ''' The en-US culture makes "." the decimal separator, so parsing gives the same result whatever
    ''' the machine's locale is.
    ''' </summary>
    Public Shared myCultureInfo As CultureInfo = New CultureInfo("en-US")

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        myTileManager.DeleteOldTiles(DatePicker.Value)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        myTileManager.UpdateOldTiles(DatePicker.Value)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        myTileManager.GetTileInfos(DatePicker.Value)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            ' Commas become dots first, so "48,5" and "48.5" both parse as 48.5.
            myTileManager.Latitude = Double.Parse(Replace(txtLat.Text, ",", "."), myCultureInfo)
            myTileManager.Longitude = Double.Parse(Replace(txtLon.Text, ",", "."), myCultureInfo)
            myTileManager.Zoom = Convert.ToInt32(zoom.Value)

        Catch ex As Exception
            MsgBox("Error: " + ex.Message, MsgBoxStyle.Critical)
            Exit Sub
        End Try
        ' DownloadTiles takes only the radius and relies on the latitude, longitude and zoom just
        ' stored.
        myTileManager.DownloadTiles(Convert.ToInt32(radius.Value))

    End Sub

    Private Sub tileProvider_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tileProvider.SelectedIndexChanged
        myTileManager.TileProviders.GotoProvider(CStr(tileProvider.SelectedItem))
        ' The zoom bounds follow the provider that is now current.
        zoom.Minimum = myTileManager.TileProviders.GetCurrentMinZoom
        zoom.Maximum = myTileManager.TileProviders.GetCurrentMaxZoom
    End Sub


    Private Sub mnuQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuQuit.Click
        Application.Exit()
    End Sub
End Class
