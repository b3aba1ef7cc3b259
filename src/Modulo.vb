' Runs a small download manager built on five WebClient slots, with a waiting queue and the rows
' of a list view as the shared record of each download. GODOWNLOADER adds a row to ListPX and then
' either gives the row a free slot in vettprogindex or appends its row index to vettqueue.
' CHOOSEROAD then starts the WebClient of the first slot flagged in vettwebstat. The per-slot
' progress handlers fill in the percent, size and speed columns. The completion handlers free the
' slot, re-flag it when the parallel limit allows, and call SMISTAMENTOCODA to move the queue head
' into a slot; slot and row indexes are Bytes where 255 means empty, and at most ParallelD + 1
' slots may be busy.
Imports System.Net.WebClient
Imports System.Net.WebRequest
Imports System.Net.WebResponse
Imports System.IO
Module Modulo

    ''' <summary>
    ''' Each WebClient is one download slot, and its position is the index used in the per-slot
    ''' arrays below and in the timers T0 to T4: W is slot 0, W1 is slot 1, and so on. WithEvents
    ''' lets the Handles clauses further down bind the progress and completion events of each
    ''' client.
    ''' </summary>
    Public WithEvents W As Net.WebClient = New Net.WebClient
    Public WithEvents W1 As Net.WebClient = New Net.WebClient
    Public WithEvents W2 As Net.WebClient = New Net.WebClient
    Public WithEvents W3 As Net.WebClient = New Net.WebClient
    Public WithEvents W4 As Net.WebClient = New Net.WebClient

    ''' <summary>
    ''' Interface texts looked up by index, with 40 entries numbered 0 to 39. Status cells are
    ''' compared against these texts, so vettlang(20) in column 2 is what marks a row as failed or
    ''' cancelled and makes the progress handlers leave that row alone.
    ''' </summary>
    Public vettlang(39) As String
    Public semaforo As Boolean
    ''' <summary>
    ''' While this is True, progress events only move the byte baseline and completion events only
    ''' set vettsemCL, so the list rows are left untouched.
    ''' </summary>
    Public semaforoCL As Boolean
    ''' <summary>
    ''' Per slot, True marks the slot as ready for CHOOSEROAD, which starts the lowest True slot and
    ''' clears its flag. The completion handlers set the flag again only while fewer than ParallelD
    ''' + 1 slots are flagged.
    ''' </summary>
    Public vettwebstat(4) As Boolean
    ''' <summary>
    ''' Per slot, True asks the next progress event to take a speed sample. The handler clears the
    ''' flag once the sample is taken, so each request yields one sample.
    ''' </summary>
    Public vettspeedcalc(4) As Boolean
    Public vettsemCL(4) As Boolean
    ''' <summary>
    ''' Per slot, the BytesReceived value at the previous speed sample. CHOOSEROAD resets it to 0
    ''' when a download starts, so the first sample counts from the start of the file.
    ''' </summary>
    Public vettspeedbr(4) As Long
    ''' <summary>
    ''' Per slot, the ListPX row index of the download the slot runs, or 255 when the slot is free.
    ''' Because the type is Byte, rows are limited to indexes 0 to 254, and GODOWNLOADER enforces
    ''' that limit.
    ''' </summary>
    Public vettprogindex(4) As Byte
    ''' <summary>
    ''' Waiting row indexes in arrival order, packed from index 0, with 255 filling the unused tail.
    ''' vettqueue(0) = 255 means nothing is waiting, and vettqueue(249) &lt;&gt; 255 means the queue
    ''' is full.
    ''' </summary>
    Public vettqueue(249) As Byte
    ''' <summary>
    ''' At most ParallelD + 1 slots may be busy at once, so a value of 0 allows one download and a
    ''' value of 4 allows all five.
    ''' </summary>
    Public ParallelD As Byte
    Public HTML2 As String
    Public Titleready As Boolean


    ''' <summary>
    ''' Updates the ListPX row of slot 0 from a progress event, unless that row already carries the
    ''' vettlang(20) status. The columns used are 1 for percent, 2 for status, 3 for speed and 4 for
    ''' size in MB.
    ''' </summary>
    Private Sub W_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles W.DownloadProgressChanged
        Dim xi As Byte
        xi = 0
        ' When semaforoCL is set, no row is touched, and a pending speed request only moves the
        ' baseline. The first sample after the flag clears then measures from that point.
        If semaforoCL = False Then
            If Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text <> vettlang(20) Then

                ' The cell is written only when its text changes, so events that repeat the same
                ' percentage do not rewrite the row.
                If e.ProgressPercentage & " %" <> Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(1).Text Then Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(1).Text = e.ProgressPercentage & " %"
                ' A size cell still holding "0", as GODOWNLOADER creates it, marks the first
                ' progress event for the row. The size is then filled in once and the status
                ' switches to vettlang(0).
                If Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(4).Text = "0" Then
                    ' Example: 3,670,016 total bytes gives 3670016 / 1024 / 1024 = 3.5 MB.
                    ' AwayFromZero rounds a midpoint such as 2.125 up to 2.13, where banker's
                    ' rounding would give 2.12.
                    Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(4).Text = Math.Round((e.TotalBytesToReceive / 1024) / 1024, 2, MidpointRounding.AwayFromZero)
                    Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text = vettlang(0)
                End If
                If vettspeedcalc(xi) = True Then
                    ' The speed is the byte growth since the last sample, divided by 5 and then by
                    ' 1024. Example: a baseline of 1,000,000 and BytesReceived of 2,024,000 give
                    ' 1,024,000 / 5 / 1024 = 200. The new baseline is then stored for the next
                    ' sample.
                    Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(3).Text = Math.Round((((e.BytesReceived - vettspeedbr(xi)) / 5) / 1024), 2, MidpointRounding.AwayFromZero)
                    vettspeedbr(xi) = e.BytesReceived
                    vettspeedcalc(xi) = False
                End If
            End If
        Else
            If vettspeedcalc(xi) = True Then
                vettspeedbr(xi) = e.BytesReceived
                vettspeedcalc(xi) = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs when slot 0 finishes. A download that failed or was cancelled is marked vettlang(20),
    ''' and a row is logged as completed unless its status equals vettlang(20). In that case the
    ''' slot is only freed. While semaforoCL is set, the row is left alone and vettsemCL(0)
    ''' records the completion.
    ''' </summary>
    Public Sub W_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles W.DownloadFileCompleted
        Dim xi, parallelX As Byte
        Dim itemDX As ListViewItem
        xi = 0
        If semaforoCL = False Then
            ' Stops timer T0, which CHOOSEROAD enabled when this slot started, and the next line
            ' sets the speed column to "0" because the row receives no further samples.
            Home.T0.Enabled = False
            Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(3).Text = "0"
            ' The Or operator evaluates both operands, and either an error or a cancellation is
            ' enough to mark the row with vettlang(20).
            If e.Error IsNot Nothing Or e.Cancelled Then Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text = vettlang(20)
            ' The status cell is read back rather than the event arguments, so a row that already
            ' held vettlang(20) before completion also takes the failure branch.
            If Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text <> vettlang(20) Then
                Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text = vettlang(1)
                ' The completed log gets a new row with the current UTC time, as text, in its
                ' first column, followed by the file name from column 0 of the download row.
                itemDX = Home.Controldcompleted1.ListDX.Items.Add(DateTime.UtcNow.ToString())
                itemDX.SubItems.Add(Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(0).Text)

                ' The slot is marked free before the queue is served, so that SMISTAMENTOCODA
                ' counts it as available and can place the next waiting row in it.
                vettprogindex(xi) = 255
                parallelX = 0
                ' Counts the flagged slots. This slot's own flag is False while it runs, because
                ' CHOOSEROAD cleared it, so it is not counted. Example with ParallelD = 2: if two
                ' other slots are flagged, 3 > 2 and this slot is re-flagged; if three are
                ' flagged, 3 > 3 is False and the slot stays unflagged.
                For i = 0 To 4
                    If vettwebstat(i) = True Then parallelX += 1
                Next
                If ParallelD + 1 > parallelX = True Then
                    vettwebstat(xi) = True
                End If

                ' The queue is dispatched only when it is not empty; otherwise the freed slot
                ' waits for the next call to GODOWNLOADER.
                If vettqueue(0) <> 255 Then SMISTAMENTOCODA()
            Else
                ' A failed or cancelled row takes the same release path, just without the
                ' completed status and the log entry, so the queue still advances after an error.
                vettprogindex(xi) = 255
                parallelX = 0
                For i = 0 To 4
                    If vettwebstat(i) = True Then parallelX += 1
                Next
                If ParallelD + 1 > parallelX = True Then
                    vettwebstat(xi) = True
                End If

                If vettqueue(0) <> 255 Then SMISTAMENTOCODA()
            End If
        Else
            ' Records that slot 0 finished while semaforoCL was set. The slot's row index and flag
            ' are kept exactly as they were.
            vettsemCL(xi) = True
        End If
    End Sub

    ''' <summary>
    ''' Progress handler for slot 1, working on vettprogindex(1), vettspeedcalc(1) and
    ''' vettspeedbr(1). A change to the column layout has to be made in all five progress handlers.
    ''' </summary>
    Private Sub W1_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles W1.DownloadProgressChanged
        Dim xi As Byte
        xi = 1
        If semaforoCL = False Then
            If Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text <> vettlang(20) Then
                If e.ProgressPercentage & " %" <> Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(1).Text Then Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(1).Text = e.ProgressPercentage & " %"
                If Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(4).Text = "0" Then
                    Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(4).Text = Math.Round((e.TotalBytesToReceive / 1024) / 1024, 2, MidpointRounding.AwayFromZero)
                    Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text = vettlang(0)
                End If
                If vettspeedcalc(xi) = True Then
                    Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(3).Text = Math.Round((((e.BytesReceived - vettspeedbr(xi)) / 5) / 1024), 2, MidpointRounding.AwayFromZero)
                    vettspeedbr(xi) = e.BytesReceived
                    vettspeedcalc(xi) = False
                End If
            End If
        Else
            If vettspeedcalc(xi) = True Then
                vettspeedbr(xi) = e.BytesReceived
                vettspeedcalc(xi) = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Completion handler for slot 1. It follows the same steps as slot 0, using timer T1 and index
    ''' 1 in vettprogindex, vettwebstat and vettsemCL.
    ''' </summary>
    Public Sub W1_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles W1.DownloadFileCompleted
        Dim xi, parallelX As Byte
        Dim itemDX As ListViewItem
        xi = 1
        If semaforoCL = False Then
            Home.T1.Enabled = False
            Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(3).Text = "0"
            If e.Error IsNot Nothing Or e.Cancelled Then Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text = vettlang(20)
            If Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text <> vettlang(20) Then
                Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text = vettlang(1)
                itemDX = Home.Controldcompleted1.ListDX.Items.Add(DateTime.UtcNow.ToString())
                itemDX.SubItems.Add(Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(0).Text)

                vettprogindex(xi) = 255
                parallelX = 0
                For i = 0 To 4
                    If vettwebstat(i) = True Then parallelX += 1
                Next
                If ParallelD + 1 > parallelX = True Then
                    vettwebstat(xi) = True
                End If

                If vettqueue(0) <> 255 Then SMISTAMENTOCODA()

            Else
                vettprogindex(xi) = 255
                parallelX = 0
                For i = 0 To 4
                    If vettwebstat(i) = True Then parallelX += 1
                Next
                If ParallelD + 1 > parallelX = True Then
                    vettwebstat(xi) = True
                End If

                If vettqueue(0) <> 255 Then SMISTAMENTOCODA()
            End If
        Else
            vettsemCL(xi) = True
        End If
    End Sub

    ''' <summary>
    ''' Progress handler for slot 2, following the same column rules as the slot 0 handler, with
    ''' index 2 in every per-slot array.
    ''' </summary>
    Private Sub W2_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles W2.DownloadProgressChanged
        Dim xi As Byte
        xi = 2
        If semaforoCL = False Then
            If Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text <> vettlang(20) Then
                If e.ProgressPercentage & " %" <> Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(1).Text Then Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(1).Text = e.ProgressPercentage & " %"
                If Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(4).Text = "0" Then
                    Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(4).Text = Math.Round((e.TotalBytesToReceive / 1024) / 1024, 2, MidpointRounding.AwayFromZero)
                    Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text = vettlang(0)
                End If
                If vettspeedcalc(xi) = True Then
                    Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(3).Text = Math.Round((((e.BytesReceived - vettspeedbr(xi)) / 5) / 1024), 2, MidpointRounding.AwayFromZero)
                    vettspeedbr(xi) = e.BytesReceived
                    vettspeedcalc(xi) = False
                End If
            End If
        Else
            If vettspeedcalc(xi) = True Then
                vettspeedbr(xi) = e.BytesReceived
                vettspeedcalc(xi) = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Completion handler for slot 2, with timer T2. A completion that arrives while semaforoCL is
    ''' set only records vettsemCL(2).
    ''' </summary>
    Public Sub W2_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles W2.DownloadFileCompleted
        Dim xi, parallelX As Byte
        Dim itemDX As ListViewItem
        xi = 2
        If semaforoCL = False Then
            Home.T2.Enabled = False
            Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(3).Text = "0"
            If e.Error IsNot Nothing Or e.Cancelled Then Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text = vettlang(20)
            If Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text <> vettlang(20) Then
                Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text = vettlang(1)
                itemDX = Home.Controldcompleted1.ListDX.Items.Add(DateTime.UtcNow.ToString())
                itemDX.SubItems.Add(Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(0).Text)

                vettprogindex(xi) = 255
                parallelX = 0
                For i = 0 To 4
                    If vettwebstat(i) = True Then parallelX += 1
                Next
                If ParallelD + 1 > parallelX = True Then
                    vettwebstat(xi) = True
                End If

                If vettqueue(0) <> 255 Then SMISTAMENTOCODA()
            Else
                vettprogindex(xi) = 255
                parallelX = 0
                For i = 0 To 4
                    If vettwebstat(i) = True Then parallelX += 1
                Next
                If ParallelD + 1 > parallelX = True Then
                    vettwebstat(xi) = True
                End If

                If vettqueue(0) <> 255 Then SMISTAMENTOCODA()
            End If
        Else
            vettsemCL(xi) = True
        End If
    End Sub

    ''' <summary>
    ''' Progress handler for slot 3, following the same column rules as the slot 0 handler, with
    ''' index 3 in every per-slot array.
    ''' </summary>
    Private Sub W3_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles W3.DownloadProgressChanged
        Dim xi As Byte
        xi = 3
        If semaforoCL = False Then
            If Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text <> vettlang(20) Then
                If e.ProgressPercentage & " %" <> Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(1).Text Then Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(1).Text = e.ProgressPercentage & " %"
                If Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(4).Text = "0" Then
                    Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(4).Text = Math.Round((e.TotalBytesToReceive / 1024) / 1024, 2, MidpointRounding.AwayFromZero)
                    Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text = vettlang(0)
                End If
                If vettspeedcalc(xi) = True Then
                    Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(3).Text = Math.Round((((e.BytesReceived - vettspeedbr(xi)) / 5) / 1024), 2, MidpointRounding.AwayFromZero)
                    vettspeedbr(xi) = e.BytesReceived
                    vettspeedcalc(xi) = False
                End If
            End If
        Else
            If vettspeedcalc(xi) = True Then
                vettspeedbr(xi) = e.BytesReceived
                vettspeedcalc(xi) = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Completion handler for slot 3, with timer T3. As in the other slots, the slot is freed
    ''' before SMISTAMENTOCODA runs.
    ''' </summary>
    Public Sub W3_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles W3.DownloadFileCompleted
        Dim xi, parallelX As Byte
        Dim itemDX As ListViewItem
        xi = 3
        If semaforoCL = False Then
            Home.T3.Enabled = False
            Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(3).Text = "0"
            If e.Error IsNot Nothing Or e.Cancelled Then Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text = vettlang(20)
            If Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text <> vettlang(20) Then
                Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text = vettlang(1)
                itemDX = Home.Controldcompleted1.ListDX.Items.Add(DateTime.UtcNow.ToString())
                itemDX.SubItems.Add(Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(0).Text)

                vettprogindex(xi) = 255
                parallelX = 0
                For i = 0 To 4
                    If vettwebstat(i) = True Then parallelX += 1
                Next
                If ParallelD + 1 > parallelX = True Then
                    vettwebstat(xi) = True
                End If

                If vettqueue(0) <> 255 Then SMISTAMENTOCODA()
            Else
                vettprogindex(xi) = 255
                parallelX = 0
                For i = 0 To 4
                    If vettwebstat(i) = True Then parallelX += 1
                Next
                If ParallelD + 1 > parallelX = True Then
                    vettwebstat(xi) = True
                End If

                If vettqueue(0) <> 255 Then SMISTAMENTOCODA()
            End If
        Else
            vettsemCL(xi) = True
        End If
    End Sub

    ''' <summary>
    ''' Progress handler for slot 4. In this handler the literal index 4 used for vettspeedbr has
    ''' the same value as xi.
    ''' </summary>
    Private Sub W4_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles W4.DownloadProgressChanged
        Dim xi As Byte
        xi = 4
        If semaforoCL = False Then
            If Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text <> vettlang(20) Then
                If e.ProgressPercentage & " %" <> Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(1).Text Then Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(1).Text = e.ProgressPercentage & " %"
                If Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(4).Text = "0" Then
                    Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(4).Text = Math.Round((e.TotalBytesToReceive / 1024) / 1024, 2, MidpointRounding.AwayFromZero)
                    Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text = vettlang(0)
                End If
                If vettspeedcalc(xi) = True Then
                    Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(3).Text = Math.Round((((e.BytesReceived - vettspeedbr(xi)) / 5) / 1024), 2, MidpointRounding.AwayFromZero)
                    vettspeedbr(4) = e.BytesReceived
                    vettspeedcalc(xi) = False
                End If
            End If
        Else
            If vettspeedcalc(xi) = True Then
                vettspeedbr(4) = e.BytesReceived
                vettspeedcalc(xi) = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Completion handler for slot 4, with timer T4. It uses the same release and re-flag rule as
    ''' the other slots.
    ''' </summary>
    Public Sub W4_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles W4.DownloadFileCompleted
        Dim xi, parallelX As Byte
        Dim itemDX As ListViewItem
        xi = 4
        If semaforoCL = False Then
            Home.T4.Enabled = False
            Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(3).Text = "0"
            If e.Error IsNot Nothing Or e.Cancelled Then Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text = vettlang(20)
            If Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text <> vettlang(20) Then
                Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(2).Text = vettlang(1)
                itemDX = Home.Controldcompleted1.ListDX.Items.Add(DateTime.UtcNow.ToString())
                itemDX.SubItems.Add(Home.ProgressControl1.ListPX.Items(vettprogindex(xi)).SubItems(0).Text)

                vettprogindex(xi) = 255
                parallelX = 0
                For i = 0 To 4
                    If vettwebstat(i) = True Then parallelX += 1
                Next
                If ParallelD + 1 > parallelX = True Then
                    vettwebstat(xi) = True
                End If

                If vettqueue(0) <> 255 Then SMISTAMENTOCODA()

            Else
                vettprogindex(xi) = 255
                parallelX = 0
                For i = 0 To 4
                    If vettwebstat(i) = True Then parallelX += 1
                Next
                If ParallelD + 1 > parallelX = True Then
                    vettwebstat(xi) = True
                End If

                If vettqueue(0) <> 255 Then SMISTAMENTOCODA()
            End If
        Else
            vettsemCL(xi) = True
        End If
    End Sub

    ''' <summary>
    ''' Opens the download folder in Explorer; a missing folder is ignored without a message. The folder
    ''' is handed on without its trailing "\", which Mono reads as an unfinished escape.
    ''' </summary>
    Public Sub GOFOLDER()
        If Directory.Exists(Home.TxtPathDownloads.Text) Then Process.Start("explorer.exe", Home.TxtPathDownloads.Text.TrimEnd("\"c))
    End Sub
    ''' <summary>
    ''' Starts one download. Select Case True runs only the first Case whose flag is True, so each
    ''' call starts at most one slot, the lowest-numbered flagged one, and does nothing when no flag
    ''' is set. The chosen slot's flag is cleared and its row is found through vettprogindex, giving
    ''' the file name from column 0 and the URL from column 6. The status becomes vettlang(2),
    ''' column 7 records the slot number, the slot's timer is enabled and the byte baseline is
    ''' reset. The save path is TxtPathDownloads.Text and the name joined with no separator added.
    ''' </summary>
    Public Sub CHOOSEROAD()
        Dim fileurl, filename As String
        Select Case True
            Case vettwebstat(0)
                vettwebstat(0) = False
                filename = Home.ProgressControl1.ListPX.Items(vettprogindex(0)).SubItems(0).Text
                fileurl = Home.ProgressControl1.ListPX.Items(vettprogindex(0)).SubItems(6).Text
                Home.ProgressControl1.ListPX.Items(vettprogindex(0)).SubItems(2).Text = vettlang(2)
                Home.ProgressControl1.ListPX.Items(vettprogindex(0)).SubItems(7).Text = "0"
                Home.T0.Enabled = True
                vettspeedbr(0) = 0
                ' DownloadFileAsync returns at once, and the progress and completion events arrive
                ' later through the W handlers above.
                W.DownloadFileAsync(New Uri(fileurl), Home.TxtPathDownloads.Text & filename)
            Case vettwebstat(1)
                vettwebstat(1) = False
                filename = Home.ProgressControl1.ListPX.Items(vettprogindex(1)).SubItems(0).Text
                fileurl = Home.ProgressControl1.ListPX.Items(vettprogindex(1)).SubItems(6).Text
                Home.ProgressControl1.ListPX.Items(vettprogindex(1)).SubItems(2).Text = vettlang(2)
                Home.ProgressControl1.ListPX.Items(vettprogindex(1)).SubItems(7).Text = "1"
                Home.T1.Enabled = True
                vettspeedbr(1) = 0
                W1.DownloadFileAsync(New Uri(fileurl), Home.TxtPathDownloads.Text & filename)
            Case vettwebstat(2)
                vettwebstat(2) = False
                filename = Home.ProgressControl1.ListPX.Items(vettprogindex(2)).SubItems(0).Text
                fileurl = Home.ProgressControl1.ListPX.Items(vettprogindex(2)).SubItems(6).Text
                Home.ProgressControl1.ListPX.Items(vettprogindex(2)).SubItems(2).Text = vettlang(2)
                Home.ProgressControl1.ListPX.Items(vettprogindex(2)).SubItems(7).Text = "2"
                Home.T2.Enabled = True
                vettspeedbr(2) = 0
                W2.DownloadFileAsync(New Uri(fileurl), Home.TxtPathDownloads.Text & filename)
            Case vettwebstat(3)
                vettwebstat(3) = False
                filename = Home.ProgressControl1.ListPX.Items(vettprogindex(3)).SubItems(0).Text
                fileurl = Home.ProgressControl1.ListPX.Items(vettprogindex(3)).SubItems(6).Text
                Home.ProgressControl1.ListPX.Items(vettprogindex(3)).SubItems(2).Text = vettlang(2)
                Home.ProgressControl1.ListPX.Items(vettprogindex(3)).SubItems(7).Text = "3"
                Home.T3.Enabled = True
                vettspeedbr(3) = 0
                W3.DownloadFileAsync(New Uri(fileurl), Home.TxtPathDownloads.Text & filename)

            Case vettwebstat(4)
                vettwebstat(4) = False
                filename = Home.ProgressControl1.ListPX.Items(vettprogindex(4)).SubItems(0).Text
                fileurl = Home.ProgressControl1.ListPX.Items(vettprogindex(4)).SubItems(6).Text
                Home.ProgressControl1.ListPX.Items(vettprogindex(4)).SubItems(2).Text = vettlang(2)
                Home.ProgressControl1.ListPX.Items(vettprogindex(4)).SubItems(7).Text = "4"
                Home.T4.Enabled = True
                vettspeedbr(4) = 0
                W4.DownloadFileAsync(New Uri(fileurl), Home.TxtPathDownloads.Text & filename)
        End Select
    End Sub
    ''' <summary>
    ''' Moves the head of vettqueue into a free slot when the busy count allows it, shifts the rest
    ''' of the queue one place forward, and calls CHOOSEROAD. The callers check vettqueue(0)
    ''' &lt;&gt; 255 before calling; the method itself does not check.
    ''' </summary>
    Public Sub SMISTAMENTOCODA()
        Dim index1, index2, parallelX As Byte
        parallelX = 0

        ' A slot is busy when it holds a row index. Example: with ParallelD = 1 and two busy
        ' slots, 2 >= 2, so the queue head keeps waiting.
        For i = 0 To 4
            If vettprogindex(i) <> 255 Then parallelX += 1
        Next

        If parallelX >= ParallelD + 1 Then Exit Sub

        ' Scans the slots from 0 for the first free one. The loop has no upper bound of its own,
        ' so it depends on a free slot existing among 0 to 4, which the count check above ensures
        ' while ParallelD is at most 4.
        index2 = 255
        index1 = 0
        Do Until index2 <> 255
            If vettprogindex(index1) = 255 Then
                index2 = index1
            Else
                index1 += 1
            End If
        Loop


        vettprogindex(index2) = vettqueue(0)
        ' Takes the head off the queue and slides each following entry one place forward until it
        ' meets an empty place or the end of the array. Example: [7, 9, 12, 255, ...] becomes [9,
        ' 12, 255, ...] once row 7 has moved to the slot.
        index1 = 1
        vettqueue(index1 - 1) = 255
        Do
            If vettqueue(index1) <> 255 Then
                vettqueue(index1 - 1) = vettqueue(index1)
                vettqueue(index1) = 255
            End If
            index1 += 1
        Loop Until index1 > 249 OrElse vettqueue(index1) = 255
        ' CHOOSEROAD starts whichever slot is currently flagged in vettwebstat, if there is one.
        CHOOSEROAD()
    End Sub

    ''' <summary>
    ''' Entry point for a new download of the file named id from FinalURL, with LastUrl kept in
    ''' column 5. With Rdb1 checked, the file is fetched by the slots in this module. With Rdb2
    ''' checked, the URL is handed to the program in TxtDownloaderPath. With neither checked,
    ''' nothing happens.
    ''' </summary>
    Public Sub GODOWNLOADER(ByVal id As String, ByVal FinalURL As String, ByVal LastUrl As String)
        Dim cont, cont2, index1, index2 As Byte
        If Home.Rdb1.Checked = True Then
            ' Row indexes are held as Byte, with 255 as the free marker, and the queue has 250
            ' places, so no row is added past index 254 or to a full queue.
            If Home.ProgressControl1.ListPX.Items.Count >= 255 Or vettqueue(249) <> 255 Then
                MsgBox(vettlang(34), MsgBoxStyle.Exclamation)
            ElseIf Directory.Exists(Home.TxtPathDownloads.Text) Then
                ' A file that already exists under the same name is replaced only after the user
                ' answers Yes to vettlang(4). The new-file branch and the Yes branch build the
                ' same row.
                If File.Exists(Home.TxtPathDownloads.Text & id) = False Then
                    Home.CmdMnDownload.BackColor = Color.MistyRose
                    ' Row columns: 0 is the file name, 1 percent, 2 status, 3 speed, 4 size (the
                    ' "0" here tells the progress handler that the size is not known yet), 5
                    ' LastUrl, 6 FinalURL and 7 the slot number.
                    Dim a As String() = New String() {id, "0%", vettlang(2), "0", "0", LastUrl, FinalURL, "0"}
                    Dim itemx As New ListViewItem(a)
                    Home.ProgressControl1.ListPX.Items.Add(itemx)
                    cont2 = 0
                    For i = 0 To 4
                        If vettprogindex(i) <> 255 Then cont2 += 1
                    Next
                    ' The row just added is the last one in the list, so its index is Count - 1.
                    cont = Home.ProgressControl1.ListPX.Items.Count - 1
                    ' At the limit, the row is marked vettlang(23) and its index goes into the
                    ' first empty queue place. That place exists because a full queue was refused
                    ' above, and appending keeps the queue packed from 0.
                    If cont2 >= ParallelD + 1 Then
                        Home.ProgressControl1.ListPX.Items(cont).SubItems(2).Text = vettlang(23)
                        index2 = 255
                        index1 = 0
                        Do Until index2 <> 255
                            If vettqueue(index1) = 255 Then
                                index2 = index1
                            Else
                                index1 += 1
                            End If
                        Loop
                        vettqueue(index2) = cont
                    Else
                        ' Below the limit, the row goes into the first free slot among 0 to
                        ' ParallelD, and CHOOSEROAD is then called.
                        index2 = 255
                        index1 = 0
                        Do Until index2 <> 255 Or index1 > ParallelD
                            If vettprogindex(index1) = 255 Then
                                index2 = index1
                            Else
                                index1 += 1
                            End If
                        Loop
                        vettprogindex(index2) = cont


                        CHOOSEROAD()
                    End If
                Else
                    ' Any answer other than Yes leaves the list and the queue unchanged.
                    Select Case MsgBox(vettlang(4), MsgBoxStyle.YesNo + MsgBoxStyle.Question)

                        Case MsgBoxResult.Yes
                            Home.CmdMnDownload.BackColor = Color.MistyRose
                            Dim a As String() = New String() {id, "0%", vettlang(2), "0", "0", LastUrl, FinalURL, "0"}
                            Dim itemx As New ListViewItem(a)
                            Home.ProgressControl1.ListPX.Items.Add(itemx)

                            cont2 = 0
                            For i = 0 To 4
                                If vettprogindex(i) <> 255 Then cont2 += 1
                            Next
                            cont = Home.ProgressControl1.ListPX.Items.Count - 1
                            If cont2 >= ParallelD + 1 Then
                                Home.ProgressControl1.ListPX.Items(cont).SubItems(2).Text = vettlang(23)
                                index2 = 255
                                index1 = 0
                                Do Until index2 <> 255
                                    If vettqueue(index1) = 255 Then
                                        index2 = index1
                                    Else
                                        index1 += 1
                                    End If
                                Loop
                                vettqueue(index2) = cont
                            Else
                                index2 = 255
                                index1 = 0
                                Do Until index2 <> 255 Or index1 > ParallelD
                                    If vettprogindex(index1) = 255 Then
                                        index2 = index1
                                    Else
                                        index1 += 1
                                    End If
                                Loop
                                vettprogindex(index2) = cont

                                CHOOSEROAD()
                            End If
                    End Select
                End If
            Else
                MsgBox(vettlang(5), MsgBoxStyle.Critical)
            End If
        ElseIf Home.Rdb2.Checked = True Then
            ' An empty downloader path does nothing, and no message is shown.
            If Home.TxtDownloaderPath.Text <> "" Then
                Select Case True
                    ' Select Case True runs the first Case whose expression is True. Only links
                    ' containing "youtube" are changed; any other link is passed on as is.
                    Case FinalURL.Contains("youtube")
                        ' The video id is the text after the first "v=" in LastUrl, up to the next
                        ' "&". Example: "...watch?v=abc123&list=x" gives "abc123", and
                        ' "&title=abc123" is appended to FinalURL. When LastUrl has no "v=",
                        ' IndexOf returns -1 and only the first character is removed.
                        id = LastUrl
                        Dim pos As Integer
                        pos = id.IndexOf("v=")
                        pos = pos + 2
                        id = id.Remove(0, pos)
                        If id.Contains("&") Then
                            pos = id.IndexOf("&")
                            id = id.Remove(pos)
                        End If
                        FinalURL = FinalURL & "&title=" & id
                End Select
                ' FinalURL is passed as the whole argument string for the external program.
                Process.Start(Home.TxtDownloaderPath.Text, FinalURL)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Turns a page title into a usable file name and changes the caller's variable in place
    ''' through ByRef. HTML entities and percent escapes become characters, characters that Windows
    ''' does not allow in file names are replaced, and long names are shortened. The order of the
    ''' replacements matters, because later steps depend on earlier ones.
    ''' </summary>
    Public Sub TITLEFIX(ByRef id As String)
        id = id.Replace("&#39;", "'")
        id = id.Replace("&quot;", "'")
        id = id.Replace("&ecirc;", "ê")
        ' "&amp;" is replaced before the bare "amp;", so a full entity becomes a single "&"
        ' instead of "&&".
        id = id.Replace("&amp;", "&")
        id = id.Replace("amp;", "&")
        ' Carriage returns are removed, while line feeds are left as they are.
        id = id.Replace(vbCr, "")
        ' Single percent escapes are mapped one by one to the characters listed here, and any
        ' escape not listed stays as literal text.
        id = id.Replace("%5B", "[")
        id = id.Replace("%28", "(")
        id = id.Replace("%29", ")")
        id = id.Replace("%5D", "]")
        id = id.Replace("%27", "'")
        id = id.Replace("%C0", "À")
        id = id.Replace("%C1", "Á")
        id = id.Replace("%C2", "Â")
        id = id.Replace("%C3", "Ã")
        id = id.Replace("%C4", "Ä")
        id = id.Replace("%C5", "Å")
        id = id.Replace("%C6", "Æ")
        id = id.Replace("%C7", "Ç")
        id = id.Replace("%C8", "È")
        id = id.Replace("%C9", "É")
        id = id.Replace("%CA", "Ê")
        id = id.Replace("%CB", "Ë")
        id = id.Replace("%CC", "Ì")
        id = id.Replace("%CD", "Í")
        id = id.Replace("%CE", "Î")
        id = id.Replace("%CF", "Ï")
        id = id.Replace("%D0", "Ð")
        id = id.Replace("%D1", "Ñ")
        id = id.Replace("%D2", "Ò")
        id = id.Replace("%D3", "Ó")
        id = id.Replace("%D4", "Ô")
        id = id.Replace("%D5", "Õ")
        id = id.Replace("%D6", "Ö")
        id = id.Replace("%D8", "Ø")
        id = id.Replace("%D9", "Ù")
        id = id.Replace("%DA", "Ú")
        id = id.Replace("%DB", "Û")
        id = id.Replace("%DC", "Ü")
        id = id.Replace("%DD", "Ý")
        id = id.Replace("%DE", "Þ")
        id = id.Replace("%DF", "ß")
        id = id.Replace("%E0", "à")
        id = id.Replace("%E1", "á")
        id = id.Replace("%E2", "â")
        id = id.Replace("%E3", "ã")
        id = id.Replace("%E4", "ä")
        id = id.Replace("%E5", "å")
        id = id.Replace("%E6", "æ")
        id = id.Replace("%E7", "ç")
        id = id.Replace("%E8", "è")
        id = id.Replace("%E9", "é")
        id = id.Replace("%EA", "ê")
        id = id.Replace("%EB", "ë")
        id = id.Replace("%EC", "ì")
        id = id.Replace("%ED", "í")
        id = id.Replace("%EE", "î")
        id = id.Replace("%EF", "ï")
        id = id.Replace("%F0", "ð")
        id = id.Replace("%F1", "ñ")
        id = id.Replace("%F2", "ò")
        id = id.Replace("%F3", "ó")
        id = id.Replace("%F4", "ô")
        id = id.Replace("%F5", "õ")
        id = id.Replace("%F6", "ö")
        id = id.Replace("%F8", "ø")
        id = id.Replace("%F9", "ù")
        id = id.Replace("%FA", "ú")
        id = id.Replace("%FB", "û")
        id = id.Replace("%FC", "ü")
        id = id.Replace("%FD", "ý")
        id = id.Replace("%FE", "þ")
        id = id.Replace("%FF", "ÿ")
        id = id.Replace("%2C", ",")
        id = id.Replace("%26", "&")
        id = id.Replace("Â%A9", "©")
        ' Two-part escapes reach this point half decoded: the %D0 and %D1 replacements above have
        ' already turned their first part into "Ð" or "Ñ". For example, "%D0%97" is now "Ð%97" and
        ' is matched in that form, so these blocks must run after the single escapes. The same
        ' holds for "Â%A9", whose first part came from %C2.
        If id.Contains("Ð%") Then
            id = id.Replace("Ð%97", "З")
            id = id.Replace("Ð%9D", "Н")
            id = id.Replace("Ð%9B", "Л")
            id = id.Replace("Ð%9E", "О")
            id = id.Replace("Ð%A4", "Ф")
            id = id.Replace("Ð%A1", "С")
            id = id.Replace("Ð%9F", "П")
            id = id.Replace("Ð%91", "Б")
            id = id.Replace("Ð%A2", "Т")
            id = id.Replace("Ð%9A", "К")
            id = id.Replace("Ð%92", "В")
            id = id.Replace("Ð%AE", "Ю")
            id = id.Replace("Ð%A0", "Р")
            id = id.Replace("Ð%A5", "Х")
            id = id.Replace("Ð%93", "Г")
            id = id.Replace("Ð%96", "Ж")
            id = id.Replace("Ð%A7", "Ч")
            id = id.Replace("Ð%94", "Д")
            id = id.Replace("Ð%90", "А")
            id = id.Replace("Ð%AA", "Ъ")
            id = id.Replace("Ð%9C", "М")
            id = id.Replace("Ð%A8", "Ш")
            id = id.Replace("Ð%A9", "Щ")
            id = id.Replace("Ð%98", "И")
            id = id.Replace("Ð%99", "Й")
            id = id.Replace("Ð%81", "Ё")
            id = id.Replace("Ð%95", "Е")
            id = id.Replace("Ð%AD", "Э")
            id = id.Replace("Ð%A6", "Ц")
            id = id.Replace("Ð%AF", "Я")
            id = id.Replace("Ð%AB", "Ы")
            id = id.Replace("Ð%A3", "У")
            id = id.Replace("Ð%9A", "К")
        End If
        ' The lower-case letters listed here use both lead characters, so either marker opens this
        ' block.
        If id.Contains("Ð%") Or id.Contains("Ñ%") Then
            id = id.Replace("Ð%B0", "а")
            id = id.Replace("Ð%BF", "п")
            id = id.Replace("Ð%B8", "и")
            id = id.Replace("Ñ%81", "с")
            id = id.Replace("Ñ%8C", "ь")
            id = id.Replace("Ð%BE", "о")
            id = id.Replace("Ñ%82", "т")
            id = id.Replace("Ð%BB", "л")
            id = id.Replace("Ð%BA", "к")
            id = id.Replace("Ð%BD", "н")
            id = id.Replace("Ð%B2", "в")
            id = id.Replace("Ð%B5", "е")
            id = id.Replace("Ð%B3", "г")
            id = id.Replace("Ð%B9", "й")
            id = id.Replace("Ð%BC", "м")
            id = id.Replace("Ñ%8B", "ы")
            id = id.Replace("Ñ%86", "ц")
            id = id.Replace("Ð%B7", "з")
            id = id.Replace("Ñ%80", "р")
            id = id.Replace("Ñ%87", "ч")
            id = id.Replace("Ñ%8F", "я")
            id = id.Replace("Ñ%89", "щ")
            id = id.Replace("Ñ%83", "у")
            id = id.Replace("Ñ%86", "ц")
            id = id.Replace("Ñ%84", "ф")
            id = id.Replace("Ñ%91", "ё")
            id = id.Replace("Ð%B6", "ж")
            id = id.Replace("Ð%B1", "б")
            id = id.Replace("Ñ%88", "ш")
            id = id.Replace("Ñ%85", "х")
            id = id.Replace("Ð%B4", "д")
            id = id.Replace("Ñ%8A", "ъ")
            id = id.Replace("Ñ%8D", "э")
        End If
        ' Characters that Windows does not allow in file names become "_", and double quotes,
        ' whether plain or written as %22, become an apostrophe.
        id = id.Replace("?", "_")
        id = id.Replace("<", "_")
        id = id.Replace(">", "_")
        id = id.Replace(":", "_")
        id = id.Replace("*", "_")
        id = id.Replace("\", "_")
        id = id.Replace("/", "_")
        id = id.Replace("|", "_")
        id = id.Replace("""", "'")
        id = id.Replace("%22", "'")

        ' A name over 245 characters keeps its first 245 characters and its last four, 249 in all.
        ' Example: a 300-character name ending in ".mp4" becomes its first 245 characters followed
        ' by ".mp4".
        If id.Length > 245 Then
            Dim ext As String
            ext = id.Substring(id.Length - 4)
            id = id.Substring(0, 245)
            id = id & ext
        End If
    End Sub
    ''' <summary>
    ''' Fetches the update page, reads a version label and a build number from it, and shows
    ''' vettlang(19) with the label when that number exceeds the value 5 set here. Only a
    ''' WebException is caught, so a page in another shape can throw from the parsing below.
    ''' </summary>
    Public Sub CHKNewUPDATES() 'Controllo aggiornamenti
        Dim HTML As String
        Dim version As String
        Dim x As Integer
        Dim curlatc As Byte
        Dim currentversion As Byte
        currentversion = 5
        ' Without a connection to the update page there is nothing to announce.
        Try
            HTML = RiceviPagina("http://updates.example/vdeoboxdownloader/checkforupdates.html")
        Catch ex As Net.WebException
            Exit Sub
        End Try
        ' Parsing skips past the first ":", takes the label up to the next "<", drops the label
        ' plus four more characters, and reads up to the next "<". Example: "Version:2.1<br>6</p>"
        ' gives the label "2.1", then "6</p>", then 6, and 6 > 5 shows the message.
        x = HTML.IndexOf(":") + 1
        HTML = HTML.Remove(0, x)
        x = HTML.IndexOf("<")
        version = HTML.Substring(0, x)
        HTML = HTML.Remove(0, x + 4)
        x = HTML.IndexOf("<")
        ' Text that does not convert to a value in the Byte range throws here.
        curlatc = HTML.Remove(x)
        If curlatc > currentversion Then
            MsgBox(vettlang(19) & version, MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Downloads a page synchronously and returns its body decoded as UTF-8. The request gives up
    ''' after 30000 ms and sends a fixed user-agent string. A failed request throws a WebException
    ''' to the caller, and CHKNewUPDATES catches it.
    ''' </summary>
    Public Function RiceviPagina(ByVal INDIRIZZO As String) As String
        Dim consenso As String = ""
        Dim header As System.IO.Stream = Nothing
        Dim h As Net.WebResponse = Nothing
        Dim lettore As IO.StreamReader = Nothing
        Dim cx As Net.HttpWebRequest
        cx = CType(Net.WebRequest.Create(INDIRIZZO), Net.HttpWebRequest)
        cx.Timeout = 30000
        cx.UserAgent = "UserAgent"
        h = cx.GetResponse()
        header = h.GetResponseStream()
        ' The whole body is read into memory before the stream and the response are closed.
        lettore = New IO.StreamReader(header, System.Text.Encoding.UTF8)
        consenso = lettore.ReadToEnd()
        header.Close()
        cx.GetResponse().Close()
        h.Close()
        cx = Nothing

        Return (consenso)

    End Function


End Module
