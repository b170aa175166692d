''' <summary>
''' Holds one channel of audio as unsigned 8-bit samples (&amp;H80 is silence), together with its
''' sample rate, in a byte array that grows with slack and is reused after clear. AddData fills it
''' by taking the first channel of each PCM frame from a byte buffer. DownscaleHz then averages a
''' copy of it down to a lower rate. Convert8 or Convert16 write it out as 8-bit bytes or
''' little-endian 16-bit pairs. The count (used) and the capacity (alloc) are tracked separately, so
''' D can be longer than the valid data.
''' </summary>
Public Class clsSampleArray
    Public D() As Byte
    ''' <summary>
    ''' Capacity of D as last set by Space.
    ''' </summary>
    Dim alloc As Long = 0
    ''' <summary>
    ''' Number of valid samples; entries of D at or past this index are unused or left over from
    ''' earlier data.
    ''' </summary>
    Dim used As Long = 0
    Public Hz As Long = 0
    Public Sub Copy(ByRef S As clsSampleArray)
        used = S.used
        ' Space runs after used is set, so D grows to hold every copied sample; Space never
        ' shrinks D.
        Space(used)
        For i = 0 To used - 1
            D(i) = S.D(i)
        Next
        Hz = S.Hz
    End Sub
    Public Function getCount() As ULong
        Return used
    End Function
    Public Sub clear()
        ' Keeps D and its capacity, so the next fill reuses the same buffer.
        used = 0
        Hz = 0
    End Sub
    Public Sub Space(ByVal N As Long)
        If alloc < N Then
            ' Grows with 1000 spare slots so that setData, called one index at a time, does not
            ' reallocate on every sample; ReDim Preserve keeps the existing contents.
            alloc = N + 1000
            ReDim Preserve D(alloc - 1)
        End If
    End Sub
    Private Sub setData(ByVal index As Long, ByVal v As Long)
        ' Failures are swallowed, so an index D cannot take leaves the array unchanged; used only
        ' moves forward, so writing below the end never shortens the data.
        Try
            Space(index + 1)
            D(index) = v
            If used < index + 1 Then
                used = index + 1
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Function getData(ByVal index As Long) As Long
        Dim rtn As ULong = 0

        ' An index outside D yields 0 instead of an error.
        Try
            rtn = D(index)
        Catch ex As Exception

        End Try
        Return rtn
    End Function
    ''' <summary>
    ''' Stores an unsigned 8-bit sample as it is, the form that D holds (&amp;H80 is silence).
    ''' </summary>
    Public Sub setData8(ByVal index As Long, ByVal v As Byte) ' u=+-1              0 - FF    
        setData(index, v)
    End Sub
    Public Sub AddData(ByRef a As clsByteArray, ByVal data_position As ULong, ByVal length As Long, ByVal bits_per_sample As Integer, ByVal align As Integer, ByVal filename As String)
        Dim BPS As Integer

        ' Bytes per sample: 8 bits gives 1 and 16 gives 2; 24 gives 3, which has no case below.
        BPS = bits_per_sample / 8

        Dim p As ULong = data_position
        ' New samples are appended after any already held.
        Dim nd As ULong = getCount

        progress_step(1)
        progress2(0, length / align / 1024 + 1)

        ' Reserves room for one sample per frame up front, so the loop rarely has to reallocate.
        Space(used + length / align + 100)

        ' Steps one whole frame at a time, so only the first channel of each frame is kept.
        For i As Integer = 0 To length - 1 Step align
            If i Mod (1024 * align) = 0 Then progress2_step(1)
            Select Case BPS
                Case 1
                    Dim v0 As Long = a.D(p)
                    setData(nd, v0)
                Case 2

                    ' In little-endian 16-bit data, p + 1 is the high byte of the first channel;
                    ' it is read as signed and shifted to unsigned 8-bit, e.g. &HFF -> -1 -> &H7F
                    ' and &H80 -> -128 -> &H00.
                    Dim v0 As Long = a.D(p + 1)

                    If (v0 And &H80) Then
                        v0 -= &H100
                    End If
                    v0 += &H80

                    setData(nd, v0)
                Case 4
                    ' Same conversion, taken from the top byte of a 4-byte sample.
                    Dim v0 As Long = a.D(p + 3)

                    If (v0 And &H80) Then
                        v0 -= &H100
                    End If
                    v0 += &H80

                    setData(nd, v0)
                Case Else
                    ' BPS never changes inside the loop, so this branch is reached on the first
                    ' frame, before anything has been added.
                    g_ok = False
                    AddMessage(filename + ": Invalid Format")
                    Exit For
            End Select
            nd += 1
            p += align
        Next

        progress2(-1, -1)
    End Sub
    ''' <summary>
    ''' Reads an unsigned 16-bit pattern as signed and stores its high byte as an unsigned 8-bit
    ''' sample, e.g. &amp;HFFFF -&gt; -1 -&gt; &amp;H7F.
    ''' </summary>
    Public Sub setData16(ByVal index As Long, ByVal v As ULong) ' +-            0 - FFFF
        Dim vv As Long
        vv = v
        If 32768 <= vv Then
            vv -= 65536
        End If
        setData(index, Int(vv / 256) + &H80)
    End Sub
    ''' <summary>
    ''' Reverse of setData8: the stored unsigned byte.
    ''' </summary>
    Public Function getData8(ByVal index As Long) As Byte   ' u = +-1         0 - FF                    
        Return getData(index)
    End Function
    ''' <summary>
    ''' Reverse of setData16: the stored byte as the high byte, e.g. &amp;H7F -&gt; -256 -&gt; &amp;HFF00.
    ''' </summary>
    Public Function getData16(ByVal index As Long) As ULong  ' +-            0 - FFFF
        Dim v As Long = (getData(index) - &H80) * 256
        If v < 0 Then
            v += 65536
        End If
        Return v
    End Function
    Public Sub Convert8(ByRef AA() As Byte, ByVal start_index As Long)
        Dim j As Long = start_index

        progress2(0, used / 1024 + 1)

        For i = 0 To used - 1
            If i Mod 1024 = 0 Then progress2_step(1)
            ' AA needs used bytes free from start_index; the 8-bit entries are copied unchanged.
            AA(j) = D(i)
            j += 1
        Next
        progress2(-1, -1)
    End Sub
    ''' <summary>
    ''' Writes each unsigned 8-bit entry as the signed 16-bit sample (entry - &amp;H80) * 256, in two
    ''' little-endian bytes, so AA needs 2 * used bytes from start_index.
    ''' </summary>
    Public Sub Convert16(ByRef AA() As Byte, ByVal start_index As Long)
        Dim j As Long = start_index
        progress2(0, used / 1024 + 1)
        For i = 0 To used - 1
            Dim v As Long
            If i Mod 1024 = 0 Then progress2_step(1)

            ' e.g. &H7F gives -256, which wraps to &HFF00 and is written as the bytes &H00, &HFF;
            ' &H80 gives 0.
            v = (D(i) - &H80) * 256

            If v < 0 Then
                v += 65536
            End If
            AA(j + 0) = v Mod 256
            AA(j + 1) = (v \ 256) Mod 256

            j += 2


        Next


        progress2(-1, -1)
    End Sub

    Public Sub DownscaleHz(ByVal max_hz As Long, ByRef sample As clsSampleArray)
        Hz = getHz(max_hz, sample.Hz)
        ' The sample count scales by the rate ratio, e.g. 44100 samples at 44100 Hz taken down to
        ' 22050 Hz gives 22050.
        used = (sample.used * Hz) / sample.Hz
        Space(used)
        ' Only a count that actually shrinks is resampled; otherwise the source data is taken as
        ' it is.
        If used < sample.used Then
            progress2(0, used / 100 + 1)
            Dim p As Long
            Dim p2 As Long
            For i = 0 To used - 1
                If i Mod 100 = 0 Then progress2_step(1)
                ' Output sample i covers source samples p to p2 - 1; going from 44100 to 22050 Hz
                ' gives p = 2i and p2 = 2i + 2, so each output averages two inputs.
                p = (i * sample.Hz) / Hz
                p2 = ((i + 1) * sample.Hz) / Hz
                ' When rounding leaves the range empty, the single sample at p is used.
                If p = p2 Then
                    D(i) = sample.D(p)
                Else
                    Dim su As Long = 0
                    Dim cnt As Long = 0
                    For j = p To p2 - 1
                        su += sample.D(j)
                        cnt += 1
                    Next
                    ' The average is rounded back into a byte, so it stays within 0 - FF.
                    D(i) = su / cnt
                End If
            Next
            progress2(-1, -1)
        Else
            progress2(0, used / 100 + 1)
            ' D then refers to the same array as sample.D rather than to a copy.
            D = sample.D
            progress2(-1, -1)
        End If
    End Sub
End Class
