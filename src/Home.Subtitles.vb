Imports System.ComponentModel
Imports System.IO
Imports System.Threading

Partial Public Class Home
#Region "DELEGATES"
    ''' <summary>
    ''' Signatures must match the subs they wrap so those subs can pass themselves to Invoke.
    ''' </summary>
    Private Delegate Sub lblStatus_ModifyText_D(ByVal lbl As Label, ByVal str As String)
    Private Delegate Sub FormComponent_SetNotAccessible_D(ByVal FormComponent As Object)
    Private Delegate Sub FormComponent_SetAccessible_D(ByVal FormComponent As Object)
#End Region

    Private Event updt_Delegate_DoWork_Download(ByVal lbl As Label, ByVal str As String)

    Private Sub btn_BrowseLocation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_BrowseLocation.Click
        Dim oFolder As New FolderBrowserDialog
        If oFolder.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
        txtLoc.Text = oFolder.SelectedPath
    End Sub

    Private Sub btnCheckLink_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCheckLink.Click
        Dim Video_Check As String
        Dim numberOfSubs As Integer
        Dim listOfSubs = New List(Of String)
        Video_Check = FindAbsLocation(txtVideoUrl.Text)
        If Video_Check Is Nothing Then
            MessageBox.Show("No Source Found with a valid extension. Do you have the correct link?")
        Else
            ' When a video is found the handler stops here; the subtitle search below runs only
            ' when no source was found.
            MessageBox.Show("Video Found. Click 'Start Transfer' to Download.")
            Exit Sub
        End If

        'Check for Subtitles and add them to the list for user to verify
        listOfSubs = FindSubtitles()
        numberOfSubs = listOfSubs.Count
        If listOfSubs.Count = 0 Then
            MessageBox.Show("No Subtitles Found. continue?")
            btnGo.Enabled = True
            Exit Sub
        End If
        'loop and put subtitles to listbox so user can review list of selected subs
        'enable transfer button
        btnGo.Enabled = True
        For Each Line As String In listOfSubs
            lbSubtitles.Items.Add(Line)
        Next
        MessageBox.Show("Found " & numberOfSubs & " Subtitles")
    End Sub

    Private Sub btnGo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGo.Click
        RemoveHandler bw.RunWorkerCompleted, AddressOf bw_DoneDownload
        AddHandler bw.RunWorkerCompleted, AddressOf bw_DoneDownload

        'Disable Fields
        FormComponent_SetNotAccessible(pbGo)
        FormComponent_SetNotAccessible(btnGo)
        FormComponent_SetNotAccessible(txtLoc)
        FormComponent_SetNotAccessible(btn_BrowseLocation)

        'register delegate between bw_DoWorkDownload() and lblStatus_ModifyText_D()

        RemoveHandler bw.DoWork, AddressOf bw_DoWorkDownload
        AddHandler bw.DoWork, AddressOf bw_DoWorkDownload

        'Begin Worker Work; the folder and the links are read here, on the thread that owns them

        bw.RunWorkerAsync({txtLoc.Text, lbSubtitles.Items.Cast(Of Object).ToArray()})
    End Sub

    Private Sub btnAddSubtitles_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddSubtitles.Click

        ' The video link box doubles as the entry box for subtitle links; it is cleared for the
        ' next one.
        lbSubtitles.Items.Add(txtVideoUrl.Text)
        txtVideoUrl.Clear()
    End Sub

    Private Sub llInfo_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles llInfo.LinkClicked
        MessageBox.Show("Please follow the following steps:" & vbNewLine & _
                        "1. Find the video you would like to download (Note: The video MUST end in .mp4 or .avi)." & vbNewLine & _
                        "2. Find the link that would allow you to download that video (Firefox: Middle-Click, then Copy Link Location." & vbNewLine & _
                        "3. Paste that link into the text box and click 'Check Link'")
    End Sub

#Region "Link Functions"
    ''' <summary>
    ''' The link's absolute address when it points at an .mp4 or .avi file, else Nothing.
    ''' </summary>
    Private Function FindAbsLocation(ByVal link As String) As String
        Dim address As Uri = Nothing
        If Not Uri.TryCreate(link.Trim, UriKind.Absolute, address) Then Return Nothing
        Select Case Path.GetExtension(address.AbsolutePath).ToLower
            Case ".mp4", ".avi"
                Return address.AbsoluteUri
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads the page in txtVideoUrl and returns the absolute address of each .srt link, in page
    ''' order; the list is empty when the text is not an absolute address.
    ''' </summary>
    Private Function FindSubtitles() As List(Of String)
        Dim page As Uri = Nothing
        Dim found As New List(Of String)
        If Not Uri.TryCreate(txtVideoUrl.Text.Trim, UriKind.Absolute, page) Then Return found
        Dim links = System.Text.RegularExpressions.Regex.Matches(RiceviPagina(page.AbsoluteUri), "href\s*=\s*[""']([^""']+\.srt)[""']", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
        For Each link As System.Text.RegularExpressions.Match In links
            found.Add(New Uri(page, link.Groups(1).Value).AbsoluteUri)
        Next
        Return found
    End Function

    ''' <summary>
    ''' The folder with a trailing "\", as CmdFBpath_Click makes it.
    ''' </summary>
    Private Function FixDir(ByVal path As String) As String
        If Not path.EndsWith("\") Then path = path & "\"
        Return path
    End Function

    ''' <summary>
    ''' Downloads the address into the file and returns when it is done; a file already there is
    ''' replaced.
    ''' </summary>
    Private Shared Sub Static_DownloadFile(ByVal address As String, ByVal file As String)
        Using client As New Net.WebClient
            client.DownloadFile(address, file)
        End Using
    End Sub
#End Region

#Region "Worker Events"

    Private Sub bw_DoWorkDownload(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        ''register delegate between lblStatus_ModifyText_D() and updt_Delegate_DoWork_Download()

        RemoveHandler updt_Delegate_DoWork_Download, AddressOf lblStatus_ModifyText
        AddHandler updt_Delegate_DoWork_Download, AddressOf lblStatus_ModifyText

        ''register delegate between txtLogBox_ModifyText_D() and updt_Delegate_DoWork_Download() 
        ''to show that current file is being downloaded if the actual file is being downloaded

        RemoveHandler updt_Delegate_DoWork_Download, AddressOf txtLogBox_ModifyText
        AddHandler updt_Delegate_DoWork_Download, AddressOf txtLogBox_ModifyText

        ''call a delegate for lblStatus_ModifyText
        RaiseEvent updt_Delegate_DoWork_Download(lblStatus, "Downloading...")

        Dim ThisSub As String
        Dim FileLoc As String
        Dim SubLoc As String
        Dim CurrentSubtitle As Integer
        Dim SubtitleFile As String


        ' Errors are shown here and passed on, so bw_DoneDownload does not report "Download
        ' Finished." after a failure.
        Try
            'Set File location
            FileLoc = FixDir(e.Argument(0))

            'Put Subtitles in correct location
            SubLoc = FileLoc & "Subtitles" & "\"
            ' Dir returns an empty string when the folder is absent, so the subtitle folder is
            ' created only on the first run.
            If Dir(SubLoc, FileAttribute.Directory).Length = 0 Then MkDir(SubLoc)

            CurrentSubtitle = 1
            For Each ListEntry As Object In e.Argument(1)
                ThisSub = ListEntry.ToString
                ' Files are named by position in the list, starting at 1, so the third entry is
                ' saved as Subtitles\3.srt; an existing file of that name is overwritten or fails
                ' according to Static_DownloadFile.
                SubtitleFile = SubLoc & CurrentSubtitle & ".srt"
                Static_DownloadFile(ThisSub, SubtitleFile)
                CurrentSubtitle = CurrentSubtitle + 1
            Next

            'download each subtitle to new location, called "Subtitles"

        Catch ex As Exception
            MessageBox.Show("ERROR: " & ex.ToString)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' BackgroundWorker raises this on the thread that started it, so the calls below run directly
    ''' without Invoke.
    ''' </summary>
    Private Sub bw_DoneDownload(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)
        FormComponent_SetAccessible(pbGo)
        FormComponent_SetAccessible(btnGo)
        FormComponent_SetAccessible(txtLoc)
        FormComponent_SetAccessible(btn_BrowseLocation)

        If e.Error Is Nothing Then MessageBox.Show("Download Finished.")
    End Sub

#End Region

#Region "Form Property Change Functions (Which have a Delegate to run on a different thread)"
    Private Sub lblStatus_ModifyText(ByVal lbl As Label, ByVal str As String)
        ' Called from the worker thread, this re-enters itself on the UI thread through Invoke,
        ' which waits until the update is done.
        If lbl.InvokeRequired Then
            'attempt to call this same sub on the thread that owns this control
            'ex Invoke(delegate_name, parameters)

            lbl.Invoke(New lblStatus_ModifyText_D(AddressOf lblStatus_ModifyText), New Object() {lbl, str})
        Else
            'this is the thread that owns this control.
            If lbl.Name <> "lblStatus" Then Return
            lblStatus.Text = str
        End If

    End Sub

    Private Sub txtLogBox_ModifyText(ByVal lbl As Label, ByVal str As String)
        ' Like lblStatus_ModifyText, a call from the worker thread re-enters on the UI thread.
        If txtLogBox.InvokeRequired Then
            txtLogBox.Invoke(New lblStatus_ModifyText_D(AddressOf txtLogBox_ModifyText), New Object() {lbl, str})
        Else
            txtLogBox.AppendText(str & vbNewLine)
        End If
    End Sub

    Private Sub FormComponent_SetNotAccessible(ByVal FormComponent As Object)
        ' FormComponent is Object, so these calls are late bound and need Option Strict off in
        ' this file.
        If FormComponent.InvokeRequired Then
            FormComponent.Invoke(New FormComponent_SetNotAccessible_D(AddressOf FormComponent_SetNotAccessible), New Object() {FormComponent})
        Else
            FormComponent.Visible = False
        End If
    End Sub

    Private Sub FormComponent_SetAccessible(ByVal FormComponent As Object)
        If FormComponent.InvokeRequired Then
            FormComponent.Invoke(New FormComponent_SetAccessible_D(AddressOf FormComponent_SetAccessible), New Object() {FormComponent})
        Else
            FormComponent.Visible = True
        End If
    End Sub
#End Region
End Class
