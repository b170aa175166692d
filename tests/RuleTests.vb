''' <summary>
''' The rules that the jobs rest on: playlist.txt's lines, the sample rate cap, the rounding up and
''' the sample buffer's bytes.
''' </summary>
Public Class RuleTests
    <Fact>
    Public Sub Import_LineRules()
        Dim dir = NewFolder()
        ' The c= count is ignored, a title with "=" is ignored, t is read as T, index 3 without
        ' index 2 leaves a gap, an empty key is ignored and the last line has no line end.
        File.WriteAllText(Path.Combine(dir, "playlist.txt"), "c=9" & vbLf & "1=a.wav" & vbLf & "t1=x=y" & vbLf &
                          "T3=Three" & vbCr & "=b.wav" & vbCrLf & "3=c.wav" & vbCrLf & "4=d.wav")
        Dim list As New clsPlaylist
        list.Append("/old.wav", "old")
        list.Import(dir)
        Assert.Equal(3, list.getCount)
        Assert.Equal(dir & "/a.wav", list.get_file(0))
        Assert.True(String.IsNullOrEmpty(list.get_title(0)))
        Assert.True(String.IsNullOrEmpty(list.get_file(1)))
        Assert.Equal(dir & "/c.wav", list.get_file(2))
        Assert.Equal("Three", list.get_title(2))
    End Sub

    <Fact>
    Public Sub GetHz_HalvesUnderMaxButNotBelow8000()
        Assert.Equal(22050L, getHz(22050, 44100))
        Assert.Equal(12000L, getHz(11025, 48000))
        Assert.Equal(16000L, getHz(22050, 16000))
        Assert.Equal(11025L, getHz(8000, 44100))
    End Sub

    <Fact>
    Public Sub GetAlignedValue_RoundsUpAndZeroAlignGivesZero()
        Assert.Equal(2UL, get_aligned_value(1000, 512))
        Assert.Equal(2UL, get_aligned_value(1024, 512))
        Assert.Equal(0UL, get_aligned_value(5, 0))
    End Sub

    <Fact>
    Public Sub SampleArray_KeepsBytesAndConvertsThem()
        Dim samples As New clsSampleArray
        samples.setData8(0, &H10)
        samples.setData8(1, &HF0)
        Dim a(1) As Byte
        samples.Convert8(a, 0)
        Assert.Equal({CByte(&H10), CByte(&HF0)}, a)
    End Sub
End Class
