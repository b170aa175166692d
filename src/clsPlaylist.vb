' Holds a list of audio file paths paired with titles, lets entries be swapped or removed, and
' writes them out as a folder of numbered WAV files indexed by playlist.txt, or reads such a
' folder back. Export runs ffmpeg to make a mono 22050 Hz 16-bit temporary WAV per entry, passes
' it through clsWavFormat Import and ExportWav, then lists only the entries that succeeded. Import
' parses the key=value lines of playlist.txt back into the same arrays. Progress and error text
' are reported through modPlaylist, and the g_ok flag carries each entry's outcome.
Imports System.IO

Public Class clsPlaylist
    ''' <summary>
    ''' files and titles are parallel: slot i of both describes one entry, only the first count
    ''' slots are live, and alloc is their shared capacity.
    ''' </summary>
    Dim files() As String
    Dim titles() As String
    Dim alloc As Integer
    Dim count As Integer
    Public Function getCount() As Integer
        Return count
    End Function
    ''' <summary>
    ''' Swaps the entry at index with the one addpos away, e.g. index 2, addpos -1 swaps slots 2 and
    ''' 1; both positions must be live.
    ''' </summary>
    Public Function Change(ByVal index As Integer, ByVal addpos As Integer) As Boolean
        If addpos = 0 Then
            Return False
        End If
        Dim index2 As Integer = index + addpos
        If (0 <= index) And (index < count) And (0 <= index2) And (index2 < count) Then
            Dim a As String = files(index)
            Dim b As String = titles(index)
            files(index) = files(index2)
            titles(index) = titles(index2)
            files(index2) = a
            titles(index2) = b
            Return True
        End If
        Return False
    End Function
    Public Sub Clear()
        count = 0
        alloc = 100
        ReDim files(0 To alloc - 1)
        ReDim titles(0 To alloc - 1)
    End Sub
    ''' <summary>
    ''' Grows both arrays to n plus 100 slots, so Space(101) at capacity 100 gives 201.
    ''' </summary>
    Public Sub Space(ByVal n As Integer)
        If n > alloc Then
            n += 100
            ReDim Preserve files(0 To n - 1)
            ReDim Preserve titles(0 To n - 1)
            alloc = n
        End If
    End Sub
    Public Sub Append(ByVal file As String, ByVal title As String)
        Space(count + 1)
        files(count) = file
        titles(count) = title
        count += 1
    End Sub
    Public Sub Remove(ByVal index As Integer)
        If (0 <= index) And (index < count) Then
            Dim i As Integer
            ' Shifts later entries down one slot; the old last slot keeps a copy but lies beyond
            ' count.
            For i = index To count - 2
                files(i) = files(i + 1)
                titles(i) = titles(i + 1)
            Next
            count -= 1
        End If
    End Sub
    Public Function get_file(ByVal index As Integer) As String
        If (0 <= index) And (index < count) Then
            Return files(index)
        End If
        Return ""
    End Function
    Public Function get_title(ByVal index As Integer) As String
        If (0 <= index) And (index < count) Then
            Return titles(index)
        End If
        Return ""
    End Function
    Public Sub set_title(ByVal index As Integer, ByVal s As String)
        If (0 <= index) And (index < count) Then
            ' Export writes "PLAY n" for an untitled entry, so that default is stored back as
            ' empty, e.g. index 0 with "PLAY 1" becomes "".
            If s = "PLAY " & (index + 1) Then
                s = ""
            End If
            titles(index) = s
        End If
    End Sub
    Public Sub set_file(ByVal index As Integer, ByVal s As String)
        If (0 <= index) And (index < count) Then
            files(index) = s
        End If
    End Sub
    Public Sub New()
        Call Clear()
    End Sub
    Function get_ext(ByVal path As String) As String
        ' Takes the last four characters uppercased, so "song.mp3" gives ".MP3".
        Dim s As String = Mid(path, path.Length - 3)
        Return s.ToUpper
    End Function
    Private Function get_filename(ByVal index As Integer) As String
        ' Names come from the entry's position: index 0 gives "music001".
        Dim s As String = (index + 1).ToString("000")
        Return "music" + s
    End Function
    Public Sub Export(ByVal path As String, ByVal f16 As Boolean, ByVal maxHz As Long)
        ' convert original file > wav 22kHz Mono 16bit
        If path = "" Then
            Exit Sub
        End If
        Dim folder_tmp As String = path + "/temp/"
        Dim folder_music As String = path + "/music/"

        System.IO.Directory.CreateDirectory(folder_tmp)
        System.IO.Directory.CreateDirectory(folder_music)

        Dim err_del As Boolean = False
        If System.IO.File.Exists(folder_music + "/playlist.txt") Then
            Dim msg As String = "File Playlist.txt aleady exist. Do you want overwrite ?"
            If MsgBox(msg, MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        ' Progress totals seven steps per entry.
        Call modPlaylist.progress(0, count * 7)
        Call modPlaylist.progress2(0, count)

        ' One flag per entry, true while the entry can still be exported; entries whose source
        ' file is missing are skipped entirely.
        Dim checklist(0 To count) As Boolean
        Dim i As Integer

        For i = 0 To count - 1
            Call modPlaylist.progress2_step(1)
            checklist(i) = True
            If System.IO.File.Exists(files(i)) = False Then
                checklist(i) = False
            End If
        Next

        Dim ok As Integer
        Dim filename, filename_tmp, filename_out As String

        Call modPlaylist.ClearMessage()

        For i = 0 To count - 1
            If checklist(i) = True Then
                ' g_ok is reset per entry so only the first failure of each entry adds a message.
                g_ok = True
                Call modPlaylist.progress_step(1)

                filename = get_filename(i)
                filename_tmp = ""
                Try
                    filename_tmp = folder_tmp + filename + ".wav"
                    If System.IO.File.Exists(filename_tmp) Then
                        filename += "."
                    End If
                Catch ex As Exception

                End Try

                ' The output name keeps the original position, so if entries 1 and 3 succeed the
                ' folder holds music001.wav and music003.wav.
                filename_out = folder_music + get_filename(i) + ".wav"

                ' convert to .wav
                Dim cmd As String
                Call modPlaylist.progress_step(1)

                Try
                    ' ffmpeg is expected beside the executable; -y overwrites an existing temp
                    ' file, and Shell waits for it to finish so the existence check below sees the
                    ' result.
                    cmd = My.Application.Info.DirectoryPath + "\ffmpeg.exe -y -i "

                    cmd += Chr(34)
                    cmd += files(i)
                    cmd += Chr(34)

                    cmd += " -ac 1 -ar 22050 -sample_fmt s16 "

                    cmd += Chr(34)
                    cmd += filename_tmp
                    cmd += Chr(34)

                    Call Microsoft.VisualBasic.Shell(cmd, AppWinStyle.MinimizedNoFocus, True)

                Catch ex As Exception

                End Try
                Call modPlaylist.progress_step(1)

                ' The temp file existing is taken as ffmpeg success.
                If System.IO.File.Exists(filename_tmp) Then
                    Call modPlaylist.progress_step(1)

                    Dim exportOK As Boolean = False

                    Dim wav As New ZaldaTro.clsWavFormat
                    Dim msg As String
                    msg = wav.Import(filename_tmp, f16, maxHz, files(i))
                    ' A non-empty string from wav.Import is treated as an error and stops the
                    ' export of this entry.
                    If (g_ok = True) And (msg <> "") Then
                        g_ok = False
                        Call modPlaylist.AddMessage(files(i) + ": Error: Import")
                    End If

                    Call modPlaylist.progress2(-1, -1)

                    If (g_ok = True) And (msg = "") Then
                        If wav.ExportWav(filename_out) = True Then
                            exportOK = True
                        End If
                        If (g_ok = True) And (exportOK = False) Then
                            g_ok = False
                            Call modPlaylist.AddMessage(files(i) + ": Error: Conv")
                        End If
                    End If
                Else
                    g_ok = False
                End If
                Try
                    ' The temp file is removed whatever the outcome; a failed delete only adds a
                    ' hint to the final message.
                    System.IO.File.Delete(filename_tmp)
                Catch ex As Exception
                    err_del = True
                End Try
                ' The flag now records whether this entry produced its output file.
                checklist(i) = g_ok
            End If
        Next

        ok = 0
        For i = 0 To count - 1
            If checklist(i) = True Then
                ok += 1
            End If
        Next

        Dim s As String = ""

        ' playlist.txt starts with c=number of exported entries, then for each success k=file name
        ' and tk=title, with k renumbered from 1 while file names keep original positions.
        s += "c=" & ok & vbCrLf

        ok = 0
        For i = 0 To count - 1
            If checklist(i) = True Then
                s += (ok + 1) & "=" + get_filename(i) + ".wav" & vbCrLf
                Dim t As String = titles(i)
                If t = "" Then
                    ' An empty title becomes "PLAY" plus the original position, which set_title
                    ' turns back into empty on import.
                    t = "PLAY " & (i + 1)
                End If
                s += "t" & (ok + 1) & "=" & t & vbCrLf
                ok += 1
            End If
        Next

        Try
            ' Directory.Delete without the recursive flag fails when files remain in the folder,
            ' and err_del is then set.
            System.IO.Directory.Delete(folder_tmp)
        Catch ex As Exception
            err_del = True
        End Try


        Dim err_file As String = ""
        Try
            Using sw As New System.IO.StreamWriter(folder_music + "/playlist.txt")
                sw.Write(s)
            End Using
        Catch ex As Exception
            If err_file <> "" Then
                err_file += ","
            End If
            err_file += "playlist.txt"
        End Try

        ' Success is reported only when at least one entry exported and playlist.txt was written.
        If ok > 0 And err_file = "" Then
            Dim st As String = "Write Playlist OK (" + path + ")"
            If err_del = True Then
                st += vbCrLf + "(you need delete temp folder manualy)"
            End If
            If ok < count Then
                st += vbCrLf & "Write OK: " & ok & " / " & count
            End If
            Dim err_message As String = modPlaylist.GetMessage
            If err_message <> "" Then
                st = st + vbCrLf + err_message
            End If
            MsgBox(st)
        Else
            MsgBox("Write Playlist Fail:" + err_file)
        End If

    End Sub
    Public Sub Import(ByVal path As String)
        Dim s As String
        If path = "" Then
            Return
        End If
        If Not System.IO.Directory.Exists(path) Then
            Return
        End If
        If Not System.IO.File.Exists(path + "/playlist.txt") Then
            MsgBox("Not found playlist.txt")
            Exit Sub
        End If
        s = ""
        ' The list is cleared only after playlist.txt is known to exist, so a missing file leaves
        ' the current list intact.
        Call Clear()
        Using sr As New System.IO.StreamReader(path + "/playlist.txt")
            Dim txt As String = sr.ReadToEnd

            Dim c As String

            Dim i As Integer

            For i = 0 To txt.Length - 1
                c = txt(i)
                Select Case c
                    ' A line is handled when a CR or LF is reached; the empty text between CR and
                    ' LF has no '=' and is ignored.
                    Case vbCr, vbLf
                        Dim line() As String = Strings.Split(s, "=")
                        ' Only lines with exactly one '=' are used, so a title containing '=' is
                        ' dropped.
                        If line.Length = 2 Then
                            line(0) = line(0).Trim
                            line(1) = line(1).Trim

                            Dim file_number, title_number As Integer
                            file_number = -1
                            title_number = -1
                            Try
                                ' Keys starting with T are title numbers, others file numbers; Val
                                ' gives 0 for "c" or non-numeric keys, and an empty key throws
                                ' here and leaves both at -1.
                                If line(0).ToUpper()(0) = "T" Then
                                    title_number = Val(Mid(line(0), 2))
                                Else
                                    file_number = Val(line(0))
                                End If
                            Catch ex As Exception
                            End Try

                            If line(0).ToUpper = "C" Then

                            ElseIf (0 < title_number) And (title_number <= txt.Length) Then
                                Call Space(title_number)
                                If count < title_number Then
                                    count = title_number
                                End If
                                set_title(title_number - 1, line(1))
                            ElseIf (0 < file_number) And (file_number <= txt.Length) Then
                                Call Space(file_number)
                                If count < file_number Then
                                    count = file_number
                                End If
                                ' Stored file names are made relative to the imported folder.
                                set_file(file_number - 1, path + "/" + line(1))
                            End If

                        End If
                        s = ""

                    Case Else
                        s = s & (c)
                End Select
            Next

        End Using

    End Sub


End Class
