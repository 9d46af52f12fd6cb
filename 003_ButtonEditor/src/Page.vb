''' <summary>How a page is drawn: buttons 1 to 12 in a grid, buttons at their own places, or one picture.</summary>
Public Enum PagePresentationMode
    DefaultAutoSize
    Fixed
    BackgroundImage
End Enum

''' <summary>Pages are keyed by their ID.</summary>
Public Class Pages
    Inherits Dictionary(Of Integer, Page)
End Class

''' <summary>One page of buttons in the button view.</summary>
Public Class Page
    Public ID As Integer
    Public Title As String = ""
    Public GotoPage As Integer
    Public PageMode As PagePresentationMode = PagePresentationMode.DefaultAutoSize
    Public Buttons As New ButtonsCollection
    Public IsPrepared As Boolean = False
    Public PageImage As Bitmap
    Public ImageFileName As String = ""

    ''' <summary>
    ''' Lays buttons 1 to 12 out under the page name bar: 4 columns by 3 rows when the panel is
    ''' wider than high, else 3 by 4 like a phone keypad. A button keeps its cell when others are
    ''' missing. 320 x 240 with bar 16 gives cells of 80 x 74.
    ''' </summary>
    Public Sub UpdateAutoSizeLayout(ByVal width As Integer, ByVal height As Integer, ByVal pageNameBarHeight As Integer)
        Dim cols As Integer = If(width > height, 4, 3)
        Dim rows As Integer = 12 \ cols
        Dim w As Integer = width \ cols
        Dim h As Integer = (height - pageNameBarHeight) \ rows
        For i As Integer = 1 To 12
            If Buttons.ContainsKey(i) Then
                Buttons(i).Geometry = New Rectangle(((i - 1) Mod cols) * w, pageNameBarHeight + ((i - 1) \ cols) * h, w, h)
            End If
        Next
        IsPrepared = True
    End Sub
End Class
