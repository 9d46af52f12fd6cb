Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports Xunit

''' <summary>
''' Tile providers and the TileManager against the tile server stand-in, started in-process on a free
''' port of 127.0.0.1. Each test has its own tile folder; tileproviders.xml lies beside TileManager.exe.
''' </summary>
Public Class TileManagerTests
    Implements IDisposable

    ''' <summary>
    ''' The providers file lies beside the program. The constructor deletes it so each test starts
    ''' with no providers, and Dispose deletes it again.
    ''' </summary>
    Private ReadOnly providersFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "tileproviders.xml")
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "tiles-" & Guid.NewGuid().ToString())
    Private ReadOnly server As TileServer.Server
    Private ReadOnly url As String
    Private ReadOnly messages As New List(Of String)
    ''' <summary>
    ''' The timer ticks on the UI thread every 100 ms, and it keeps ticking inside modal message
    ''' loops, so message boxes get answered while the code under test waits on them.
    ''' </summary>
    Private WithEvents answerer As New Timer With {.Interval = 100}

    Public Sub New()
        File.Delete(providersFile)
        ' Binding to port 0 makes the OS pick a free port. The listener is stopped so the server
        ' can bind that port itself.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        server = New TileServer.Server(port)
        url = "http://127.0.0.1:" & port & "/"
        answerer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        answerer.Stop()
        server.Stop()
        File.Delete(providersFile)
        If Directory.Exists(folder) Then Directory.Delete(folder, True)
    End Sub

    ''' <summary>Reads and confirms each message box, as a person would.</summary>
    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles answerer.Tick
        ' The text shown is read from the modal form's private msgbox_text field. At most one box
        ' is recorded and closed per tick, so messages stays in the order the boxes appeared.
        For Each f As Form In Application.OpenForms
            If f.Modal Then
                messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.Close()
                Exit For
            End If
        Next
    End Sub

    Private Function SavedManager() As TileManager.TileManager
        ' The provider is saved through one TileProviders instance, and a fresh TileManager is
        ' built afterwards, so the manager finds it by reading the saved file.
        Call New TileManager.TileProviders().AddTileProvider("Stand-in", folder, url, "5", "17", True)
        Return New TileManager.TileManager
    End Function

    Private Function Tile(ByVal z As Integer, ByVal x As Integer, ByVal y As Integer) As String
        ' Tiles are stored as folder/z/x/y.png.
        Return Path.Combine(folder, z & "/" & x & "/" & y & ".png")
    End Function

    <Fact>
    Public Sub ProvidersAreSavedSharedAndReplacedByName()
        Dim p As New TileManager.TileProviders
        Assert.True(p.AddTileProvider("A", "/a", "http://a/", "5", "17", True))
        Assert.True(p.AddTileProvider("B", "/b", "http://b/", "6", "16", True))
        ' "A" already exists, so this replaces it instead of adding a third provider.
        Assert.True(p.AddTileProvider("A", "/a2", "http://a2/", "7", "15", True))
        ' An empty minimum zoom is rejected and nothing is saved.
        Assert.False(p.AddTileProvider("C", "/c", "http://c/", "", "17", True))
        ' A new instance reads the file, which shows that the changes were saved and are shared
        ' across instances.
        Dim other As New TileManager.TileProviders
        Assert.Equal(2, other.Count)
        Assert.True(other.GotoProvider(0))
        Assert.Equal("A|/a2|http://a2/|7|15", String.Join("|", other.GetCurrentName, other.GetCurrentFolderName,
                     other.GetCurrentURL, other.GetCurrentMinZoom, other.GetCurrentMaxZoom))
        Assert.False(other.GotoProvider(2))
        ' The deletion is saved too: a third instance sees only "B".
        other.DeleteCurrent()
        Dim third As New TileManager.TileProviders
        Assert.Equal(1, third.Count)
        Assert.Equal("B", third.GetCurrentName)
    End Sub

    <Fact>
    Public Sub FormListsProvidersWithFoldersAndGetDownloadsTheChosenOnesMissingTilesOnce()
        Dim others As New TileManager.TileProviders
        ' A provider with an empty folder is left out of the form's list; the list must hold only
        ' "Alpha" and the provider saved by SavedManager.
        others.AddTileProvider("No folder", "", url, "3", "9", True)
        others.AddTileProvider("Alpha", Path.Combine(folder, "alpha"), url, "5", "17", True)
        SavedManager()
        Dim form As New TileManager.Form1
        form.Show()
        Dim list As ComboBox = CType(form.Controls("tileProvider"), ComboBox)
        Assert.Equal(New Object() {"Alpha", "Stand-in"}, list.Items.Cast(Of Object).ToArray())
        list.SelectedIndex = 1
        form.Controls("txtLat").Text = "52.52"
        ' The longitude uses a decimal comma, and the form must accept it.
        form.Controls("txtLon").Text = "13,40"
        CType(form.Controls("radius"), NumericUpDown).Value = 2
        CType(form.Controls("zoom"), NumericUpDown).Value = 14
        Dim getButton As System.Windows.Forms.Button = CType(form.Controls("Button5"), System.Windows.Forms.Button)
        getButton.PerformClick()
        ' At zoom 14, x = (13.4 + 180) / 360 · 2^14 ≈ 8801.9, which gives column 8801. Radius 2
        ' yields 16 tiles, a 4 × 4 block.
        Assert.True(File.Exists(Tile(14, 8801, 5373)))
        Assert.Equal(16, Directory.GetFiles(folder, "*.png", SearchOption.AllDirectories).Length)
        ' Every tile now exists, so this second click must report 0 downloaded.
        getButton.PerformClick()
        CType(form.Controls("Button4"), System.Windows.Forms.Button).PerformClick()
        form.Controls("txtLat").Text = "abc"
        ' A latitude that is not a number must end in an "Error: " message and no exception.
        getButton.PerformClick()
        form.Close()
        ' The answerer closes message boxes in order: two download counts, Button4's tile summary
        ' and the error.
        Assert.Equal("16 tiles downloaded.|0 tiles downloaded.", messages(0) & "|" & messages(1))
        Assert.StartsWith("16 tiles, ", messages(2))
        Assert.StartsWith("Error: ", messages(3))
        Assert.Equal(4, messages.Count)
    End Sub

    <Fact>
    Public Sub OnlyTilesWrittenBeforeTheDateAreUpdatedOrDeleted()
        Dim manager As TileManager.TileManager = SavedManager()
        manager.TileProviders.GotoProvider(0)
        manager.Latitude = 52.52
        manager.Longitude = 13.4
        manager.Zoom = 14
        Assert.Equal(16, manager.DownloadTiles(2))
        Dim old() As String = {Tile(14, 8801, 5373), Tile(14, 8800, 5371)}
        ' Two tiles are overwritten and dated 30 days back, so they fall before a cutoff set 14
        ' days back.
        For Each f As String In old
            File.WriteAllText(f, "stale")
            File.SetLastWriteTime(f, Now.AddDays(-30))
        Next
        Dim cutoff As Date = Now.AddDays(-14)
        Assert.Equal(16, manager.GetTileInfos(cutoff))
        ' messages(0) is the report of the download; the info report is the second message.
        Assert.Contains(vbCrLf & "2 last written before", messages(1))
        Assert.Equal(2, manager.UpdateOldTiles(cutoff))
        ' A real PNG from the server is longer than the five bytes of "stale", so this shows the
        ' old tile was downloaded again.
        Assert.True(File.ReadAllBytes(old(0)).Length > 100)
        Assert.True(File.GetLastWriteTime(old(1)) > cutoff)
        ' One tile is made old again, so deleting by date must remove exactly that one and leave
        ' 15.
        File.SetLastWriteTime(old(1), Now.AddDays(-30))
        Assert.Equal(1, manager.DeleteOldTiles(cutoff))
        Assert.False(File.Exists(old(1)))
        Assert.Equal(15, Directory.GetFiles(folder, "*.png", SearchOption.AllDirectories).Length)
    End Sub

    <Fact>
    Public Sub AServerThatIsNotThereIsReportedNotThrown()
        Dim manager As TileManager.TileManager = SavedManager()
        manager.TileProviders.GotoProvider(0)
        manager.Latitude = 52.52
        manager.Longitude = 13.4
        manager.Zoom = 10
        ' The old tile lies at zoom 14 and the download asks for zoom 10, so the update and the
        ' download each meet the stopped server separately.
        Directory.CreateDirectory(Path.GetDirectoryName(Tile(14, 1, 2)))
        File.WriteAllText(Tile(14, 1, 2), "stale")
        File.SetLastWriteTime(Tile(14, 1, 2), Now.AddDays(-30))
        server.Stop()
        Assert.Equal(0, manager.DownloadTiles(1))
        Assert.Equal(0, manager.UpdateOldTiles(Now))
        Assert.StartsWith("Download failed after 0 tiles: ", messages(0))
        Assert.StartsWith("Update failed after 0 tiles: ", messages(1))
        ' A failed update must leave the old content in place.
        Assert.Equal("stale", File.ReadAllText(Tile(14, 1, 2)))
        ' A failed download must not even create the zoom folder.
        Assert.False(Directory.Exists(Path.Combine(folder, "10")))
    End Sub

    <Fact>
    Public Sub WithoutProvidersTheProgramSaysSoAndEnds()
        Dim form As New TileManager.Form1
        form.Show()
        Dim until As Date = Now.AddSeconds(10)
        ' The form shows its message and closes itself, so the loop pumps messages until the form
        ' is hidden or 10 s have passed.
        While form.Visible AndAlso Now < until
            Application.DoEvents()
        End While
        Assert.Equal("No tile providers with a storage directory defined. Exiting now.", messages(0))
        Assert.False(form.Visible)
    End Sub
End Class
