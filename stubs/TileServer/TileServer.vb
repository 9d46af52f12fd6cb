' Stands in for a map tile server (the providers' http://.../zoom/x/y.png), which cannot be had
' here: answers GET /zoom/x/y.png on 127.0.0.1 with a 256x256 PNG showing the tile's numbers.
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Threading

''' <summary>Start with the port: mono bin/TileServer.exe 8080; it serves until the process ends.</summary>
Public Module Program
    Public Sub Main(ByVal args() As String)
        Dim server As New Server(CInt(args(0)))
        Console.WriteLine("Tile server on http://127.0.0.1:" & args(0) & "/")
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module

Public Class Server
    Private listener As New HttpListener

    Public Sub New(ByVal port As Integer)
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Dim t As New Thread(AddressOf Serve)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub Serve()
        While listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = listener.GetContext()
            Catch ex As Exception
                Exit While
            End Try
            Dim m As Match = Regex.Match(context.Request.Url.AbsolutePath, "^/(\d+)/(\d+)/(\d+)\.png$")
            ' Any numbers matching the pattern get a drawn tile here, with no check that x and y
            ' lie within the 2^zoom tiles of that zoom, unlike OpenStreetMap's tile servers, which
            ' answer such tiles with 404.
            If context.Request.HttpMethod = "GET" AndAlso m.Success Then
                Dim png() As Byte = DrawTile(m.Groups(1).Value & "/" & m.Groups(2).Value & "/" & m.Groups(3).Value)
                context.Response.ContentType = "image/png"
                context.Response.ContentLength64 = png.Length
                context.Response.OutputStream.Write(png, 0, png.Length)
            Else
                context.Response.StatusCode = 404
            End If
            context.Response.Close()
        End While
    End Sub

    Private Shared Function DrawTile(ByVal numbers As String) As Byte()
        Using bmp As New Bitmap(256, 256), g As Graphics = Graphics.FromImage(bmp), _
              font As New Font(FontFamily.GenericSansSerif, 20), ms As New MemoryStream
            g.Clear(Color.LightYellow)
            g.DrawRectangle(Pens.Gray, 0, 0, 255, 255)
            g.DrawString(numbers, font, Brushes.Black, 10, 110)
            bmp.Save(ms, Imaging.ImageFormat.Png)
            Return ms.ToArray()
        End Using
    End Function

    Public Sub [Stop]()
        listener.Close()
    End Sub
End Class
