''' <summary>
''' A dialog that edits the Button handed to its constructor. The constructor copies the button's
''' fields into the controls, stacks the other group boxes over gbGotoPage, and lets cmbTag choose
''' which group shows. OK writes the fields back, removes the old hot key and hardware key mappings
''' from ButtonXML, adds the new ones, and closes with DialogResult.OK. Cancel writes nothing back.
''' Typing a hot key or picking a hardware key only shows a warning when a button with a different
''' tag already has it.
''' </summary>
Public Class EditButton
    Dim button As Button = Nothing
    Public Sub New(ByRef button As Button)
        InitializeComponent()
        Me.button = button
        txtTitle.Text = button.Title
        cmbTag.Text = button.Tag
        If button.GotoPage > 0 Then
            cmbGotoPage.Text = button.GotoPage.ToString
        End If
        txtExecPath.Text = button.ExecPath
        txtIconFilename.Text = button.IconFileName
        txtHotkey.Text = button.HotKey
        txtSound.Text = button.SoundFileName

        ' Every other group box takes gbGotoPage's left edge and height and starts hidden, so
        ' whichever group the tag shows appears in the same place.
        For Each ctrl As Control In Controls
            If ctrl.GetType.Name = "GroupBox" Then
                If ctrl.Name <> "gbGotoPage" Then
                    ctrl.Left = gbGotoPage.Left
                    ctrl.Height = gbGotoPage.Height
                    ctrl.Visible = False
                End If
            End If
        Next

        ' Calling the handler directly makes the visible group match the loaded tag before the
        ' user changes anything.
        cmbTag_SelectedIndexChanged(Nothing, Nothing) 'force redraw possible gbGotoPage

        Dim i As Integer
        For i = 1 To 6
            cmbHardKey.Items.Add(i.ToString)
        Next

        If button.HardKey > 0 Then
            ' The stored HardKey is used directly as the list index; zero or less leaves nothing
            ' selected.
            cmbHardKey.SelectedIndex = button.HardKey
        Else
            cmbHardKey.SelectedIndex = -1
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        button.Title = txtTitle.Text
        button.Tag = cmbTag.Text
        button.IconFileName = txtIconFilename.Text
        button.SoundFileName = txtSound.Text

        'somehow my hotkeymapping got lost.... remove and re add again....
        If Not button.HotKey = "" Then
            ' The old mapping is removed before a new one is added, so the button is not left
            ' registered under a key it no longer has.
            ButtonXML.RemoveHotKeyMapping(button)
        End If

        If txtHotkey.Text.Length > 0 Then
            ' Char.Parse throws unless the text is exactly one character.
            button.HotKey = Char.Parse(txtHotkey.Text)
            ButtonXML.AddHotKeyMapping(button)
        Else
            button.HotKey = Nothing
        End If


        If button.HardKey > 0 Then
            ButtonXML.RemoveHwBtnMapping(button.HardKey)
        End If
        If cmbHardKey.SelectedIndex > 0 Then
            button.HardKey = cmbHardKey.SelectedIndex
            ButtonXML.AddHwBtnMapping(button)
        Else
            button.HardKey = Nothing
        End If

        ' On a non-numeric page, GotoPage becomes -1, a message is shown and the dialog stays
        ' open, but the title, tag, icon, sound and key changes above are already saved.
        If cmbTag.Text = "__goto" OrElse cmbTag.Text = "_goto" Then
            Try
                button.GotoPage = CInt(cmbGotoPage.Text)
            Catch ex As Exception
                button.GotoPage = -1
                MsgBox("Invalid GotoPage-number!")
                Exit Sub
            End Try
        End If

        ' ExecPath is saved only for these two tags; other tags keep the old path.
        If cmbTag.Text = "__exec" OrElse cmbTag.Text = "__loadbtnfile" Then
            'save execpath
            button.ExecPath = txtExecPath.Text
        End If

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmbTag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTag.SelectedIndexChanged
        'we only show gbGotoPage if tag = _goto
        gbGotoPage.Visible = cmbTag.Text = "__goto" OrElse cmbTag.Text = "_goto"

        gbExecPath.Visible = cmbTag.Text = "__exec" OrElse cmbTag.Text = "__loadbtnfile"
    End Sub


    Private Sub txtHotkey_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHotkey.TextChanged
        hotkeyusedwarning.Text = ""
        If txtHotkey.Text.Length = 1 Then
            Dim ka As New KeyAction(txtHotkey.Text(0))
            ' A key held by a button with the same tag is treated as this button's own, so it
            ' gives no warning.
            If ButtonXML.KeyActions.Contains(ka) Then
                ka = ButtonXML.KeyActions.Find(ka).Value
                If ka.btn.Tag <> cmbTag.Text Then
                    hotkeyusedwarning.Text = txtHotkey.Text & " already used for " & ka.btn.ToString
                End If
            End If
        End If
    End Sub

    Private Sub cmbHardKey_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHardKey.SelectedIndexChanged
        hwbtnusedwarning.Text = ""
        If cmbHardKey.SelectedIndex > 0 Then
            ' The lookup uses the selected index minus one, and an entry with an empty tag gives
            ' no warning.
            Dim hwbtn As Button = ButtonXML.HWButtonActions(cmbHardKey.SelectedIndex - 1)
            If Not hwbtn Is Nothing Then
                If hwbtn.Tag <> "" AndAlso hwbtn.Tag <> cmbTag.Text Then
                    hwbtnusedwarning.Text = cmbHardKey.Text & " already used for " & hwbtn.ToString
                End If
            End If
        End If
    End Sub

End Class
