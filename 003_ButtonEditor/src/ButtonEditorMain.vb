''' <summary>
''' Windows form for editing a buttons XML file: it loads the file through ButtonXML, lists its
''' pages, and lets the user add, delete and reorder pages, edit a page's title and goto page, and
''' fill empty button slots. All edits change ButtonXML.Pages and ButtonXML.CurrentPageID in place,
''' and each change is followed by ButtonPanel1.SetupPage so the preview form shows the current
''' page. Page handling assumes page IDs run 1..Count as keys of ButtonXML.Pages, so deleting and
''' reordering rebuild the whole collection and rewrite every goto link to match the new numbering.
''' Nothing reaches disk until Save writes the collection back to the file that was loaded.
''' </summary>
Public Class ButtonEditorMain

    ''' <summary>
    ''' Number of button slots a page can hold; slots 1..12 that a page lacks are offered in
    ''' cmbMissingButtons.
    ''' </summary>
    Private Shared BUTTONS_COUNT As Integer = 12

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        With Me.OpenFileDialog1
            ' The dialog starts in the application folder and returns there afterwards because
            ' RestoreDirectory is set.
            .InitialDirectory = EmbeddedRessourcesSVN.GetAppPath()
            .Filter = "buttons xml (*.xml)|*.xml"
            .FilterIndex = 2
            .RestoreDirectory = True
            .Multiselect = False
        End With

        If Me.OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            txtButtonPath.Text = Me.OpenFileDialog1.FileName

            If System.IO.File.Exists(txtButtonPath.Text) Then
                Try
                    ' Any exception from loading shows one generic message, and the page list is
                    ' only rebuilt after a successful load.
                    ButtonXML.LoadButtons(System.IO.Path.GetDirectoryName(txtButtonPath.Text), System.IO.Path.GetFileName(txtButtonPath.Text))
                    LoadPages()
                Catch ex As Exception
                    MsgBox("Could not load file.", MsgBoxStyle.Exclamation)
                End Try
            Else
                MsgBox("File does not exists!!!", MsgBoxStyle.Critical)
            End If

        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the page list from ButtonXML.Pages, clears the selection and refreshes the hotkey
    ''' and hardware-button lists; every page edit ends here, so the selection never survives an
    ''' edit.
    ''' </summary>
    Private Sub LoadPages()
        lstPages.Items.Clear()
        Dim p As Page

        ' Reads keys 1..Count in order, so the list index of a page is always its ID minus 1,
        ' which btnUp and btnDown rely on.
        For i As Integer = 1 To ButtonXML.Pages.Count
            p = ButtonXML.Pages.Item(i)
            lstPages.Items.Add(p.ID)
        Next

        lstPages.SelectedIndex = -1
        ' Called directly so CurrentPageID, the page frame and the preview are reset whether or
        ' not the assignment above raised the event.
        lstPages_SelectedIndexChanged(Nothing, Nothing)

        UpdateHotKeysAndHwButtons()
    End Sub

    Private Sub lstPages_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPages.SelectedIndexChanged
        ' Stays 0 when nothing is selected, and that 0 is stored as CurrentPageID.
        Dim pageID As Integer = 0
        cmbMissingButtons.Items.Clear()
        If lstPages.SelectedIndex > -1 Then
            pageID = CInt(lstPages.Items.Item(lstPages.SelectedIndex))

            Dim p As Page = ButtonXML.Pages.Item(pageID)
            txtTitle.Text = p.Title
            txtGotoPage.Text = p.GotoPage.ToString
            ' Example: a page holding buttons 1, 2 and 5 offers 3, 4 and 6 to 12.
            For i As Integer = 1 To BUTTONS_COUNT
                If p.Buttons.ContainsKey(i) = False Then
                    cmbMissingButtons.Items.Add(i)
                End If
            Next
        End If

        ButtonXML.CurrentPageID = pageID
        ButtonEditor.ButtonPreview.ButtonPanel1.SetupPage(ButtonEditor.ButtonPreview.CheckBox1.Checked)
        pageFrame.Visible = (lstPages.SelectedIndex > -1)
        toggleButtons()
    End Sub

    ''' <summary>
    ''' Deletes the selected page only when no button on any page, the deleted page included, links
    ''' to it; the page's own GotoPage is not checked. Survivors are then renumbered to keep IDs
    ''' contiguous.
    ''' </summary>
    Private Sub btnDelPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelPage.Click
        If lstPages.SelectedIndex > - 1 Then
            Dim deletedPageID As Integer = CInt(lstPages.Items.Item(lstPages.SelectedIndex))
            
            Dim p As Page
            For i As Integer = 1 To ButtonXML.Pages.Count
                p = ButtonXML.Pages.Item(i)
                For Each j As Integer In p.Buttons.Keys
                  If p.Buttons.ContainsKey(j) AndAlso p.Buttons.Item(j).GotoPage = deletedPageID Then
                      MsgBox("The page you want to delete is reverenced on page " & CStr(p.ID) & " in button " & CStr(j),MsgBoxStyle.Exclamation)
                      Return
                  End If
                Next
            Next

            ' A fresh collection is built rather than removing one key, so later pages can be
            ' re-keyed under their lowered IDs.
            Dim p_new As Pages = New Pages
            For i As Integer = 1 To deletedPageID - 1
                p_new.Add(i, ButtonXML.Pages.Item(i))
            Next

            Dim p2 As Page
            ' Example: deleting page 3 of 5 makes pages 4 and 5 into 3 and 4, and a link to 5 on
            ' any page becomes 4.
            For i As Integer = deletedPageID + 1 To ButtonXML.Pages.Count
                p2 = ButtonXML.Pages.Item(i)
                p2.ID -= 1
                p_new.Add(p2.ID, p2)
            Next
            For Each p2 In p_new.Values
                If p2.GotoPage > deletedPageID Then p2.GotoPage -= 1
                For Each j As Integer In p2.Buttons.Keys
                    If p2.Buttons.ContainsKey(j) AndAlso p2.Buttons.Item(j).GotoPage > deletedPageID Then
                        p2.Buttons.Item(j).GotoPage -= 1
                    End If
                Next
            Next

            ButtonXML.Pages = p_new
            LoadPages()
        End If
    End Sub

    Private Sub btnAddPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddPage.Click
        Dim p As New Page
        ' Count + 1 keeps IDs contiguous; InputBox returns an empty string on Cancel, so the page
        ' is still added, with an empty title.
        p.ID = ButtonXML.Pages.Count + 1
        p.Title = InputBox("Page Title", "New Page")
        p.PageMode = PagePresentationMode.DefaultAutoSize

        ButtonXML.Pages.Add(p.ID, p)
        LoadPages()
    End Sub

    Private Sub toggleButtons()
        btnDelPage.Enabled = lstPages.SelectedIndex > -1
        btnUp.Enabled = lstPages.SelectedIndex >= 1
        btnDown.Enabled = (lstPages.SelectedIndex > -1) AndAlso (lstPages.SelectedIndex < lstPages.Items.Count - 1)
    End Sub

    ''' <summary>
    ''' The selected page's ID is SelectedIndex + 1; swapping it with the page before moves it up
    ''' one place.
    ''' </summary>
    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        If lstPages.SelectedIndex >= 1 Then
            SwapPages(lstPages.SelectedIndex + 1)
        End If
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        If lstPages.SelectedIndex > -1 AndAlso lstPages.SelectedIndex < lstPages.Items.Count - 1 Then
            ' Example: with the first page selected (index 0), SwapPages(2) exchanges pages 2 and
            ' 1, so the selected page moves down.
            SwapPages(lstPages.SelectedIndex + 1 + 1) 'lstpageIndex startsat 0 and PageIDs start at 1........
        End If
    End Sub

    ''' <summary>
    ''' Exchanges page pageID with page pageID - 1 and swaps every link between those two IDs. Links
    ''' on pages before the pair are swapped first, then on the pair itself, then on later pages,
    ''' and finally each page's own GotoPage. Example: SwapPages(3) makes old page 3 into page 2,
    ''' and a button on page 1 that linked to 3 now links to 2, the same page object.
    ''' </summary>
    Private Sub SwapPages(ByVal pageID As Integer)
        Dim p_new As Pages = New Pages
        Dim p1 As Page = ButtonXML.Pages.Item(pageID)
        Dim p2 As Page = ButtonXML.Pages.Item(pageID - 1) 'p1 should come after p2

        For i As Integer = 1 To pageID - 2
            p_new.Add(i, ButtonXML.Pages.Item(i))

            Dim p3 As Page = ButtonXML.Pages.Item(i)
            ' Button keys can have gaps, so the loops walk the keys themselves.
            For Each j As Integer In p3.Buttons.Keys
                If p3.Buttons.ContainsKey(j) AndAlso p3.Buttons.Item(j).GotoPage = p1.ID Then
                    p3.Buttons.Item(j).GotoPage = p2.ID
                ElseIf p3.Buttons.ContainsKey(j) AndAlso p3.Buttons.Item(j).GotoPage = p2.ID Then
                    p3.Buttons.Item(j).GotoPage = p1.ID
                End If
            Next
        Next

        ' After this exchange p1 and p2 carry their new IDs; the later remaps stay correct because
        ' trading two values is symmetric.
        Dim tmpID As Integer = p1.ID
        p1.ID = p2.ID
        p2.ID = tmpID
       
        ' The two pages go back under their new keys, so the pair keeps keys pageID - 1 and
        ' pageID.
        p_new.Add(p1.ID, p1)
        p_new.Add(p2.ID, p2)

        'Swap references in the same pages
        For Each j As Integer In p1.Buttons.Keys
            If p1.Buttons.ContainsKey(j) AndAlso p1.Buttons.Item(j).GotoPage = p1.ID Then
                p1.Buttons.Item(j).GotoPage = p2.ID
            ElseIf p1.Buttons.ContainsKey(j) AndAlso p1.Buttons.Item(j).GotoPage = p2.ID Then
                p1.Buttons.Item(j).GotoPage = p1.ID
            End If
        Next
        For Each j As Integer In p2.Buttons.Keys
            If p2.Buttons.ContainsKey(j) AndAlso p2.Buttons.Item(j).GotoPage = p1.ID Then
                p2.Buttons.Item(j).GotoPage = p2.ID
            ElseIf p2.Buttons.ContainsKey(j) AndAlso p2.Buttons.Item(j).GotoPage = p2.ID Then
                p2.Buttons.Item(j).GotoPage = p1.ID
            End If
        Next

        For i As Integer = pageID + 1 To ButtonXML.Pages.Count
            Dim p As Page = ButtonXML.Pages.Item(i)
            p_new.Add(p.ID, p)

            For Each j As Integer In p.Buttons.Keys
                If p.Buttons.ContainsKey(j) AndAlso p.Buttons.Item(j).GotoPage = p1.ID Then
                    p.Buttons.Item(j).GotoPage = p2.ID
                ElseIf p.Buttons.ContainsKey(j) AndAlso p.Buttons.Item(j).GotoPage = p2.ID Then
                    p.Buttons.Item(j).GotoPage = p1.ID
                End If
            Next
        Next

        ' Each page's own goto page follows the swap as well.
        For Each p As Page In p_new.Values
            If p.GotoPage = p1.ID Then
                p.GotoPage = p2.ID
            ElseIf p.GotoPage = p2.ID Then
                p.GotoPage = p1.ID
            End If
        Next

        ButtonXML.Pages = p_new
        LoadPages()
    End Sub

    Private Sub btnSavePageTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSavePageTitle.Click
        ' Skips the edit when CurrentPageID is not a page key, as after deselection sets it to 0.
        If ButtonXML.Pages.ContainsKey(ButtonXML.CurrentPageID) Then
            Dim p As Page = ButtonXML.Pages.Item(ButtonXML.CurrentPageID)
            ' A goto field that holds no integer is told, and the page is left as it was.
            Dim gotoPage As Integer
            If Not Integer.TryParse(txtGotoPage.Text, gotoPage) Then
                MsgBox("Invalid GotoPage-number!")
                Exit Sub
            End If
            ' Title and goto page are written together, only after the parse succeeds.
            p.Title = txtTitle.Text
            p.GotoPage = gotoPage
            ButtonEditor.ButtonPreview.ButtonPanel1.SetupPage(ButtonEditor.ButtonPreview.CheckBox1.Checked)
        End If
    End Sub

    Private Sub btnAddBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddBtn.Click
        If cmbMissingButtons.SelectedIndex > -1 Then
            ' Disabled at once so the same slot cannot be added twice; the combo's change handler
            ' enables it again only when a new slot is picked.
            btnAddBtn.Enabled = False
            Dim p As Page = ButtonXML.Pages.Item(ButtonXML.CurrentPageID)
            Dim b As New Button
            b.ID = CInt(cmbMissingButtons.Items.Item(cmbMissingButtons.SelectedIndex))
            ' New buttons start with an empty tag and title, to be filled in elsewhere.
            b.Tag = ""
            b.Title = ""
            p.Buttons.Add(b.ID, b)
            ButtonEditor.ButtonPreview.ButtonPanel1.SetupPage(ButtonEditor.ButtonPreview.CheckBox1.Checked)

            ' The slot leaves the list of missing buttons so it cannot be offered again for this
            ' page.
            cmbMissingButtons.Items.RemoveAt(cmbMissingButtons.SelectedIndex)
            cmbMissingButtons.SelectedIndex = -1
        End If
    End Sub

    Private Sub cmbMissingButtons_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMissingButtons.SelectedIndexChanged
        btnAddBtn.Enabled = cmbMissingButtons.SelectedIndex > -1
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Saving needs a loaded path and a Yes answer, and always overwrites the file that was
        ' opened.
        If Not txtButtonPath.Text = "" AndAlso MsgBox("Save as " & txtButtonPath.Text & "?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ButtonXML.SaveButtons(System.IO.Path.GetDirectoryName(txtButtonPath.Text), System.IO.Path.GetFileName(txtButtonPath.Text))
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        frmAbout.ShowDialog()
    End Sub

    Private Sub ButtonEditorMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The main form is shown before the preview form, which also shows the current page.
        Me.Show()
        ButtonEditor.ButtonPreview.Show()
    End Sub

    ''' <summary>
    ''' Fills two read-only lists from ButtonXML: key actions whose HotKey is not the default value,
    ''' and hardware button slots that hold an action.
    ''' </summary>
    Public Sub UpdateHotKeysAndHwButtons()
        hotkeys.Items.Clear()
        For Each ka As KeyAction In ButtonXML.KeyActions
            If Not ka.HotKey = Nothing Then
                hotkeys.Items.Add(CStr(ka.HotKey) & " " & ka.btn.ToString())
            End If
        Next
        hwbuttons.Items.Clear()
        For i As Integer = 0 To ButtonXML.HWButtonActions.GetLength(0) - 1
            If Not ButtonXML.HWButtonActions(i) Is Nothing Then
                ' Slots are shown 1-based: array index 0 is listed as "1 ...".
                hwbuttons.Items.Add(CStr(i + 1) & " " & ButtonXML.HWButtonActions(i).ToString())
            End If
        Next

    End Sub
End Class
