Imports System.Reflection
Imports System.Xml.Serialization

''' <summary>
''' Saves and loads the encoder list as XML in a file beside the plug-in's DLL.
''' </summary>
Public Class ClassUtils

    Private Shared Function FullPath(ByVal fileName As String) As String
        Return Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), fileName)
    End Function

    Public Shared Sub SaveEncodersList(ByVal list As List(Of ClassEncoder), ByVal fileName As String)
        Dim serializer As New XmlSerializer(GetType(List(Of ClassEncoder)))
        Using writer As New StreamWriter(FullPath(fileName))
            serializer.Serialize(writer, list)
        End Using
    End Sub

    ''' <summary>
    ''' Returns an empty list when the file is not there.
    ''' </summary>
    Public Shared Function LoadEncodersList(ByVal fileName As String) As List(Of ClassEncoder)
        If Not File.Exists(FullPath(fileName)) Then Return New List(Of ClassEncoder)
        Dim serializer As New XmlSerializer(GetType(List(Of ClassEncoder)))
        Using reader As New StreamReader(FullPath(fileName))
            Return DirectCast(serializer.Deserialize(reader), List(Of ClassEncoder))
        End Using
    End Function
End Class
