' Keeps a page's buttons keyed by ID, reading them from and writing them to "button" child
' elements of an XML node. Load builds each Button through Button.Load, and Save creates one
' element per entry and fills it through Button.Save.
Imports System.Xml
Public Class ButtonsCollection
    Inherits Dictionary(Of Integer, Button)

    ''' <summary>An empty slot gives Nothing.</summary>
    Default Public Shadows Property Item(ByVal id As Integer) As Button
        Get
            If ContainsKey(id) Then Return MyBase.Item(id)
            Return Nothing
        End Get
        Set(ByVal value As Button)
            MyBase.Item(id) = value
        End Set
    End Property

    Public Sub Load(ByRef oButtons As XmlNode, ByVal storageFolder As String)
        For Each oButton As XmlNode In oButtons.SelectNodes("button")
            Dim button As New Button
            button.Load(oButton, storageFolder)
            ' When IDs repeat, the first element read is kept and later ones with the same ID are
            ' dropped.
            If Not Me.ContainsKey(button.ID) Then
                Me.Add(button.ID, button)
            End If
        Next
    End Sub

    Public Sub Save(ByRef xmlDoc As XmlDocument, ByRef oButtons As XmlElement)
        Dim oButton As XmlElement
        ' Elements are written in the dictionary's enumeration order, not sorted by ID.
        For Each i As Integer In Me.Keys
            Dim button As Button = Me(i)
            oButton = xmlDoc.CreateElement("button")
            oButtons.AppendChild(oButton)
            button.Save(xmlDoc, oButton)
        Next
    End Sub
End Class
