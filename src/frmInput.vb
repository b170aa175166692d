''' <summary>
''' Input dialog whose caller reads fOK and fCancel after it closes: OK or Enter in txtInput sets
''' fOK, Cancel sets fCancel, and closing it any other way leaves both as they were.
''' </summary>
Public Class frmInput
    Public fOK As Boolean = False
    Public fCancel As Boolean = False

    ''' <summary>
    ''' Call this before reusing the form, so flags from an earlier showing do not carry over.
    ''' </summary>
    Public Sub Clear()
        fOK = False
        fCancel = False
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        fOK = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        fCancel = True
        Me.Close()
    End Sub

    Private Sub txtInput_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInput.KeyDown
        If e.KeyCode = Keys.Enter Then
            fOK = True
            Me.Close()
        End If
    End Sub

    Private Sub frmInput_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
