Imports System.Collections.Generic
Imports System.IO
Imports System.Xml

''' <summary>
''' The map tile providers (name, storage folder, server URL, min and max zoom) and a current one,
''' chosen with GotoProvider. The list is written to tileproviders.xml in the program folder on
''' each change and read when created, so the tracker and the TileManager share it.
''' </summary>
Public Class TileProviders

    Private Class Provider
        Public Name, FolderName, URL As String
        Public MinZoom, MaxZoom As Integer
    End Class

    Private providers As New List(Of Provider)
    Private current As Integer = 0
    Private fileName As String = GetAppPath() & "tileproviders.xml"

    Public Sub New()
        If File.Exists(fileName) Then
            Dim doc As New XmlDocument
            doc.Load(fileName)
            For Each node As XmlElement In doc.DocumentElement.SelectNodes("provider")
                AddTileProvider(node.GetAttribute("name"), node.GetAttribute("folder"), node.GetAttribute("url"), _
                                node.GetAttribute("minzoom"), node.GetAttribute("maxzoom"), False)
            Next
            current = 0
        End If
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return providers.Count
        End Get
    End Property

    ''' <summary>Makes provider index current; False, and no change, when there is no such provider.</summary>
    Public Function GotoProvider(ByVal index As Integer) As Boolean
        If index < 0 OrElse index >= providers.Count Then Return False
        current = index
        Return True
    End Function

    ''' <summary>Makes the provider of that name current; False, and no change, when there is none.</summary>
    Public Function GotoProvider(ByVal name As String) As Boolean
        Return GotoProvider(providers.FindIndex(Function(q) q.Name = name))
    End Function

    Public Function GetCurrentName() As String
        Return providers(current).Name
    End Function

    Public Function GetCurrentFolderName() As String
        Return providers(current).FolderName
    End Function

    Public Function GetCurrentURL() As String
        Return providers(current).URL
    End Function

    Public Function GetCurrentMinZoom() As Integer
        Return providers(current).MinZoom
    End Function

    Public Function GetCurrentMaxZoom() As Integer
        Return providers(current).MaxZoom
    End Function

    ''' <summary>Removes the current provider and saves; the first one becomes current.</summary>
    Public Sub DeleteCurrent()
        providers.RemoveAt(current)
        current = 0
        Save()
    End Sub

    ''' <summary>
    ''' Adds a provider, or replaces the one of the same name, makes it current and, when save is
    ''' True, writes the list. The zooms come as the dialog's texts: False, and nothing changed,
    ''' when one is not a whole number.
    ''' </summary>
    Public Function AddTileProvider(ByVal name As String, ByVal folderName As String, ByVal url As String, _
                                    ByVal minZoom As String, ByVal maxZoom As String, ByVal save As Boolean) As Boolean
        Dim p As New Provider
        If Not Integer.TryParse(minZoom, p.MinZoom) OrElse Not Integer.TryParse(maxZoom, p.MaxZoom) Then Return False
        p.Name = name
        p.FolderName = folderName
        p.URL = url
        current = providers.FindIndex(Function(q) q.Name = name)
        If current < 0 Then
            providers.Add(p)
            current = providers.Count - 1
        Else
            providers(current) = p
        End If
        If save Then Me.Save()
        Return True
    End Function

    Private Sub Save()
        Using w As New XmlTextWriter(fileName, System.Text.Encoding.UTF8)
            w.Formatting = Formatting.Indented
            w.WriteStartElement("tileproviders")
            For Each p As Provider In providers
                w.WriteStartElement("provider")
                w.WriteAttributeString("name", p.Name)
                w.WriteAttributeString("folder", p.FolderName)
                w.WriteAttributeString("url", p.URL)
                w.WriteAttributeString("minzoom", p.MinZoom.ToString)
                w.WriteAttributeString("maxzoom", p.MaxZoom.ToString)
                w.WriteEndElement()
            Next
            w.WriteEndElement()
        End Using
    End Sub

End Class
