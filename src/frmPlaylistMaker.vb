' Edits a music playlist and a fixed set of event sound files, and shows both in one tree that is
' rebuilt from scratch after every change. Each handler changes the shared playlist object, the
' event-file list or index_selected, then calls UpdateForm, which redraws the tree and recomputes
' which buttons are enabled. Tree node Tags carry numbers, so Val(Tag) - 1 recovers a playlist
' index. Event nodes are offset by 10000 so they never match a playlist row. Export, drive
' formatting and the ffmpeg conversion of event files into a voice folder are also started from
' here.
Option Explicit On

Imports System.IO
Imports System.Text.RegularExpressions

Imports ZaldaTro.modPlaylist

Public Class frmPlaylistMaker


    ''' <summary>
    ''' One playlist instance lives as long as the form, and Clear and Import refill it rather than
    ''' replacing it.
    ''' </summary>
    Dim playlist As New clsPlaylist

    ''' <summary>
    ''' Zero-based playlist index of the highlighted row, or -1 for none; clicking an event node
    ''' sets it to 10000 or more, which no playlist row matches.
    ''' </summary>
    Dim index_selected As Integer = -1

    ''' <summary>
    ''' Cleared while an export runs so that UpdateForm disables the tree and the editing buttons
    ''' until the export finishes.
    ''' </summary>
    Dim bCan As Boolean = True

    ''' <summary>
    ''' Both flags are reset at the start of UpdateForm and set again only when an event file is
    ''' present.
    ''' </summary>
    Dim bCanClearEvents As Boolean = False
    Dim bCanExportEvents As Boolean = False
    

    ''' <summary>
    ''' Keeps everything up to and including the last backslash, e.g. "C:\a\b.wav" gives "C:\a\".
    ''' With no backslash InStrRev returns 0 and the result is "".
    ''' </summary>
    Public Function getPath(ByVal S As String) As String
        getPath = Mid(S, 1, InStrRev(S, "\", -1, CompareMethod.Text))
    End Function

    ''' <summary>
    ''' Returns the text after the last backslash, e.g. "C:\a\b.wav" gives "b.wav". With no
    ''' backslash, Mid starts at 1 and the whole string comes back.
    ''' </summary>
    Public Function getFile(ByVal S As String) As String
        getFile = Mid(S, InStrRev(S, "\", -1, CompareMethod.Text) + 1)
    End Function

    ''' <summary>
    ''' Rebuilds the tree and all enable states from the current data, so callers only need to
    ''' change data and then call it.
    ''' </summary>
    Public Sub UpdateForm()

        bCanExportEvents = False
        bCanClearEvents = False

        Dim C As Integer = playlist.getCount()


        Dim n As TreeNode
        Dim node As TreeNode

        Dim s, file, title As String

        With tree1
            With .Nodes
                .Clear()

                node = .Add("Music")

                For i As Integer = 0 To C - 1

                    file = playlist.get_file(i)
                    title = playlist.get_title(i)

                    s = ""

                    ' An untitled entry shows its 1-based position instead, e.g. the third entry
                    ' becomes "(3): [file]".
                    If title = "" Then
                        title = "(" & i + 1 & ")"
                    End If
                    s = s & title & ": [" & file & "]"

                    n = node.Nodes.Add(s)
                    ' The 1-based position is stored as text, and the click handlers turn it back
                    ' into an index with Val(Tag) - 1.
                    n.Tag = CStr(i + 1)

                    ' Nodes.Clear dropped the old nodes, so the selected row is highlighted and
                    ' re-selected on the new node.
                    If index_selected = i Then
                        n.BackColor = Drawing.Color.Aqua
                        tree1.SelectedNode = n
                    End If
                Next

                If C = 0 Then
                    ' This placeholder has no Tag.
                    node.Nodes.Add("No files")
                End If

                n = .Add("Event Files")


                Dim n2 As TreeNode


                Dim ev As event_files


                ' Walks the event_files values from event_poweron through event_noinput; any set
                ' file enables both event buttons.
                For ev = event_files.event_poweron To event_files.event_noinput
                    s = list_event_files(ev)
                    If s = "" Then
                        s = "<no file>"
                    Else
                        s = getFile(s) & " (" & getPath(s) & ")"

                        bCanExportEvents = True
                        bCanClearEvents = True
                    End If
                    s = event_title(ev) & ": " & s
                    n2 = n.Nodes.Add(s)
                    ' Offset by 10000 to keep apart from playlist Tags, e.g. ev = 2 gives "10003",
                    ' and a click then sets index_selected to 10002.
                    n2.Tag = CStr(10000 + ev + 1)
                Next

            End With

            .Enabled = bCan
            .ExpandAll()



        End With

        btnNew.Enabled = bCan And 0 < playlist.getCount
        btnAdd.Enabled = bCan
        btnOpen.Enabled = bCan
        rb8.Enabled = bCan
        rb16.Enabled = bCan
        txtMaxHz.Enabled = bCan

        ' The first row cannot move up, so the index must be above 0.
        btnUp.Enabled = bCan And 0 < index_selected And 0 < C
        ' The last row cannot move down, e.g. with C = 5 only indexes 0 to 3 enable it.
        btnDown.Enabled = bCan And 0 < C And 0 <= index_selected And index_selected < C - 1
        btnRemove.Enabled = bCan And 0 <= index_selected And index_selected < playlist.getCount
        btnExport.Enabled = bCan And 0 < playlist.getCount
        btnQuit.Enabled = bCan

        btnExportEvents.Enabled = bCanExportEvents
        btnClear_Events.Enabled = bCanClearEvents

    End Sub


    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' A fresh empty list counts as unchanged, so Quit asks no question.
        fChanged = False
        index_selected = -1
        playlist.Clear()
        Call UpdateForm()
    End Sub


    ''' <summary>
    ''' The dialog result is not checked; a cancel is seen only as an empty FileNames, which gives a
    ''' zero-length array through ReDim result(-1).
    ''' </summary>
    Public Function SelectFile(ByVal fMulti As Boolean) As String()
        With dialogAdd
            .Reset()
            .Filter = "music file|*.wav;*.mp3;*.ogg"
            .CheckFileExists = True
            .CheckPathExists = True
            .Multiselect = fMulti

            Call .ShowDialog(Me)

            Dim i As Integer
            Dim result() As String
            ReDim result(Linq.Enumerable.Count(.FileNames) - 1)

            For i = 0 To Linq.Enumerable.Count(.FileNames) - 1
                result(i) = .FileNames(i)
            Next
            SelectFile = result
        End With

    End Function

    ''' <summary>
    ''' Returns the first chosen path, or "" when the dialog was cancelled.
    ''' </summary>
    Public Function SelectOneFile() As String
        Dim a() As String = SelectFile(False)
        If Linq.Enumerable.Count(a) > 0 Then
            SelectOneFile = a(0)
            Exit Function
        End If

        SelectOneFile = ""

    End Function


        ''' <summary>
        ''' Each chosen file is appended with an empty title; a cancel appends nothing and leaves
        ''' fChanged as it was.
        ''' </summary>
        Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
            Dim s As String

            With dialogAdd
                .Reset()
                .Filter = "music file|*.wav;*.mp3;*.ogg"
                .CheckFileExists = True
                .CheckPathExists = True
                .Multiselect = True

                Call .ShowDialog(Me)


                For Each s In .FileNames
                    fChanged = True
                    Call playlist.Append(s, "")
                Next


                Call UpdateForm()


            End With

        End Sub

    Private Sub btnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExport.Click
        Dim S As String

        ' Disables the form first; every path out, including the range error, goes through
        ' exit_sub to enable it again.
        bCan = False
        Call UpdateForm()

        Dim maxHz As Long

        ' Val yields 0 for text that is not numeric, which then fails the range check, while e.g.
        ' "22050" passes.
        maxHz = Val(txtMaxHz.Text)
        If maxHz < 8000 Or maxHz > 44200 Then
            MsgBox("Max Hz must in 8000 and 44200")
            GoTo exit_sub
        End If


        With dialogExport

            .ShowNewFolderButton = True

            ' Cleared before showing, so a cancelled dialog leaves "" and nothing is exported.
            .SelectedPath = ""

            Call .ShowDialog(Me)
            S = .SelectedPath

            If S <> "" Then
                fChanged = False
                Call playlist.Export(S, rb16.Checked, maxHz)
                Call progress(-1, -1)
                Call progress2(-1, -1)
            End If

        End With

exit_sub:

        bCan = True
        Call UpdateForm()

    End Sub

    Private Sub frmPlaylistMaker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before the first UpdateForm, which reads the event file data.
        Call Init_event()
        Call UpdateForm()
    End Sub

    ''' <summary>
    ''' Out-of-range indexes, including -1 and the 10000-plus values from event nodes, are ignored
    ''' without opening the dialog. Accepted text has every "=" dropped, e.g. "a=b" is stored as
    ''' "ab".
    ''' </summary>
    Public Sub ChangeTitle(ByVal index As Integer)
        If 0 <= index And index < playlist.getCount Then
            Dim max_length As Integer = 20
            With frmInput
                .txtInput.MaxLength = max_length
                .Clear()
                .lblTitle.Text = "Title: (max " & max_length & " chars)"
                .txtInput.Text = playlist.get_title(index)
                Call .ShowDialog(Me)

                If .fOK Then
                    Dim C As Long = .txtInput.Text.Length
                    Dim S As String = ""
                    Dim ch As String
                    For i As Integer = 0 To C - 1
                        ch = .txtInput.Text(i)
                        If ch <> "=" Then
                            S = S & ch
                        End If
                    Next
                    playlist.set_title(index, S)
                End If
            End With

            Call UpdateForm()
        End If
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click

        ' Change reports success; only then does the selection move, so the highlight stays on the
        ' moved entry.
        If playlist.Change(index_selected, -1) Then
            fChanged = True
            index_selected = index_selected - 1
            Call UpdateForm()
        End If
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click

        If playlist.Change(index_selected, 1) Then
            fChanged = True
            index_selected = index_selected + 1
            Call UpdateForm()
        End If

    End Sub

    Private Sub tree1_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tree1.NodeMouseClick
        index_selected = Val(e.Node.Tag) - 1
        Call UpdateForm()
    End Sub

    ''' <summary>
    ''' A double-click selects and renames in one step; on event nodes ChangeTitle does nothing.
    ''' </summary>
    Private Sub tree1_NodeMouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tree1.NodeMouseDoubleClick
        index_selected = Val(e.Node.Tag) - 1
        Call ChangeTitle(index_selected)
    End Sub

    Private Sub btnQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuit.Click
        ' Unsaved edits (fChanged, cleared by New, Open and Export) require a Yes before closing.
        If Not fChanged Then
            Me.Close()
        Else
            If MsgBox("Are you sure to quit without save ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ' After removal the same index points to the next entry. If the last entry went, the index
        ' is now past the end and is reset, e.g. count 3, removing index 2 leaves count 2 and
        ' index -1.
        playlist.Remove(index_selected)
        If playlist.getCount <= index_selected Then
            index_selected = -1
        End If

        Call UpdateForm()
        fChanged = True
    End Sub

    Private Sub tree1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tree1.AfterSelect
    End Sub

    Private Sub tree1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tree1.KeyPress
        ' Keyboard navigation moves SelectedNode without a mouse click, so index_selected is
        ' synced from the selected node before renaming.
        If e.KeyChar = vbCr Then
            'First change Title
            Call UpdateSelected()
            Call ChangeTitle(index_selected)

        End If
    End Sub

    Public Sub UpdateSelected()
        If tree1 Is Nothing Then Exit Sub
        If tree1.SelectedNode Is Nothing Then Exit Sub
        ' Val(Tag) - 1 maps the node back to its index, as the click handlers do.
        index_selected = Val(tree1.SelectedNode.Tag) - 1
    End Sub


    Private Sub tree1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tree1.KeyUp
        Call UpdateSelected()
    End Sub


    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Dim s As String
        With dialogOpenPlaylist

            .ShowNewFolderButton = False
            .SelectedPath = ""

            Call .ShowDialog(Me)
            s = .SelectedPath

            If s <> "" Then
                ' The imported folder becomes the new unchanged state, with no selection.
                fChanged = False
                Call playlist.Import(s)
                index_selected = -1
                Call UpdateForm()
            End If

        End With

    End Sub

    Private Sub btnFormat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFormat.Click
        Dim bOK As Boolean
        Dim S As String
        Dim ret As Integer


        With frmSelectUSBdisk
            ' The drive dialog is shown only when Open returns True; an empty s_selected_drive
            ' afterwards means nothing was picked.
            If .Open = True Then
                Call .ShowDialog(Me)

                If .s_selected_drive <> "" Then
                    If MsgBox("Are you sure format Drive: " & .s_selected_drive & " Size: " & .s_selected_size & " MBytes", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

                        bOK = False
                        Try
                            ' Only a bare drive letter with an optional trailing backslash is
                            ' accepted, so nothing but the drive reaches the format.com command
                            ' line. Anything else skips format.com and reports "Format Error".
                            If Regex.IsMatch(.s_selected_drive, "^[A-Za-z]:\\?$") Then
                                S = ""
                                ' Quick FAT32 format with volume label ixnotia, and /y suppresses
                                ' format.com's own prompt, e.g. "E:" gives "E: /fs:fat32
                                ' /v:ixnotia /q /y".
                                S = S & .s_selected_drive & " /fs:fat32 /v:ixnotia /q /y"
                                ' format.com has exited before its exit code is tested. Any
                                ' exception also ends in "Format Error".
                                Using p As Diagnostics.Process = Diagnostics.Process.Start("format.com", S)
                                    p.WaitForExit()
                                    ret = p.ExitCode
                                End Using
                                If ret = 0 Then
                                    bOK = True
                                End If
                            End If
                        Catch ex As Exception

                        End Try

                        If bOK Then
                            MsgBox("Format Completed")
                        Else
                            MsgBox("Format Error")
                        End If

                    End If

                End If
            End If
        End With

    End Sub

    Private Sub btnAdd_PowerOn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd_PowerOn.Click
        ' Each event button stores one chosen file for its event and refreshes; a cancelled dialog
        ' passes "" to SetEventFile.
        Call SetEventFile(event_files.event_poweron, SelectOneFile())
        Call UpdateForm()
    End Sub

    Private Sub btnAdd_BatteryOver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd_BatteryOver.Click
        Call SetEventFile(event_files.event_batteryover, SelectOneFile())
        Call UpdateForm()
    End Sub

    Private Sub btnAdd_BatterLow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd_BatterLow.Click
        Call SetEventFile(event_files.event_batterylow, SelectOneFile())
        Call UpdateForm()
    End Sub

    Private Sub btnAdd_RxSpeedHigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd_RxSpeedHigh.Click
        ' These four handlers only refresh the form and store no file.
        Call UpdateForm()
    End Sub

    Private Sub btnAdd_RxVoltageLow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd_RxVoltageLow.Click
        Call UpdateForm()
    End Sub

    Private Sub btnAdd_RxTempHigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd_RxTempHigh.Click
        Call UpdateForm()
    End Sub

    Private Sub btnAdd_RPMtoohigh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd_RPMtoohigh.Click
        Call UpdateForm()
    End Sub

    Private Sub btnAdd_NoInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd_NoInput.Click
        Call SetEventFile(event_files.event_noinput, SelectOneFile())
        Call UpdateForm()
    End Sub

    Private Sub btnClear_Events_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear_Events.Click
        Call ClearEventFiles()
        Call UpdateForm()
    End Sub

    Private Sub btnExportEvents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportEvents.Click
        ' Converts each set event file with ffmpeg into voice\<target>.wav under the chosen
        ' folder, collects failures through AddMessage and reports them together at the end.
        With dialogExport

            .ShowNewFolderButton = True

            .SelectedPath = ""

            Call .ShowDialog(Me)

            Dim s As String
            s = .SelectedPath

            If s <> "" Then

                Dim path As String = s

                If path <> "" Then

                    Try
                        ' Existing folders are fine; a failure here is swallowed and then shows up
                        ' as a conversion error for each file.
                        Directory.CreateDirectory(path & "\voice")
                    Catch ex As Exception

                    End Try


                    ' A first pass counts the set files so that progress has a total before any
                    ' conversion starts.
                    Dim files_N As Integer = 0

                    For i As event_files = event_files.event_poweron To event_files.event_noinput

                        If list_event_files(i) <> "" Then
                            files_N = files_N + 1
                        End If
                    Next

                    Dim files_cnt As Integer

                    progress(0, files_N)


                    files_cnt = 0
                    ' Clears earlier messages so GetMessage reports only this run.
                    Call ClearMessage()

                    For i As event_files = event_files.event_poweron To event_files.event_noinput

                        If list_event_files(i) <> "" Then

                            files_cnt = files_cnt + 1

                            progress(files_cnt, files_N)


                            Dim bOK As Boolean = False

                            ' E.g. path "D:\out" with target name NAME gives
                            ' "D:\out\voice\NAME.wav".
                            Dim target As String = path & "\voice\" & event_target_files(i) & ".wav"

                            Try
                                Dim cmd As String

                                cmd = ""
                                ' Every path is quoted so spaces survive the command line. The
                                ' output is mono, 22050 Hz, 16-bit, and -y overwrites.
                                cmd = cmd & """"
                                cmd = cmd & My.Application.Info.DirectoryPath
                                cmd = cmd & "\ffmpeg.exe"
                                cmd = cmd & """"

                                cmd = cmd & " -y -i "
                                cmd = cmd & """"
                                cmd = cmd & list_event_files(i)
                                cmd = cmd & """"
                                cmd = cmd & " -ac 1 -ar 22050 -sample_fmt s16 "
                                cmd = cmd & """"
                                cmd = cmd & target
                                cmd = cmd & """"

                                ' The old file goes first, so only a converted file counts.
                                File.Delete(target)
                                ' Wait is True, so File.Exists is tested only after ffmpeg has
                                ' ended; its exit code is never read.
                                Shell(cmd, AppWinStyle.MinimizedNoFocus, True)

                                bOK = File.Exists(target)

                            Catch ex As Exception

                            End Try
                            If Not bOK Then
                                AddMessage(list_event_files(i) + ": Error: Conv")
                            End If

                        End If
                    Next

                    ' Called with -1, -1 when the loop ends, as after a playlist export.
                    progress(-1, -1)

                    ' Any AddMessage during the loop turns the result into an error listing.
                    If GetMessage() = "" Then
                        MsgBox("Export Event Files: Done")
                    Else
                        MsgBox("Export Event Files: Error" + vbCrLf + GetMessage())
                    End If


                End If


            End If

        End With
    End Sub
End Class
