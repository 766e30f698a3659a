Imports System.Xml.Serialization
Imports Un4seen.Bass.Misc

''' <summary>
''' One stream encoder of the station, as saved in Plugin_Encoders_List.xml. serverType is 0 for
''' SHOUTcast, 1 for SHOUTcast v2 and 2 for Icecast; streamBitrate is in kbps and reConnect in
''' seconds.
''' </summary>
Public Class ClassEncoder
    Public Name As String
    Public IsEnabled As Boolean = True
    Public serverType As Integer
    Public serverIP As String
    Public serverPort As Integer
    Public serverPass As String
    Public streamID As Integer = 1
    Public mountPoint As String
    Public streamEncoder As String = "MP3 Lame"
    Public streamBitrate As String = "128"
    Public streamGenre As String
    Public streamURL As String
    Public streamIRC As String
    Public streamICQ As String
    Public streamAIM As String
    Public IsPublic As Boolean
    Public AutoTitleOn As Boolean
    Public AutoTitle As String
    Public reConnect As Integer
    Public ListenersNumber As Integer

    ''' <summary>
    ''' The running broadcast, Nothing until the entry is started. It is not saved.
    ''' </summary>
    <XmlIgnore()> Public XCast As BroadCast

    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
