''' <summary>
''' Holds the playlist maker's shared state and helpers. It has tables of event titles and target
''' names indexed by the event_files enum, and a message buffer that joins lines with CRLF. It also
''' provides round-up division, little-endian 1-, 2- and 4-byte reads and writes on byte arrays, and
''' updates for the two progress bars on frmPlaylistMaker. getHz reduces a sample rate by halving.
''' </summary>
Module modPlaylist
    Public fChanged As Boolean = False
    Public g_ok As Boolean = False
    Private g_message As String = ""

#Region "playlist event table"
    ''' <summary>
    ''' event_count is the number of events, so arrays declared with upper bound event_count - 1
    ''' hold one slot per event, four in all.
    ''' </summary>
    Public Enum event_files
        event_poweron = 0
        event_batteryover
        event_batterylow
        event_noinput
        event_count
    End Enum

    Public list_event_files(event_files.event_count - 1) As String
    Public event_title(event_files.event_count - 1) As String
    Public event_target_files(event_files.event_count - 1) As String
    Public Sub SetEventFile(ByVal index As event_files, ByVal S As String)
        list_event_files(index) = S
    End Sub
    Public Sub ClearEventFiles()
        For i As Integer = 0 To event_files.event_count - 1
            list_event_files(i) = ""
        Next i
    End Sub
    ''' <summary>
    ''' Must run before event_title or event_target_files are read; until then their entries are
    ''' Nothing.
    ''' </summary>
    Public Sub Init_event()
        event_title(event_files.event_poweron) = "Power On"
        event_title(event_files.event_batteryover) = "Battery Over"
        event_title(event_files.event_batterylow) = "Battery Low"
        event_title(event_files.event_noinput) = "No Input"

        event_target_files(event_files.event_poweron) = "poweron"
        event_target_files(event_files.event_batteryover) = "battover"
        event_target_files(event_files.event_batterylow) = "battlow"
        event_target_files(event_files.event_noinput) = "noinput"
    End Sub
#End Region

#Region "message table"
    Public Sub ClearMessage()
        g_message = ""
    End Sub
    ''' <summary>
    ''' Empty strings are ignored and CRLF is only inserted between lines, so AddMessage("a"),
    ''' AddMessage(""), AddMessage("b") gives "a" CRLF "b" with no leading or trailing separator.
    ''' </summary>
    Public Sub AddMessage(ByVal S As String)
        If S <> "" Then
            If g_message <> "" Then
                g_message += vbCrLf
            End If
            g_message += S
        End If
    End Sub
    Public Function GetMessage() As String
        Return g_message
    End Function
#End Region

#Region "functions"
    ''' <summary>
    ''' Returns how many align_value units are needed to cover s, rounding up: s=10, align=4 gives 2
    ''' with remainder 2, so 3. An align_value of 0 throws inside the Try and yields 0.
    ''' </summary>
    Public Function get_aligned_value(ByVal s As ULong, ByVal align_value As ULong) As ULong
        Dim v As ULong = 0
        Try
            v = s \ align_value
            If (s Mod align_value) <> 0 Then
                v += 1
            End If
        Catch ex As Exception
        End Try
        Return v
    End Function
#End Region

#Region "raw data access"
    ''' <summary>
    ''' An index outside the array is caught and read as 0 instead of throwing.
    ''' </summary>
    Public Function get_byte(ByRef D() As Byte, ByVal p As ULong) As ULong
        Dim ret As ULong = 0
        Try
            ret = D(p)
        Catch ex As Exception
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Little-endian: bytes 0x34 at p and 0x12 at p+1 give 0x1234.
    ''' </summary>
    Public Function get_2byte(ByRef D() As Byte, ByVal p As ULong) As ULong
        Dim v As ULong = 0
        v = v Or get_byte(D, p)
        v = v Or (get_byte(D, p + 1) * 256)
        Return v
    End Function
    ''' <summary>
    ''' Combines the low 16 bits at p with the high 16 bits at p+2, also little-endian.
    ''' </summary>
    Public Function get_4byte(ByRef D() As Byte, ByVal p As ULong) As ULong
        Dim v As ULong = 0
        v = v Or get_2byte(D, p)
        v = v Or (get_2byte(D, p + 2) * &H10000)
        Return v
    End Function

    ''' <summary>
    ''' A write outside the array is silently dropped.
    ''' </summary>
    Public Sub set_byte(ByRef D() As Byte, ByVal p As ULong, ByVal v As Byte)
        Try
            D(p) = v
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Writes the low byte first, so 0x1234 stores 0x34 at p and 0x12 at p+1; bits above 16 are
    ''' discarded.
    ''' </summary>
    Public Sub set_2byte(ByRef D() As Byte, ByVal p As ULong, ByVal v As ULong)
        set_byte(D, p, v Mod 256)
        set_byte(D, p + 1, (v \ 256) Mod 256)
    End Sub
    ''' <summary>
    ''' Only the lower 32 bits of v are stored.
    ''' </summary>
    Public Sub set_4byte(ByRef D() As Byte, ByVal p As ULong, ByVal v As ULong)
        set_2byte(D, p, v Mod &H10000)
        set_2byte(D, p + 2, (v \ &H10000) Mod &H10000)
    End Sub

#End Region

    ''' <summary>
    ''' A max of zero or less keeps the current Maximum, and a negative i keeps the current Value.
    ''' The bar is hidden only when both are negative, as in progress(-1, -1). DoEvents lets the
    ''' form repaint during long loops.
    ''' </summary>
    Public Sub progress(ByVal i As Integer, ByVal max As Integer)
        With frmPlaylistMaker.prog
            .Minimum = 0
            If max > 0 Then
                .Maximum = max
            End If
            If i >= 0 Then
                .Value = i
            End If
            If i < 0 And max < 0 Then
                .Visible = False
            Else
                .Visible = True
            End If
            .Refresh()
        End With
        My.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Advances the bar relative to its current value rather than setting it.
    ''' </summary>
    Public Sub progress_step(ByVal i As Integer)
        With frmPlaylistMaker.prog
            .Value = .Value + i
            .Refresh()
        End With
        My.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Same rules as progress, applied to the second bar prog2.
    ''' </summary>
    Public Sub progress2(ByVal i As Integer, ByVal max As Integer)
        With frmPlaylistMaker.prog2
            .Minimum = 0
            If max > 0 Then
                .Maximum = max
            End If
            If i >= 0 Then
                .Value = i
            End If
            If i < 0 And max < 0 Then
                .Visible = False
            Else
                .Visible = True
            End If
            .Refresh()
        End With
        My.Application.DoEvents()
    End Sub
    Public Sub progress2_step(ByVal i As Integer)
        With frmPlaylistMaker.prog2
            .Value = .Value + i
            .Refresh()
        End With
        My.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Halves current_Hz until it is at or below max_hz. If that drops it under 8000, the last
    ''' halving is undone, so the result can exceed max_hz. For example, max 16000 with 44100 gives
    ''' 22050, then 11025. Max 5000 with 11025 gives 5512, which is below 8000, so the result is
    ''' 11025.
    ''' </summary>
    Public Function getHz(ByVal max_hz As Long, ByVal current_Hz As Long) As Long
        Dim ret As Long = current_Hz
        Dim temp As Long = current_Hz
        While ret > max_hz
            temp = ret
            ret = ret / 2
        End While
        If ret < current_Hz Then
            If ret < 8000 Then
                ret = temp
            End If
        End If
        Return ret
    End Function


End Module
