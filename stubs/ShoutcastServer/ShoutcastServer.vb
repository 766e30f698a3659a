' A small stand-in for a SHOUTcast server, for runs and tests of the plug-in; it is not a SHOUTcast server's own code.
Module ShoutcastServer

    ''' <summary>
    ''' One stream (SID): its title, the content type its source gave, the source now sending
    ''' (Nothing when none) and the listeners that get its bytes.
    ''' </summary>
    Private Class StreamState
        Public Title As String = ""
        Public ContentType As String = "audio/mpeg"
        Public Source As TcpClient
        Public ReadOnly Listeners As New List(Of TcpClient)
    End Class

    Private Password As String
    Private ReadOnly Streams As New Dictionary(Of Integer, StreamState)
    Private ReadOnly StreamsLock As New Object

    ''' <summary>
    ''' Listens on 127.0.0.1: the given port for HTTP (listeners, admin) and port + 1 for
    ''' sources, and serves connections until the process is killed.
    ''' </summary>
    Sub Main(args As String())
        Dim port As Integer
        If args.Length < 2 OrElse Not Integer.TryParse(args(0), port) Then
            Console.Error.WriteLine("usage: ShoutcastServer.exe <port> <password>")
            Environment.Exit(2)
        End If
        Password = args(1)
        Dim httpListener As New TcpListener(IPAddress.Loopback, port)
        Dim sourceListener As New TcpListener(IPAddress.Loopback, port + 1)
        httpListener.Start()
        sourceListener.Start()
        Console.WriteLine("SHOUTcast stand-in on 127.0.0.1:" & port)
        Dim sourceThread As New Thread(Sub() AcceptLoop(sourceListener, AddressOf ServeSource))
        sourceThread.IsBackground = True
        sourceThread.Start()
        AcceptLoop(httpListener, AddressOf ServeHttp)
    End Sub

    ''' <summary>
    ''' Serves each accepted connection on its own background thread and closes it when done.
    ''' </summary>
    Private Sub AcceptLoop(listener As TcpListener, handler As Action(Of TcpClient))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub()
                                         Try
                                             handler(client)
                                         Catch ex As Exception
                                         Finally
                                             client.Close()
                                         End Try
                                     End Sub)
            worker.IsBackground = True
            worker.Start()
        Loop
    End Sub

    ''' <summary>
    ''' Serves a source: checks the password line ("password" for SID 1, "password:#N" for
    ''' SID N), reads its headers, then relays its bytes to that SID's listeners until it ends.
    ''' </summary>
    Private Sub ServeSource(client As TcpClient)
        Dim net As NetworkStream = client.GetStream()
        Dim line As String = ReadLine(net)
        Dim sid As Integer = 1
        Dim mark As Integer = If(line Is Nothing, -1, line.LastIndexOf(":#"))
        If mark >= 0 AndAlso Not Integer.TryParse(line.Substring(mark + 2), sid) Then line = Nothing
        If line Is Nothing OrElse If(mark >= 0, line.Substring(0, mark), line) <> Password Then
            WriteText(net, "invalid password" & vbCrLf)
            Return
        End If
        WriteText(net, "OK2" & vbCrLf & "icy-caps:11" & vbCrLf & vbCrLf)
        Dim headers As Dictionary(Of String, String) = ReadHeaders(net)
        Dim stream As StreamState
        SyncLock StreamsLock
            stream = GetStream(sid)
            If headers.ContainsKey("content-type") Then stream.ContentType = headers("content-type")
            stream.Source = client
        End SyncLock
        Try
            Dim buffer(8191) As Byte
            Dim count As Integer = net.Read(buffer, 0, buffer.Length)
            Do While count > 0
                SyncLock StreamsLock
                    For Each listener As TcpClient In stream.Listeners.ToArray()
                        Try
                            listener.GetStream().Write(buffer, 0, count)
                        Catch ex As Exception
                            stream.Listeners.Remove(listener)
                            listener.Close()
                        End Try
                    Next
                End SyncLock
                count = net.Read(buffer, 0, buffer.Length)
            Loop
        Finally
            SyncLock StreamsLock
                If stream.Source Is client Then
                    stream.Source = Nothing
                    For Each listener As TcpClient In stream.Listeners
                        listener.Close()
                    Next
                    stream.Listeners.Clear()
                End If
            End SyncLock
        End Try
    End Sub

    ''' <summary>
    ''' Serves an HTTP request: /admin.cgi, a stream for a listener ("/" is SID 1,
    ''' "/stream/N" is SID N), or 404 for anything else.
    ''' </summary>
    Private Sub ServeHttp(client As TcpClient)
        Dim net As NetworkStream = client.GetStream()
        Dim requestLine As String = ReadLine(net)
        If requestLine Is Nothing Then Return
        ReadHeaders(net)
        Dim parts As String() = requestLine.Split(" "c)
        Dim target As String() = If(parts.Length >= 2, parts(1), "").Split(New Char() {"?"c}, 2)
        Dim path As String = target(0)
        Dim query As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        If target.Length > 1 Then
            For Each pair As String In target(1).Split("&"c)
                Dim nameValue As String() = pair.Split(New Char() {"="c}, 2)
                query(Unescape(nameValue(0))) = If(nameValue.Length > 1, Unescape(nameValue(1)), "")
            Next
        End If
        Dim sid As Integer = 1
        If path = "/admin.cgi" Then
            If query.ContainsKey("sid") AndAlso Not Integer.TryParse(query("sid"), sid) Then sid = 1
            ServeAdmin(net, query, sid)
        ElseIf path = "/" OrElse (path.StartsWith("/stream/") AndAlso Integer.TryParse(path.Substring(8), sid)) Then
            ServeListener(client, sid)
        Else
            WriteText(net, "HTTP/1.0 404 Not Found" & vbCrLf & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Answers admin.cgi for a SID: mode=viewxml gives its listener count and title,
    ''' mode=updinfo sets its title from song; a wrong pass gets 401.
    ''' </summary>
    Private Sub ServeAdmin(net As NetworkStream, query As Dictionary(Of String, String), sid As Integer)
        Dim mode As String = If(query.ContainsKey("mode"), query("mode"), "")
        Dim reply As String
        If Not query.ContainsKey("pass") OrElse query("pass") <> Password Then
            reply = "HTTP/1.0 401 Unauthorized" & vbCrLf & vbCrLf
        Else
            SyncLock StreamsLock
                Dim stream As StreamState = GetStream(sid)
                If mode = "viewxml" Then
                    reply = "HTTP/1.0 200 OK" & vbCrLf & "Content-Type: text/xml" & vbCrLf & vbCrLf &
                        "<?xml version=""1.0"" standalone=""yes""?><SHOUTCASTSERVER><CURRENTLISTENERS>" &
                        stream.Listeners.Count & "</CURRENTLISTENERS><SONGTITLE>" &
                        SecurityElement.Escape(stream.Title) & "</SONGTITLE></SHOUTCASTSERVER>"
                ElseIf mode = "updinfo" AndAlso query.ContainsKey("song") Then
                    stream.Title = query("song")
                    reply = "HTTP/1.0 200 OK" & vbCrLf & "Content-Type: text/html" & vbCrLf & vbCrLf &
                        "<html><body>Title updated</body></html>"
                Else
                    reply = "HTTP/1.0 404 Not Found" & vbCrLf & vbCrLf
                End If
            End SyncLock
        End If
        WriteText(net, reply)
    End Sub

    ''' <summary>
    ''' Adds the connection to the listeners of a SID with a live source (404 when none),
    ''' then waits until it disconnects or is dropped and removes it.
    ''' </summary>
    Private Sub ServeListener(client As TcpClient, sid As Integer)
        Dim net As NetworkStream = client.GetStream()
        Dim stream As StreamState
        SyncLock StreamsLock
            stream = GetStream(sid)
            If stream.Source Is Nothing Then
                WriteText(net, "HTTP/1.0 404 Not Found" & vbCrLf & vbCrLf)
                Return
            End If
            client.SendTimeout = 5000
            WriteText(net, "HTTP/1.0 200 OK" & vbCrLf & "Content-Type: " & stream.ContentType & vbCrLf & vbCrLf)
            stream.Listeners.Add(client)
        End SyncLock
        Try
            Dim buffer(1023) As Byte
            Do While net.Read(buffer, 0, buffer.Length) > 0
            Loop
        Finally
            SyncLock StreamsLock
                stream.Listeners.Remove(client)
            End SyncLock
        End Try
    End Sub

    ''' <summary>
    ''' Gets the state of a SID, making it when new; the caller holds StreamsLock.
    ''' </summary>
    Private Function GetStream(sid As Integer) As StreamState
        If Not Streams.ContainsKey(sid) Then Streams(sid) = New StreamState()
        Return Streams(sid)
    End Function

    ''' <summary>
    ''' Reads header lines up to an empty line or the end; names are lower case, values trimmed.
    ''' </summary>
    Private Function ReadHeaders(net As NetworkStream) As Dictionary(Of String, String)
        Dim headers As New Dictionary(Of String, String)
        Dim line As String = ReadLine(net)
        Do While Not String.IsNullOrEmpty(line)
            Dim colon As Integer = line.IndexOf(":"c)
            If colon > 0 Then headers(line.Substring(0, colon).Trim().ToLowerInvariant()) = line.Substring(colon + 1).Trim()
            line = ReadLine(net)
        Loop
        Return headers
    End Function

    ''' <summary>
    ''' Reads one line ended by LF (a CR before it is dropped) byte by byte, so that no stream
    ''' bytes after it are taken; Nothing at the end of the stream.
    ''' </summary>
    Private Function ReadLine(net As NetworkStream) As String
        Dim bytes As New List(Of Byte)
        Dim value As Integer = net.ReadByte()
        If value < 0 Then Return Nothing
        Do While value >= 0 AndAlso value <> 10
            bytes.Add(CByte(value))
            value = net.ReadByte()
        Loop
        Return Encoding.UTF8.GetString(bytes.ToArray()).TrimEnd(ChrW(13))
    End Function

    Private Function Unescape(text As String) As String
        Return Uri.UnescapeDataString(text.Replace("+"c, " "c))
    End Function

    Private Sub WriteText(net As NetworkStream, text As String)
        Dim bytes As Byte() = Encoding.UTF8.GetBytes(text)
        net.Write(bytes, 0, bytes.Length)
    End Sub

End Module
