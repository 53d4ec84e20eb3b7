' Deep-copies an object graph by binary-serializing it into a memory stream and deserializing the
' result.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization
Imports System.IO

Namespace Objects
Public Class Utils
    Public Shared Function DeepCopy(Of T)(ByVal source As T) As T
        ' Only the declared type T is checked, so a serializable type with a non-serializable
        ' member still fails later, inside Serialize.
        If Not GetType(T).IsSerializable Then
            Throw New ArgumentException("The type must be serializable.", "source")
        End If

        ' Don't serialize a null object, simply return the default for that object.
        If [Object].ReferenceEquals(source, Nothing) Then
            Return Nothing
        End If

        Dim formatter As IFormatter = New BinaryFormatter()
        Dim stream As Stream = New MemoryStream()
        Using stream
            formatter.Serialize(stream, source)
            ' Rewinds the stream so Deserialize reads from the first byte written.
            stream.Seek(0, SeekOrigin.Begin)
            Return CType(formatter.Deserialize(stream), T)
        End Using
    End Function
End Class
End Namespace
