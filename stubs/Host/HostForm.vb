' Stand-in for the radio automation program that loads the plug-in, not the program itself: it
' loads the plug-in's DLL, starts its plug-in class with a host object, has one button that asks
' for the plug-in's window, prints each Listeners total and passes each line of standard input
' (artist|title|duration in seconds) to the plug-in as a new track.
Public Class HostForm
    Inherits Form
    Implements IHost

    Private _listeners As Integer
    Public ReadOnly Plugin As IPlugin

    Public ReadOnly Property titleMain As String = "$artist$ - $title$ [$duration$]" Implements IHost.titleMain
    Public ReadOnly Property MainMixerHandle As Integer = 1 Implements IHost.MainMixerHandle
    Public ReadOnly Property StationName As String = "Test Station" Implements IHost.StationName
    Public ReadOnly Property StationSlogan As String = "Test slogan" Implements IHost.StationSlogan

    Public Property Listeners As Integer Implements IHost.Listeners
        Get
            Return _listeners
        End Get
        Set(ByVal value As Integer)
            _listeners = value
            Console.WriteLine("Listeners: " & value)
        End Set
    End Property

    ''' <summary>
    ''' Loads the DLL and starts the first class in it that implements IPlugin. The assemblies
    ''' that the plug-in brings are found in its folder.
    ''' </summary>
    Public Sub New(ByVal pluginPath As String)
        AddHandler AppDomain.CurrentDomain.AssemblyResolve,
            Function(sender As Object, e As ResolveEventArgs) As Assembly
                Dim candidate As String = Path.Combine(Path.GetDirectoryName(pluginPath), New AssemblyName(e.Name).Name & ".dll")
                Return If(File.Exists(candidate), Assembly.LoadFrom(candidate), Nothing)
            End Function
        Text = "Host"
        Dim menuButton As New Button With {.Text = "Encoders", .Dock = DockStyle.Fill}
        AddHandler menuButton.Click, Sub() Plugin.ShowWindow()
        Controls.Add(menuButton)
        ClientSize = New Size(200, 60)
        For Each candidate As Type In Assembly.LoadFrom(pluginPath).GetTypes()
            If GetType(IPlugin).IsAssignableFrom(candidate) AndAlso candidate.IsClass Then
                Plugin = DirectCast(Activator.CreateInstance(candidate), IPlugin)
                Plugin.Initialize(Me)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' A track line: artist|title|duration in seconds.
    ''' </summary>
    Public Sub NewTrack(ByVal line As String)
        Dim parts() As String = line.Split("|"c)
        Dim song As New SongData With {.Artist = parts(0), .Title = If(parts.Length > 1, parts(1), ""), .Duration = If(parts.Length > 2, Val(parts(2)), 0)}
        Plugin.TrackChanged(song)
    End Sub

    Private Sub ReadTracks()
        Dim line As String = Console.ReadLine()
        Do While line IsNot Nothing
            Dim track As String = line
            Invoke(Sub() NewTrack(track))
            line = Console.ReadLine()
        Loop
    End Sub

    <STAThread()>
    Public Shared Sub Main(ByVal args() As String)
        Dim host As New HostForm(Path.GetFullPath(args(0)))
        AddHandler host.Shown, Sub()
                                   Dim reader As New Thread(AddressOf host.ReadTracks)
                                   reader.IsBackground = True
                                   reader.Start()
                               End Sub
        Application.Run(host)
    End Sub
End Class
