''' <summary>
''' One test a job of the main form, through its own buttons and dialogs.
''' </summary>
Public Class JobTests
    <Fact>
    Public Sub Start_ShowsEmptyMusicAndTheFourEvents()
        ' Disposing the default instance makes MainForm build a new form, so the tree is seen as
        ' at a fresh start with the event files cleared.
        ClearEventFiles()
        Global.ZaldaTro.My.MyProject.Forms.frmPlaylistMaker.Dispose()
        Dim f = MainForm()
        Assert.Equal("IxnoTia Playlist Maker", f.Text)
        ' TreeLines flattens each root node followed by its children.
        Assert.Equal({"Music", "No files", "Event Files", "Power On: <no file>", "Battery Over: <no file>",
                      "Battery Low: <no file>", "No Input: <no file>"}, TreeLines(f).ToArray())
    End Sub

    <Fact>
    Public Sub AddSelectMoveRemoveAndNew()
        Dim f = MainForm()
        f.btnNew.PerformClick()
        ' The paths need not exist; adding only records them.
        AddMusic(f, "/m/a.mp3", "/m/b.wav", "/m/c.ogg")
        Assert.Equal({"(1): [/m/a.mp3]", "(2): [/m/b.wav]", "(3): [/m/c.ogg]"}, TreeLines(f).GetRange(1, 3).ToArray())
        Assert.True(fChanged)
        ' Remove stays off until a row is selected.
        Assert.False(f.btnRemove.Enabled)

        ' Selecting the first row: Up stays off, Down moves it and the selection follows.
        f.tree1.SelectedNode = f.tree1.Nodes(0).Nodes(0)
        ' After setting SelectedNode, the test calls UpdateSelected and UpdateForm itself before
        ' checking the buttons.
        f.UpdateSelected()
        f.UpdateForm()
        Assert.False(f.btnUp.Enabled)
        f.btnDown.PerformClick()
        Assert.Equal("(1): [/m/b.wav]", f.tree1.Nodes(0).Nodes(0).Text)
        ' The Tag holds the row's 1-based position as text, so the selection follows the moved row
        ' to "2".
        Assert.Equal("2", f.tree1.SelectedNode.Tag)
        f.btnDown.PerformClick()
        ' The row is now last, so Down is off.
        Assert.False(f.btnDown.Enabled)
        f.btnUp.PerformClick()
        Assert.Equal("2", f.tree1.SelectedNode.Tag)

        ' This removes the selected row at position 2 (a.mp3), and the rest are renumbered.
        f.btnRemove.PerformClick()
        Assert.Equal({"(1): [/m/b.wav]", "(2): [/m/c.ogg]"}, TreeLines(f).GetRange(1, 2).ToArray())
        f.btnRemove.PerformClick()
        Assert.False(f.btnRemove.Enabled)

        f.btnNew.PerformClick()
        Assert.Equal("No files", TreeLines(f)(1))
        ' New is off while the list is empty.
        Assert.False(f.btnNew.Enabled)
    End Sub

    <Fact>
    Public Sub Title_DropsEqualsAndKeepsOwnPlayNumberEmpty()
        Dim f = MainForm()
        f.btnNew.PerformClick()
        AddMusic(f, "/m/a.mp3", "/m/b.mp3")
        Dim typing = Sub(text As String)
                         Answering(Sub() f.ChangeTitle(1), Sub(box)
                                                               Dim input As frmInput = box
                                                               input.txtInput.Text = text
                                                               input.btnOK.PerformClick()
                                                           End Sub)
                     End Sub
        typing("a=b=c")
        Assert.Equal(20, Global.ZaldaTro.My.MyProject.Forms.frmInput.txtInput.MaxLength)
        ' "=" is dropped because playlist.txt uses it to split keys from values.
        Assert.Equal("abc: [/m/b.mp3]", TreeLines(f)(2))
        typing("PLAY 2")
        ' A row's own "PLAY n" counts as no title and shows as "(2)". Another row's number, as on
        ' the next line, is kept as a title.
        Assert.Equal("(2): [/m/b.mp3]", TreeLines(f)(2))
        typing("PLAY 1")
        Assert.Equal("PLAY 1: [/m/b.mp3]", TreeLines(f)(2))
    End Sub

    <Fact>
    Public Sub Open_ReadsPlaylistAndSaysWhenThereIsNone()
        Dim f = MainForm()
        Dim dir = NewFolder()
        File.WriteAllText(Path.Combine(dir, "playlist.txt"), "c=2" & vbCrLf & "1=music001.wav" & vbCrLf & "t1=Intro" & vbCrLf &
                          "2=music002.wav" & vbCrLf & "t2=PLAY 2" & vbCrLf)
        ' Success shows no message box. Entries are resolved against the chosen folder, and "PLAY
        ' 2" at position 2 shows as untitled.
        Assert.Empty(ChoosingFolder(f.btnOpen, f.dialogOpenPlaylist, dir))
        Assert.Equal({"Intro: [" & dir & "/music001.wav]", "(2): [" & dir & "/music002.wav]"}, TreeLines(f).GetRange(1, 2).ToArray())

        Assert.Equal({"Not found playlist.txt"}, ChoosingFolder(f.btnOpen, f.dialogOpenPlaylist, NewFolder()).ToArray())
    End Sub

    <Fact>
    Public Sub Events_OneFileEachAndClearEmptiesAll()
        Dim f = MainForm()
        ' Each event holds one file, so the second pick replaces the first.
        For Each file In {"C:\s\old.wav", "C:\s\on.wav"}
            Answering(Sub() f.btnAdd_PowerOn.PerformClick(), Sub(box) f.dialogAdd.FileName = file)
        Next
        Answering(Sub() f.btnAdd_NoInput.PerformClick(), Sub(box) f.dialogAdd.FileName = "C:\s\none.mp3")
        Dim lines = TreeLines(f)
        ' An event line shows the file name and then its folder in parentheses. Power On is the
        ' fourth line from the end.
        Assert.Equal("Power On: on.wav (C:\s\)", lines(lines.Count - 4))
        Assert.Equal("No Input: none.mp3 (C:\s\)", lines(lines.Count - 1))
        Assert.True(f.btnExportEvents.Enabled)

        f.btnClear_Events.PerformClick()
        Assert.All(TreeLines(f).GetRange(lines.Count - 4, 4), Sub(l) Assert.EndsWith(": <no file>", l))
        Assert.False(f.btnClear_Events.Enabled)
    End Sub

    <Fact>
    Public Sub Format_SaysNoUsbDiskAndGoesOn()
        Dim f = MainForm()
        ' With no USB disk, Format only shows a message and the form stays open.
        Assert.Equal({"USB disk not found"}, Answering(Sub() f.btnFormat.PerformClick()).ToArray())
        Assert.True(f.Visible)
    End Sub

    <Fact>
    Public Sub Quit_AsksOnlyWhenSomethingChanged()
        Dim f = MainForm()
        fChanged = True
        ' Answering No to the question keeps the form open.
        Dim asked = Answering(Sub() f.btnQuit.PerformClick(), reply:=DialogResult.No)
        Assert.Equal({"Are you sure to quit without save ?"}, asked.ToArray())
        Assert.True(f.Visible)

        fChanged = False
        Assert.Empty(Answering(Sub() f.btnQuit.PerformClick()))
        ' With no changes, Quit closes the form without asking.
        Assert.True(f.IsDisposed)
    End Sub
End Class
