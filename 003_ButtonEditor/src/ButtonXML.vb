Imports System.IO
Imports System.Xml
''' <summary>
''' The button file: a root holding page elements (id, title, gotoPage; mode and image only when
''' not the default), each holding the button elements that Button.Save writes. Also the hotkey
''' and hardware button mappings of the loaded buttons.
''' </summary>
Public Class ButtonXML
    Public Shared Pages As New Pages
    Public Shared CurrentPageID As Integer = 1
    ''' <summary>Several buttons may share a hotkey; Find returns the first.</summary>
    Public Shared KeyActions As New Generic.LinkedList(Of KeyAction)
    ''' <summary>Hardware button n is in slot n - 1.</summary>
    Public Shared HWButtonActions(5) As Button

    ''' <summary>Icons, sounds and page images are read from the folder of the file.</summary>
    Public Shared Sub LoadButtons(ByVal folder As String, ByVal fileName As String)
        Dim xmlDoc As New XmlDocument
        xmlDoc.Load(Path.Combine(folder, fileName))
        Dim newPages As New Pages
        For Each oPage As XmlElement In xmlDoc.DocumentElement.SelectNodes("page")
            Dim p As New Page
            p.ID = CInt(oPage.GetAttribute("id"))
            p.Title = oPage.GetAttribute("title")
            If oPage.HasAttribute("gotoPage") Then p.GotoPage = CInt(oPage.GetAttribute("gotoPage"))
            If oPage.HasAttribute("mode") Then
                p.PageMode = CType([Enum].Parse(GetType(PagePresentationMode), oPage.GetAttribute("mode"), True), PagePresentationMode)
            End If
            p.ImageFileName = oPage.GetAttribute("image")
            If p.ImageFileName <> "" AndAlso File.Exists(Path.Combine(folder, p.ImageFileName)) Then
                p.PageImage = New Bitmap(Path.Combine(folder, p.ImageFileName))
            End If
            p.Buttons.Load(oPage, folder)
            newPages.Add(p.ID, p)
        Next
        Pages = newPages

        KeyActions.Clear()
        ReDim HWButtonActions(5)
        For Each p As Page In Pages.Values
            For Each b As Button In p.Buttons.Values
                If Not b.HotKey = Nothing Then AddHotKeyMapping(b)
                If b.HardKey > 0 AndAlso b.HardKey <= 6 Then AddHwBtnMapping(b)
            Next
        Next
    End Sub

    Public Shared Sub SaveButtons(ByVal folder As String, ByVal fileName As String)
        Dim xmlDoc As New XmlDocument
        xmlDoc.AppendChild(xmlDoc.CreateXmlDeclaration("1.0", "utf-8", Nothing))
        Dim oRoot As XmlElement = xmlDoc.CreateElement("pages")
        xmlDoc.AppendChild(oRoot)
        For Each p As Page In Pages.Values
            Dim oPage As XmlElement = xmlDoc.CreateElement("page")
            oRoot.AppendChild(oPage)
            oPage.SetAttribute("id", p.ID.ToString)
            oPage.SetAttribute("title", p.Title)
            oPage.SetAttribute("gotoPage", p.GotoPage.ToString)
            If p.PageMode <> PagePresentationMode.DefaultAutoSize Then oPage.SetAttribute("mode", p.PageMode.ToString)
            If Not p.ImageFileName Is Nothing AndAlso p.ImageFileName <> "" Then oPage.SetAttribute("image", p.ImageFileName)
            p.Buttons.Save(xmlDoc, oPage)
        Next
        xmlDoc.Save(Path.Combine(folder, fileName))
    End Sub

    Public Shared Sub AddHotKeyMapping(ByVal button As Button)
        KeyActions.AddLast(New KeyAction(button.HotKey, button))
    End Sub

    ''' <summary>Removes this very button's mapping, not another button's with the same key.</summary>
    Public Shared Sub RemoveHotKeyMapping(ByVal button As Button)
        Dim node As LinkedListNode(Of KeyAction) = KeyActions.First
        While node IsNot Nothing
            If node.Value.btn Is button Then
                KeyActions.Remove(node)
                Exit Sub
            End If
            node = node.Next
        End While
    End Sub

    Public Shared Sub AddHwBtnMapping(ByVal button As Button)
        HWButtonActions(button.HardKey - 1) = button
    End Sub

    Public Shared Sub RemoveHwBtnMapping(ByVal hardKey As Integer)
        HWButtonActions(hardKey - 1) = Nothing
    End Sub
End Class
