' Turns any object into bytes and back with BinaryFormatter, using a Clone streaming context. A
' failure on either side is swallowed and yields an empty array or Nothing instead of an
' exception.
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Runtime.Serialization

Public Class SerializeObject
    Public Shared Function Serialize(Of T)(ByVal obj As T) As Byte()
        Try
            Dim bf As New BinaryFormatter(Nothing, New StreamingContext(StreamingContextStates.Clone))
            Using ms As New MemoryStream()
                bf.Serialize(ms, obj)
                Return ms.ToArray()
            End Using
        Catch ex As Exception
            Return New Byte() {}
        End Try
    End Function

    Public Shared Function Deserialize(Of T)(ByVal bytes As Byte()) As T
        Try
            Dim bf As New BinaryFormatter(Nothing, New StreamingContext(StreamingContextStates.Clone))
            Using ms As New MemoryStream(bytes)
                ' A payload of another type fails the DirectCast and also ends in Nothing, which
                ' is the default value when T is a value type.
                Return DirectCast(bf.Deserialize(ms), T)
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
