' STAND-IN: replaces the outside web servers the program talks to (the video sites and their file
' hosts, the update page and pages with subtitle links). It listens on 127.0.0.1 and is reached
' through the http_proxy variable, so each request line carries the absolute address the program
' asked for, and every answer is built from that address.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class StandInServer
    ''' <summary>Version text and build number that the update page announces.</summary>
    Public Property Version As String = "2.1"
    Public Property Build As Integer = 7
    ''' <summary>Milliseconds between two 16 KB chunks of a video file.</summary>
    Public Property ChunkDelay As Integer = 100

    Private ReadOnly listener As TcpListener

    Public Sub New(ByVal port As Integer)
        listener = New TcpListener(IPAddress.Loopback, port)
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Start()
        listener.Start()
        Dim acceptor As New Thread(AddressOf AcceptLoop)
        acceptor.IsBackground = True
        acceptor.Start()
    End Sub

    Public Sub [Stop]()
        listener.Stop()
    End Sub

    Private Sub AcceptLoop()
        Do
            Dim client As TcpClient
            Try
                client = listener.AcceptTcpClient()
            Catch ex As SocketException
                Return
            End Try
            ThreadPool.QueueUserWorkItem(Sub() Serve(client))
        Loop
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Dim reader As New StreamReader(stream, Encoding.ASCII)
            Dim requestLine As String = reader.ReadLine()
            If requestLine Is Nothing Then Return
            Do Until String.IsNullOrEmpty(reader.ReadLine())
            Loop
            Try
                Answer(stream, New Uri(New Uri("http://localhost/"), requestLine.Split(" "c)(1)))
            Catch ex As IOException
                ' The program closed the connection, as a cancelled download does.
            End Try
        End Using
    End Sub

    Private Sub Answer(ByVal stream As Stream, ByVal address As Uri)
        Dim host As String = address.Host.ToLower()
        Dim resource As String = address.AbsolutePath
        Dim id As String = address.Segments(address.Segments.Length - 1)
        Dim media As String = "http://" & host & "/media/"

        If resource.EndsWith("checkforupdates.html") Then
            SendText(stream, "<html><body><p>Latest version:" & Version & "<br>" & Build & "</p></body></html>")
        ElseIf host.EndsWith("youtube.com") AndAlso resource = "/watch" Then
            id = address.Query.Substring(address.Query.IndexOf("v=") + 2).Split("&"c)(0)
            SendText(stream, "<html><head><meta name=""title"" content=""Stand-in clip " & id & """></head><body><script>" &
                     "var config = {""url_encoded_fmt_stream_map"": """ & StreamEntry(id, 22) & "\u0026type=video," & StreamEntry(id, 18) & """};</script></body></html>")
        ElseIf host = "player.vimeo.com" AndAlso resource.StartsWith("/video/") Then
            SendText(stream, "{""video"":{""id"":" & id & ",""title"":""Vimeo clip " & id & """,""owner"":""stand-in""}," &
                     """request"":{""files"":{""progressive"":[" &
                     "{""profile"":113,""url"":""http://pdl.vimeo.com/media/1500/" & id & ".mp4?token=hd""}," &
                     "{""profile"":112,""url"":""http://pdl.vimeo.com/media/700/" & id & ".mp4?token=sd""}]," &
                     """hls"":{""url"":""https://pdl.vimeo.com/" & id & ".m3u8""}}}}")
        ElseIf host.EndsWith("ehow.com") AndAlso Not resource.StartsWith("/media/") Then
            SendText(stream, "<html><head><meta property=""og:title"" content=""How to " & Path.GetFileNameWithoutExtension(id) & """/></head>" &
                     "<body><embed flashvars=""source=" & media & "500/" & Path.GetFileNameWithoutExtension(id) & ".flv&autoplay=true""></body></html>")
        ElseIf resource.EndsWith(".srt") Then
            SendText(stream, "1" & vbCrLf & "00:00:01,000 --> 00:00:04,000" & vbCrLf & "Subtitle " & address.AbsoluteUri & vbCrLf)
        ElseIf resource.EndsWith("subtitles.html") Then
            SendText(stream, "<html><body><ul><li><a href=""episode1.srt"">Episode 1</a></li>" &
                     "<li><a href=""/subs/episode2.srt"">Episode 2</a></li>" &
                     "<li><a href=""" & media & "trailer.mp4"">Trailer</a></li></ul></body></html>")
        ElseIf resource.StartsWith("/media/") AndAlso address.Segments.Length > 3 Then
            SendFile(stream, CInt(address.Segments(2).TrimEnd("/"c)) * 1024)
        Else
            Send(stream, "404 Not Found", "text/plain", 0)
        End If
    End Sub

    ''' <summary>
    ''' One entry of the stream map, escaped as the page carries it, up to its signature: the page
    ''' adds a type after the first entry only. The file's size in KB is the itag times 100, so each
    ''' quality has its own size.
    ''' </summary>
    Private Shared Function StreamEntry(ByVal id As String, ByVal itag As Integer) As String
        Return "url=http%3A%2F%2Fr1.googlevideo.com%2Fmedia%2F" & itag * 100 & "%2Fvideoplayback%3Fid%3D" & id &
            "%26itag%3D" & itag & "%26fpoq%3D1\u0026sig=S" & itag & id
    End Function

    Private Shared Sub SendText(ByVal stream As Stream, ByVal text As String)
        Dim body As Byte() = Encoding.UTF8.GetBytes(text)
        Send(stream, "200 OK", "text/html; charset=utf-8", body.Length)
        stream.Write(body, 0, body.Length)
    End Sub

    Private Sub SendFile(ByVal stream As Stream, ByVal size As Integer)
        Send(stream, "200 OK", "application/octet-stream", size)
        Dim chunk(16383) As Byte
        Dim sent As Integer = 0
        Do While sent < size
            Dim count As Integer = Math.Min(chunk.Length, size - sent)
            For i As Integer = 0 To count - 1
                chunk(i) = CByte((sent + i) Mod 251)
            Next
            stream.Write(chunk, 0, count)
            sent += count
            Thread.Sleep(ChunkDelay)
        Loop
    End Sub

    Private Shared Sub Send(ByVal stream As Stream, ByVal status As String, ByVal type As String, ByVal length As Integer)
        Dim head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: " & type & vbCrLf &
            "Content-Length: " & length & vbCrLf & "Connection: close" & vbCrLf & "Proxy-Connection: close" & vbCrLf & vbCrLf)
        stream.Write(head, 0, head.Length)
    End Sub
End Class
