Imports System.Collections.Generic
Imports System.IO

''' <summary>
''' Answers the modal dialogs a form opens, in order, as a person would: each answer is a file name
''' typed into a file dialog and confirmed, Nothing to cancel the dialog, or "" to confirm a message
''' box. Runs on the UI thread through a Forms timer.
''' </summary>
Public Class DialogDriver
    Private WithEvents timer As New Timer With {.Interval = 200}
    Private answers As Queue(Of String)
    Private mainForm As Form
    Private clicked As Form
    Public Seen As New List(Of String)

    Public Sub New(ByVal main As Form, ByVal ParamArray answers As String())
        mainForm = main
        Me.answers = New Queue(Of String)(answers)
        timer.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        ' The newest dialog is the one on top. One whose Open or Save click is still to come is left alone.
        Dim f As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(d) d IsNot mainForm AndAlso d.Visible AndAlso d.Modal)
        If f Is Nothing OrElse f Is clicked Then Return
        ' Mono's message box draws its text itself: it is read from the form's field.
        Dim message As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Seen.Add(f.Text & ":" & If(message Is Nothing, "", message.GetValue(f) & "|") & String.Join("|", Texts(f).ToArray()))
        Dim answer As String = If(answers.Count > 0, answers.Dequeue(), Nothing)
        Dim name As Control = Find(f, Function(c) TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)
        If answer Is Nothing Then
            f.DialogResult = DialogResult.Cancel
        ElseIf name IsNot Nothing Then
            name.Text = answer
            ' The click comes after this tick, so that a message box it opens is answered by a later one.
            Dim confirm As System.Windows.Forms.Button = CType(Find(f, Function(c) c.Text = "Open" OrElse c.Text = "Save"), System.Windows.Forms.Button)
            clicked = f
            ' Once the click is done the dialog has closed (Mono's modal loop ends right after the
            ' message that closes it) or is open to be answered again, as after a refused name.
            f.BeginInvoke(New MethodInvoker(Sub()
                                                confirm.PerformClick()
                                                clicked = Nothing
                                            End Sub))
        Else
            f.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Shared Function Find(ByVal parent As Control, ByVal fits As Func(Of Control, Boolean)) As Control
        For Each c As Control In parent.Controls
            If c.Visible AndAlso fits(c) Then Return c
            Dim inner As Control = Find(c, fits)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    Private Shared Function Texts(ByVal parent As Control) As List(Of String)
        Dim all As New List(Of String)
        For Each c As Control In parent.Controls
            If c.Text <> "" Then all.Add(c.Text)
            all.AddRange(Texts(c))
        Next
        Return all
    End Function

    Public Sub [Stop]()
        timer.Stop()
    End Sub
End Class
