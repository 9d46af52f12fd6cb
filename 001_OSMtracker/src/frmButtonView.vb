''' <summary>
''' Sends button taps and key presses on the button panel to Form1.logic.HandleButtonAction. Keys
''' choose a button on the page that ButtonXML.CurrentPageID names: digits pick slots 0 to 9,
''' Multiply picks slot 10 and F9 picks slot 12. Letters are looked up in ButtonXML.KeyActions
''' instead. An empty slot triggers nothing.
''' </summary>
Public Class frmButtonView

    Private Sub ButtonPanel1_ButtonHitEx(ByRef button As Button) Handles ButtonPanel1.ButtonHitEx
        Form1.logic.HandleButtonAction(button)
    End Sub

    Private Sub ButtonPanel1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ButtonPanel1.KeyDown
        ' Keyboard shortcuts to execute button actions
        If e.KeyCode >= Keys.D0 AndAlso e.KeyCode <= Keys.D9 Then
            e.Handled = True
            ' The digit's offset from Keys.D0 is the slot index, so pressing 3 (key code 51 minus
            ' 48) takes button 3.
            Dim tmpButton As Button = ButtonXML.Pages(ButtonXML.CurrentPageID).Buttons(CInt(e.KeyCode) - CInt(Keys.D0))
            If tmpButton IsNot Nothing Then
                Form1.logic.HandleButtonAction(tmpButton)
            End If
        ElseIf e.KeyCode = Keys.Multiply Then
            e.Handled = True
            Dim tmpButton As Button = ButtonXML.Pages(ButtonXML.CurrentPageID).Buttons(10)
            If tmpButton IsNot Nothing Then
                Form1.logic.HandleButtonAction(tmpButton)
            End If
        ElseIf e.KeyCode = Keys.F9 Then
            e.Handled = True
            Dim tmpButton As Button = ButtonXML.Pages(ButtonXML.CurrentPageID).Buttons(12)
            If tmpButton IsNot Nothing Then
                Form1.logic.HandleButtonAction(tmpButton)
            End If
        ElseIf e.KeyCode >= Keys.A AndAlso e.KeyCode <= Keys.Z Then
            ' Handle letter keys (the hotkeys of buttons.xml); only their key codes are characters.
            Dim hotKey As Char
            Dim tmpKey As KeyAction
            If e.Shift Then ' keycode is uppercase if shift is enabled
                ' A letter's key code equals its uppercase character code, so Keys.A (65) gives
                ' 'A' with Shift held and 'a' without.
                hotKey = Char.ToUpper(Chr(CInt(e.KeyCode)))
            Else
                hotKey = Char.ToLower(Chr(CInt(e.KeyCode)))
            End If
            tmpKey = New KeyAction(hotKey)
            If ButtonXML.KeyActions.Contains(tmpKey) Then
                ' Handled is set only on a match, so a letter with no hotkey stays unhandled.
                e.Handled = True
                tmpKey = ButtonXML.KeyActions.Find(tmpKey).Value
                Form1.logic.HandleButtonAction(tmpKey.btn)
            End If
        End If
    End Sub
End Class
