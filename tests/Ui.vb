Imports System.Reflection

''' <summary>
''' Reaches the main form as the program does (its default instance), and answers the dialogs and
''' message boxes that a click opens.
''' </summary>
Module Ui
    Function MainForm() As frmPlaylistMaker
        Dim f As frmPlaylistMaker = Global.ZaldaTro.My.MyProject.Forms.frmPlaylistMaker
        fChanged = False
        f.Show()
        Return f
    End Function

    Function TreeLines(ByVal f As frmPlaylistMaker) As List(Of String)
        Dim lines As New List(Of String)
        For Each n As TreeNode In f.tree1.Nodes
            lines.Add(n.Text)
            For Each c As TreeNode In n.Nodes
                lines.Add(c.Text)
            Next
        Next
        Return lines
    End Function

    ''' <summary>
    ''' Runs click. Each dialog it opens is handed to choose and closed with OK; each message box
    ''' is closed with reply. Returns the text of every message box seen.
    ''' </summary>
    Function Answering(ByVal click As Action, Optional ByVal choose As Action(Of Form) = Nothing, Optional ByVal reply As DialogResult = DialogResult.OK) As List(Of String)
        Dim seen As New List(Of String)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each box As Form In Application.OpenForms
                                   If box.Modal Then
                                       Dim text As FieldInfo = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                       If text IsNot Nothing Then
                                           seen.Add(text.GetValue(box))
                                           box.DialogResult = reply
                                       Else
                                           If choose IsNot Nothing Then choose(box)
                                           box.DialogResult = DialogResult.OK
                                       End If
                                       Exit For
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            click()
        Finally
            t.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>
    ''' Picks each file in turn in the Add dialog.
    ''' </summary>
    Sub AddMusic(ByVal f As frmPlaylistMaker, ByVal ParamArray files() As String)
        For Each file In files
            Answering(Sub() f.btnAdd.PerformClick(), Sub(box) f.dialogAdd.FileName = file)
        Next
    End Sub

    Function ChoosingFolder(ByVal click As Button, ByVal dialog As FolderBrowserDialog, ByVal folder As String, Optional ByVal reply As DialogResult = DialogResult.OK) As List(Of String)
        Return Answering(Sub() click.PerformClick(), Sub(box) dialog.SelectedPath = folder, reply)
    End Function

    Function NewFolder() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "zaldatro-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function
End Module
