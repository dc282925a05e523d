' Stand-in tile server, for trying and testing the downloads where no real tile server can be
' reached. Started as "mono TileServer.exe PORT", it listens on http://127.0.0.1:PORT/ only and answers
' GET /z/x/y.png with a 256x256 PNG drawn for that tile (0 <= z <= 18, 0 <= x, y < 2^z) and
' GET /z/x/y.png/status with the tile's render time; anything else is 404.
Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Public Module TileServerProgram
    ''' <summary>When each tile was first drawn, by "z/x/y".</summary>
    Private ReadOnly RenderTimes As New Dictionary(Of String, DateTime)

    Public Sub Main(Args As String())
        Dim Listener As New HttpListener
        Listener.Prefixes.Add("http://127.0.0.1:" & Args(0) & "/")
        Listener.Start()
        Console.WriteLine("Tile server on http://127.0.0.1:" & Args(0) & "/")
        While True
            Dim Context As HttpListenerContext = Listener.GetContext()
            Console.WriteLine(Context.Request.HttpMethod & " " & Context.Request.Url.AbsolutePath)
            Answer(Context)
        End While
    End Sub

    Private Sub Answer(Context As HttpListenerContext)
        Dim Body As Byte() = Encoding.ASCII.GetBytes("Not found")
        Context.Response.StatusCode = 404
        Dim Tile As Match = Regex.Match(Context.Request.Url.AbsolutePath, "^/(\d{1,2})/(\d{1,6})/(\d{1,6})\.png(/status)?$")
        If Tile.Success AndAlso Context.Request.HttpMethod = "GET" Then
            Dim Z As Integer = Tile.Groups(1).Value, X As Integer = Tile.Groups(2).Value, Y As Integer = Tile.Groups(3).Value
            If Z <= 18 AndAlso X < 2 ^ Z AndAlso Y < 2 ^ Z Then
                Dim Rendered As DateTime
                SyncLock RenderTimes
                    If Not RenderTimes.ContainsKey(Z & "/" & X & "/" & Y) Then RenderTimes(Z & "/" & X & "/" & Y) = DateTime.UtcNow
                    Rendered = RenderTimes(Z & "/" & X & "/" & Y)
                End SyncLock
                Context.Response.StatusCode = 200
                If Tile.Groups(4).Success Then
                    'The C asctime form, its day padded with a space: Www Mmm dd hh:mm:ss yyyy
                    Body = Encoding.ASCII.GetBytes("Tile is clean. Last rendered at " & Rendered.ToString("ddd MMM ", CultureInfo.InvariantCulture) & Rendered.Day.ToString.PadLeft(2) & Rendered.ToString(" HH:mm:ss yyyy", CultureInfo.InvariantCulture))
                Else
                    Body = DrawTile(Z & "/" & X & "/" & Y)
                    Context.Response.ContentType = "image/png"
                End If
            End If
        End If
        Context.Response.ContentLength64 = Body.Length
        Context.Response.OutputStream.Write(Body, 0, Body.Length)
        Context.Response.Close()
    End Sub

    Private Function DrawTile(Name As String) As Byte()
        Using Picture As New Bitmap(256, 256), Drawing As Graphics = Graphics.FromImage(Picture), Png As New MemoryStream
            Drawing.Clear(Color.Beige)
            Drawing.DrawRectangle(Pens.Gray, 0, 0, 255, 255)
            Drawing.DrawString(Name, SystemFonts.DefaultFont, Brushes.Black, 10, 120)
            Picture.Save(Png, ImageFormat.Png)
            Return Png.ToArray
        End Using
    End Function
End Module
