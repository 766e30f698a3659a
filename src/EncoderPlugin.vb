Imports System.Reflection
Imports rdjInterface

''' <summary>
''' The plug-in class the host finds and calls: it keeps the host, loads the encoder list, shows
''' the encoder window on the host's request and passes each new track on for the stream titles.
''' </summary>
Public Class EncoderPlugin
    Implements IPlugin

    Friend Window As EncoderControl

    Public Sub Initialize(ByVal host As IHost) Implements IPlugin.Initialize
        MyHost = host
        StationName = host.StationName
        StationSlogan = host.StationSlogan
        encLocation = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)
        EncoderList = ClassUtils.LoadEncodersList("Plugin_Encoders_List.xml")
        Window = New EncoderControl
    End Sub

    ''' <summary>
    ''' Closing the window only hides it, so the same window is shown again.
    ''' </summary>
    Public Sub ShowWindow() Implements IPlugin.ShowWindow
        Window.Show()
        Window.Activate()
    End Sub

    Public Sub TrackChanged(ByVal track As SongData) Implements IPlugin.TrackChanged
        Window.UpdateTitle(track)
    End Sub
End Class
