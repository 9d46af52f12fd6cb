Imports System.IO

''' <summary>
''' Picks a folder (or, when made with showFiles True, a file) by walking the folder tree: Enter or a
''' double-click opens the highlighted folder, ".." goes up. It starts at SelectedElement (or the
''' root when that does not exist). OK sets SelectedElement to the highlighted file, else to the
''' folder shown, ending with a separator; OK and Cancel close with that DialogResult.
''' </summary>
Public Class frmFileFolderSelectDialog

    Public Property SelectedElement As String = ""

    Private showFiles As Boolean
    Private currentFolder As String

    Public Sub New(ByVal showFiles As Boolean)
        InitializeComponent()
        Me.showFiles = showFiles
        If showFiles Then Me.Text = "Select file"
    End Sub

    Private Sub frmFileFolderSelectDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim start As String = SelectedElement
        If showFiles AndAlso File.Exists(start) Then start = Path.GetDirectoryName(Path.GetFullPath(start))
        If start = "" OrElse Not Directory.Exists(start) Then start = Path.GetPathRoot(Path.GetFullPath("."))
        start = Path.GetFullPath(start)
        If start.Length > Path.GetPathRoot(start).Length Then start = start.TrimEnd(Path.DirectorySeparatorChar)
        ShowFolder(start)
    End Sub

    ''' <summary>Lists ".." (below the root), the subfolders and, if asked for, the files.
    ''' A folder that cannot be read leaves the list as it was and returns False.</summary>
    Private Function ShowFolder(ByVal folder As String) As Boolean
        Dim folders(), files() As String
        Try
            folders = Directory.GetDirectories(folder)
            files = If(showFiles, Directory.GetFiles(folder), New String() {})
        Catch ex As Exception
            Return False
        End Try
        Array.Sort(folders, StringComparer.OrdinalIgnoreCase)
        Array.Sort(files, StringComparer.OrdinalIgnoreCase)
        currentFolder = folder
        lblPath.Text = folder
        lstEntries.BeginUpdate()
        lstEntries.Items.Clear()
        If Directory.GetParent(folder) IsNot Nothing Then lstEntries.Items.Add("..")
        For Each f As String In folders
            lstEntries.Items.Add(Path.GetFileName(f) & Path.DirectorySeparatorChar)
        Next
        For Each f As String In files
            lstEntries.Items.Add(Path.GetFileName(f))
        Next
        lstEntries.EndUpdate()
        Return True
    End Function

    ''' <summary>Opens the highlighted folder, or the parent for "..".</summary>
    Private Sub OpenSelected()
        Dim item As String = CStr(lstEntries.SelectedItem)
        If item = ".." Then
            ShowFolder(Directory.GetParent(currentFolder).FullName)
        ElseIf item IsNot Nothing AndAlso item.EndsWith(Path.DirectorySeparatorChar) Then
            ShowFolder(Path.Combine(currentFolder, item.TrimEnd(Path.DirectorySeparatorChar)))
        End If
    End Sub

    Private Sub lstEntries_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstEntries.DoubleClick
        OpenSelected()
    End Sub

    Private Sub lstEntries_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstEntries.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            OpenSelected()
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim item As String = CStr(lstEntries.SelectedItem)
        If showFiles AndAlso item IsNot Nothing AndAlso item <> ".." AndAlso Not item.EndsWith(Path.DirectorySeparatorChar) Then
            SelectedElement = Path.Combine(currentFolder, item)
        Else
            SelectedElement = currentFolder.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
