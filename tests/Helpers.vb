Imports System.Diagnostics
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Icecast2 on port 18000 and the SHOUTcast stand-in on port 18100, both on 127.0.0.1, for the
''' whole run.
''' </summary>
Public Class Servers
    Implements IDisposable

    Private _icecast As Process
    Private ReadOnly _shoutcast As Process

    Public Sub New()
        StartIcecast()
        _shoutcast = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ShoutcastServer.exe") & """ 18100 hackme") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        WaitForPort(18100)
    End Sub

    Public Sub StartIcecast()
        Directory.CreateDirectory("/tmp/encoder-icecast")
        Process.Start("chmod", "777 /tmp/encoder-icecast").WaitForExit()
        _icecast = Process.Start(New ProcessStartInfo("icecast2", "-c """ & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/icecast.xml") & """") With {.UseShellExecute = False})
        WaitForPort(18000)
    End Sub

    Public Sub StopIcecast()
        _icecast.Kill()
        _icecast.WaitForExit()
    End Sub

    Private Shared Sub WaitForPort(ByVal port As Integer)
        For i = 1 To 100
            Try
                Using New TcpClient("127.0.0.1", port)
                End Using
                Return
            Catch ex As SocketException
                Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        StopIcecast()
        _shoutcast.Kill()
    End Sub
End Class

<CollectionDefinition("Servers")>
Public Class ServersCollection
    Implements ICollectionFixture(Of Servers)
End Class

''' <summary>
''' Runs the tests' steps on one thread with a message loop, as the host's UI thread, and answers
''' the dialogs that the steps open.
''' </summary>
Public Module Ui
    Private _marshal As Control

    Public Sub Run(ByVal body As Action)
        If _marshal Is Nothing Then
            Dim ready As New ManualResetEvent(False)
            Dim loopThread As New Thread(Sub()
                                             _marshal = New Control()
                                             _marshal.CreateControl()
                                             ready.Set()
                                             Application.Run()
                                         End Sub)
            loopThread.IsBackground = True
            loopThread.Start()
            ready.WaitOne()
        End If
        Dim failure As Exception = Nothing
        _marshal.Invoke(Sub()
                            Try
                                body()
                            Catch ex As Exception
                                failure = ex
                            End Try
                        End Sub)
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' Pumps messages until the condition holds or the seconds have passed.
    ''' </summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do Until condition()
            If clock.Elapsed.TotalSeconds > seconds Then Return False
            Application.DoEvents()
            Thread.Sleep(50)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Runs the answer on the first dialog of that type to open, from inside its modal loop.
    ''' </summary>
    Public Sub Answer(ByVal typeName As String, ByVal answerDialog As Action(Of Form))
        Dim poll As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler poll.Tick, Sub()
                                  For Each open As Form In Application.OpenForms
                                      If open.GetType().Name = typeName AndAlso open.Visible Then
                                          poll.Dispose()
                                          answerDialog(open)
                                          Return
                                      End If
                                  Next
                              End Sub
        poll.Start()
    End Sub

    ''' <summary>
    ''' Answers the next message box and keeps its text in shown.
    ''' </summary>
    Public Sub AnswerMessage(ByVal result As DialogResult, ByVal shown As List(Of String))
        Answer("MessageBoxForm", Sub(box)
                                     shown.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                     box.DialogResult = result
                                 End Sub)
    End Sub

    ''' <summary>
    ''' Calls a protected On... method, as a user's click or the timer would.
    ''' </summary>
    Public Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {e})
    End Sub
End Module

''' <summary>
''' Listeners and admin reads against the servers.
''' </summary>
Public Module Streams
    ''' <summary>
    ''' Connects as a listener and returns the first bytes of the stream; the listener stays
    ''' connected until the client is closed.
    ''' </summary>
    Public Function Listen(ByVal port As Integer, ByVal path As String, ByRef audio() As Byte) As TcpClient
        Dim client As New TcpClient("127.0.0.1", port)
        client.ReceiveTimeout = 10000
        Dim stream As NetworkStream = client.GetStream()
        Dim request() As Byte = Encoding.ASCII.GetBytes("GET " & path & " HTTP/1.0" & vbCrLf & vbCrLf)
        stream.Write(request, 0, request.Length)
        Dim header As String = ""
        Do Until header.EndsWith(vbCrLf & vbCrLf)
            Dim b As Integer = stream.ReadByte()
            If b < 0 Then Throw New IOException("The server closed the listener.")
            header &= ChrW(b)
        Loop
        ReDim audio(1999)
        Dim count As Integer = 0
        Do While count < audio.Length
            Dim read As Integer = stream.Read(audio, count, audio.Length - count)
            If read = 0 Then Throw New IOException("The stream ended.")
            count += read
        Loop
        Return client
    End Function

    Public Function Contains(ByVal audio() As Byte, ByVal text As String) As Boolean
        Return Encoding.ASCII.GetString(audio).Contains(text)
    End Function

    ''' <summary>
    ''' The position of the first frame that starts with the two sync bytes (FF FB for MP3, FF F1
    ''' for AAC in ADTS), -1 when there is none.
    ''' </summary>
    Public Function FrameAt(ByVal audio() As Byte, ByVal second As Byte) As Integer
        For i = 0 To audio.Length - 4
            If audio(i) = &HFF AndAlso audio(i + 1) = second Then Return i
        Next
        Return -1
    End Function

    Public Function IcecastTitle(ByVal mount As String) As String
        Using web As New WebClient()
            web.Credentials = New NetworkCredential("admin", "hackme")
            Dim stats As String = web.DownloadString("http://127.0.0.1:18000/admin/stats")
            Return Regex.Match(stats, "<source mount=""" & mount & """>.*?<title>(.*?)</title>", RegexOptions.Singleline).Groups(1).Value
        End Using
    End Function

    Public Function ShoutcastTitle(ByVal sid As Integer) As String
        Using web As New WebClient()
            Dim xml As String = web.DownloadString("http://127.0.0.1:18100/admin.cgi?pass=hackme&mode=viewxml&sid=" & sid)
            Return Regex.Match(xml, "<SONGTITLE>(.*?)</SONGTITLE>").Groups(1).Value
        End Using
    End Function
End Module
