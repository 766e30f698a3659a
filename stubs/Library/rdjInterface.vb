' Stand-in for the host's interface assembly (namespace rdjInterface): only the members that the
' plug-in and the host stand-in use. It is not the host's own assembly.
Namespace rdjInterface

    ''' <summary>
    ''' What the host gives a plug-in: the title template, its main mixer channel, the station's
    ''' name and slogan, and the place where the plug-in reports its listener total.
    ''' </summary>
    Public Interface IHost
        ReadOnly Property titleMain As String
        ReadOnly Property MainMixerHandle As Integer
        ReadOnly Property StationName As String
        ReadOnly Property StationSlogan As String
        Property Listeners As Integer
    End Interface

    ''' <summary>
    ''' The plug-in class the host finds in the plug-in's DLL and calls.
    ''' </summary>
    Public Interface IPlugin
        Sub Initialize(ByVal host As IHost)
        Sub ShowWindow()
        Sub TrackChanged(ByVal track As SongData)
    End Interface

    ''' <summary>
    ''' The track the host plays. Duration is in seconds.
    ''' </summary>
    Public Class SongData
        Public Path As String
        Public Artist As String
        Public Title As String
        Public Album As String
        Public Year As String
        Public TrackNo As Integer
        Public DiscNo As Integer
        Public BPM As Double
        Public Duration As Double
    End Class

End Namespace
