''' <summary>
''' Export, Export Events and the WAV reading beneath them, through ffmpeg.exe beside the program.
''' </summary>
Public Class ExportTests
    ''' <summary>
    ''' Writes a two-second tone with Debian's ffmpeg.
    ''' </summary>
    Private Shared Function Tone(ByVal file As String, ByVal channels As Integer, ByVal hz As Integer) As String
        ' The output format follows the file's extension, so a.mp3 and b.wav give an MP3 and a WAV
        ' source from the same two-second sine. -y overwrites without asking, and -nostdin keeps
        ' ffmpeg from waiting on input.
        Dim p = Diagnostics.Process.Start("ffmpeg", "-nostdin -loglevel error -y -f lavfi -i sine=duration=2 -ac " & channels & " -ar " & hz & " """ & file & """")
        ' The exit code is not checked. A failed run shows up later as a missing or unreadable
        ' source.
        p.WaitForExit()
        Return file
    End Function

    ''' <summary>
    ''' Format tag, channels, rate and bits of the fmt chunk, then the data chunk's size.
    ''' </summary>
    Private Shared Function WavFields(ByVal file As String) As Long()
        Dim d = IO.File.ReadAllBytes(file)
        ' The RIFF size at offset 4 must equal the file length minus the 8-byte RIFF header.
        Assert.Equal(d.Length - 8, BitConverter.ToInt32(d, 4))
        Dim fields As New List(Of Long)
        ' Chunks start after the 12-byte RIFF/WAVE header.
        Dim pos = 12
        Do
            Dim id = Text.Encoding.ASCII.GetString(d, pos, 4)
            Dim size = BitConverter.ToInt32(d, pos + 4)
            ' The chunk body starts at pos+8, so the format tag is at +8, channels at +10, rate at
            ' +12 and bits per sample at +22, past the byte rate and block align.
            If id = "fmt " Then fields.AddRange({BitConverter.ToInt16(d, pos + 8), BitConverter.ToInt16(d, pos + 10), BitConverter.ToInt32(d, pos + 12), BitConverter.ToInt16(d, pos + 22)})
            If id = "data" Then
                fields.Add(size)
                ' The data chunk must be the last chunk and end exactly at the end of the file.
                Assert.Equal(d.Length, pos + 8 + size)
                Return fields.ToArray()
            End If
            ' Chunk bodies are padded to an even length, so a 7-byte chunk advances 8+7+1 = 16
            ' bytes. A file with no data chunk runs past the end and throws.
            pos += 8 + size + (size Mod 2)
        Loop
    End Function

    <Fact>
    Public Sub Export_WritesSmallWavsAndPlaylist()
        Dim src = NewFolder()
        Dim f = MainForm()
        f.btnNew.PerformClick()
        AddMusic(f, Tone(src & "/a.mp3", 2, 44100), Tone(src & "/b.wav", 1, 48000))
        ' The playlist below shows t2=Song while row 1 keeps "PLAY 1", so ChangeTitle(1) retitles
        ' the second row.
        Answering(Sub() f.ChangeTitle(1), Sub(box)
                                              CType(box, frmInput).txtInput.Text = "Song"
                                              CType(box, frmInput).btnOK.PerformClick()
                                          End Sub)
        Dim dir = NewFolder()
        Assert.Equal({"Write Playlist OK (" & dir & ")"}, ChoosingFolder(f.btnExport, f.dialogExport, dir).ToArray())

        For Each wav In {"music001.wav", "music002.wav"}
            Dim fields = WavFields(Path.Combine(dir, "music", wav))
            ' Both a stereo 44100 Hz MP3 and a mono 48000 Hz WAV come out as PCM (tag 1), mono,
            ' 22050 Hz, 8 bits.
            Assert.Equal({1, 1, 22050, 8}, fields.Take(4).ToArray())
            ' Two seconds at 22050 Hz with one byte per sample is 44100 data bytes. The ±2000
            ' range allows for resampling and encoder padding.
            Assert.InRange(fields(4), 22050 * 2 - 2000, 22050 * 2 + 2000)
        Next
        ' Rows without a title are written as "PLAY n", their own position.
        Assert.Equal("c=2" & vbCrLf & "1=music001.wav" & vbCrLf & "t1=PLAY 1" & vbCrLf & "2=music002.wav" & vbCrLf & "t2=Song" & vbCrLf,
                     File.ReadAllText(Path.Combine(dir, "music", "playlist.txt")))
        Assert.False(Directory.Exists(Path.Combine(dir, "temp")))
        ' Adding music set fChanged, and the test expects it to be clear after exporting.
        Assert.False(fChanged)

        ' 16 bits: each 8-bit sample becomes the signed high byte of a sample.
        Dim dir16 = NewFolder()
        f.rb16.Checked = True
        ChoosingFolder(f.btnExport, f.dialogExport, dir16)
        ' The form is a shared default instance, so the 8-bit choice is put back for later tests.
        f.rb8.Checked = True
        Dim d8 = File.ReadAllBytes(Path.Combine(dir, "music", "music002.wav"))
        Dim d16 = File.ReadAllBytes(Path.Combine(dir16, "music", "music002.wav"))
        ' For mono 8-bit audio the data size equals the sample count.
        Dim n = CInt(WavFields(Path.Combine(dir, "music", "music002.wav"))(4))
        Assert.Equal({1, 1, 22050, 16, 2 * n}, WavFields(Path.Combine(dir16, "music", "music002.wav")))
        ' 8-bit WAV samples are unsigned around 128, and 16-bit samples are signed little-endian.
        ' So byte b becomes low byte 0 and high byte b Xor &H80; for example, 0x90 becomes 0x00
        ' 0x10. The data chunk is last, so the file tails are the samples.
        Assert.Equal(d8.Skip(d8.Length - n).SelectMany(Function(b) {CByte(0), CByte(b Xor &H80)}), d16.Skip(d16.Length - 2 * n))
    End Sub

    <Fact>
    Public Sub Export_SkipsMissingSourceAndAsksBeforeOverwrite()
        Dim list As New clsPlaylist
        list.Append("/no/such.mp3", "")
        list.Append(Tone(NewFolder() & "/b.wav", 1, 48000), "")
        Dim dir = NewFolder()
        Dim seen = Answering(Sub() list.Export(dir, False, 22050))
        ' Both messages arrive in one box, joined by a line break.
        Assert.Equal("Write Playlist OK (" & dir & ")" & vbCrLf & "Write OK: 1 / 2", seen.Single())
        Dim playlist = Path.Combine(dir, "music", "playlist.txt")
        ' The missing source is skipped, but the surviving entry keeps its own position: it is
        ' written as music002.wav with "PLAY 2", and c=1.
        Assert.Equal("c=1" & vbCrLf & "1=music002.wav" & vbCrLf & "t1=PLAY 2" & vbCrLf, File.ReadAllText(playlist))
        Assert.False(File.Exists(Path.Combine(dir, "music", "music001.wav")))

        ' playlist.txt stays, so the second export meets an existing playlist. Answering No must
        ' stop it before any WAV is written.
        File.Delete(Path.Combine(dir, "music", "music002.wav"))
        seen = Answering(Sub() list.Export(dir, False, 22050), reply:=DialogResult.No)
        Assert.Equal({"File Playlist.txt aleady exist. Do you want overwrite ?"}, seen.ToArray())
        Assert.False(File.Exists(Path.Combine(dir, "music", "music002.wav")))
    End Sub

    <Fact>
    Public Sub WavImport_RejectsWhatItCannotReadAndReadsAFileHeldOpen()
        Dim dir = NewFolder()
        Dim good = Tone(dir & "/good.wav", 1, 22050)
        ' check damages a copy of the good file, cuts it to length and expects Import to return
        ' the given text. ExportWav must then return False.
        Dim check = Sub(expected As String, change As Action(Of Byte()), length As Integer)
                        Dim d = File.ReadAllBytes(good)
                        change(d)
                        File.WriteAllBytes(dir & "/bad.wav", d.Take(length).ToArray())
                        Dim wav As New clsWavFormat
                        Assert.Equal(expected, wav.Import(dir & "/bad.wav", False, 22050, "bad.wav"))
                        Assert.False(wav.ExportWav(dir & "/out.wav"))
                    End Sub
        ' Byte 8 starts the "WAVE" form type.
        check("Not WAVE", Sub(d) d(8) = AscW("X"), 4096)
        ' The change does nothing; cutting the file to 1000 bytes alone must trigger the size
        ' message.
        check("File size too small", Sub(d) d(0) = d(0), 1000)
        ' Byte 20 is the low byte of the fmt chunk's format tag (12 + 8), and 3 is not PCM.
        check("PCM only", Sub(d) d(20) = 3, 4096)
        ' None of the failed imports wrote output.
        Assert.False(File.Exists(dir & "/out.wav"))
        ' Another handle holds the file with FileShare.Read only, so Import must read it without
        ' asking for write access.
        Using held As New FileStream(good, FileMode.Open, FileAccess.Read, FileShare.Read)
            Assert.Equal("", New clsWavFormat().Import(good, False, 22050, "good.wav"))
        End Using
    End Sub

    <Fact>
    Public Sub ExportEvents_WritesOneWavPerEventWithAFile()
        Dim f = MainForm()
        ' Clearing first leaves Power On as the only event with a file.
        f.btnClear_Events.PerformClick()
        Dim source = Tone(NewFolder() & "/on.mp3", 2, 44100)
        Answering(Sub() f.btnAdd_PowerOn.PerformClick(), Sub(box) f.dialogAdd.FileName = source)
        Dim dir = NewFolder()
        Assert.Equal({"Export Event Files: Done"}, ChoosingFolder(f.btnExportEvents, f.dialogExport, dir).ToArray())
        ' Only events that have a file are written; each goes under voice with a fixed name.
        Assert.Equal({Path.Combine(dir, "voice", "poweron.wav")}, Directory.GetFiles(dir, "*", SearchOption.AllDirectories))
        ' Event files come out 16-bit even though the music export's 8-bit choice is in effect.
        Assert.Equal({1, 1, 22050, 16}, WavFields(Path.Combine(dir, "voice", "poweron.wav")).Take(4).ToArray())
    End Sub
End Class
