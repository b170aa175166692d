''' <summary>
''' Growable byte buffer that tracks allocated capacity and the highest index written, storing
''' single bytes, little-endian integers of one to four bytes, and reading byte runs as strings.
''' Writes go through setData, which enlarges D first; reads index D directly.
''' </summary>
Public Class clsByteArray
    Public D() As Byte
    Dim alloc As Long = 0
    Dim used As Long = 0
    Public Sub New()
    End Sub
    Public Function getCount() As ULong
        Return used
    End Function
    Public Sub clear()
        used = 0
    End Sub
    Public Sub Space(ByVal N As Long)
        If alloc < N Then
            ' Capacity jumps to N plus 1000 slots, so Space(5) on an empty buffer allows indices 0
            ' to 1004.
            alloc = N + 1000
            ReDim Preserve D(alloc - 1)
        End If
    End Sub

    Public Sub setData(ByVal index As Long, ByVal v As Byte)
        ' Any exception, such as from a negative index, is swallowed and nothing is stored.
        Try
            Call Space(index + 1)
            D(index) = v
            If used < (index + 1) Then
                used = (index + 1)
            End If
        Catch ex As Exception
        End Try
    End Sub
    Public Sub setData(ByVal index As Long, ByVal v As ULong, ByVal n As Integer)
        Dim i As Integer
        ' Least significant byte first: v = 258, n = 2 stores 2 then 1.
        For i = 0 To n - 1
            Call setData(index, v Mod 256)
            v = v \ 256
            index += 1
        Next
    End Sub
    Public Function getData(ByVal index As Long) As ULong
        Return D(index)
    End Function
    Public Function getData(ByVal index As Long, ByVal n As Integer) As ULong
        ' Reads that order back, so bytes 2, 1 give 1*256+2 = 258; n outside 1 to 4 yields 0.
        Select Case n
            Case 1
                Return D(index)
            Case 2
                Return CULng(D(index + 1)) * 256 + CULng(D(index))
            Case 3
                Return CULng(D(index + 2)) * 65536 + CULng(D(index + 1)) * 256 + CULng(D(index))
            Case 4
                Return CULng(D(index + 3)) * 256 * 256 * 256 + CULng(D(index + 2)) * 256 * 256 + CULng(D(index + 1)) * 256 + CULng(D(index))
        End Select
        Return 0
    End Function

    Public Function get_keyword(ByVal index As ULong, ByVal n As Long) As String
        Dim s As String = ""
        Dim i As Integer
        Try
            For i = 0 To n - 1
                ' An exception ends the loop, returning the characters read so far.
                s = s & Chr(D(index))
                index += 1
            Next
        Catch ex As Exception
        End Try
        Return s
    End Function
End Class
