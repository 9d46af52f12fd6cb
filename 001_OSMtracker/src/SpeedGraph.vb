''' <summary>
''' Draws the recent speeds handed to it as a line, oldest at the left, newest at the right edge.
''' The height is scaled to the highest speed shown, at least 10; that maximum is written at the top.
''' </summary>
Public Class SpeedGraph
    Inherits Control

    ''' <summary>How many speeds are kept; older ones drop out at the left.</summary>
    Public Const MaxSpeeds As Integer = 120

    Private speeds As New System.Collections.Generic.List(Of Double)
    ''' <summary>The unit of the speeds, written beside the maximum.</summary>
    Public Unit As String = "km/h"

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
    End Sub

    ''' <summary>Adds the newest speed, in Unit, and redraws.</summary>
    Public Sub AddSpeed(ByVal speed As Double)
        speeds.Add(speed)
        If speeds.Count > MaxSpeeds Then speeds.RemoveAt(0)
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        g.Clear(BackColor)
        Dim w As Integer = Width - 1, h As Integer = Height - 1
        Using axis As New Pen(Color.DarkGray)
            g.DrawLine(axis, 0, h, w, h)
        End Using
        If speeds.Count = 0 Then Return

        Dim top As Double = 10
        For Each s As Double In speeds
            If s > top Then top = s
        Next
        Using f As New Font("Arial", 8, FontStyle.Regular), b As New SolidBrush(Color.White)
            g.DrawString(top.ToString("0") & " " & Unit, f, b, 2, 2)
        End Using

        Dim pts(speeds.Count - 1) As Point
        For i As Integer = 0 To speeds.Count - 1
            pts(i) = New Point(w - CInt((speeds.Count - 1 - i) * w / (MaxSpeeds - 1)), h - CInt(speeds(i) / top * (h - 14)))
        Next
        Using line As New Pen(Color.LightGreen, 2)
            If pts.Length > 1 Then g.DrawLines(line, pts) Else g.DrawEllipse(line, pts(0).X - 1, pts(0).Y - 1, 2, 2)
        End Using
    End Sub

End Class
