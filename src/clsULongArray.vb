''' <summary>
''' Growable ULong array: setData extends the count as needed, getData returns 0 for indexes outside
''' D, and clear resets the count but keeps the storage.
''' </summary>
Public Class clsULongArray
    Public D() As ULong
    Private alloc As Long = 0
    Private used As Long = 0
    Public Function getCount() As ULong
        Return used
    End Function
    Public Sub clear()
        used = 0
    End Sub
    Public Sub Space(ByVal N As Long)
        If alloc < N Then
            ' Grows to exactly N, so appending one value at a time reallocates on each call.
            alloc = N
            ReDim Preserve D(alloc - 1)
        End If
    End Sub
    Public Sub setData(ByVal index As Long, ByVal v As ULong)
        Try
            Space(index + 1)
            D(index) = v
            If used < index + 1 Then
                used = index + 1
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Function getData(ByVal index As Long) As ULong
        Dim rtn As ULong = 0

        Try
            rtn = D(index)
        Catch ex As Exception

        End Try
        Return rtn
    End Function

End Class
