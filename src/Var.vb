Imports rdjInterface

''' <summary>
''' The plug-in's shared state, set when the host starts the plug-in.
''' </summary>
Public Module Var
    Public EncoderList As New List(Of ClassEncoder)
    Public MyHost As IHost
    Public StationName As String
    Public StationSlogan As String
    ''' <summary>
    ''' The folder where the encoder programs are looked for first.
    ''' </summary>
    Public encLocation As String
End Module
