' Draws one page of buttons into an offscreen bitmap and copies that bitmap to the screen on each
' paint, with pressed-button feedback under the mouse. SetupPage takes the current page from
' ButtonXML.CurrentPageID, lays out auto-size pages, sets which buttons are enabled and clears the
' prerender flag. The next OnPaint then runs PrerenderPage, which draws the page title and
' buttons, or the page image. MouseDown draws the hit button pressed straight into the bitmap and
' remembers it, and MouseUp draws it released and raises ButtonHitEx if the pointer is still
' inside it. Resizing drops the bitmap so that the next paint rebuilds it at the new size.
Partial Public Class ButtonPanel
    Inherits System.Windows.Forms.Control
    Public Event ButtonHit(ByVal tag As String, ByVal title As String, ByVal gotopage As Integer)
    ''' <summary>
    ''' Raised from MouseUp with the button that was pressed, only when the release point is inside
    ''' that same button.
    ''' </summary>
    Public Event ButtonHitEx(ByRef button As Button)

    Private borderPen As New Pen(Color.Black)
    ''' <summary>
    ''' Set by MouseDown and always cleared by MouseUp, so it is non-Nothing only while a press is
    ''' in progress.
    ''' </summary>
    Private CurrentButton As Button
    Private CurrentPage As Page
    Private DimBrush As New SolidBrush(Color.FromArgb(139, 159, 178))
    Private DimPen As New Pen(Color.FromArgb(139, 159, 178))
    Private WhiteBrush As New SolidBrush(Color.White)
    Private WhitePen As New Pen(Color.White)
    Private BorderHighlightPen As New Pen(Color.LightGray, 1)
    Private BorderShadowPen As New Pen(Color.FromArgb(78, 78, 78)) 'Color.DimGray
    ''' <summary>
    ''' Shares the DimPen object itself, so a disabled button's highlight bevel and the released
    ''' outline of a background-image page use the same pen.
    ''' </summary>
    Private DisabledBorderHighlightPen As Pen = DimPen
    Private DisabledBorderShadowPen As New Pen(Color.FromArgb(112, 112, 112))
    Private txtFont As Font = New Font("Arial", 9, FontStyle.Bold)
    Private txtSmallFont As Font = New Font("Arial", 7, FontStyle.Regular)
    ''' <summary>
    ''' False means the offscreen bitmap no longer matches the page; Resize and SetupPage clear it,
    ''' and OnPaint redraws the page before copying.
    ''' </summary>
    Private PagePrerendered As Boolean = False
    ''' <summary>
    ''' Sized to the client area when it is created; all drawing goes here, and OnPaint only copies
    ''' it to the screen.
    ''' </summary>
    Private m_bmpOffscreen As Bitmap

    ''' <summary>
    ''' Stays 0 until the first prerender, after which AdjustPageNameBarHeight keeps it at 16 or 32.
    ''' </summary>
    Private _PageNameBarHeight As Integer = 0

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Function BackgroundImageColor(ByVal image As Image) As Color
        Dim bmp As Bitmap = New Bitmap(image)
        BackgroundImageColor = bmp.GetPixel(0, 0)
        bmp.Dispose()
    End Function

    ''' <summary>
    ''' Hit tests use strict comparisons, so a click on the exact edge pixel of a Geometry misses.
    ''' The loop does not stop at the first hit, so where buttons overlap, the last enabled match
    ''' becomes CurrentButton.
    ''' </summary>
    Private Sub ButtonPanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        Dim button As Button
        Dim iGr As Graphics
        Dim x As Integer = e.X
        Dim y As Integer = e.Y
        If Me.CurrentPage IsNot Nothing Then
            For Each button In Me.CurrentPage.Buttons.Values
                If button.Enabled Then
                    If x > button.Geometry.Left AndAlso x < button.Geometry.Right AndAlso _
                       y > button.Geometry.Top AndAlso y < button.Geometry.Bottom Then
                        iGr = Graphics.FromImage(m_bmpOffscreen)
                        If Me.CurrentPage.PageMode <> PagePresentationMode.BackgroundImage Then
                            RenderButton(iGr, button, True)
                        Else
                            ' On a background-image page the picture itself shows the buttons, so
                            ' a press only outlines the cell in white; the size is reduced by 1
                            ' because DrawRectangle covers Width+1 by Height+1 pixels.
                            Dim r As Rectangle = button.Geometry
                            r.Width -= 1
                            r.Height -= 1
                            iGr.DrawRectangle(Me.WhitePen, r)
                        End If
                        iGr.Dispose()
                        Me.CurrentButton = button
                        Invalidate()
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The release redraws the button even when the pointer has left it, so pressing and dragging
    ''' off restores the button without raising the event.
    ''' </summary>
    Private Sub ButtonPanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If Not Me.CurrentButton Is Nothing Then
            Dim x As Integer = e.X
            Dim y As Integer = e.Y
            If Me.CurrentPage IsNot Nothing Then
                Dim iGr As Graphics = Graphics.FromImage(m_bmpOffscreen)
                If Me.CurrentPage.PageMode <> PagePresentationMode.BackgroundImage Then
                    RenderButton(iGr, Me.CurrentButton, False)
                    Me.Invalidate()
                Else
                    Dim r As Rectangle = Me.CurrentButton.Geometry
                    r.Width -= 1
                    r.Height -= 1
                    ' The released outline is redrawn with the dim pen rather than erased, so a
                    ' background-image page keeps a dim frame where a button was pressed.
                    iGr.DrawRectangle(Me.DimPen, r)
                    Me.Invalidate()
                End If
                iGr.Dispose()
                If x > Me.CurrentButton.Geometry.Left AndAlso x < Me.CurrentButton.Geometry.Right AndAlso _
                   y > Me.CurrentButton.Geometry.Top AndAlso y < Me.CurrentButton.Geometry.Bottom Then
                    RaiseEvent ButtonHitEx(Me.CurrentButton)
                End If
            End If
        End If
        Me.CurrentButton = Nothing
    End Sub

    ''' <summary>
    ''' Resize disposes the bitmap; PrerenderPage then creates one at the new client size and marks
    ''' auto-size pages as not prepared.
    ''' </summary>
    Private Sub ButtonPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Not m_bmpOffscreen Is Nothing Then
            m_bmpOffscreen.Dispose()
        End If
        m_bmpOffscreen = Nothing
        Me.PagePrerendered = False
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal pe As System.Windows.Forms.PaintEventArgs)

        If Me.PagePrerendered = False Then
            PrerenderPage()
        End If

        pe.Graphics.DrawImage(m_bmpOffscreen, 0, 0)

        MyBase.OnPaint(pe)
    End Sub

    ''' <summary>
    ''' Left empty: the offscreen bitmap covers the whole client area, so no background is erased
    ''' before OnPaint copies it.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pe As System.Windows.Forms.PaintEventArgs)
    End Sub

    ''' <summary>
    ''' Snaps a measured font height to a bar height of 16 (below 16) or 32 (otherwise): for
    ''' example, 14 gives 16 and 18 gives 32. The early exit compares the raw height with the stored
    ''' snapped value, so an auto-size page is laid out again unless h equals that value exactly.
    ''' </summary>
    Private Sub AdjustPageNameBarHeight(ByVal h As Integer)
        If h = Me._PageNameBarHeight Then Exit Sub
        If h < 16 Then
            Me._PageNameBarHeight = 16
        Else
            Me._PageNameBarHeight = 32
        End If
        If (Not Me.CurrentPage Is Nothing) AndAlso _
           (Me.CurrentPage.PageMode = PagePresentationMode.DefaultAutoSize) Then
            RepositionButtons()
        End If
    End Sub

    Private Sub PrerenderPage()
        Dim button As Button
        Dim rcText As Rectangle = Me.ClientRectangle
        ' The flag is set first, so every path out of this method, including the no-page exit,
        ' counts as prerendered.
        Me.PagePrerendered = True

        Dim page As Page
        ' A new bitmap means the panel size may have changed, so every auto-size page in
        ' ButtonXML.Pages must be laid out again before it is shown.
        If m_bmpOffscreen Is Nothing Then
            ' 32 bits: Mono's GDI+ cannot draw into a 16-bit (565) bitmap.
            m_bmpOffscreen = New Bitmap(Me.ClientSize.Width, Me.ClientSize.Height, Imaging.PixelFormat.Format32bppRgb)
            'loop all pages, set as not prepared
            For Each page In ButtonXML.Pages.Values
                If page.PageMode = PagePresentationMode.DefaultAutoSize Then
                    page.IsPrepared = False
                End If
            Next
        End If

        Dim iGr As Graphics
        iGr = Graphics.FromImage(m_bmpOffscreen)
        iGr.Clear(Me.BackColor)

        ' Only the height of this fixed sample is used, to size the name bar and place the title
        ' text.
        Dim str As String = "FONT HEIGHT MEASURE STRING"
        Dim fw As Integer
        Dim fh As Integer = iGr.MeasureString(str, Me.txtFont).ToSize.Height
        AdjustPageNameBarHeight(fh)

        If Me.CurrentPage Is Nothing Then
            str = "No Page Selected"
            fw = iGr.MeasureString(str, Me.txtFont).ToSize.Width
            ' The shift by 1 halves the spare width to centre the text, and y puts the text at the
            ' bottom of the bar: with a bar of 32 and fh of 15, the text starts at y 17.
            iGr.DrawString(str, Me.txtFont, Me.WhiteBrush, (Me.ClientSize.Width - fw) >> 1, Me._PageNameBarHeight - fh)
            iGr.Dispose()
            Exit Sub
        End If

        Select Case Me.CurrentPage.PageMode
            Case PagePresentationMode.DefaultAutoSize

                fw = iGr.MeasureString(Me.CurrentPage.Title, Me.txtFont).ToSize.Width
                iGr.DrawString(Me.CurrentPage.Title, Me.txtFont, Me.WhiteBrush, (Me.ClientSize.Width - fw) >> 1, Me._PageNameBarHeight - fh)

                ' Auto-size pages draw only the buttons with IDs 1 to 12, in ID order; a button
                ' with any other ID is not drawn.
                For i As Integer = 1 To 12
                    If Me.CurrentPage.Buttons.ContainsKey(i) Then
                        button = Me.CurrentPage.Buttons.Item(i)
                        RenderButton(iGr, button, False)
                    End If
                Next

            Case PagePresentationMode.Fixed

                fw = iGr.MeasureString(Me.CurrentPage.Title, Me.txtFont).ToSize.Width
                iGr.DrawString(Me.CurrentPage.Title, Me.txtFont, Me.WhiteBrush, (Me.ClientSize.Width - fw) >> 1, Me._PageNameBarHeight - fh)

                For Each button In Me.CurrentPage.Buttons.Values
                    RenderButton(iGr, button, False)
                Next

            Case PagePresentationMode.BackgroundImage

                ' The page image is drawn at its own size from the top-left corner, and neither
                ' the title nor any button is drawn over it.
                iGr.DrawImage(Me.CurrentPage.PageImage, 0, 0)

        End Select

        ' Shrinking by 1 keeps the right and bottom edges of the 1-pixel frame inside the bitmap.
        rcText.Width -= 1
        rcText.Height -= 1
        iGr.DrawRectangle(Me.borderPen, rcText)
        iGr.Dispose()
    End Sub

    ''' <summary>
    ''' Draws one button in its Geometry, one pixel in from the cell edge: a black frame with a
    ''' raised bevel, or a sunken one with the content one pixel lower when pressed. Disabled
    ''' buttons get dim bevels and a dim title. An icon sits centred above the title, which then
    ''' uses the small font.
    ''' </summary>
    Private Sub RenderButton(ByVal g As Graphics, ByVal button As Button, ByVal pressed As Boolean)
        Dim r As Rectangle = button.Geometry
        r.Inflate(-1, -1)
        ' Bevels need three pixels on each side, so cells smaller than 6 pixels after the inset
        ' are skipped; for example, a 7x7 Geometry becomes 5x5 and draws nothing.
        If r.Width < 6 OrElse r.Height < 6 Then Exit Sub
        Dim hiPen As Pen = If(button.Enabled, BorderHighlightPen, DisabledBorderHighlightPen)
        Dim shPen As Pen = If(button.Enabled, BorderShadowPen, DisabledBorderShadowPen)
        ' Swapping the pens turns the raised bevel into a sunken one.
        If pressed Then
            Dim p As Pen = hiPen
            hiPen = shPen
            shPen = p
        End If
        ' The whole Geometry is filled, the 1-pixel gap included, so redrawing after a press fully
        ' replaces the earlier state.
        Using bg As New SolidBrush(Me.BackColor)
            g.FillRectangle(bg, button.Geometry)
        End Using
        g.DrawRectangle(borderPen, r.Left, r.Top, r.Width - 1, r.Height - 1)
        g.DrawLine(hiPen, r.Left + 1, r.Top + 1, r.Right - 3, r.Top + 1)
        g.DrawLine(hiPen, r.Left + 1, r.Top + 1, r.Left + 1, r.Bottom - 3)
        g.DrawLine(shPen, r.Left + 1, r.Bottom - 2, r.Right - 2, r.Bottom - 2)
        g.DrawLine(shPen, r.Right - 2, r.Top + 1, r.Right - 2, r.Bottom - 2)

        Dim off As Integer = If(pressed, 1, 0)
        Dim textRect As New RectangleF(r.Left + 3 + off, r.Top + 3 + off, r.Width - 6, r.Height - 6)
        Dim fnt As Font = Me.txtFont
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        If Not button.Icon Is Nothing Then
            fnt = Me.txtSmallFont
            Dim th As Integer = CInt(g.MeasureString("Xg", fnt).Height)
            ' The icon is drawn as a square whose side is the smallest of the icon height, the
            ' height left after one text line, and the text width: with a 60x50 text area, a
            ' 12-pixel line and a 48-pixel icon, min(48, 38, 60) gives 38.
            Dim side As Integer = Math.Min(Math.Min(button.Icon.Height, CInt(textRect.Height) - th), CInt(textRect.Width))
            If side > 0 Then
                g.DrawImage(button.Icon, New Rectangle(CInt(textRect.Left + (textRect.Width - side) / 2), CInt(textRect.Top), side, side))
                textRect.Y += side
                textRect.Height -= side
            End If
        End If
        g.DrawString(button.Title, fnt, If(button.Enabled, Me.WhiteBrush, Me.DimBrush), textRect, sf)
        sf.Dispose()
    End Sub

    Private Sub RepositionButtons()
        ' Passes the control's full Width and Height with the bar height, so the layout sits below
        ' the name bar.
        CurrentPage.UpdateAutoSizeLayout(Me.Width, Me.Height, Me._PageNameBarHeight)
    End Sub

    ''' <summary>
    ''' If CurrentPageID is not in ButtonXML.Pages, CurrentPage keeps the previous page, but the
    ''' page is still redrawn. When gps_fixed is False, only buttons whose Tag starts with "__" are
    ''' enabled.
    ''' </summary>
    Public Sub SetupPage(ByVal gps_fixed As Boolean)
        Dim button As Button
        Me.PagePrerendered = False
        Me.CurrentButton = Nothing
        If ButtonXML.Pages.ContainsKey(ButtonXML.CurrentPageID) Then
            Me.CurrentPage = ButtonXML.Pages.Item(ButtonXML.CurrentPageID)
            If Not Me.CurrentPage Is Nothing Then
                If (Me.CurrentPage.PageMode = PagePresentationMode.DefaultAutoSize) AndAlso _
                   (Me.CurrentPage.IsPrepared = False) Then
                    ' Layout is redone only for auto-size pages marked not prepared, as
                    ' PrerenderPage does for every auto-size page after a new bitmap.
                    Me.RepositionButtons()
                End If

                For Each button In Me.CurrentPage.Buttons.Values
                    button.Enabled = (gps_fixed OrElse (button.Tag.StartsWith("__")))
                Next
            End If
        End If
        Invalidate()
    End Sub
End Class
