' Stand-in for the audio library's BroadCast (namespace Un4seen.Bass.Misc), not the library's own
' code: it starts a server's encoder, logs in and sends the encoded stream from a background
' thread, and tries a lost connection again when AutoReconnect is set.
Namespace Un4seen.Bass.Misc

    Public Class BroadCastEventArgs
        Inherits EventArgs
    End Class

    Public Class BroadCast

        Private ReadOnly _server As StreamingServer
        Private ReadOnly _context As SynchronizationContext
        Private _connected As Boolean
        Private _stopped As Boolean

        Public AutoReconnect As Boolean
        ''' <summary>
        ''' Seconds between two tries after a lost connection.
        ''' </summary>
        Public ReconnectTimeout As Integer

        ''' <summary>
        ''' Raised on connect, disconnect and a lost connection, on the thread that created this
        ''' BroadCast when that thread has a synchronization context (the window's).
        ''' </summary>
        Public Event Notification(ByVal sender As Object, ByVal e As BroadCastEventArgs)

        Public Sub New(ByVal server As StreamingServer)
            _server = server
            _context = SynchronizationContext.Current
        End Sub

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return _connected
            End Get
        End Property

        ''' <summary>
        ''' Starts the encoder, connects and logs in. True only when the server took the stream.
        ''' </summary>
        Public Function AutoConnect() As Boolean
            _stopped = False
            Return Connect()
        End Function

        Private Function Connect() As Boolean
            Dim loggedIn As Boolean = False
            If _server.Encoder.Start() Then
                Try
                    loggedIn = _server.Login()
                Catch ex As Exception
                End Try
            End If
            If Not loggedIn Then
                _server.Close()
                _server.Encoder.Stop()
                Return False
            End If
            _connected = True
            Dim sender As New Thread(AddressOf SendStream)
            sender.IsBackground = True
            sender.Start()
            Notify()
            Return True
        End Function

        ''' <summary>
        ''' Sends until the encoder or the connection ends. When that was not asked for, the
        ''' connection is lost: with AutoReconnect it is tried again every ReconnectTimeout seconds
        ''' until it holds or Disconnect is called.
        ''' </summary>
        Private Sub SendStream()
            Dim buffer(8191) As Byte
            Do
                Dim count As Integer = _server.Encoder.Read(buffer)
                If count <= 0 OrElse Not _server.Send(buffer, count) Then Exit Do
            Loop
            If _stopped Then Return
            _connected = False
            _server.Close()
            _server.Encoder.Stop()
            Notify()
            Do While AutoReconnect
                Thread.Sleep(ReconnectTimeout * 1000)
                If _stopped OrElse Connect() Then Return
            Loop
        End Sub

        ''' <summary>
        ''' Stops the encoder only: the connection to the server stays open until Disconnect.
        ''' </summary>
        Public Sub StopEncoder()
            _stopped = True
            _server.Encoder.Stop()
        End Sub

        Public Function Disconnect() As Boolean
            StopEncoder()
            _connected = False
            _server.Close()
            Notify()
            Return True
        End Function

        Public Function GetListeners(ByVal password As String) As Integer
            Return _server.GetListeners(password)
        End Function

        Public Function UpdateTitle(ByVal song As String, ByVal url As String) As Boolean
            Return _server.UpdateTitle(song, url)
        End Function

        Private Sub Notify()
            If _context Is Nothing Then
                RaiseEvent Notification(Me, New BroadCastEventArgs)
            Else
                _context.Post(Sub(state) RaiseEvent Notification(Me, New BroadCastEventArgs), Nothing)
            End If
        End Sub
    End Class

End Namespace
