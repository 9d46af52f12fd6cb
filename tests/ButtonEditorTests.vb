Imports System.IO
Imports System.Xml
Imports Xunit
Imports BE = ButtonEditor

''' <summary>
''' Drives the editor's forms through their controls and then checks BE.ButtonXML, whose pages, key
''' and hard-key mappings and current page are reached through the type and so stay between tests;
''' each test that reads them first loads them again through Browse or LoadButtons, or sets them
''' itself.
''' </summary>
Public Class ButtonEditorTests
    ''' <summary>
    ''' Three pages: page 1 links to page 2 and holds hotkey x and hard key 3, page 2 is Fixed with
    ''' hotkey y, and page 3 has page link 0 and a button that goes to its own page; "\n" in a title
    ''' is expected to load as a line break.
    ''' </summary>
    Private Const Sample As String = "<pages>" &
        "<page id=""1"" title=""A"" gotoPage=""1""><button id=""1"" title=""Go\nB"" icon=""i.png"" gotoPage=""2"" hotkey=""x"" hardkey=""3"" sound=""s.wav"">__goto</button>" &
        "<button id=""2"" title=""Run"" execPath=""\a.exe"">__exec</button></page>" &
        "<page id=""2"" title=""B"" gotoPage=""1"" mode=""Fixed""><button id=""1"" title=""Cafe"" hotkey=""y"">amenity=cafe</button></page>" &
        "<page id=""3"" title=""C"" gotoPage=""0""><button id=""1"" title=""Self"" gotoPage=""3"">__goto</button></page></pages>"

    ''' <summary>Writes the sample with its icon and sound into a new folder; returns the file.</summary>
    Private Shared Function SampleFile() As String
        ' A new GUID-named folder per call keeps the files of different tests apart.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "be-" & Guid.NewGuid().ToString())
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "buttons.xml"), Sample)
        ' A real 8x8 PNG is written so the button's icon can load and Icon is not Nothing.
        Using bmp As New Bitmap(8, 8)
            bmp.Save(Path.Combine(dir, "i.png"), Imaging.ImageFormat.Png)
        End Using
        ' The sound file is left empty because only its full path is checked, never its content.
        File.WriteAllBytes(Path.Combine(dir, "s.wav"), New Byte() {})
        Return Path.Combine(dir, "buttons.xml")
    End Function

    ''' <summary>Opens the editor and browses to the file as a person would.</summary>
    Private Shared Function Browse(ByVal file As String) As BE.ButtonEditorMain
        ' The form is shown before the driver starts so that the driver's search for a modal
        ' dialog can tell the file dialog apart from it.
        Dim form As New BE.ButtonEditorMain
        form.Show()
        Dim driver As New DialogDriver(form, file)
        ' PerformClick returns only once the file dialog is closed, because the driver's timer
        ' ticks inside that dialog's modal loop, types the path and confirms it.
        form.btnBrowse.PerformClick()
        ' Stopped at once so that the driver answers no dialog a later step opens.
        driver.Stop()
        Return form
    End Function

    ''' <summary>
    ''' XmlDocument drops whitespace between elements when loading, and the root's OuterXml leaves
    ''' out the declaration, so files differing only in layout compare equal, while the order of
    ''' attributes still counts.
    ''' </summary>
    Private Shared Function Canonical(ByVal file As String) As String
        Dim doc As New XmlDocument
        doc.Load(file)
        Return doc.DocumentElement.OuterXml
    End Function

    <Fact>
    Public Sub BrowseLoadsPagesAndMappingsAndSaveWritesTheSameFile()
        Dim file As String = SampleFile()
        Dim form As BE.ButtonEditorMain = Browse(file)
        Assert.Equal(3, form.lstPages.Items.Count)
        ' Pages and Buttons are keyed by the id attributes, so this is page 1's first button.
        Dim b As BE.Button = BE.ButtonXML.Pages(1).Buttons(1)
        Assert.Equal("Go" & vbCrLf & "B", b.Title)
        Assert.NotNull(b.Icon)
        Assert.Equal(Path.Combine(Path.GetDirectoryName(file), "s.wav"), b.SoundFile)
        Assert.Equal(BE.PagePresentationMode.Fixed, BE.ButtonXML.Pages(2).PageMode)
        ' Hard key 3 is expected at index 2 of HWButtonActions.
        Assert.Same(b, BE.ButtonXML.HWButtonActions(2))
        Assert.Same(b, BE.ButtonXML.KeyActions.Find(New BE.KeyAction("x"c)).Value.btn)
        ' Two hotkeys, x on page 1 and y on page 2, and one hard key across all pages.
        Assert.Equal(2, form.hotkeys.Items.Count)
        Assert.Equal(1, form.hwbuttons.Items.Count)
        form.Close()

        ' Saving writes what Browse loaded into the shared state, next to the source file, so both
        ' can be compared.
        BE.ButtonXML.SaveButtons(Path.GetDirectoryName(file), "saved.xml")
        Assert.Equal(Canonical(file), Canonical(Path.Combine(Path.GetDirectoryName(file), "saved.xml")))
    End Sub

    <Fact>
    Public Sub ShippedButtonFileIsCanonicalWithKnownActionsAndExistingGotoPages()
        ' Climbs two folders up from the test's run directory to the application's folder, so it
        ' depends on where the test assembly runs from.
        Dim shipped As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "001_OSMtracker", "src"))
        BE.ButtonXML.LoadButtons(shipped, "buttons.xml")
        ' The action choices of the editor's tag box are taken as the list of known special
        ' actions.
        Dim actions As System.Windows.Forms.ComboBox.ObjectCollection = New BE.EditButton(New BE.Button).cmbTag.Items
        For Each p As BE.Page In BE.ButtonXML.Pages.Values
            For Each b As BE.Button In p.Buttons.Values
                ' Tags starting with "_" must be one of those actions; any other must be key=value
                ' with at least one character on each side, which is what the Like pattern "?*=?*"
                ' asks.
                Assert.True(If(b.Tag.StartsWith("_"), actions.Contains(b.Tag), b.Tag Like "?*=?*"), b.Tag)
                If b.Tag = "__goto" Then Assert.True(BE.ButtonXML.Pages.ContainsKey(b.GotoPage), b.ToString())
            Next
        Next
        Dim saved As String = "shipped-" & Guid.NewGuid().ToString() & ".xml"
        BE.ButtonXML.SaveButtons(Path.GetTempPath(), saved)
        ' Loading and saving must give back the shipped file in canonical form, so the shipped
        ' file has to be written in the editor's own order of attributes.
        Assert.Equal(Canonical(Path.Combine(shipped, "buttons.xml")), Canonical(Path.Combine(Path.GetTempPath(), saved)))
    End Sub

    <Fact>
    Public Sub DeleteAndUpFollowTheLinksOfEveryButtonOfEveryPage()
        Dim file As String = SampleFile()
        ' Page 1's buttons link to 2, 4, none (read as 0), none and 5, and the page itself links
        ' to 5.
        Dim links As String = "<button id=""1"" gotoPage=""2"">__goto</button><button id=""2"" gotoPage=""4"">__goto</button>" &
            "<button id=""3"">amenity=cafe</button><button id=""4"">amenity=pub</button><button id=""12"" gotoPage=""5"">__goto</button>"
        System.IO.File.WriteAllText(file, "<pages><page id=""1"" title=""A"" gotoPage=""5"">" & links & "</page><page id=""2"" title=""B"" />" &
            "<page id=""3"" title=""C"" /><page id=""4"" title=""D"" /><page id=""5"" title=""E"" /></pages>")
        Dim form As BE.ButtonEditorMain = Browse(file)
        Dim gotoPages As Func(Of String) = Function() String.Join(",", BE.ButtonXML.Pages(1).Buttons.Values.Select(Function(b) b.GotoPage))
        ' Index 4 is page 5, which button 12 and page 1 link to.
        form.lstPages.SelectedIndex = 4
        Dim driver As New DialogDriver(form, "")
        form.btnDelPage.PerformClick()
        driver.Stop()
        ' Deleting that linked page brings up one message box, which the driver confirms, and all
        ' five pages stay.
        Assert.Equal(1, driver.Seen.Count)
        Assert.Equal(5, BE.ButtonXML.Pages.Count)
        ' Page 3 has no link to it, so it goes without any dialog; one would hang here, since no
        ' driver runs.
        form.lstPages.SelectedIndex = 2
        form.btnDelPage.PerformClick()
        ' The pages above the deleted one move down one number, 4 to 3 and 5 to 4, so the links
        ' 2,4,_,_,5 become 2,3,0,0,4.
        Assert.Equal("2,3,0,0,4", gotoPages())
        form.lstPages.SelectedIndex = 3
        ' Index 3 is now E as page 4; moving it up swaps it with D, so links to 3 and 4 trade
        ' places: 2,3,0,0,4 becomes 2,4,0,0,3, and page 1's own link 4 becomes 3.
        form.btnUp.PerformClick()
        Assert.Equal("D", BE.ButtonXML.Pages(4).Title)
        Assert.Equal("2,4,0,0,3", gotoPages())
        Assert.Equal(3, BE.ButtonXML.Pages(1).GotoPage)
        form.Close()
    End Sub

    <Fact>
    Public Sub UpAndDownRewriteGotoLinks()
        Dim form As BE.ButtonEditorMain = Browse(SampleFile())
        form.lstPages.SelectedIndex = 0
        ' Swapping A and B also turns A's link to page 2 into 1, since B is now page 1.
        form.btnDown.PerformClick()
        Assert.Equal("B", BE.ButtonXML.Pages(1).Title)
        Assert.Equal(1, BE.ButtonXML.Pages(2).Buttons(1).GotoPage)
        form.lstPages.SelectedIndex = 2
        ' C moves from 3 to 2 and A from 2 to 3: C's link to itself follows to 2, while A's link
        ' to B stays 1.
        form.btnUp.PerformClick()
        Assert.Equal("C", BE.ButtonXML.Pages(2).Title)
        Assert.Equal(2, BE.ButtonXML.Pages(2).Buttons(1).GotoPage)
        Assert.Equal(1, BE.ButtonXML.Pages(3).Buttons(1).GotoPage)

        form.lstPages.SelectedIndex = 2
        ' No link points to page 3 (A) any more, so it is deleted without a dialog.
        form.btnDelPage.PerformClick()
        Assert.Equal(2, form.lstPages.Items.Count)

        ' A goto page that is no number is told and the page keeps its title and goto page.
        form.lstPages.SelectedIndex = 0
        form.txtTitle.Text = "New"
        form.txtGotoPage.Text = "x"
        Dim driver As New DialogDriver(form, "")
        form.btnSavePageTitle.PerformClick()
        driver.Stop()
        ' Seen holds the dialog's caption, a colon, then the message box's own text and a bar, so
        ' the message is matched right after the colon.
        Assert.Contains(":Invalid GotoPage-number!|", Assert.Single(driver.Seen))
        Assert.Equal("B", BE.ButtonXML.Pages(1).Title)
        form.txtGotoPage.Text = "2"
        ' With a number in place both the title and the page link are stored, and no dialog
        ' appears, since the driver is stopped.
        form.btnSavePageTitle.PerformClick()
        Assert.Equal("New", BE.ButtonXML.Pages(1).Title)
        Assert.Equal(2, BE.ButtonXML.Pages(1).GotoPage)
        form.Close()
    End Sub

    <Fact>
    Public Sub EditButtonWarnsStoresMappingsAndRejectsBadGotoPage()
        ' Only loads the sample into the shared state; the editor form itself is not needed.
        Browse(SampleFile()).Close()
        Dim b As BE.Button = BE.ButtonXML.Pages(3).Buttons(1)
        Dim ed As New BE.EditButton(b)
        ed.Show()
        ed.cmbTag.Text = "amenity=pub"
        ed.txtHotkey.Text = "x"
        ' Index 3 of the hard key box is hard key 3, which is stored at index 2 of
        ' HWButtonActions.
        ed.cmbHardKey.SelectedIndex = 3
        ' The warning names the button holding the key; its two-line title "Go"/"B" is expected as
        ' "Go B".
        Assert.StartsWith("x already used for Go B", ed.hotkeyusedwarning.Text)
        Assert.StartsWith("3 already used for Go B", ed.hwbtnusedwarning.Text)
        ed.btnOK.PerformClick()
        Assert.Equal("amenity=pub", b.Tag)
        ' OK hands hard key 3 to this button, replacing Go B, while hotkey x ends up on both
        ' buttons, as 480 counts.
        Assert.Same(b, BE.ButtonXML.HWButtonActions(2))
        Assert.Equal(2, BE.ButtonXML.KeyActions.Where(Function(k) k.HotKey = "x"c).Count())

        ' A goto page that is no number is told and the dialog stays open until one is typed.
        ed = New BE.EditButton(b)
        Dim driver As New DialogDriver(ed, "")
        ' A Forms timer ticks on the UI thread, so it keeps running inside ShowDialog and inside
        ' the message box the bad click opens.
        Dim typing As New Timer With {.Interval = 300}
        Dim clicks As Integer = 0
        AddHandler typing.Tick, Sub()
                                    ' An odd count means a click is still inside its message box;
                                    ' the check on Visible skips ticks before the dialog shows and
                                    ' after it closes.
                                    If clicks Mod 2 = 1 OrElse Not ed.Visible Then Return
                                    clicks += 1
                                    ed.txtHotkey.Text = ""
                                    ed.cmbTag.Text = "__goto"
                                    ' First pass types "two", which the driver's empty answer
                                    ' confirms as an error; second pass types 2, and OK closes the
                                    ' dialog.
                                    ed.cmbGotoPage.Text = If(clicks = 1, "two", "2")
                                    ed.btnOK.PerformClick()
                                    clicks += 1
                                End Sub
        typing.Start()
        Assert.Equal(DialogResult.OK, ed.ShowDialog())
        typing.Stop()
        driver.Stop()
        Assert.Contains(":Invalid GotoPage-number!|", Assert.Single(driver.Seen))
        Assert.Equal(2, b.GotoPage)
        ' Emptying the hotkey drops this button's x mapping, leaving only Go B's.
        Assert.Equal(1, BE.ButtonXML.KeyActions.Where(Function(k) k.HotKey = "x"c).Count())
    End Sub

    <Fact>
    Public Sub AutoSizeLayoutIsFourByThreeInLandscapeAndThreeByFourInPortrait()
        Dim p As New BE.Page
        p.Buttons.Add(1, New BE.Button With {.ID = 1})
        p.Buttons.Add(12, New BE.Button With {.ID = 12})
        ' Landscape 320x240 with 16 reserved at the top gives 4 columns of 320/4 = 80 and 3 rows
        ' of (240-16)/3 = 74, so button 1 is at (0,16) and button 12, column 3 of row 2, at (240,
        ' 16+2*74 = 164).
        p.UpdateAutoSizeLayout(320, 240, 16)
        Assert.True(p.IsPrepared)
        Assert.Equal(New Rectangle(0, 16, 80, 74), p.Buttons(1).Geometry)
        Assert.Equal(New Rectangle(240, 164, 80, 74), p.Buttons(12).Geometry)
        ' Portrait 240x320 with 32 at the top gives 3 columns of 80 and 4 rows of (320-32)/4 = 72,
        ' so button 12, column 2 of row 3, is at (160, 32+3*72 = 248).
        p.UpdateAutoSizeLayout(240, 320, 32)
        Assert.Equal(New Rectangle(160, 248, 80, 72), p.Buttons(12).Geometry)
    End Sub

    <Fact>
    Public Sub PanelPaintsRaisedDimmedAndPressedButtons()
        Dim p As New BE.Page With {.ID = 1, .Title = "P"}
        p.Buttons.Add(1, New BE.Button With {.ID = 1, .Title = "Zoom", .Tag = "__zoomin"})
        p.Buttons.Add(2, New BE.Button With {.ID = 2, .Title = "Cafe", .Tag = "amenity=cafe", .Icon = New Bitmap(32, 32)})
        ' Replaces the shared pages with this one page, so the panel draws it without any file.
        BE.ButtonXML.Pages = New BE.Pages From {{1, p}}
        BE.ButtonXML.CurrentPageID = 1
        Dim panel As New BE.ButtonPanel With {.Size = New Size(320, 240), .BackColor = Color.SlateGray}
        panel.SetupPage(False)
        Dim shot As Func(Of Bitmap) = Function()
                                          Dim bmp As New Bitmap(320, 240)
                                          panel.DrawToBitmap(bmp, New Rectangle(0, 0, 320, 240))
                                          Return bmp
                                      End Function
        Dim before As Bitmap = shot()
        Dim g1 As Rectangle = p.Buttons(1).Geometry
        Dim g2 As Rectangle = p.Buttons(2).Geometry
        ' One pixel in from the corner must be a black outline, and two in a lighter edge than
        ' near the bottom right, giving a raised look.
        Assert.Equal(Color.Black.ToArgb(), before.GetPixel(g1.Left + 1, g1.Top + 1).ToArgb())
        Dim raised As Color = before.GetPixel(g1.Left + 2, g1.Top + 2)
        Assert.True(raised.GetBrightness() > before.GetPixel(g1.Right - 3, g1.Bottom - 3).GetBrightness())
        ' The button with an icon and a key=value tag is drawn in another colour at the same spot.
        Assert.NotEqual(raised, before.GetPixel(g2.Left + 2, g2.Top + 2))

        ' OnMouseDown and OnMouseUp are protected members of Control, so they are called through
        ' reflection at a point 10 pixels inside the button.
        Dim mouse As Action(Of String, Rectangle) = Sub(onMethod, r) GetType(Control).GetMethod(onMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(panel, New Object() {New MouseEventArgs(MouseButtons.Left, 1, r.Left + 10, r.Top + 10, 0)})
        mouse("OnMouseDown", g1)
        Assert.True(shot().GetPixel(g1.Left + 2, g1.Top + 2).GetBrightness() < raised.GetBrightness())

        ' On a page shown as its image, pressing outlines the button in white and releasing in dim blue.
        Dim imagePage As New BE.Page With {.ID = 2, .PageMode = BE.PagePresentationMode.BackgroundImage, .PageImage = New Bitmap(320, 240)}
        Dim g3 As New Rectangle(40, 50, 60, 30)
        ' On an image page the button keeps the geometry it is given instead of a layout cell.
        imagePage.Buttons.Add(1, New BE.Button With {.ID = 1, .Tag = "__next", .Geometry = g3})
        BE.ButtonXML.Pages.Add(2, imagePage)
        BE.ButtonXML.CurrentPageID = 2
        panel.SetupPage(False)
        shot()
        mouse("OnMouseDown", g3)
        ' While pressed, the left edge near the bottom is white.
        Assert.Equal(Color.White.ToArgb(), shot().GetPixel(g3.Left, g3.Bottom - 2).ToArgb())
        mouse("OnMouseUp", g3)
        ' After release the outline stays, now dim blue, checked on the top edge near the right.
        Assert.Equal(Color.FromArgb(139, 159, 178).ToArgb(), shot().GetPixel(g3.Right - 2, g3.Top).ToArgb())
    End Sub
End Class
