''' <summary>
''' Imports a RIFF WAVE file into memory and checks that it is 8 or 16-bit PCM at 8 - 48 kHz. Its
''' audio is reduced to one 8-bit channel at a rate limited by maxHz. The fmt header held in source
''' is patched to describe that output. ExportWav relies on the fields a successful Import sets: it
''' writes the patched header bytes up to the data, fixes the RIFF and data sizes, and appends the
''' samples as 8 or 16-bit.
''' </summary>
Public Class clsWavFormat


    Private fImportOK As Boolean = False
    Dim source As New clsByteArray
    ''' <summary>
    ''' Mono 8-bit samples produced by Import and written out by ExportWav.
    ''' </summary>
    Dim samples As New clsSampleArray
    Dim channels As Byte = 0
    Dim bits_per_sample As ULong = 0

    ''' <summary>
    ''' Output width, 16 or 8, chosen by the f16 argument of Import.
    ''' </summary>
    Dim new_bits_per_sample As ULong = 0
    ''' <summary>
    ''' Bytes per output frame, as written into the fmt header; ExportWav sizes the data with it.
    ''' </summary>
    Dim new_sample_block_size_aligned As ULong = 0

    Dim sample_rate As ULong = 0
    ''' <summary>
    ''' Offset of the first sample byte; the 4 bytes before it hold the data chunk size.
    ''' </summary>
    Dim data_position As ULong = 0

    Public Function Import(ByVal file As String, ByVal f16 As Boolean, ByVal maxHz As Long, ByVal file_source As String) As String
        data_position = 0
        Dim total As Long = 0

        fImportOK = False
        Dim fs As New System.IO.FileStream(file, IO.FileMode.Open, IO.FileAccess.Read)
        Dim br = New System.IO.BinaryReader(fs)

        source.clear()
        samples.clear()

        ' Seeking to the end gives the file length, used to presize source and to set the progress
        ' range.
        fs.Seek(0, IO.SeekOrigin.End)
        Dim s As Long = fs.Position
        If s <= 0 Then
            br.Close()
            fs.Close()
            Return "file error: " + file
        End If
        source.Space(s)

        Dim read_size As Long = 10 * 1024
        progress2(0, s / read_size + 1)

        fs.Seek(0, IO.SeekOrigin.Begin)

        ' Reads in 10 KB blocks until ReadBytes returns nothing; a read error ends the loop with
        ' whatever was read so far.
        Do
            Try
                Dim r As Byte()
                Dim i As Integer

                progress2_step(1)
                r = br.ReadBytes(read_size)
                If r.Length = 0 Then
                    Exit Do
                End If
                For i = 0 To r.Length - 1
                    source.setData(total + i, r(i))
                Next
                total += r.Length
            Catch ex As Exception
                Exit Do

            End Try
        Loop

        progress2(-1, -1)

        br.Close()
        fs.Close()

        progress_step(1)

        ' Later steps read header fields and need a data chunk of at least 1024 bytes, so smaller
        ' files are refused early.
        If total < 1024 Then        ' file size is too small
            Return "File size too small"
        End If

        Dim chunk_size As ULong
        Dim chunk_id As String
        Dim pos As ULong

        ' Bytes 0-3 hold the RIFF tag and bytes 4-7 the RIFF size, neither of which is checked;
        ' the form type sits at offset 8.
        pos = 8

        chunk_id = source.get_keyword(pos, 4)
        If chunk_id <> "WAVE" Then        ' Not RIFF WAVE
            Return "Not WAVE"
        End If
        pos += 4
        Do
            ' Each chunk starts with a 4-byte id and a 4-byte size; pos then moves past this
            ' 8-byte header to the chunk body.
            chunk_size = source.getData(pos + 4, 4)
            chunk_id = source.get_keyword(pos, 4)
            pos += 8
            Select Case chunk_id
                Case "fmt "
                    ' Chunk bodies are padded to an even length, so an odd size is rounded up to
                    ' reach the next chunk.
                    If chunk_size Mod 2 Then chunk_size += 1
                    If (100 < chunk_size Or chunk_size < 16) Then
                        Return "Invalid format (1)"
                    End If
                    If source.getData(pos, 2) <> 1 Then    ' if coption not PCM(=1)
                        Return "PCM only"
                    End If
                    channels = source.getData(pos + 2, 2)
                    sample_rate = source.getData(pos + 4, 4)
                    bits_per_sample = source.getData(pos + 14, 2)

                    If f16 Then
                        new_bits_per_sample = 16
                    Else
                        new_bits_per_sample = 8
                    End If

                    samples.Hz = sample_rate
                    ' The header is rewritten in place for the output (mono, new width, new rate)
                    ' before the checks below; a later failing return leaves fImportOK False, so
                    ' ExportWav never writes it.
                    source.setData(pos + 2, 1, 2)   'new channels = 1
                    source.setData(pos + 14, new_bits_per_sample, 2)    'new bits per sample 
                    source.setData(pos + 4, getHz(maxHz, sample_rate), 4)     'new sampling rate 

                    Dim new_bytes_per_second As ULong
                    Dim new_bits_per_second As ULong

                    ' Bit rate from the patched channels, rate and width, e.g. 1 * 22050 * 16 =
                    ' 352800 bits.
                    new_bits_per_second = source.getData(pos + 2, 2) * source.getData(pos + 4, 2) * source.getData(pos + 14, 2)
                    new_bytes_per_second = get_aligned_value(new_bits_per_second, 8)
                    source.setData(pos + 8, new_bytes_per_second, 4)

                    Dim new_bits_per_block As ULong
                    new_bits_per_block = source.getData(pos + 2, 2) * source.getData(pos + 14, 2)
                    new_sample_block_size_aligned = get_aligned_value(new_bits_per_block, 8)
                    source.setData(pos + 12, new_sample_block_size_aligned, 2)


                    If bits_per_sample <> 8 And bits_per_sample <> 16 Then        ' not 8bit or 16bit
                        Return "8bit or 16bit only"
                    End If
                    If sample_rate < 8000 Or sample_rate > 48000 Then        ' range of sampling hz is 8kHz - 48kHz
                        Return "Invalid sampling Hz (" & sample_rate & ")"
                    End If
                    pos += chunk_size
                Case "data"
                    ' pos now points at the first sample byte.
                    data_position = pos
                    If channels = 0 Then
                        Return "No Audio Channels"
                    End If
                    If chunk_size < 1024 Then
                        Return "Not Enough Data"
                    End If

                    ' Bytes per frame, e.g. stereo 16-bit gives 2 * 2 = 4.
                    Dim bytes_per_frame As ULong = channels
                    If bits_per_sample = 16 Then
                        bytes_per_frame *= 2
                    End If

                    ' The chunk must hold whole frames, e.g. 1026 bytes of stereo 16-bit audio
                    ' (4-byte frames) is refused.
                    If chunk_size Mod bytes_per_frame Then
                        Return "Not aligned data size"
                    End If
                    If pos Mod bytes_per_frame Then
                        Return ("Not aligned file size")
                    End If

                    ' align is the frame size, so one sample is taken per frame.
                    samples.AddData(source, data_position, chunk_size, bits_per_sample, bytes_per_frame, file_source)
                    If Not g_ok Then
                        Return ""
                    End If

                    ' Downscaling reads from a copy: if samples were both source and target, used
                    ' and sample.used would be the same field and the shrink test would never
                    ' pass.
                    Dim s2 As New clsSampleArray
                    s2.Copy(samples)
                    samples.DownscaleHz(maxHz, s2)

                    fImportOK = True
                    Exit Do
                ' Known metadata chunks are skipped, with the same even padding as fmt.
                Case "DISP", "LIST", "fact"
                    If chunk_size Mod 2 Then chunk_size += 1
                    pos += chunk_size
                Case Else
                    Return "Invalid format (2)"
            End Select
        Loop

        progress2(-1, -1)

        If (fImportOK) Then
            Return ""
        End If
        Return "Error"

    End Function

    Public Function ExportWav(ByVal file As String) As Boolean
        Dim rtn As Boolean = False

        ' Without a successful Import the header and sample fields are not valid, so nothing is
        ' written and False is returned.
        If fImportOK Then
            Try
                If IO.File.Exists(file) Then
                    IO.File.Delete(file)
                End If
            Catch ex As Exception

            End Try

            Dim f As IO.FileStream
            Dim bw As IO.BinaryWriter
            Try
                ' CreateNew fails if the file still exists, e.g. when the delete above failed;
                ' that failure is reported through AddMessage.
                f = New IO.FileStream(file, IO.FileMode.CreateNew)
                bw = New IO.BinaryWriter(f)
            Catch ex0 As Exception
                g_ok = False
                AddMessage(file + ": File Create Error")
                Return False

            End Try

            Try
                Dim n As Long
                Dim z As Long
                Dim s As Long

                ' Output size is the header up to the data plus count * block size, e.g. 44 + 1000
                ' * 2 = 2044 bytes.
                Dim a(data_position + samples.getCount * new_sample_block_size_aligned - 1) As Byte
                For z = 0 To a.Length - 1
                    a(z) = 0
                Next

                ' The RIFF size excludes the first 8 bytes: 2044 - 8 = 2036 in the example above.
                source.setData(4, (data_position + samples.getCount * new_sample_block_size_aligned) - 8, 4)

                ' The data chunk size field sits just before the data; in the example it is 1000 *
                ' 2 = 2000.
                source.setData(data_position - 4, samples.getCount * new_sample_block_size_aligned, 4)
                n = 0
                ' Copies every chunk before the data as stored, including the patched fmt chunk.
                For z = 0 To data_position - 1
                    a(n) = source.D(z)
                    n += 1
                Next

                s = samples.getCount - 1
                ' Convert16 writes two bytes per sample; the 8-bit path copies each byte as
                ' stored.
                If new_bits_per_sample = 16 Then
                    samples.Convert16(a, n)
                Else
                    For z = 0 To s
                        a(n) = samples.D(z)
                        n += 1
                    Next
                End If

                progress_step(1)
                ' rtn becomes True only once the whole buffer is written; any error before that
                ' leaves it False.
                bw.Write(a)
                rtn = True
            Catch ex As Exception

            End Try
            ' Close errors are ignored so that both the writer and the stream get a close attempt.
            Try
                bw.Close()
            Catch ex As Exception

            End Try
            Try
                f.Close()
            Catch ex As Exception

            End Try
        End If
        Return rtn
    End Function

End Class
