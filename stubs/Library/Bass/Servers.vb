Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

' Stand-in for the audio library's streaming servers (namespace Un4seen.Bass.Misc), not the
' library's own code: ICEcast and SHOUTcast log in to a real server over a socket, send the
' encoder's stream and ask the server's admin pages for titles and listener counts.
Namespace Un4seen.Bass.Misc

    Public Interface IStreamingServer
    End Interface

    Public Class WMAcast
    End Class

    ''' <summary>
    ''' What ICEcast and SHOUTcast share: the encoder, the source connection and the admin requests.
    ''' </summary>
    Public MustInherit Class StreamingServer
        Implements IStreamingServer

        Public ServerAddress As String
        Public ServerPort As Integer
        Public Password As String
        Public PublicFlag As Boolean
        Public SongTitle As String
        Public SongUrl As String

        Friend ReadOnly Encoder As IBaseEncoder
        Private _client As TcpClient
        Private _stream As NetworkStream

        Protected Sub New(ByVal encoder As IBaseEncoder)
            Me.Encoder = encoder
        End Sub

        ''' <summary>
        ''' Connects and logs in, True when the server took the stream.
        ''' </summary>
        Friend MustOverride Function Login() As Boolean
        Public MustOverride Function UpdateTitle(ByVal song As String, ByVal url As String) As Boolean
        Public MustOverride Function GetListeners(ByVal password As String) As Integer

        Protected Sub Open(ByVal port As Integer)
            _client = New TcpClient(ServerAddress, port)
            _client.SendTimeout = 10000
            _client.ReceiveTimeout = 10000
            _stream = _client.GetStream()
        End Sub

        Protected Sub WriteText(ByVal text As String)
            Dim data() As Byte = Encoding.UTF8.GetBytes(text)
            _stream.Write(data, 0, data.Length)
        End Sub

        ''' <summary>
        ''' Reads one line without its line end, Nothing when the server closed the connection.
        ''' </summary>
        Protected Function ReadLine() As String
            Dim line As New StringBuilder
            Do
                Dim b As Integer = _stream.ReadByte()
                If b < 0 Then Return If(line.Length > 0, line.ToString, Nothing)
                If b = 10 Then Return line.ToString.TrimEnd(ChrW(13))
                line.Append(ChrW(b))
            Loop
        End Function

        ''' <summary>
        ''' Reads the header lines that end with an empty line.
        ''' </summary>
        Protected Sub SkipHeaders()
            Dim line As String
            Do
                line = ReadLine()
            Loop Until String.IsNullOrEmpty(line)
        End Sub

        Friend Function Send(ByVal buffer() As Byte, ByVal count As Integer) As Boolean
            Try
                _stream.Write(buffer, 0, count)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        Friend Sub Close()
            If _client IsNot Nothing Then _client.Close()
        End Sub

        ''' <summary>
        ''' GETs an admin page of the server at ServerPort, with basic authentication when a user
        ''' is given. Nothing when the server can't be asked or refuses.
        ''' </summary>
        Protected Function AdminGet(ByVal pathAndQuery As String, Optional ByVal user As String = Nothing, Optional ByVal password As String = Nothing) As String
            Try
                Using web As New WebClient()
                    If user IsNot Nothing Then
                        web.Headers(HttpRequestHeader.Authorization) = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(user & ":" & password))
                    End If
                    Return web.DownloadString("http://" & ServerAddress & ":" & ServerPort & pathAndQuery)
                End Using
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' The number in the first element of that name, -1 when there is none.
        ''' </summary>
        Protected Shared Function ReadCount(ByVal xml As String, ByVal element As String) As Integer
            If xml Is Nothing Then Return -1
            Dim found As Match = Regex.Match(xml, "<" & element & ">(\d+)</" & element & ">")
            Return If(found.Success, CInt(found.Groups(1).Value), -1)
        End Function
    End Class

    ''' <summary>
    ''' An Icecast2 mount: SOURCE login with the source user, titles and listeners through /admin.
    ''' </summary>
    Public Class ICEcast
        Inherits StreamingServer

        Public MountPoint As String
        Public StreamName As String
        Public StreamGenre As String
        Public StreamUrl As String
        Public StreamDescription As String

        Public Sub New(ByVal encoder As IBaseEncoder)
            MyBase.New(encoder)
        End Sub

        Friend Overrides Function Login() As Boolean
            Open(ServerPort)
            WriteText("SOURCE " & MountPoint & " HTTP/1.0" & vbCrLf &
                "Authorization: Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes("source:" & Password)) & vbCrLf &
                "Content-Type: " & Encoder.ContentType & vbCrLf &
                "ice-name: " & StreamName & vbCrLf &
                "ice-genre: " & StreamGenre & vbCrLf &
                "ice-url: " & StreamUrl & vbCrLf &
                "ice-description: " & StreamDescription & vbCrLf &
                "ice-public: " & If(PublicFlag, "1", "0") & vbCrLf &
                "ice-bitrate: " & Encoder.Bitrate & vbCrLf & vbCrLf)
            Dim answer As String = ReadLine()
            If answer Is Nothing OrElse Not answer.Contains(" 200 ") Then Return False
            SkipHeaders()
            If SongTitle <> "" Then UpdateTitle(SongTitle, SongUrl)
            Return True
        End Function

        Public Overrides Function UpdateTitle(ByVal song As String, ByVal url As String) As Boolean
            Dim answer As String = AdminGet("/admin/metadata?mount=" & Uri.EscapeDataString(MountPoint) & "&mode=updinfo&song=" & Uri.EscapeDataString(song), "source", Password)
            Return answer IsNot Nothing AndAlso answer.Contains("<return>1</return>")
        End Function

        Public Overrides Function GetListeners(ByVal password As String) As Integer
            Return ReadCount(AdminGet("/admin/listclients?mount=" & Uri.EscapeDataString(MountPoint), "source", password), "Listeners")
        End Function
    End Class

    ''' <summary>
    ''' A SHOUTcast server: the source logs in on ServerPort + 1, titles and listeners go through
    ''' admin.cgi on ServerPort. With the v2 flag the password line and the admin requests carry
    ''' the stream ID (SID).
    ''' </summary>
    Public Class SHOUTcast
        Inherits StreamingServer

        Private ReadOnly _v2 As Boolean

        Public StationName As String
        Public Genre As String
        Public Url As String
        Public Irc As String
        Public Icq As String
        Public Aim As String
        Public SID As String

        Public Sub New(ByVal encoder As IBaseEncoder, Optional ByVal useSHOUTcastv2 As Boolean = False)
            MyBase.New(encoder)
            _v2 = useSHOUTcastv2
        End Sub

        Private ReadOnly Property SidQuery As String
            Get
                Return If(_v2, "&sid=" & Uri.EscapeDataString(SID), "")
            End Get
        End Property

        Friend Overrides Function Login() As Boolean
            Open(ServerPort + 1)
            WriteText(Password & If(_v2, ":#" & SID, "") & vbCrLf)
            If ReadLine() <> "OK2" Then Return False
            SkipHeaders()
            WriteText("icy-name:" & StationName & vbCrLf &
                "icy-genre:" & Genre & vbCrLf &
                "icy-url:" & Url & vbCrLf &
                "icy-irc:" & Irc & vbCrLf &
                "icy-icq:" & Icq & vbCrLf &
                "icy-aim:" & Aim & vbCrLf &
                "icy-pub:" & If(PublicFlag, "1", "0") & vbCrLf &
                "icy-br:" & Encoder.Bitrate & vbCrLf &
                "content-type:" & Encoder.ContentType & vbCrLf & vbCrLf)
            If SongTitle <> "" Then UpdateTitle(SongTitle, SongUrl)
            Return True
        End Function

        Public Overrides Function UpdateTitle(ByVal song As String, ByVal url As String) As Boolean
            Return AdminGet("/admin.cgi?pass=" & Uri.EscapeDataString(Password) & "&mode=updinfo&song=" & Uri.EscapeDataString(song) &
                "&url=" & Uri.EscapeDataString(If(url, "")) & SidQuery) IsNot Nothing
        End Function

        Public Overrides Function GetListeners(ByVal password As String) As Integer
            Return ReadCount(AdminGet("/admin.cgi?pass=" & Uri.EscapeDataString(password) & "&mode=viewxml" & SidQuery), "CURRENTLISTENERS")
        End Function
    End Class

End Namespace
