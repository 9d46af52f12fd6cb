' Holds one panel button's settings and maps them to and from a "button" XML element. Save writes
' the id and title, writes each optional field only when it is set, and puts the tag in the
' element text. Load reverses this, resolving the icon and sound file names against a storage
' folder. Equality looks only at the ID, and ToString gives a one-line summary for lists.
Imports System.Xml
Public Class Button
    Public ID As Integer
    Public Title As String
    Public Tag As String
    Public GotoPage As Integer
    Public HotKey As Char
    Public HardKey As Integer
    Public Icon As Bitmap
    Public ExecPath As String
    Public Enabled As Boolean
    Public SoundFile As String
    Public IconFileName As String
    Public SoundFileName As String
    Public Geometry As Rectangle

    ''' <summary>
    ''' Two buttons are equal when their IDs match, whatever their other fields hold; the type check
    ''' is exact, so an object of any other type, a derived one included, is never equal.
    ''' </summary>
    Public Overloads Overrides Function Equals(ByVal otherObject As Object) As Boolean
        If Not otherObject.GetType().Equals(GetType(Button)) Then
            Return False
        ElseIf CType(otherObject, Button).ID = Me.ID Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Sub Save(ByRef xmlDoc As XmlDocument, ByRef oButton As XmlElement)

        oButton.SetAttribute("id", Me.ID.ToString)
        ' Line breaks become the two characters backslash and n so the title fits in one
        ' attribute; Load turns them back, so a title that already contains a literal "\n" comes
        ' back as a line break.
        oButton.SetAttribute("title", Me.Title.Replace(vbCrLf, "\n"))

        If Not IconFileName Is Nothing AndAlso IconFileName.Length > 0 Then
            oButton.SetAttribute("icon", Me.IconFileName)
        End If

        ' A GotoPage of zero or less is not written; Load then leaves GotoPage as it was, which is
        ' 0 for a new Button.
        If Me.GotoPage > 0 Then
            oButton.SetAttribute("gotoPage", Me.GotoPage.ToString)
        End If

        ' An unset Char equals Nothing (character code 0), so only an assigned hot key is written.
        If Not Me.HotKey = Nothing Then
            oButton.SetAttribute("hotkey", Me.HotKey.ToString)
        End If

        ' Only hard keys 1 through 6 are kept; for example, a HardKey of 7 or 0 produces no
        ' attribute.
        If HardKey > 0 AndAlso HardKey <= 6 Then
            oButton.SetAttribute("hardkey", Me.HardKey.ToString)
        End If

        If Not Me.ExecPath Is Nothing AndAlso Me.ExecPath.Length > 0 Then
            oButton.SetAttribute("execPath", ExecPath)
        End If

        If Not SoundFileName Is Nothing AndAlso SoundFileName.Length > 0 Then
            oButton.SetAttribute("sound", Me.SoundFileName)
        End If

        oButton.InnerText = Me.Tag
    End Sub

    ''' <summary>
    ''' The reverse of Save. The icon is loaded and the sound's full path kept only when the file is
    ''' in the storage folder; SoundFile is "" otherwise.
    ''' </summary>
    Public Sub Load(ByVal oButton As XmlNode, ByVal storageFolder As String)
        Dim e As XmlElement = CType(oButton, XmlElement)
        ' A missing id attribute reads as "", and CInt("") throws, so every saved element must
        ' carry an id.
        Me.ID = CInt(e.GetAttribute("id"))
        Me.Title = e.GetAttribute("title").Replace("\n", vbCrLf)
        Me.IconFileName = e.GetAttribute("icon")
        If Me.IconFileName <> "" AndAlso IO.File.Exists(IO.Path.Combine(storageFolder, Me.IconFileName)) Then
            Me.Icon = New Bitmap(IO.Path.Combine(storageFolder, Me.IconFileName))
        End If
        If e.HasAttribute("gotoPage") Then Me.GotoPage = CInt(e.GetAttribute("gotoPage"))
        ' Only the first character of the attribute is used; "ab" gives the hot key 'a'.
        If e.GetAttribute("hotkey") <> "" Then Me.HotKey = e.GetAttribute("hotkey")(0)
        If e.HasAttribute("hardkey") Then Me.HardKey = CInt(e.GetAttribute("hardkey"))
        Me.ExecPath = e.GetAttribute("execPath")
        Me.SoundFileName = e.GetAttribute("sound")
        Me.SoundFile = ""
        If Me.SoundFileName <> "" AndAlso IO.File.Exists(IO.Path.Combine(storageFolder, Me.SoundFileName)) Then
            Me.SoundFile = IO.Path.Combine(storageFolder, Me.SoundFileName)
        End If
        Me.Tag = e.InnerText
    End Sub

    Public Overrides Function ToString() As String
        Dim s As String = ""
        ' Title line breaks become spaces; for example, Title "Go" & vbCrLf & "Home", Tag "x" and
        ' GotoPage 3 give "Go Home, x, Page: 3".
        s = Replace(Me.Title, vbCrLf, " ") & ", " & Me.Tag
        If Me.GotoPage > 0 Then
            s &= ", Page: " & Me.GotoPage
        End If
        If Not Me.ExecPath Is Nothing AndAlso Not Me.ExecPath = "" Then
            s &= ", Path: " & Me.ExecPath
        End If
        Return s
    End Function


End Class
