' Lists the removable drives, lets the user pick one, and exposes the chosen drive name and its
' size in megabytes through two public fields. Open clears the previous choice and fills the list
' box. It keeps the names and sizes arrays in the same order as the list items, so the OK handler
' can look up the choice by the selected list index. If no removable drive can be read, Open
' reports it, closes the form and returns False.
Imports System.IO

Public Class frmSelectUSBdisk
    ''' <summary>
    ''' Holds the chosen drive with its trailing backslash removed, such as "E:"; Cancel resets it
    ''' to "".
    ''' </summary>
    Public s_selected_drive As String = ""
    Public s_selected_size As Long = 0

#Region "Open"
    Dim drives As Integer = 0
    Dim names() As String
    Dim sizes() As Long

    Public Function Open() As Boolean
        s_selected_drive = ""
        s_selected_size = 0

        Dim ret As Boolean = False

        With Me.list1
            .Items.Clear()

            Dim i As Long = 0
            Dim str As String
            ' A drive whose label or size cannot be read throws inside the Try and is skipped
            ' before anything is added, so the list items and the arrays stay index-aligned.
            For Each str In System.Environment.GetLogicalDrives()
                Dim di As DriveInfo = New DriveInfo(str)
                If di.DriveType = IO.DriveType.Removable Then
                    Dim volume_label As String = ""
                    Dim size_mb As Long = 0
                    Try
                        volume_label = di.VolumeLabel
                        ' Size is converted to whole megabytes, e.g. 8,000,000,000 bytes / 1048576
                        ' = 7629.39, stored as 7629.
                        size_mb = di.TotalSize() / 1024 / 1024

                        Dim drivename As String = di.Name
                        ' Strips the trailing "\" from names such as "E:\" so the stored drive
                        ' reads "E:".
                        If Mid(drivename, drivename.Length, 1) = "\" Then
                            drivename = Mid(drivename, 1, drivename.Length - 1)
                        End If

                        .Items.Add(drivename + " " + volume_label + " (" + CStr(size_mb) + " MBytes)")

                        ReDim Preserve names(i)
                        ReDim Preserve sizes(i)
                        names(i) = drivename
                        sizes(i) = size_mb

                        i += 1
                    Catch ex As Exception
                    End Try
                End If
            Next

            If i > 0 Then
                ret = True
                .SelectedIndex = 0
            Else
                MsgBox("USB disk not found")
                Me.Close()
            End If

            drives = i
        End With

        Return ret
    End Function
#End Region

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim selected_index As Integer = Me.list1.SelectedIndex
        ' Reads the parallel arrays at the list position, which works because items were added in
        ' the same order as the array entries.
        Me.s_selected_drive = names(selected_index)
        Me.s_selected_size = sizes(selected_index)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.s_selected_drive = ""
        Me.Close()
    End Sub

    Private Sub frmSelectUSBdisk_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

End Class
