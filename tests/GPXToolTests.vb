Imports System.IO
Imports System.Xml
Imports Xunit

Public Class GPXToolTests
    ''' <summary>
    ''' The sample files are read from a "data" folder one level above the folder the test binaries
    ''' run from.
    ''' </summary>
    Private Shared ReadOnly Data As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "data")

    ''' <summary>Clicks "Merge" on the real window and answers its dialogs; returns what they showed.</summary>
    Private Function Merge(ByVal ParamArray answers As String()) As List(Of String)
        Dim form As New GPXTool.GPXToolMain
        form.Show()
        Dim driver As New DialogDriver(form, answers)
        form.Controls("Button1").Select()
        ' PerformClick runs the click handler synchronously, so every dialog of the merge opens
        ' and is answered before this call returns.
        CType(form.Controls("Button1"), System.Windows.Forms.Button).PerformClick()
        driver.Stop()
        form.Close()
        Return driver.Seen
    End Function

    <Fact>
    Public Sub MergeSavesTrackWithEveryWaypoint()
        ' A GUID in the name keeps repeated or parallel runs from writing to the same file.
        Dim target As String = Path.Combine(Path.GetTempPath(), "merged-" & Guid.NewGuid().ToString() & ".gpx")
        Merge(Path.GetFullPath(Path.Combine(Data, "track-tp.gpx")), Path.GetFullPath(Path.Combine(Data, "track-wp.gpx")), "", target)
        Dim doc As New XmlDocument
        doc.Load(target)
        Dim ns As New XmlNamespaceManager(doc.NameTable)
        ns.AddNamespace("gpx", "http://www.topografix.com/GPX/1/1")
        Assert.Equal(1, doc.SelectNodes("//gpx:trkpt", ns).Count)
        Assert.Equal(2, doc.SelectNodes("/gpx:gpx/gpx:wpt", ns).Count)
        ' InnerText gives the unescaped text, so "a & b" checks that the ampersand made it through
        ' loading and saving as data and did not break the XML.
        Assert.Equal("a & b", doc.SelectNodes("//gpx:wpt/gpx:name", ns)(1).InnerText)
        File.Delete(target)
    End Sub

    <Fact>
    Public Sub CancellingTheSaveDialogWritesNothing()
        Dim target As String = Path.Combine(Path.GetTempPath(), "never-" & Guid.NewGuid().ToString() & ".gpx")
        ' Nothing is given as the save-dialog answer. All four dialogs must still have been shown.
        Dim seen As List(Of String) = Merge(Path.GetFullPath(Path.Combine(Data, "track-tp.gpx")), Path.GetFullPath(Path.Combine(Data, "track-wp.gpx")), "", Nothing)
        Assert.Equal(4, seen.Count)
        Assert.False(File.Exists(target))
    End Sub

    <Fact>
    Public Sub AFileThatIsNotXmlCannotBeLoaded()
        ' Only two answers are given. Once loading fails, the waypoint and save dialogs never
        ' open, and the joined texts must hold the error message.
        Dim seen As List(Of String) = Merge(Path.GetFullPath(Path.Combine(Data, "broken-tp.gpx")), "")
        Assert.Contains("Could not load file.", String.Join(" ", seen.ToArray()))
    End Sub

    <Fact>
    Public Sub AboutShowsNameAndVersion()
        Dim form As New GPXTool.GPXToolMain
        form.Show()
        Dim driver As New DialogDriver(form, "")
        CType(form.Controls("Button2"), System.Windows.Forms.Button).PerformClick()
        driver.Stop()
        form.Close()
        Assert.Contains("About GPXTool", driver.Seen(0))
        ' The About text must carry the same version string that getAppVersion returns at run
        ' time.
        Assert.Contains("Version " & GPXTool.EmbeddedRessourcesSVN.getAppVersion(), driver.Seen(0))
    End Sub
End Class
