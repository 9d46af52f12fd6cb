Partial Public Class PictureTitleBar

    ''' <summary>
    ''' Lays the five signal bars out at the right end of the title bar, bottom-aligned, each bar
    ''' taller than the one before: bars(0) is the shortest and leftmost, bars(4) the tallest.
    ''' </summary>
    Private Sub RepositionBars()
        Const barWidth As Integer = 4
        Const gap As Integer = 2
        Const margin As Integer = 3
        Dim bottom As Integer = Me.Height - 3
        Dim maxHeight As Integer = Me.Height - 6
        For i As Integer = 0 To 4
            Dim barHeight As Integer = maxHeight * (i + 1) \ 5
            Dim x As Integer = Me.Width - margin - (5 - i) * (barWidth + gap)
            bars(i) = New Rectangle(x, bottom - barHeight, barWidth, barHeight)
        Next i
    End Sub

End Class
