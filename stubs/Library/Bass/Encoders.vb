Imports System.Diagnostics
Imports System.Globalization

' Stand-in for the audio library's encoders (namespace Un4seen.Bass.Misc), not the library's own
' code: each one runs a Debian command-line encoder, writes the channel's raw PCM to it and hands
' on what it encodes. The host's mixer is a device and has a plain stand-in here: every channel
' handle gives 16-bit, 44100 Hz, two-channel silence at real-time pace.
Namespace Un4seen.Bass.Misc

    ''' <summary>
    ''' What a server needs of an encoder: its stream's type and bitrate, and its encoded bytes.
    ''' </summary>
    Public Interface IBaseEncoder
        ReadOnly Property ContentType As String
        ReadOnly Property Bitrate As Integer
        Function Start() As Boolean
        Function Read(ByVal buffer() As Byte) As Integer
        Sub [Stop]()
    End Interface

    Public MustInherit Class BaseEncoder
        Implements IBaseEncoder

        ''' <summary>
        ''' Bytes of 16-bit, 44100 Hz, two-channel sound in one second.
        ''' </summary>
        Private Const BytesPerSecond As Integer = 176400

        Private _process As Process

        Public EncoderDirectory As String
        Public InputFile As String
        Public OutputFile As String
        Public UseAsyncQueue As Boolean

        ''' <summary>
        ''' The mixer stand-in gives the same silence for every channel handle.
        ''' </summary>
        Protected Sub New(ByVal channel As Integer)
        End Sub

        Public ReadOnly Property ChannelNumChans As Integer
            Get
                Return 2
            End Get
        End Property

        Protected MustOverride ReadOnly Property ProgramName As String
        Protected MustOverride ReadOnly Property Arguments As String
        Public MustOverride ReadOnly Property ContentType As String Implements IBaseEncoder.ContentType
        Public MustOverride ReadOnly Property Bitrate As Integer Implements IBaseEncoder.Bitrate

        ''' <summary>
        ''' Starts the program from EncoderDirectory when it lies there, else from the PATH.
        ''' </summary>
        Public Function Start() As Boolean Implements IBaseEncoder.Start
            Dim program As String = ProgramName
            If EncoderDirectory <> "" AndAlso File.Exists(Path.Combine(EncoderDirectory, program)) Then
                program = Path.Combine(EncoderDirectory, program)
            End If
            Dim info As New ProcessStartInfo(program, Arguments)
            info.UseShellExecute = False
            info.RedirectStandardInput = True
            info.RedirectStandardOutput = True
            Try
                _process = Process.Start(info)
            Catch ex As Exception
                Return False
            End Try
            Dim feeder As New Thread(AddressOf Feed)
            feeder.IsBackground = True
            feeder.Start(_process)
            Return True
        End Function

        ''' <summary>
        ''' Writes the channel's sound at real-time pace, one second ahead so that the first frames
        ''' come at once, until the program ends.
        ''' </summary>
        Private Sub Feed(ByVal state As Object)
            Dim proc As Process = DirectCast(state, Process)
            Dim silence(BytesPerSecond \ 10 - 1) As Byte
            Dim clock As Stopwatch = Stopwatch.StartNew()
            Dim written As Long = 0
            Try
                Dim input As Stream = proc.StandardInput.BaseStream
                Do Until proc.HasExited
                    Do While written < (clock.ElapsedMilliseconds + 1000) * BytesPerSecond \ 1000
                        input.Write(silence, 0, silence.Length)
                        written += silence.Length
                    Loop
                    input.Flush()
                    Thread.Sleep(50)
                Loop
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Returns the count of encoded bytes read, 0 when the program has ended.
        ''' </summary>
        Public Function Read(ByVal buffer() As Byte) As Integer Implements IBaseEncoder.Read
            Try
                Return _process.StandardOutput.BaseStream.Read(buffer, 0, buffer.Length)
            Catch ex As Exception
                Return 0
            End Try
        End Function

        Public Sub [Stop]() Implements IBaseEncoder.Stop
            Try
                _process.Kill()
                _process.WaitForExit(2000)
            Catch ex As Exception
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' MP3 through Debian's lame.
    ''' </summary>
    Public Class EncoderLAME
        Inherits BaseEncoder

        Public Enum LAMEMode
            Stereo
        End Enum

        Public Enum LAMEQuality
            Quality
        End Enum

        Public LAME_Bitrate As Integer = 128
        Public LAME_Mode As LAMEMode
        Public LAME_TargetSampleRate As Integer = 44100
        Public LAME_Quality As LAMEQuality

        Public Sub New(ByVal channel As Integer)
            MyBase.New(channel)
        End Sub

        Protected Overrides ReadOnly Property ProgramName As String
            Get
                Return "lame"
            End Get
        End Property

        Protected Overrides ReadOnly Property Arguments As String
            Get
                ' Stereo is "-m s" and Quality is "-q 2".
                Return String.Format(CultureInfo.InvariantCulture, "--quiet -r -s 44.1 --bitwidth 16 --signed --little-endian -m s -b {0} --resample {1} -q 2 - -", LAME_Bitrate, LAME_TargetSampleRate / 1000)
            End Get
        End Property

        Public Overrides ReadOnly Property ContentType As String
            Get
                Return "audio/mpeg"
            End Get
        End Property

        Public Overrides ReadOnly Property Bitrate As Integer
            Get
                Return LAME_Bitrate
            End Get
        End Property
    End Class

    ''' <summary>
    ''' AAC through Debian's ffmpeg, as ADTS.
    ''' </summary>
    Public Class EncoderWinampAACplus
        Inherits BaseEncoder

        Public AACPlus_Bitrate As Integer = 64
        Public AACPlus_Mono As Boolean
        Public AACPlus_EnableParametricStereo As Boolean
        Public AACPlus_IndependedStereo As Boolean

        Public Sub New(ByVal channel As Integer)
            MyBase.New(channel)
        End Sub

        Protected Overrides ReadOnly Property ProgramName As String
            Get
                Return "ffmpeg"
            End Get
        End Property

        Protected Overrides ReadOnly Property Arguments As String
            Get
                Return "-hide_banner -loglevel error -f s16le -ar 44100 -ac 2 -i - -c:a aac -b:a " & AACPlus_Bitrate & "k" &
                    If(AACPlus_Mono, " -ac 1", "") & " -flush_packets 1 -f adts -"
            End Get
        End Property

        Public Overrides ReadOnly Property ContentType As String
            Get
                Return "audio/aacp"
            End Get
        End Property

        Public Overrides ReadOnly Property Bitrate As Integer
            Get
                Return AACPlus_Bitrate
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Ogg Vorbis through Debian's oggenc.
    ''' </summary>
    Public Class EncoderOGG
        Inherits BaseEncoder

        Public OGG_UseQualityMode As Boolean
        Public OGG_UseManagedBitrate As Boolean
        Public OGG_Bitrate As Integer = 128

        Public Sub New(ByVal channel As Integer)
            MyBase.New(channel)
        End Sub

        Protected Overrides ReadOnly Property ProgramName As String
            Get
                Return "oggenc"
            End Get
        End Property

        Protected Overrides ReadOnly Property Arguments As String
            Get
                ' Managed bitrate holds the stream at OGG_Bitrate, so that it keeps flowing through
                ' silence.
                Return "--quiet -r -B 16 -C 2 -R 44100" & If(OGG_UseManagedBitrate, " --managed -m " & OGG_Bitrate & " -M " & OGG_Bitrate, "") & " -b " & OGG_Bitrate & " -o - -"
            End Get
        End Property

        Public Overrides ReadOnly Property ContentType As String
            Get
                Return "application/ogg"
            End Get
        End Property

        Public Overrides ReadOnly Property Bitrate As Integer
            Get
                Return OGG_Bitrate
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Opus in Ogg through Debian's opusenc.
    ''' </summary>
    Public Class EncoderOPUS
        Inherits BaseEncoder

        Public Enum OPUSMode
            Music
        End Enum

        Public Enum OPUSDownmix
            Stereo
        End Enum

        Public OPUS_Bitrate As Integer = 128
        Public OPUS_Complexity As Integer = 10
        Public OPUS_Mode As OPUSMode
        Public OPUS_Downmix As OPUSDownmix

        Public Sub New(ByVal channel As Integer)
            MyBase.New(channel)
        End Sub

        Protected Overrides ReadOnly Property ProgramName As String
            Get
                Return "opusenc"
            End Get
        End Property

        Protected Overrides ReadOnly Property Arguments As String
            Get
                ' Music is "--music" and Stereo is "--downmix-stereo". A constant bitrate keeps the
                ' stream flowing through silence.
                Return "--quiet --raw --raw-bits 16 --raw-rate 44100 --raw-chan 2 --bitrate " & OPUS_Bitrate & " --hard-cbr" &
                    " --comp " & OPUS_Complexity & " --music --downmix-stereo - -"
            End Get
        End Property

        Public Overrides ReadOnly Property ContentType As String
            Get
                Return "audio/ogg"
            End Get
        End Property

        Public Overrides ReadOnly Property Bitrate As Integer
            Get
                Return OPUS_Bitrate
            End Get
        End Property
    End Class

End Namespace
