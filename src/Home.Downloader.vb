' Drives the main window of a downloader. At load it restores settings and the finished-downloads
' list, and on close it writes both back. It turns a pasted page address into one or more direct
' media links, and it manages the order, cancellation and parallel slot count of the download
' list. CmdDownload_Click fetches pages with RiceviPagina and cuts fields out of them with IndexOf
' and Remove; hosts with several formats fill two combo boxes that pair up by index, and
' CmdDownload02_Click later reads the chosen pair plus the page kept in HTML2 to build a file
' name, while single-result hosts go straight to TITLEFIX and then GODOWNLOADER. One host is
' handled by navigating WB2 and reading its address in WB2_DocumentTitleChanged. The queue
' handlers share semaforoCL, vettsemCL, vettprogindex, vettqueue and vettwebstat with the
' completion handlers, and they clear semaforoCL before they replay pending completions.
Partial Public Class Home
    Dim WBHTMLchoose As String
    ''' <summary>
    ''' Normalized address from the last CmdDownload_Click. It is passed as the third argument to
    ''' GODOWNLOADER, and one host branch reads its path to build a content address.
    ''' </summary>
    Dim LastUrl As String
    ''' <summary>
    ''' Set once vettlang(8) has been shown by WB2_DocumentTitleChanged, so that message appears at
    ''' most once per request. CmdDownload_Click resets it to False for every new address.
    ''' </summary>
    Dim notmetacafe As Boolean
    ''' <summary>
    ''' Saves state on close. config.ini gets one line of twelve fields joined by ",#@,", and
    ''' dlog.ini gets one line per row of the finished-downloads list. Home_Load reads both files
    ''' back by position, so any change to the field order here must be made there too. Both writers
    ''' pass False, so each file is replaced rather than appended to.
    ''' </summary>
    Private Sub Home_FormClosing(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.FormClosing
        Dim strin As String
        Dim save As String = ""
        ' Each Case compares its condition with True, so the first checked option wins. If neither
        ' option is checked, save stays empty and the mode field is written blank.
        Select Case True
            Case Rdb1.Checked = True
                save = "1"
            Case Rdb2.Checked = True
                save = "2"
        End Select
        ' Field order: mode, downloader path, downloads folder, language index, parallel count
        ' text, widths of progress columns 0 to 5, update flag as True or False. Example:
        ' 1,#@,C:\dm.exe,#@,D:\dl\,#@,0,#@,3,#@,200,#@,60,#@,90,#@,70,#@,80,#@,150,#@,True.
        ' Columns 6 and 7 are not saved, because Home_Load forces them to zero width.
        save = save & ",#@," & TxtDownloaderPath.Text & ",#@," & TxtPathDownloads.Text & ",#@," & _
            CmbLang.SelectedIndex & ",#@," & TxtParallel.Text & ",#@," & ProgressControl1.ListPX.Columns(0).Width & ",#@," & _
            ProgressControl1.ListPX.Columns(1).Width & ",#@," & ProgressControl1.ListPX.Columns(2).Width & ",#@," & _
            ProgressControl1.ListPX.Columns(3).Width & ",#@," & ProgressControl1.ListPX.Columns(4).Width & ",#@," & _
            ProgressControl1.ListPX.Columns(5).Width & ",#@," & ChkUpdt.Checked
        ' Written next to the executable. Home_Load opens this same path without first checking
        ' that it exists.
        strin = Application.StartupPath & "\config.ini"
        Dim writer As New System.IO.StreamWriter(strin, False)
        writer.Write(save)
        writer.Flush()
        writer.Close()

        save = ""
        ' save is reused for each row. Each written line holds the item text, the separator and
        ' the text of the item's first subitem, which is the layout Home_Load splits on the first
        ' separator.
        strin = Application.StartupPath & "\dlog.ini"
        Dim writer2 As New System.IO.StreamWriter(strin, False)
        Dim x As Integer
        For x = 0 To Controldcompleted1.ListDX.Items.Count - 1
            save = Controldcompleted1.ListDX.Items(x).Text & ",#@," & Controldcompleted1.ListDX.Items(x).SubItems(1).Text
            writer2.WriteLine(save)
        Next
        writer2.Flush()
        writer2.Close()
    End Sub
    ''' <summary>
    ''' Restores saved state in a fixed order. The language names come first so that the stored
    ''' index can select one. Then config.ini, the panel layout and dlog.ini are read, the queue
    ''' arrays and parallel slots are set up, and the optional update check runs last. config.ini
    ''' must hold all twelve fields in the order Home_FormClosing writes them, because every field
    ''' is found by position.
    ''' </summary>
    Private Sub Home_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These names must match the .lang files in the startup folder, since
        ' CmbLang_SelectedIndexChanged opens <name>.lang. Their order here defines what the saved
        ' language index means.
        CmbLang.Items.Add("English")
        CmbLang.Items.Add("Español")
        CmbLang.Items.Add("Français")
        CmbLang.Items.Add("Italiano")

        Dim reader As New System.IO.StreamReader(Application.StartupPath & "\config.ini")
        Dim riga As String
        Dim lung As Byte
        Dim temp As String

        ' The loop overwrites riga on every pass, so only the last line of config.ini is parsed.
        Do While (Not reader.EndOfStream)
            riga = reader.ReadLine()
        Loop
        reader.Close()
        reader = Nothing

        ' Each field is cut the same way. lung is the separator's position, Substring(0, lung) is
        ' the field, and Remove(0, lung + 4) drops the field plus the four-character separator.
        ' Example: "2,#@,C:\x.exe,#@,..." gives temp "2" and leaves "C:\x.exe,#@,...". lung is a
        ' Byte, so each separator has to start within the first 255 characters of the remaining
        ' text.
        lung = riga.IndexOf(",#@,")
        temp = riga.Substring(0, lung)
        Select Case temp
            Case "1"
                Rdb1.Checked = True
            Case "2"
                Rdb2.Checked = True
            ' A stored 3 also selects Rdb1, so loading only ever produces the two radio states
            ' that Home_FormClosing can write back.
            Case "3"
                Rdb1.Checked = True
        End Select
        riga = riga.Remove(0, lung + 4)

        lung = riga.IndexOf(",#@,")
        TxtDownloaderPath.Text = riga.Substring(0, lung)
        riga = riga.Remove(0, lung + 4)

        lung = riga.IndexOf(",#@,")
        TxtPathDownloads.Text = riga.Substring(0, lung)
        riga = riga.Remove(0, lung + 4)

        lung = riga.IndexOf(",#@,")
        ' The text is converted to an index implicitly. Changing SelectedIndex raises
        ' CmbLang_SelectedIndexChanged, which fills vettlang from the chosen .lang file and
        ' relabels the form before Home_Load continues.
        CmbLang.SelectedIndex = riga.Substring(0, lung)
        riga = riga.Remove(0, lung + 4)

        lung = riga.IndexOf(",#@,")
        TxtParallel.Text = riga.Substring(0, lung)
        riga = riga.Remove(0, lung + 4)

        lung = riga.IndexOf(",#@,")
        ' The six widths are restored in the order they were saved. Columns 6 and 7 are set
        ' separately further down.
        ProgressControl1.ListPX.Columns(0).Width = riga.Substring(0, lung)
        riga = riga.Remove(0, lung + 4)

        lung = riga.IndexOf(",#@,")
        ProgressControl1.ListPX.Columns(1).Width = riga.Substring(0, lung)
        riga = riga.Remove(0, lung + 4)

        lung = riga.IndexOf(",#@,")
        ProgressControl1.ListPX.Columns(2).Width = riga.Substring(0, lung)
        riga = riga.Remove(0, lung + 4)

        lung = riga.IndexOf(",#@,")
        ProgressControl1.ListPX.Columns(3).Width = riga.Substring(0, lung)
        riga = riga.Remove(0, lung + 4)

        lung = riga.IndexOf(",#@,")
        ProgressControl1.ListPX.Columns(4).Width = riga.Substring(0, lung)
        riga = riga.Remove(0, lung + 4)

        lung = riga.IndexOf(",#@,")
        ProgressControl1.ListPX.Columns(5).Width = riga.Substring(0, lung)
        riga = riga.Remove(0, lung + 4)


        ' Whatever follows the eleventh separator is the update flag. Only the exact text True, as
        ' Boolean.ToString writes it, checks the box; any other text clears it.
        temp = riga
        Select Case temp
            Case "True"
                ChkUpdt.Checked = True
            Case Else
                ChkUpdt.Checked = False
        End Select


        ' The option and download panels share one position. The panel buttons show one at a time
        ' by toggling Visible.
        GBOptions.Location = New System.Drawing.Point(138, 27)
        GBDownload.Location = New System.Drawing.Point(138, 27)
        Controldcompleted1.Size = New System.Drawing.Size(643, 166)
        Controldcompleted1.Location = New System.Drawing.Point(7, 12)

        ' Khaki marks the active tab button. CmdTabD_Click and CmdTabDing_Click swap this color
        ' with WhiteSmoke.
        CmdTabDing.BackColor = Color.Khaki

        Dim lungdir As Byte

        ' Rebuilds the finished-downloads list from dlog.ini, reversing the write in
        ' Home_FormClosing. The text before the first separator becomes the item and everything
        ' after it becomes its first subitem. Example: "a.mp4,#@,D:\dl\" gives item a.mp4 with
        ' subitem D:\dl\. Every line needs a separator within its first 255 characters, because
        ' lungdir is a Byte.
        Dim readerdir As New System.IO.StreamReader(Application.StartupPath & "\dlog.ini")
        Dim rigadir As String
        Do While (Not readerdir.EndOfStream)
            rigadir = readerdir.ReadLine()

            lungdir = rigadir.IndexOf(",#@,")
            Dim scriviliDX As ListViewItem = Controldcompleted1.ListDX.Items.Add(rigadir.Substring(0, lungdir))
            rigadir = rigadir.Remove(0, lungdir + 4)

            scriviliDX.SubItems.Add(rigadir)

        Loop
        readerdir.Close()
        readerdir = Nothing

        ' Limits CmdOFdm's file picker to executables, which is the kind of path stored in
        ' TxtDownloaderPath.
        OFdm.Filter = "Download manager executable|*.exe"

        ' LastUrl starts empty and is set by each CmdDownload_Click. notmetacafe starts False, so
        ' the WB2 message can be shown.
        LastUrl = ""
        notmetacafe = False

        ' semaforoCL starts False. CmdUpQ, CmdDownQ and CmdClearCompleted raise it only while they
        ' rewrite the progress list.
        semaforoCL = False
        ' ParallelD is the highest slot index in use, one less than the spinner value. For
        ' example, 3 parallel downloads give ParallelD 2, which means slots 0 to 2. The loops
        ' below cover slots 0 to 4, so the value is expected to stay between 1 and 5.
        ParallelD = CByte(TxtParallel.Value - 1)

        ' TxtParallel was set from config.ini above, which has already raised
        ' TxtParallel_ValueChanged and enabled this button. Disabling it here makes the loaded
        ' value count as already applied.
        CmdParallelOK.Enabled = False

        TxtLastURL.Text = ""
        ' Columns 6 and 7 stay hidden at zero width. Cmdcanceldown_Click reads column 7's text as
        ' a slot digit from 0 to 4.
        ProgressControl1.ListPX.Columns(6).Width = 0
        ProgressControl1.ListPX.Columns(7).Width = 0

        ' 255 marks an empty entry. vettprogindex holds one row index per slot, and vettqueue
        ' holds row indexes packed from position 0 and ended by the first 255
        ' (CmdClearCompleted_Click walks it that way). Real row indexes therefore have to stay
        ' below 255.
        Dim i As Byte
        For i = 0 To 4
            vettprogindex(i) = 255
        Next
        For i = 0 To 249
            vettqueue(i) = 255
        Next
        ' Slots 0 to ParallelD are switched on and the rest off. Example: ParallelD 2 turns on
        ' slots 0, 1 and 2 and turns off 3 and 4; with ParallelD 4 the second loop is skipped.
        For i = 0 To ParallelD
            vettwebstat(i) = True
        Next
        If ParallelD < 4 Then
            For i = ParallelD + 1 To 4
                vettwebstat(i) = False
            Next
        End If
        ' The update check runs last, after the language strings and all settings are loaded.
        If ChkUpdt.Checked = True Then
            CHKNewUPDATES()
        End If
    End Sub
    ''' <summary>
    ''' Turns the typed address into download links. The first Select Case picks a host branch by
    ''' substring, trying them in order, so an address that matches two tests takes the earlier one.
    ''' Branches that find several formats fill CmbChooseDownload (labels) and CmbChooseDownloadURL
    ''' (links) in step, so item n of one pairs with item n of the other, and leave the choice to
    ''' CmdDownload02_Click. Branches that find one file set nomedef (file name) and scansionedef
    ''' (link), and the second Select Case passes them to GODOWNLOADER. A new host must be placed
    ''' correctly in both Selects.
    ''' </summary>
    Private Sub CmdDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDownload.Click

        ' An empty box shows vettlang(7). An address shorter than seven characters jumps to Done
        ' with no message.
        If TxtURL.Text = "" Then GoTo EmptyAddress

        If TxtURL.Text.Length >= 7 Then
            If Not TxtURL.Text.StartsWith("http://") And Not TxtURL.Text.StartsWith("https://") Then
                TxtURL.Text = "http://" + TxtURL.Text
            End If
        Else
            GoTo Done
        End If

        Dim URLC As String = TxtURL.Text

        ' LastUrl and TxtLastURL keep the normalized address, for GODOWNLOADER and for display.
        LastUrl = URLC

        TxtLastURL.Text = LastUrl

        ' Both combos and CmdDownload02 are reset before any branch runs, so a failed lookup
        ' leaves nothing from the previous address selectable.
        CmbChooseDownload.Items.Clear()
        CmbChooseDownload.Text = ""
        Dim nomedef As String = ""
        CmbChooseDownloadURL.Items.Clear()
        CmbChooseDownload.Enabled = False
        CmdDownload02.Enabled = False

        ' Re-arms the once-per-request message in WB2_DocumentTitleChanged.
        notmetacafe = False

        Dim scansione, scansionedef, risu As String
        scansione = ""
        ' HTML2 is emptied so that CmdDownload02_Click does not read a previous address's page.
        ' The branches that list choices store their fetched page in it.
        HTML2 = ""
        scansionedef = ""

        Dim inizio, temppos As Single
        Dim riga, ext, qual As String
        Dim lung As Integer

        Select Case True
            ' YouTube: the page's stream map is a comma-separated list with one percent-encoded
            ' entry per format. Each entry that contains fpoq is rebuilt into a link from three
            ' parts: its base address, a fixed list of query parameters and its signature. Its
            ' itag decides the label.
            Case URLC.Contains("youtube.com")

                scansione = RiceviPagina(URLC)
                HTML2 = scansione

                ' Moves 14 characters past the start of stream_map" (the 11-character marker plus
                ' 3 more), then keeps only the text up to the next double quote.
                inizio = scansione.IndexOf("stream_map""") + 14
                scansione = scansione.Remove(0, inizio)

                lung = scansione.IndexOf(""""c)
                scansione = scansione.Remove(lung)

                ' Decoding order matters. %25 is turned into % first, so %253A becomes %3A and
                ' then : a few steps later. The last %25 pass repeats the first one on the result.
                scansione = scansione.Replace("%25", "%")
                scansione = scansione.Replace("%3A", ":")
                scansione = scansione.Replace("%2F", "/")
                scansione = scansione.Replace("%3F", "?")
                scansione = scansione.Replace("%3D", "=")
                scansione = scansione.Replace("%26", "&")
                scansione = scansione.Replace("\u0026", "&")
                ' Both spellings become &signature=, so the later search for signature= finds the
                ' value whichever form the entry used. The second Replace catches a bare sig= that
                ' had no & in front of it.
                scansione = scansione.Replace("&sig=", "&signature=")
                scansione = scansione.Replace("sig=", "&signature=")
                scansione = scansione.Replace("%25", "%")

                ' Each pass takes the text up to the next comma as one entry, or the whole
                ' remainder if no comma is left. The loop runs while the remainder still contains
                ' fpoq, so entries after the last such one are not read.
                Do
                    If scansione.Contains(",") Then
                        inizio = scansione.IndexOf(",")
                        scansionedef = scansione.Substring(0, inizio)
                        scansione = scansione.Remove(0, inizio + 1)
                    Else
                        scansionedef = scansione
                        scansione = ""
                    End If

                    ' Only entries containing fpoq become choices. Other entries add nothing to
                    ' either combo, which keeps the two lists paired.
                    If scansionedef.Contains("fpoq") Then

                        riga = scansionedef

                        temppos = riga.IndexOf("http://")
                        ext = riga.Remove(0, temppos)

                        inizio = ext.IndexOf("?") + 1
                        ext = ext.Remove(inizio)

                        scansionedef = ext


                        ' Every parameter below is copied the same way, whether it follows & or ?.
                        ' The value runs from after name= to the next &, or to the end of the
                        ' entry. source goes straight after the base's ?, so it has no leading &;
                        ' each later parameter is added as &name=value. A parameter missing from
                        ' the entry is left out.
                        If riga.Contains("&source=") Then
                            temppos = riga.IndexOf("&source=") + 8
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "source=" + ext
                        ElseIf riga.Contains("?source=") Then
                            temppos = riga.IndexOf("?source=") + 8
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "source=" + ext
                        End If

                        ' Same pattern for factor and for every block after it. The order of these
                        ' blocks fixes the order of parameters in the built link.
                        If riga.Contains("&factor=") Then
                            temppos = riga.IndexOf("&factor=") + 8
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&factor=" + ext
                        ElseIf riga.Contains("?factor=") Then
                            temppos = riga.IndexOf("?factor=") + 8
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&factor=" + ext
                        End If

                        If riga.Contains("&algorithm=") Then
                            temppos = riga.IndexOf("&algorithm=") + 11
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&algorithm=" + ext
                        ElseIf riga.Contains("?algorithm=") Then
                            temppos = riga.IndexOf("?algorithm=") + 11
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&algorithm=" + ext
                        End If

                        If riga.Contains("&burst=") Then
                            temppos = riga.IndexOf("&burst=") + 7
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&burst=" + ext
                        ElseIf riga.Contains("?burst=") Then
                            temppos = riga.IndexOf("?burst=") + 7
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&burst=" + ext
                        End If

                        ' ipbits, and each parameter after it, is looked up in riga, the whole
                        ' untouched entry, so earlier extractions do not affect these searches.
                        If riga.Contains("&ipbits=") Then
                            temppos = riga.IndexOf("&ipbits=") + 8
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&ipbits=" + ext
                        ElseIf riga.Contains("?ipbits=") Then
                            temppos = riga.IndexOf("?ipbits=") + 8
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&ipbits=" + ext
                        End If

                        If riga.Contains("&ratebypass=") Then
                            temppos = riga.IndexOf("&ratebypass=") + 12
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&ratebypass=" + ext
                        ElseIf riga.Contains("?ratebypass=") Then
                            temppos = riga.IndexOf("?ratebypass=") + 12
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&ratebypass=" + ext
                        End If

                        If riga.Contains("&sparams=") Then
                            temppos = riga.IndexOf("&sparams=") + 9
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&sparams=" + ext
                        ElseIf riga.Contains("?sparams=") Then
                            temppos = riga.IndexOf("?sparams=") + 9
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&sparams=" + ext
                        End If

                        If riga.Contains("&ip=") Then
                            temppos = riga.IndexOf("&ip=") + 4
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&ip=" + ext
                        ElseIf riga.Contains("?ip=") Then
                            temppos = riga.IndexOf("?ip=") + 4
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&ip=" + ext
                        End If

                        If riga.Contains("&key=") Then
                            temppos = riga.IndexOf("&key=") + 5
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&key=" + ext
                        ElseIf riga.Contains("?key=") Then
                            temppos = riga.IndexOf("?key=") + 5
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&key=" + ext
                        End If

                        If riga.Contains("&upn=") Then
                            temppos = riga.IndexOf("&upn=") + 5
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&upn=" + ext
                        ElseIf riga.Contains("?upn=") Then
                            temppos = riga.IndexOf("?upn=") + 5
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&upn=" + ext
                        End If

                        If riga.Contains("&fexp=") Then
                            temppos = riga.IndexOf("&fexp=") + 6
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&fexp=" + ext
                        ElseIf riga.Contains("?fexp=") Then
                            temppos = riga.IndexOf("?fexp=") + 6
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&fexp=" + ext
                        End If

                        If riga.Contains("&cp=") Then
                            temppos = riga.IndexOf("&cp=") + 4
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&cp=" + ext
                        ElseIf riga.Contains("?cp=") Then
                            temppos = riga.IndexOf("?cp=") + 4
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&cp=" + ext
                        End If

                        If riga.Contains("&sver=") Then
                            temppos = riga.IndexOf("&sver=") + 6
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&sver=" + ext
                        ElseIf riga.Contains("?sver=") Then
                            temppos = riga.IndexOf("?sver=") + 6
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&sver=" + ext
                        End If

                        If riga.Contains("&mt=") Then
                            temppos = riga.IndexOf("&mt=") + 4
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&mt=" + ext
                        ElseIf riga.Contains("?mt=") Then
                            temppos = riga.IndexOf("?mt=") + 4
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&mt=" + ext
                        End If

                        If riga.Contains("&expire=") Then
                            temppos = riga.IndexOf("&expire=") + 8
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&expire=" + ext
                        ElseIf riga.Contains("?expire=") Then
                            temppos = riga.IndexOf("?expire=") + 8
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&expire=" + ext
                        End If

                        If riga.Contains("&id=") Then
                            temppos = riga.IndexOf("&id=") + 4
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&id=" + ext
                        ElseIf riga.Contains("?id=") Then
                            temppos = riga.IndexOf("?id=") + 4
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&id=" + ext
                        End If

                        If riga.Contains("&mv=") Then
                            temppos = riga.IndexOf("&mv=") + 4
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&mv=" + ext
                        ElseIf riga.Contains("?mv=") Then
                            temppos = riga.IndexOf("?mv=") + 4
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&mv=" + ext
                        End If

                        If riga.Contains("&ms=") Then
                            temppos = riga.IndexOf("&ms=") + 4
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&ms=" + ext
                        ElseIf riga.Contains("?ms=") Then
                            temppos = riga.IndexOf("?ms=") + 4
                            ext = riga.Remove(0, temppos)

                            If ext.Contains("&") Then
                                temppos = ext.IndexOf("&")
                                ext = ext.Remove(temppos)
                            End If

                            scansionedef = scansionedef + "&ms=" + ext
                        End If

                        ' Unlike the other parameters, itag is always read. It comes from &itag=
                        ' or, failing that, from ?itag=, and the entry must have an & after it.
                        ' Example: ...&itag=22&ip=... gives 22.
                        If riga.Contains("&itag=") Then
                            temppos = riga.IndexOf("&itag=") + 6
                            ext = riga.Remove(0, temppos)

                            temppos = ext.IndexOf("&")
                            ext = ext.Remove(temppos)
                        Else
                            temppos = riga.IndexOf("?itag=") + 6
                            ext = riga.Remove(0, temppos)

                            temppos = ext.IndexOf("&")
                            ext = ext.Remove(temppos)
                        End If
                        scansionedef = scansionedef + "&itag=" + ext

                        ' qual keeps the itag code, because ext is reused for the file extension
                        ' chosen below.
                        qual = ext

                        ' Maps the itag to an extension and a label. Codes not listed fall to .flv
                        ' with the label ???. Example: 22 gives .mp4 and 720p, shown in the combo
                        ' as ".mp4   || 720p".
                        Select Case qual
                            Case "5"
                                ext = ".flv"
                                nomedef = "240p"
                            Case "34"
                                ext = ".flv"
                                nomedef = "360p"
                            Case "35"
                                ext = ".flv"
                                nomedef = "480p"
                            Case "6"
                                ext = ".flv"
                                nomedef = "270p"
                            Case "120"
                                ext = ".flv"
                                nomedef = "720p"

                            Case "139"
                                ext = ".mp4"
                                nomedef = "???p"
                            Case "140"
                                ext = ".mp4"
                                nomedef = "???p"
                            Case "141"
                                ext = ".mp4"
                                nomedef = "???p"
                            Case "160"
                                ext = ".mp4"
                                nomedef = "144p"
                            Case "18"
                                ext = ".mp4"
                                nomedef = "360p"
                            Case "134"
                                ext = ".mp4"
                                nomedef = "360p"
                            Case "135"
                                ext = ".mp4"
                                nomedef = "480p"
                            Case "22"
                                ext = ".mp4"
                                nomedef = "720p"
                            Case "136"
                                ext = ".mp4"
                                nomedef = "720p"
                            Case "37"
                                ext = ".mp4"
                                nomedef = "1080p"
                            Case "137"
                                ext = ".mp4"
                                nomedef = "1080p"
                            Case "38"
                                ext = ".mp4"
                                nomedef = "3072p"
                            Case "82"
                                ext = ".mp4"
                                nomedef = "360p 3D"
                            Case "83"
                                ext = ".mp4"
                                nomedef = "240p 3D"
                            Case "84"
                                ext = ".mp4"
                                nomedef = "720p 3D"
                            Case "85"
                                ext = ".mp4"
                                nomedef = "520p 3D"

                            Case "43"
                                ext = ".webm"
                                nomedef = "360p"
                            Case "44"
                                ext = ".webm"
                                nomedef = "480p"
                            Case "45"
                                ext = ".webm"
                                nomedef = "720p"
                            Case "46"
                                ext = ".webm"
                                nomedef = "1080p"
                            Case "100"
                                ext = ".webm"
                                nomedef = "360p 3D"
                            Case "101"
                                ext = ".webm"
                                nomedef = "360p 3D"
                            Case "102"
                                ext = ".webm"
                                nomedef = "720p 3D"

                            Case "13"
                                ext = ".3gp"
                                nomedef = "144p"
                            Case "17"
                                ext = ".3gp"
                                nomedef = "144p"
                            Case "36"
                                ext = ".3gp"
                                nomedef = "240p"

                            Case Else
                                ext = ".flv"
                                nomedef = "???"
                        End Select

                        ' The label is the extension, three spaces, ||, a space and the
                        ' resolution. For googlevideo.com links, CmdDownload02_Click takes
                        ' everything before the first space as the extension.
                        CmbChooseDownload.Items.Add(ext & "   || " & nomedef)

                        ' Copies "signature=value" up to the next & or the end. It is appended
                        ' last, with its own &.
                        inizio = riga.IndexOf("signature=")
                        ext = riga.Remove(0, inizio)

                        If ext.Contains("&") Then
                            inizio = ext.IndexOf("&")
                            ext = ext.Remove(inizio)
                        Else
                            ' The signature is the entry's last parameter and runs to its end, so
                            ' ext stays as it is.
                        End If

                        scansionedef = scansionedef + "&" + ext

                        ' Added in the same pass as its label, so both combos keep the same count
                        ' and order.
                        CmbChooseDownloadURL.Items.Add(scansionedef)
                    End If
                Loop While scansione.Contains("fpoq")

                ' Index 0 of both combos is preselected and CmdDownload02 is enabled. Setting
                ' index 0 needs at least one fpoq entry to have been listed.
                CmbChooseDownload.SelectedIndex = 0
                CmbChooseDownloadURL.SelectedIndex = 0
                CmbChooseDownload.Enabled = True
                CmdDownload02.Enabled = True

            ' Dailymotion: the video id is cut from the address, and the embed page is fetched and
            ' kept in HTML2 for the title lookup in CmdDownload02_Click. A page containing
            ' \/route\/ is reported as not downloadable. Otherwise, each _url value between
            ' "stream_h264 and "paywall becomes one choice.
            Case URLC.Contains("dailymotion.")

                ext = URLC

                ' The video id is the path after /video/ up to the first underscore, if any, and it
                ' is fetched through the embed page. Example: "/video/x1ab2c_title" gives "x1ab2c".
                inizio = ext.IndexOf("/video/") + 7
                ext = ext.Remove(0, inizio)
                If ext.Contains("_") Then
                    inizio = ext.IndexOf("_")
                    ext = ext.Remove(inizio)
                End If

                scansione = RiceviPagina("https://www.dailymotion.com/embed/video/" + ext)
                HTML2 = scansione

                ' The stream section runs from "stream_h264 up to the first "paywall after it.
                If Not scansione.Contains("\/route\/") Then
                    inizio = scansione.IndexOf("""stream_h264")
                    scansione = scansione.Remove(0, inizio)

                    ' The +1 keeps the opening quote of "paywall, so the _url search only sees the
                    ' stream section.
                    inizio = scansione.IndexOf("""paywall") + 1
                    scansione = scansione.Remove(inizio)

                    Do
                        ' +7 skips _url plus the three characters after it (closing quote, colon,
                        ' opening quote). The value runs to the next double quote, and its \/
                        ' escapes become /.
                        inizio = scansione.IndexOf("_url") + 7
                        scansione = scansione.Remove(0, inizio)

                        lung = scansione.IndexOf(""""c)
                        scansionedef = scansione.Remove(lung)
                        scansionedef = scansionedef.Replace("\/", "/")

                        ' Values containing ull, are not listed, and nothing is added to either
                        ' combo for them.
                        If Not scansionedef.Contains("ull,") Then

                            ' The extension is the four characters before the first ?. Example:
                            ' .../x.mp4?auth=1 gives .mp4.
                            lung = scansionedef.IndexOf("?") - 4
                            ext = scansionedef.Substring(lung, 4)

                            ' Quality is read from the frame size embedded in the link. The tests
                            ' run in order and the first match wins.
                            Select Case True
                                Case scansionedef.Contains("512x384")
                                    qual = "380p"
                                Case scansionedef.Contains("320x240")
                                    qual = "240p"
                                Case scansionedef.Contains("848x480")
                                    qual = "480p"
                                Case scansionedef.Contains("1280x720")
                                    qual = "720p"
                                Case scansionedef.Contains("x1080/")
                                    qual = "1080p"
                            End Select

                            CmbChooseDownload.Items.Add(ext & "   || " & qual)
                            CmbChooseDownloadURL.Items.Add(scansionedef)

                        End If
                    Loop While scansione.Contains("_url")

                    CmbChooseDownload.SelectedIndex = 0
                    CmbChooseDownloadURL.SelectedIndex = 0
                    CmbChooseDownload.Enabled = True
                    CmdDownload02.Enabled = True

                Else
                    MsgBox("Not downloadable video", MsgBoxStyle.Information)
                End If

            ' vk.com: the address must be an embed snippet containing src="...". The player
            ' address between the quotes is fetched and kept in HTML2, which the md_title lookup
            ' in CmdDownload02_Click reads.
            Case URLC.Contains("vk.com")

                ext = URLC
                If ext.Contains("src=") Then

                    ' +5 skips src=" so that the player address starts at index 0. It then runs to
                    ' the next double quote.
                    inizio = ext.IndexOf("src=") + 5
                    ext = ext.Remove(0, inizio)

                    inizio = ext.IndexOf(""""c)
                    ext = ext.Remove(inizio)
                    scansione = RiceviPagina(ext)
                    HTML2 = scansione

                    ' Links lie between "hash2" and ";jpg=". Each one runs from "http:" to "&amp".
                    inizio = scansione.IndexOf("hash2")
                    scansione = scansione.Remove(0, inizio)

                    inizio = scansione.IndexOf(";jpg=")
                    scansione = scansione.Remove(inizio)

                    Do
                        ' Each link starts at http: and ends before &amp. The cut part is removed
                        ' from the front so the next pass finds the next link, and the loop runs
                        ' while another http: remains.
                        inizio = scansione.IndexOf("http:")
                        scansione = scansione.Remove(0, inizio)

                        lung = scansione.IndexOf("&amp")
                        scansionedef = scansione.Remove(lung)
                        scansione = scansione.Remove(0, lung)


                        ' The extension is four characters starting at the last dot. Example:
                        ' .../clip.720.mp4 gives .mp4. The quality tag is found in the same link;
                        ' .720. gives 720p.
                        inizio = scansionedef.LastIndexOf(".")
                        ext = scansionedef.Substring(inizio, 4)

                        Select Case True
                            Case scansionedef.Contains(".360.")
                                qual = "360p"
                            Case scansionedef.Contains(".240.")
                                qual = "240p"
                            Case scansionedef.Contains(".480.")
                                qual = "480p"
                            Case scansionedef.Contains(".720.")
                                qual = "720p"
                            Case scansionedef.Contains(".1080.")
                                qual = "1080p"
                        End Select

                        CmbChooseDownload.Items.Add(ext & "   || " & qual)

                        CmbChooseDownloadURL.Items.Add(scansionedef)
                    Loop While scansione.Contains("http:")

                    ' Index 0 preselected and the download button enabled, as in the other listing
                    ' branches.
                    CmbChooseDownload.SelectedIndex = 0
                    CmbChooseDownloadURL.SelectedIndex = 0
                    CmbChooseDownload.Enabled = True
                    CmdDownload02.Enabled = True

                Else
                    MsgBox("Paste embed code!", MsgBoxStyle.Information)
                End If

            ' veoh.com: offers up to two choices, an optional ipodUrl link followed by the
            ' previewUrl link. Nothing is listed when previewUrl is absent from the page.
            Case URLC.Contains("veoh.com")
                scansione = RiceviPagina(URLC)
                HTML2 = scansione

                If scansione.Contains("previewUrl") Then

                    ' The offsets +10 here and +13 below skip the key plus its closing quote,
                    ' colon and opening quote. When ipodUrl is present the page is trimmed past
                    ' it, so previewUrl is then searched only in the text that follows.
                    If scansione.Contains("ipodUrl") Then
                        inizio = scansione.IndexOf("ipodUrl") + 10
                        scansione = scansione.Remove(0, inizio)

                        inizio = scansione.IndexOf(""""c)
                        scansionedef = scansione.Remove(inizio)
                        ' JSON escapes are undone by deleting every backslash in the link.
                        scansionedef = scansionedef.Replace("\", "")

                        CmbChooseDownload.Items.Add(".mp4" & "   || " & "ipod quality")

                        CmbChooseDownloadURL.Items.Add(scansionedef)
                    End If

                    inizio = scansione.IndexOf("previewUrl") + 13
                    scansione = scansione.Remove(0, inizio)

                    inizio = scansione.IndexOf(""""c)
                    scansionedef = scansione.Remove(inizio)
                    scansionedef = scansionedef.Replace("\", "")

                    CmbChooseDownload.Items.Add(".flv" & "   || " & "standard quality")
                    CmbChooseDownloadURL.Items.Add(scansionedef)

                    CmbChooseDownload.SelectedIndex = 0
                    CmbChooseDownloadURL.SelectedIndex = 0
                    CmbChooseDownload.Enabled = True
                    CmdDownload02.Enabled = True

                End If

            Case URLC.Contains("metacafe.com")

                ext = URLC

                ' The watch page is kept in HTML2 so CmdDownload02_Click can read its og:title.
                HTML2 = RiceviPagina(URLC)

                inizio = ext.IndexOf("/watch/") + 7
                ext = ext.Remove(0, inizio)

                ' inizio includes the slash after the id, so the prefix ends in / and the slug
                ' follows directly. Any path after the slug is dropped.
                inizio = ext.IndexOf("/") + 1
                scansionedef = "http://www.metacafe.com/fplayer/" & ext.Substring(0, inizio)
                ext = ext.Remove(0, inizio)
                If ext.Contains("/") Then
                    inizio = ext.IndexOf("/")
                    ext = ext.Remove(inizio)
                End If
                scansionedef = scansionedef & ext & ".swf"

                WB2.Navigate(scansionedef)

            ' ehow.com: single result. The file name is the og:title text plus the last four
            ' characters of the source= link. The pair then reaches GODOWNLOADER through Case Else
            ' in the second Select.
            Case URLC.Contains("ehow.com")
                scansione = RiceviPagina(URLC)

                lung = scansione.IndexOf("og:title") + 19
                scansione = scansione.Remove(0, lung)
                lung = scansione.IndexOf(""""c)
                nomedef = scansione.Substring(0, lung)

                scansione = scansione.Remove(0, lung)
                ' The link is the source= value up to the next &, searched after the title so it
                ' comes from later in the page.
                inizio = scansione.IndexOf("source=") + 7
                ext = scansione.Remove(0, inizio)
                inizio = ext.IndexOf("&")
                scansionedef = ext.Remove(inizio)
                nomedef = nomedef & scansionedef.Substring(scansionedef.Length - 4)

            Case URLC.Contains("vimeo.com")

                ext = URLC

                inizio = ext.IndexOf(".com/") + 5
                ext = ext.Remove(0, inizio)
                scansione = RiceviPagina("http://player.vimeo.com/video/" & ext)
                HTML2 = scansione

                inizio = scansione.IndexOf("files"":") + 7
                scansione = scansione.Remove(0, inizio)

                inizio = scansione.IndexOf("hls"":")
                scansione = scansione.Remove(inizio)

                Do
                    ' The three characters after profile": are the profile code. 116, 112 and 113
                    ' get named qualities; any other code is labelled sd.
                    inizio = scansione.IndexOf("profile"":") + 9
                    risu = scansione.Substring(inizio, 3)

                    Select Case True
                        Case risu.Contains("116")
                            qual = "mobile quality"
                        Case risu.Contains("112")
                            qual = "standard quality"
                        Case risu.Contains("113")
                            qual = "high quality"
                        Case Else
                            qual = "sd"
                    End Select

                    ' The link runs from the next http: to the next double quote. Cutting it off
                    ' the front lets the next pass find the following profile, and the loop runs
                    ' while another http: remains.
                    inizio = scansione.IndexOf("http:")
                    scansione = scansione.Remove(0, inizio)

                    lung = scansione.IndexOf(""""c)
                    scansionedef = scansione.Remove(lung)
                    scansione = scansione.Remove(0, lung)


                    ' The extension is four characters starting at the link's last dot. Example:
                    ' .../a.mp4 gives .mp4.
                    lung = scansionedef.LastIndexOf(".")
                    nomedef = scansionedef.Substring(lung, 4)
                    CmbChooseDownload.Items.Add(nomedef & "   || " & qual)

                    CmbChooseDownloadURL.Items.Add(scansionedef)
                Loop While scansione.Contains("http:")

                CmbChooseDownload.SelectedIndex = 0
                CmbChooseDownloadURL.SelectedIndex = 0
                CmbChooseDownload.Enabled = True
                CmdDownload02.Enabled = True

            ' msn.com: scans the videoFiles list up to the empty files list that follows it. Each
            ' entry gives one link and a label made of the extension, width x height and bitrate.
            Case URLC.Contains("msn.com")
                scansione = RiceviPagina(URLC)
                HTML2 = scansione
                inizio = scansione.IndexOf("videoFiles: [{")
                scansione = scansione.Remove(0, inizio)

                inizio = scansione.IndexOf("files: [], relatedLinks:")
                scansione = scansione.Remove(inizio)

                Do
                    inizio = scansione.IndexOf("url: '") + 6
                    scansione = scansione.Remove(0, inizio)

                    ' The link ends at ', (quote then comma). Its \x3a and \x2f escapes are turned
                    ' into : and /.
                    inizio = scansione.IndexOf("',")
                    ext = scansione.Substring(0, inizio)
                    scansione = scansione.Remove(0, inizio)

                    ext = ext.Replace("\x3a", ":")
                    ext = ext.Replace("\x2f", "/")
                    scansionedef = ext
                    ' The link is added before its label but in the same pass, so the two combos
                    ' stay paired.
                    CmbChooseDownloadURL.Items.Add(scansionedef)

                    ' width, height and bitrate are read in that order from the remaining text,
                    ' and each is cut off once read. Example: width 640 and height 360 give
                    ' 640x360, followed by _bitrate: and the bitrate text.
                    inizio = scansione.IndexOf("width: ") + 7
                    scansione = scansione.Remove(0, inizio)
                    inizio = scansione.IndexOf(",")
                    ext = scansione.Substring(0, inizio)
                    scansione = scansione.Remove(0, inizio)

                    inizio = scansione.IndexOf("height: ") + 8
                    scansione = scansione.Remove(0, inizio)
                    inizio = scansione.IndexOf(",")
                    ext = ext & "x" & scansione.Substring(0, inizio)
                    scansione = scansione.Remove(0, inizio)

                    inizio = scansione.IndexOf("bitrate: ") + 8
                    scansione = scansione.Remove(0, inizio)
                    inizio = scansione.IndexOf("}")
                    ext = ext & "_bitrate: " & scansione.Substring(0, inizio)
                    scansione = scansione.Remove(0, inizio)

                    ' The label's extension is the link's last four characters.
                    CmbChooseDownload.Items.Add(scansionedef.Substring(scansionedef.Length - 4) & "   || " & ext)
                Loop While scansione.Contains("url: '")

                CmbChooseDownload.SelectedIndex = 0
                CmbChooseDownloadURL.SelectedIndex = 0
                CmbChooseDownload.Enabled = True
                CmdDownload02.Enabled = True
            ' vitv.it: reads a video id and a token from the page, queries the video API with
            ' them, and lists one choice per size entry in the reply. Each choice is labelled by
            ' its size divided by the video's duration.
            Case URLC.Contains("vitv.it")
                scansione = RiceviPagina(URLC)

                ' The id is the trimmed text between ID: and Title:. The token is the trimmed text
                ' from TOKEN: to the first .., and .. is put back after it in the query.
                inizio = scansione.IndexOf("ID:") + 3
                lung = scansione.IndexOf("Title:")
                ext = scansione.Substring(inizio, lung - inizio)
                ext = ext.Trim()
                scansione = scansione.Remove(0, lung)
                scansionedef = "http://api.brightcove.com/services/library?command=find_video_by_id&video_id=" & ext & "&token="

                inizio = scansione.IndexOf("TOKEN:") + 6
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf("..")
                ext = scansione.Substring(0, inizio)
                ext = ext.Trim()
                scansione = scansione.Remove(0, inizio)
                scansionedef = scansionedef & ext & ".."

                lung = scansione.IndexOf("<title>") + 7
                scansione = scansione.Remove(0, lung)
                lung = scansione.IndexOf(" ViTV Video</title>")
                nomedef = scansione.Substring(0, lung)
                scansione = scansione.Remove(0, lung)

                ' The API reply replaces the page and is kept in HTML2.
                scansione = RiceviPagina(scansionedef)
                HTML2 = scansione

                ' lung is set to the videoDuration number, which is the divisor for every size.
                ' +16 skips the quoted key and its colon, and the number must be followed by }.
                inizio = scansione.IndexOf("""videoDuration") + 16
                nomedef = scansione.Remove(0, inizio)
                inizio = nomedef.IndexOf("}")
                nomedef = nomedef.Substring(0, inizio)
                lung = CType(nomedef, Integer)
                Do
                    ' Each pass reads the number after "size": up to the next comma. Any later
                    ' "size": with the same number is replaced by ###, so an equal size is not
                    ' listed twice.
                    inizio = scansione.IndexOf("""size""") + 7
                    scansione = scansione.Remove(0, inizio)
                    inizio = scansione.IndexOf(",")
                    nomedef = scansione.Substring(0, inizio)
                    scansione = scansione.Replace("""size"":" & nomedef, "###")

                    ' The ratio is rounded to an Integer and banded: under 50 is low, 50 to 100
                    ' medium, 101 to 145 high, and above 145 HQ+. Example: size 6000000 with
                    ' duration 60000 gives 100, so medium.
                    inizio = CType(nomedef, Integer)
                    inizio = CType(inizio / lung, Integer)

                    If inizio < 50 Then
                        ext = "low"
                    ElseIf inizio >= 50 AndAlso inizio <= 100 Then
                        ext = "medium"
                    ElseIf inizio >= 101 AndAlso inizio <= 145 Then
                        ext = "high"
                    ElseIf inizio > 145 Then
                        ext = "HQ+"
                    End If


                    ' The path after \/&mp4: up to the next quote is appended to a fixed host and
                    ' unescaped. The extension is the last four characters of the result.
                    inizio = scansione.IndexOf("\/&mp4:") + 7
                    scansione = scansione.Remove(0, inizio)
                    inizio = scansione.IndexOf(""""c)
                    nomedef = scansione.Substring(0, inizio)
                    nomedef = "http://telecomitalia.brightcove.com.edgesuite.net/" & nomedef
                    scansionedef = nomedef.Replace("\/", "/")

                    lung = scansionedef.Length - 4
                    nomedef = scansionedef.Substring(lung, 4)

                    CmbChooseDownload.Items.Add(nomedef & "   || " & ext)
                    CmbChooseDownloadURL.Items.Add(scansionedef)

                Loop While scansione.Contains("""size""")

                CmbChooseDownload.SelectedIndex = 0
                CmbChooseDownloadURL.SelectedIndex = 0
                CmbChooseDownload.Enabled = True
                CmdDownload02.Enabled = True

            ' Single result. The page's player settings (.domain, .file, .filekey, .cid) fill the
            ' empty slots of a player API query: each empty name= is replaced by name= plus the
            ' value, so &file= becomes &file=abc. The reply's url= value is the link.
            Case URLC.Contains("nowvideo.co")

                scansione = RiceviPagina(URLC)

                ' Each value starts one character after name=, past its opening quote, and ends at
                ' the next quote. The settings must appear in this order, because each search
                ' trims the text before the next one.
                inizio = scansione.IndexOf(".domain=") + 9
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf(""""c)
                ext = scansione.Substring(0, inizio)
                scansionedef = ext + "/api/player.api.php?pass=undefined&codes=&key=&file=&user=undefined"

                inizio = scansione.IndexOf(".file=") + 7
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf(""""c)
                ext = scansione.Substring(0, inizio)
                scansionedef = scansionedef.Replace("&file=", "&file=" & ext)

                inizio = scansione.IndexOf(".filekey=") + 10
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf(""""c)
                ext = scansione.Substring(0, inizio)
                scansionedef = scansionedef.Replace("&key=", "&key=" & ext)

                inizio = scansione.IndexOf(".cid=") + 6
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf(""""c)
                ext = scansione.Substring(0, inizio)
                scansionedef = scansionedef.Replace("&codes=", "&codes=" & ext)

                ' The name is the &title= value minus its last four characters. The link's last
                ' four characters are appended later as the extension.
                lung = scansione.IndexOf("&title=") + 7
                scansione = scansione.Remove(0, lung)
                lung = scansione.IndexOf(""""c)
                nomedef = scansione.Substring(0, lung - 4)

                ' The second fetch is the API reply. Its url= value up to the next & is the link.
                scansione = RiceviPagina(scansionedef)
                inizio = scansione.IndexOf("url=") + 4
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf("&")
                ext = scansione.Substring(0, inizio)
                scansionedef = ext
                nomedef = nomedef + scansionedef.Substring(scansionedef.Length - 4)

            ' Same steps as the previous branch, except that no codes value is filled in, so
            ' &codes= stays empty in the query.
            Case URLC.Contains("movshare.net")

                scansione = RiceviPagina(URLC)

                inizio = scansione.IndexOf(".domain=") + 9
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf(""""c)
                ext = scansione.Substring(0, inizio)
                scansionedef = ext + "/api/player.api.php?pass=undefined&codes=&key=&file=&user=undefined"

                inizio = scansione.IndexOf(".file=") + 7
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf(""""c)
                ext = scansione.Substring(0, inizio)
                scansionedef = scansionedef.Replace("&file=", "&file=" & ext)

                inizio = scansione.IndexOf(".filekey=") + 10
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf(""""c)
                ext = scansione.Substring(0, inizio)
                scansionedef = scansionedef.Replace("&key=", "&key=" & ext)

                lung = scansione.IndexOf("&title=") + 7
                scansione = scansione.Remove(0, lung)
                lung = scansione.IndexOf(""""c)
                nomedef = scansione.Substring(0, lung - 4)

                scansione = RiceviPagina(scansionedef)
                inizio = scansione.IndexOf("url=") + 4
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf("&")
                ext = scansione.Substring(0, inizio)
                scansionedef = ext
                nomedef = nomedef + scansionedef.Substring(scansionedef.Length - 4)

            ' The page's hash and videoId values build an AJAX query. Its reply lists links under
            ' keys ending in _url, and each key becomes one choice.
            Case URLC.Contains("tube8.com")

                scansione = RiceviPagina(URLC)
                HTML2 = scansione

                ' The hash is the first quoted text after hash, tab, =. The videoId runs from two
                ' characters after its = up to the ;.
                inizio = scansione.IndexOf("hash" & vbTab & "= ")
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf(""""c) + 1
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf(""""c)
                nomedef = scansione.Substring(0, inizio)

                inizio = scansione.IndexOf("videoId" & vbTab & "= ")
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf("=") + 2
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf(";")
                ext = scansione.Remove(inizio)
                ext = "http://www.tube8.com/ajax/getVideoDownloadURL.php?hash=" & nomedef & "&video=" & ext

                scansione = RiceviPagina(ext)

                Do
                    lung = scansione.IndexOf("_url")
                    inizio = scansione.LastIndexOf(""""c, lung) + 1
                    ext = scansione.Substring(inizio, lung - inizio)
                    scansione = scansione.Remove(0, lung + 7)

                    inizio = scansione.IndexOf(""""c)
                    scansionedef = scansione.Remove(inizio)
                    scansionedef = scansionedef.Replace("\/", "/")

                    nomedef = scansionedef
                    ' The extension is the four characters before the first ?.
                    inizio = nomedef.IndexOf("?") - 4
                    nomedef = nomedef.Substring(inizio, 4)

                    CmbChooseDownload.Items.Add(nomedef & "   || " & ext)

                    CmbChooseDownloadURL.Items.Add(scansionedef)

                Loop While scansione.Contains("_url")

                CmbChooseDownload.SelectedIndex = 0
                CmbChooseDownloadURL.SelectedIndex = 0
                CmbChooseDownload.Enabled = True
                CmdDownload02.Enabled = True

            ' Each file": value is one link. Its label is the extension plus the text from two
            ' characters after the last / up to the extension, with p added. Example:
            ' .../a360.mp4?k=1 gives .mp4 and 360p.
            Case URLC.Contains("4tube.com")

                scansione = RiceviPagina(URLC)
                HTML2 = scansione

                Do
                    ' +7 skips file": and the opening quote. The loop runs while another file":
                    ' remains.
                    inizio = scansione.IndexOf("file"":") + 7
                    scansione = scansione.Remove(0, inizio)

                    inizio = scansione.IndexOf(""""c)
                    scansionedef = scansione.Remove(inizio)
                    scansionedef = scansionedef.Replace("\/", "/")


                    ext = scansionedef

                    inizio = ext.IndexOf("?") - 4
                    nomedef = ext.Substring(inizio, 4)

                    ext = ext.Remove(inizio)

                    inizio = ext.LastIndexOf("/") + 2
                    ext = ext.Remove(0, inizio)


                    CmbChooseDownload.Items.Add(nomedef & "   || " & ext & "p")

                    CmbChooseDownloadURL.Items.Add(scansionedef)
                Loop While scansione.Contains("file"":")

                CmbChooseDownload.SelectedIndex = 0
                CmbChooseDownloadURL.SelectedIndex = 0
                CmbChooseDownload.Enabled = True
                CmdDownload02.Enabled = True

            ' Reads a configuration address from the first escape(" in the page, fetches it, and
            ' lists each <videoLink> as one choice.
            Case URLC.Contains("tnaflix.com")

                scansione = RiceviPagina(URLC)
                HTML2 = scansione

                inizio = scansione.IndexOf("escape(") + 8
                scansione = scansione.Remove(0, inizio)

                inizio = scansione.IndexOf(""""c)
                scansionedef = scansione.Remove(inizio)

                scansione = RiceviPagina(scansionedef)

                Do
                    inizio = scansione.IndexOf("<videoLink>") + 11
                    scansione = scansione.Remove(0, inizio)

                    inizio = scansione.IndexOf("<")
                    scansionedef = scansione.Remove(inizio)

                    ' &amp; is decoded in the link. A .fid extension is shown as .flv, and the
                    ' label is the text after the last =tna.
                    scansionedef = scansionedef.Replace("&amp;", "&")

                    ext = scansionedef
                    inizio = ext.IndexOf("?") - 4
                    nomedef = ext.Substring(inizio, 4)
                    nomedef = nomedef.Replace(".fid", ".flv")

                    inizio = ext.LastIndexOf("=tna") + 4
                    ext = ext.Remove(0, inizio)

                    CmbChooseDownload.Items.Add(nomedef & "   || " & ext)

                    CmbChooseDownloadURL.Items.Add(scansionedef)

                Loop While scansione.Contains("<videoLink>")

                CmbChooseDownload.SelectedIndex = 0
                CmbChooseDownloadURL.SelectedIndex = 0
                CmbChooseDownload.Enabled = True
                CmdDownload02.Enabled = True

            ' Single result. The name is the page title before the site suffix. The embed page
            ' linked from the watch page is fetched, its data-src= value is the link, and the
            ' extension is the four characters before ?.
            Case URLC.Contains("pornhub.com")

                scansione = RiceviPagina(URLC)

                lung = scansione.IndexOf("<title>") + 7
                scansione = scansione.Remove(0, lung)
                lung = scansione.IndexOf(" - Pornhub.com")
                nomedef = scansione.Substring(0, lung)
                scansione = scansione.Remove(0, lung)

                inizio = scansione.IndexOf("http://www.pornhub.com//embed/")
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf(""""c)
                scansionedef = scansione.Remove(inizio)

                scansione = RiceviPagina(scansionedef)

                inizio = scansione.IndexOf("data-src=") + 10
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf(""""c)
                scansionedef = scansione.Remove(inizio)


                ext = scansionedef
                inizio = ext.IndexOf("?") - 4
                ext = ext.Substring(inizio, 4)
                nomedef = nomedef + ext

            ' Single result for two hosts whose titles are marked up differently. The link is the
            ' percent-decoded flv_url= value.
            Case URLC.Contains("xnxx.com") Or URLC.Contains("xvideos.com")

                scansione = RiceviPagina(URLC)

                ' The title is found differently for the two sites. After that, both read flv_url=
                ' up to &amp; and decode its escapes.
                If URLC.Contains("xnxx.com") Then
                    lung = scansione.IndexOf("<span class=""style5""><strong>") + 29
                    scansione = scansione.Remove(0, lung)
                    lung = scansione.IndexOf("</strong></span>")
                    nomedef = scansione.Substring(0, lung)
                Else
                    lung = scansione.IndexOf("<!-- State :")
                    scansione = scansione.Remove(0, lung)

                    lung = scansione.IndexOf("<h2>") + 4
                    scansione = scansione.Remove(0, lung)
                    lung = scansione.IndexOf("span class=") - 1
                    nomedef = scansione.Substring(0, lung)
                End If

                ' Both title paths leave lung at an offset within scansione, and the Remove below
                ' skips that far before looking for flv_url=.
                nomedef = nomedef.Trim()

                scansione = scansione.Remove(0, lung)
                inizio = scansione.IndexOf("flv_url=") + 8
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf("&amp;")
                scansionedef = scansione.Remove(inizio)

                ' Only these escapes are decoded. %3B becomes ;, which the extension step below
                ' uses as an end mark.
                scansionedef = scansionedef.Replace("%3A", ":")
                scansionedef = scansionedef.Replace("%3B", ";")
                scansionedef = scansionedef.Replace("%2F", "/")
                scansionedef = scansionedef.Replace("%3F", "?")
                scansionedef = scansionedef.Replace("%3D", "=")
                scansionedef = scansionedef.Replace("%26", "&")

                ext = scansionedef
                ' The extension is the four characters before the first ;, or before ? when there
                ' is no ;. Example: .../v.flv;x gives .flv.
                If ext.Contains(";") Then
                    inizio = ext.IndexOf(";") - 4
                Else
                    inizio = ext.IndexOf("?") - 4
                End If

                ext = ext.Substring(inizio, 4)
                nomedef = nomedef & ext

            ' Single result. The video id is everything after the last - in the address and is
            ' sent to the embed player query. The link is that reply's <flv_url> value with &amp;
            ' decoded.
            Case URLC.Contains("keezmovies.com")
                ext = URLC

                scansione = RiceviPagina(ext)

                lung = scansione.IndexOf("<title>") + 7
                scansione = scansione.Remove(0, lung)
                lung = scansione.IndexOf(" - KeezMovies.com")
                nomedef = scansione.Substring(0, lung)

                scansione = scansione.Remove(0, lung)
                inizio = ext.LastIndexOf("-") + 1
                ext = ext.Remove(0, inizio)

                scansione = RiceviPagina("http://www.keezmovies.com/embed_player.php?vid=" & ext)
                inizio = scansione.IndexOf("<flv_url>") + 9
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf("</")
                scansionedef = scansione.Remove(inizio)

                scansionedef = scansionedef.Replace("&amp;", "&")

                ext = scansionedef
                inizio = ext.IndexOf("?") - 4
                ext = ext.Substring(inizio, 4)
                nomedef = nomedef & ext

            ' Single result. The name is the heading after the title-video-box marker. The link is
            ' the video_url= value up to the next &, with the listed escapes decoded, and the
            ' extension is the four characters before ?.
            Case URLC.Contains("extremetube.com")
                ext = URLC

                scansione = RiceviPagina(ext)

                lung = scansione.IndexOf("title-video-box float-left")
                scansione = scansione.Remove(0, lung)
                lung = scansione.IndexOf(">") + 1
                scansione = scansione.Remove(0, lung)
                lung = scansione.IndexOf("</h1")
                nomedef = scansione.Substring(0, lung)

                scansione = scansione.Remove(0, lung)
                inizio = scansione.IndexOf("video_url=") + 10
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf("&")
                scansionedef = scansione.Substring(0, inizio)

                scansionedef = scansionedef.Replace("&amp;", "&")
                scansionedef = scansionedef.Replace("%26", "&")
                scansionedef = scansionedef.Replace("%3A", ":")
                scansionedef = scansionedef.Replace("%2F", "/")
                scansionedef = scansionedef.Replace("%3F", "?")
                scansionedef = scansionedef.Replace("%3D", "=")

                ext = scansionedef
                inizio = ext.IndexOf("?") - 4
                ext = ext.Substring(inizio, 4)
                nomedef = nomedef & ext

            ' Single result. The name is the whole page title, and the link is the quoted href
            ' that follows Add To Favorites.
            Case URLC.Contains("youjizz.com")
                ext = URLC

                scansione = RiceviPagina(ext)

                lung = scansione.IndexOf("<title>") + 7
                scansione = scansione.Remove(0, lung)
                lung = scansione.IndexOf("</title>")
                nomedef = scansione.Substring(0, lung)
                scansione = scansione.Remove(0, lung)

                inizio = scansione.IndexOf("Add To Favorites")
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf("href=") + 6
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf(""""c)
                scansionedef = scansione.Remove(inizio)

                ext = scansionedef
                inizio = ext.IndexOf("?") - 4
                ext = ext.Substring(inizio, 4)
                nomedef = nomedef & ext

            ' Single result. The link is the quoted text starting two characters after file:, and
            ' its last four characters are the extension.
            Case URLC.Contains("sluttyred.com")
                ext = URLC

                scansione = RiceviPagina(ext)

                lung = scansione.IndexOf("<title>") + 7
                scansione = scansione.Remove(0, lung)
                lung = scansione.IndexOf("</title>")
                nomedef = scansione.Substring(0, lung)
                nomedef = nomedef.Trim()

                scansione = scansione.Remove(0, lung)
                inizio = scansione.IndexOf("file:") + 7
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf(""""c)
                scansionedef = scansione.Remove(inizio)

                ext = scansionedef
                ext = ext.Substring(ext.Length - 4, 4)
                nomedef = nomedef & ext

            ' Two fixed choices: the mp4_url= value first, then the flv_h264_url= value. Each runs
            ' up to the next &, with :, / and ? decoded. The second search runs on the text left
            ' after the first, so flv_h264_url must come later in the page.
            Case URLC.Contains("redtube.com")
                scansione = RiceviPagina(URLC)
                HTML2 = scansione

                inizio = scansione.IndexOf("&mp4_url=") + 9
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf("&")

                scansionedef = scansione.Remove(inizio)

                scansionedef = scansionedef.Replace("%3A", ":")
                scansionedef = scansionedef.Replace("%2F", "/")
                scansionedef = scansionedef.Replace("%3F", "?")

                CmbChooseDownload.Items.Add(".mp4" & "   || " & "standard quality")
                CmbChooseDownloadURL.Items.Add(scansionedef)

                inizio = scansione.IndexOf("&flv_h264_url=") + 14
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf("&")

                scansionedef = scansione.Remove(inizio)

                scansionedef = scansionedef.Replace("%3A", ":")
                scansionedef = scansionedef.Replace("%2F", "/")
                scansionedef = scansionedef.Replace("%3F", "?")

                CmbChooseDownload.Items.Add(".flv(h264)" & "   || " & "standard quality")
                CmbChooseDownloadURL.Items.Add(scansionedef)

                CmbChooseDownload.SelectedIndex = 0
                CmbChooseDownloadURL.SelectedIndex = 0
                CmbChooseDownload.Enabled = True
                CmdDownload02.Enabled = True

            ' Each anchor in the downloadList block, up to </ul>, gives one link (its href) and
            ' one label (its text). &amp; is decoded across the whole block first.
            Case URLC.Contains("youporn.com")

                scansione = RiceviPagina(URLC)
                HTML2 = scansione

                inizio = scansione.IndexOf("downloadList")
                scansione = scansione.Remove(0, inizio)

                inizio = scansione.IndexOf("</ul>")
                scansione = scansione.Remove(inizio)

                scansione = scansione.Replace("&amp;", "&")

                Do

                    inizio = scansione.IndexOf("a href=") + 8
                    scansione = scansione.Remove(0, inizio)
                    inizio = scansione.IndexOf(""""c)
                    scansionedef = scansione.Remove(inizio)

                    CmbChooseDownloadURL.Items.Add(scansionedef)

                    ' inizio + 2 skips the closing quote and the > of the opening tag, so the
                    ' label runs from there to </a>.
                    scansione = scansione.Remove(0, inizio + 2)
                    inizio = scansione.IndexOf("</a>")
                    ext = scansione.Remove(inizio)

                    CmbChooseDownload.Items.Add(ext)

                Loop While scansione.Contains("a href=")
                CmbChooseDownload.SelectedIndex = 0
                CmbChooseDownloadURL.SelectedIndex = 0
                CmbChooseDownload.Enabled = True
                CmdDownload02.Enabled = True

            ' Single result. The name comes from the first <h1>, the link from the quoted
            ' video_url value with five escapes decoded, and the extension from the four
            ' characters before ?.
            Case URLC.Contains("mofosex.com")
                scansione = RiceviPagina(URLC)

                lung = scansione.IndexOf("<h1>") + 4
                scansione = scansione.Remove(0, lung)
                lung = scansione.IndexOf("</h1>")
                nomedef = scansione.Substring(0, lung)

                scansione = scansione.Remove(0, lung)
                inizio = scansione.IndexOf("video_url") + 13
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf("'")
                scansionedef = scansione.Remove(inizio)

                scansionedef = scansionedef.Replace("%3A", ":")
                scansionedef = scansionedef.Replace("%2F", "/")
                scansionedef = scansionedef.Replace("%3F", "?")
                scansionedef = scansionedef.Replace("%26", "&")
                scansionedef = scansionedef.Replace("%3D", "=")


                ext = scansionedef

                inizio = ext.IndexOf("?") - 4
                ext = ext.Substring(inizio, 4)
                nomedef = nomedef + ext

            ' Single result. The content id is the path segment after .com/ in LastUrl, so
            ' .../12345/title.html gives 12345, and content/<id>.js supplies the link inside
            ' url:escape('...'). The page itself is then fetched only for its title.
            Case URLC.Contains("pornerbros.com")

                inizio = LastUrl.IndexOf(".com/") + 5
                ext = LastUrl.Remove(0, inizio)
                inizio = ext.IndexOf("/")
                nomedef = ext.Remove(inizio)

                scansione = RiceviPagina("http://pornerbros.com/content/" & nomedef & ".js")

                inizio = scansione.IndexOf("url:escape('") + 12
                scansione = scansione.Remove(0, inizio)

                inizio = scansione.IndexOf("'")
                scansionedef = scansione.Remove(inizio)


                scansione = RiceviPagina(URLC)

                lung = scansione.IndexOf("<title>") + 7
                scansione = scansione.Remove(0, lung)

                lung = scansione.IndexOf("</title>")
                nomedef = scansione.Substring(0, lung)
                scansione = scansione.Remove(0, lung)


                ext = scansionedef

                inizio = ext.IndexOf("?") - 4
                ext = ext.Substring(inizio, 4)
                nomedef = nomedef & ext

            ' Reads the /config5/ path from the page, fetches it, and lists each file:/label: pair
            ' found before tracks: as one choice. The extension is the link's last four
            ' characters.
            Case URLC.Contains("eporner.com")

                scansione = RiceviPagina(URLC)
                HTML2 = scansione

                inizio = scansione.IndexOf("/config5/")
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf(""""c)
                ext = scansione.Remove(inizio)

                scansione = RiceviPagina("http://www.eporner.com" & ext)
                inizio = scansione.IndexOf("tracks:")
                scansione = scansione.Remove(inizio)

                Do

                    ' +7 and +8 skip file: or label: plus a space and the opening quote. The link
                    ' is added before its label in the same pass, so indexes still match.
                    lung = scansione.IndexOf("file:") + 7
                    scansione = scansione.Remove(0, lung)
                    inizio = scansione.IndexOf(""""c)
                    ext = scansione.Substring(0, inizio)

                    CmbChooseDownloadURL.Items.Add(ext)

                    lung = scansione.IndexOf("label:") + 8
                    scansione = scansione.Remove(0, lung)
                    inizio = scansione.IndexOf(""""c)
                    scansionedef = scansione.Substring(0, inizio)


                    lung = ext.Length - 4
                    nomedef = ext.Substring(lung, 4)

                    CmbChooseDownload.Items.Add(nomedef & "   || " & scansionedef)

                Loop While scansione.Contains("file:")

                CmbChooseDownload.SelectedIndex = 0
                CmbChooseDownloadURL.SelectedIndex = 0

                CmbChooseDownload.Enabled = True
                CmdDownload02.Enabled = True

            ' Each flashvars.quality entry gives a label up to and including its first p (for
            ' example 720p) and a quoted, percent-decoded link. Entries with an empty link add
            ' nothing to either combo.
            Case URLC.Contains("spankwire.com")

                scansione = RiceviPagina(URLC)
                HTML2 = scansione

                Do
                    ' +18 skips the marker plus one more character. The link is the next quoted
                    ' string after the label.
                    lung = scansione.IndexOf("flashvars.quality") + 18
                    scansione = scansione.Remove(0, lung)
                    inizio = scansione.IndexOf("p") + 1
                    ext = scansione.Substring(0, inizio)

                    lung = scansione.IndexOf(""""c) + 1
                    scansione = scansione.Remove(0, lung)
                    inizio = scansione.IndexOf(""""c)
                    scansionedef = scansione.Substring(0, inizio)

                    scansionedef = scansionedef.Replace("%3A", ":")
                    scansionedef = scansionedef.Replace("%2F", "/")
                    scansionedef = scansionedef.Replace("%3F", "?")
                    scansionedef = scansionedef.Replace("%3D", "=")
                    scansionedef = scansionedef.Replace("%26", "&")

                    If scansionedef <> "" Then

                        CmbChooseDownloadURL.Items.Add(scansionedef)

                        nomedef = scansionedef

                        inizio = nomedef.IndexOf("?") - 4
                        nomedef = nomedef.Substring(inizio, 4)

                        CmbChooseDownload.Items.Add(nomedef & "   || " & ext)

                    End If

                Loop While scansione.Contains("flashvars.quality")

                CmbChooseDownload.SelectedIndex = 0
                CmbChooseDownloadURL.SelectedIndex = 0

                CmbChooseDownload.Enabled = True
                CmdDownload02.Enabled = True

            ' Single result when the page has a file: ' link. Otherwise URLC becomes Not original
            ' URL, which the second Select matches and skips.
            Case URLC.Contains("stileproject.com")

                scansione = RiceviPagina(URLC)

                If scansione.Contains("file: '") Then

                    lung = scansione.IndexOf("<title>") + 7
                    scansione = scansione.Remove(0, lung)
                    lung = scansione.IndexOf(" - StileProject.com</title>")
                    nomedef = scansione.Substring(0, lung)

                    scansione = scansione.Remove(0, lung)
                    inizio = scansione.IndexOf("file: '") + 7
                    scansione = scansione.Remove(0, inizio)
                    inizio = scansione.IndexOf("'")
                    scansionedef = scansione.Remove(inizio)

                    ext = scansionedef

                    inizio = ext.IndexOf("?") - 4
                    ext = ext.Substring(inizio, 4)
                    nomedef = nomedef & ext

                Else
                    MsgBox("Not original URL")
                    URLC = "Not original URL"
                End If

            ' Single result. The title comes before the site suffix, the link is quoted after
            ' file: ', and the extension is the four characters before ?.
            Case URLC.Contains("bangyoulater.com")

                scansione = RiceviPagina(URLC)

                lung = scansione.IndexOf("<title>") + 7
                scansione = scansione.Remove(0, lung)
                lung = scansione.IndexOf(" - BangYouLater.com")
                nomedef = scansione.Substring(0, lung)

                scansione = scansione.Remove(0, lung)
                inizio = scansione.IndexOf("file: '") + 7
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf("'")
                scansionedef = scansione.Remove(inizio)

                ext = scansionedef

                inizio = ext.IndexOf("?") - 4
                ext = ext.Substring(inizio, 4)
                nomedef = nomedef & ext

            Case URLC.Contains("slutload.com")

                scansione = RiceviPagina(URLC)

                lung = scansione.IndexOf("<title>") + 7
                scansione = scansione.Remove(0, lung)
                lung = scansione.IndexOf(" - Slutload &trade;")
                nomedef = scansione.Substring(0, lung)

                scansione = scansione.Remove(0, lung)
                inizio = scansione.IndexOf("file:")
                scansione = scansione.Remove(0, inizio)
                inizio = scansione.IndexOf("http://")
                scansione = scansione.Remove(0, inizio)

                inizio = scansione.IndexOf(""""c)
                scansionedef = scansione.Remove(inizio)

                ext = scansionedef

                inizio = ext.IndexOf("?") - 4
                ext = ext.Substring(inizio, 4)
                nomedef = nomedef & ext

            ' Unknown host: shows vettlang(3) and sets URLC to a sentinel text, which the second
            ' Select matches first, so nothing is downloaded.
            Case Else

                MsgBox(vettlang(3), MsgBoxStyle.Exclamation)
                URLC = "notsupportedsunboxsoftw@#"

        End Select

        ' Decides whether to download now. Hosts that filled the combos, or are filled later
        ' through WB2, and the two sentinel texts have empty cases and stop here. Every other
        ' branch reaches Case Else with nomedef and scansionedef set. URLC is still the page
        ' address unless a branch replaced it.
        Select Case True

            Case URLC.Contains("notsupportedsunboxsoftw@#")

            Case URLC.Contains("youtube.com")


            Case URLC.Contains("dailymotion.")

            Case URLC.Contains("vk.com")

            Case URLC.Contains("veoh.com")

            Case URLC.Contains("metacafe.com")


            Case URLC.Contains("vimeo.com")

            Case URLC.Contains("msn.com")

            Case URLC.Contains("tube8.com")

            Case URLC.Contains("4tube.com")

            Case URLC.Contains("tnaflix.com")

            Case URLC.Contains("redtube.com")

            Case URLC.Contains("youporn.com")

            Case URLC.Contains("eporner.com")

            Case URLC.Contains("spankwire.com")

            Case URLC.Contains("Not original URL")


            Case Else

                ' The name goes through TITLEFIX before GODOWNLOADER receives the name, the link
                ' and the page address.
                TITLEFIX(nomedef)

                GODOWNLOADER(nomedef, scansionedef, LastUrl)

        End Select

        ' Skips the empty-address message on the normal path.
        GoTo Done
EmptyAddress:
        MsgBox(vettlang(7), MsgBoxStyle.Exclamation)
Done:
    End Sub

    ''' <summary>
    ''' Downloads the pair the user picked. The link combo is moved to the label combo's index, and
    ''' the link's host text then decides how the extension and the title are taken from HTML2, the
    ''' page kept by CmdDownload_Click. Cases are tried in order. A link that matches none leaves
    ''' nomepref empty, and that empty name is still passed on. An empty link does nothing.
    ''' </summary>
    Private Sub CmdDownload02_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdDownload02.Click
        ' Only CmbChooseDownload is used for choosing, so its index drives the paired link combo.
        CmbChooseDownloadURL.SelectedIndex = CmbChooseDownload.SelectedIndex
        Dim URLC As String = CmbChooseDownloadURL.Text
        Dim nomedef As String = ""
        Dim nomepref As String = ""

        Dim lung As Byte
        Dim inizio, fine As Integer

        Dim prov As String

        If URLC <> "" Then

            Select Case True

                Case URLC.Contains("dailymotion.")

                    ' lung is the start of the four characters before ?, so .../v.mp4?a=1 gives
                    ' .mp4. The title is the quoted text after title"; +8 skips the key, the colon
                    ' and the opening quote.
                    nomedef = URLC
                    lung = nomedef.IndexOf("?") - 4
                    nomedef = nomedef.Substring(lung, 4)

                    inizio = HTML2.IndexOf("title""") + 8
                    fine = HTML2.IndexOf(""""c, inizio)
                    nomepref = HTML2.Substring(inizio, fine - inizio)

                    nomepref = nomepref & nomedef

                Case URLC.Contains("vimeo.com/")
                    nomedef = URLC
                    lung = nomedef.IndexOf("?") - 4
                    nomedef = nomedef.Substring(lung, 4)

                    inizio = HTML2.IndexOf("title""") + 8
                    ' The title ends at the first ", after it, and escaped quotes inside it become
                    ' apostrophes.
                    fine = HTML2.IndexOf(""",", inizio)
                    nomepref = HTML2.Substring(inizio, fine - inizio)

                    nomepref = nomepref.Replace("\""", "'")


                    nomepref = nomepref & nomedef

                ' The extension is four characters starting at the link's last dot.
                Case URLC.Contains("vk.me/")

                    nomedef = URLC
                    lung = nomedef.LastIndexOf(".")
                    nomedef = nomedef.Substring(lung, 4)

                    ' The title is the md_title= value up to &amp;, with '+' read as a space.
                    inizio = HTML2.IndexOf("md_title=") + 9
                    prov = HTML2.Remove(0, inizio)
                    fine = prov.IndexOf("&amp;")
                    nomepref = prov.Remove(fine)

                    nomepref = nomepref.Replace("+", " ")
                    nomepref = nomepref & nomedef


                Case URLC.Contains("veoh.com")
                    nomedef = URLC
                    lung = nomedef.IndexOf("?") - 4
                    nomedef = nomedef.Substring(lung, 4)

                    ' The title is the og:title content value, read from a fixed offset after the
                    ' marker up to the next quote.
                    inizio = HTML2.IndexOf("og:title") + 19
                    fine = HTML2.IndexOf(""""c, inizio)
                    nomepref = HTML2.Substring(inizio, fine - inizio)

                    ' An extension cut as .fll is renamed .flv.
                    nomedef = nomedef.Replace(".fll", ".flv")

                    nomepref = nomepref & nomedef

                ' googlevideo.com links come from the youtube.com branch. The extension is taken
                ' from the label rather than the link, and the title from the name="title" meta
                ' tag; +22 moves past the opening quote of its content value.
                Case URLC.Contains("googlevideo.com")
                    nomedef = CmbChooseDownload.Text
                    lung = nomedef.IndexOf(" ")
                    nomedef = nomedef.Remove(lung)

                    inizio = HTML2.IndexOf("name=""title"" content=") + 22
                    fine = HTML2.IndexOf(""""c, inizio)
                    nomepref = HTML2.Substring(inizio, fine - inizio)

                    nomepref = nomepref & nomedef

                ' Any still-unmatched link that contains msn gets its extension from the label
                ' text before the first space.
                Case URLC.Contains("msn")
                    nomedef = CmbChooseDownload.Text
                    lung = nomedef.IndexOf(" ")
                    nomedef = nomedef.Remove(lung)

                    inizio = HTML2.IndexOf("og:title") + 19
                    fine = HTML2.IndexOf(""""c, inizio)
                    nomepref = HTML2.Substring(inizio, fine - inizio)

                    nomepref = nomepref & nomedef

                ' The title is the og:title value in HTML2, and the extension is the four
                ' characters before ?.
                Case URLC.Contains("metacafe.com")


                    nomedef = URLC

                    lung = nomedef.IndexOf("?") - 4
                    nomedef = nomedef.Substring(lung, 4)

                    inizio = HTML2.IndexOf("og:title") + 19
                    fine = HTML2.IndexOf(""""c, inizio)
                    nomepref = HTML2.Substring(inizio, fine - inizio)

                    nomepref = nomepref & nomedef


                Case URLC.Contains("tube8")

                    nomedef = URLC
                    lung = nomedef.IndexOf("?") - 4
                    nomedef = nomedef.Substring(lung, 4)

                    ' The title is the first quoted text after videotitle, tab, =.
                    inizio = HTML2.IndexOf("videotitle" & vbTab & "=")
                    prov = HTML2.Remove(0, inizio)
                    inizio = prov.IndexOf(""""c) + 1
                    prov = prov.Remove(0, inizio)
                    inizio = prov.IndexOf(""""c)
                    nomepref = prov.Remove(inizio)

                    nomepref = nomepref & nomedef

                Case URLC.Contains("4tube")
                    nomedef = URLC
                    lung = nomedef.IndexOf("?") - 4
                    nomedef = nomedef.Substring(lung, 4)

                    inizio = HTML2.IndexOf("<title>") + 7
                    ' The title ends where the site suffix begins.
                    fine = HTML2.IndexOf(" | 4tube", inizio)
                    nomepref = HTML2.Substring(inizio, fine - inizio)

                    nomepref = nomepref & nomedef

                Case URLC.Contains("tnaflix")

                    nomedef = URLC
                    lung = nomedef.IndexOf("?") - 4
                    nomedef = nomedef.Substring(lung, 4)

                    ' As in the listing step, .fid is shown as .flv.
                    nomedef = nomedef.Replace(".fid", ".flv")

                    inizio = HTML2.IndexOf("og:title") + 10
                    prov = HTML2.Remove(0, inizio)
                    inizio = prov.IndexOf(""""c) + 1
                    prov = prov.Remove(0, inizio)
                    inizio = prov.IndexOf(""""c)
                    nomepref = prov.Remove(inizio)

                    nomepref = nomepref & nomedef

                ' The extension is the link's last four characters, as in the listing step.
                Case URLC.Contains("eprncdn.com")

                    nomedef = URLC
                    lung = nomedef.Length - 4
                    nomedef = nomedef.Substring(lung, 4)


                    inizio = HTML2.IndexOf("<title>") + 7
                    fine = HTML2.IndexOf(" - EPORNER Free HD Porn Tube</title>", inizio)
                    nomepref = HTML2.Substring(inizio, fine - inizio)

                    nomepref = nomepref & nomedef

                ' This case trims HTML2 itself so that it starts after <title>. A second click on
                ' the same results therefore searches the trimmed page.
                Case URLC.Contains(".spankwire.")

                    nomedef = URLC
                    lung = nomedef.IndexOf("?") - 4
                    nomedef = nomedef.Substring(lung, 4)

                    inizio = HTML2.IndexOf("<title>") + 7
                    HTML2 = HTML2.Remove(0, inizio)

                    lung = HTML2.IndexOf(" - Spankwire.com</title>")
                    nomepref = HTML2.Remove(lung)

                    nomepref = nomepref & nomedef

                Case URLC.Contains("redtube")
                    nomedef = URLC
                    lung = nomedef.IndexOf("?") - 4
                    nomedef = nomedef.Substring(lung, 4)

                    inizio = HTML2.IndexOf("<title>") + 7
                    fine = HTML2.IndexOf(" | Redtube", inizio)
                    nomepref = HTML2.Substring(inizio, fine - inizio)

                    nomepref = nomepref & nomedef

                Case URLC.Contains("youporn")

                    nomedef = URLC
                    lung = nomedef.IndexOf("?") - 4
                    nomedef = nomedef.Substring(lung, 4)

                    inizio = HTML2.IndexOf("<title>") + 7
                    fine = HTML2.IndexOf(" - Free Porn Videos - YouPorn", inizio)
                    nomepref = HTML2.Substring(inizio, fine - inizio)

                    nomepref = nomepref & nomedef

            End Select

            ' TITLEFIX gets the name before GODOWNLOADER receives the name, the link and LastUrl,
            ' as in CmdDownload_Click.
            TITLEFIX(nomepref)

            GODOWNLOADER(nomepref, URLC, LastUrl)

        End If


    End Sub

    ''' <summary>
    ''' Fills the choices for the page loaded in WB2. It runs on every title change but acts only
    ''' while CmbChooseDownload is empty, so once choices exist, later changes are ignored. The data
    ''' is read from WB2's current address, which must contain mediaURL and s.mcstatic.com/;
    ''' otherwise vettlang(8) is shown once per request.
    ''' </summary>
    Private Sub WB2_DocumentTitleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles WB2.DocumentTitleChanged
        If CmbChooseDownload.Items.Count < 1 Then

            Dim scan As String
            Dim URLC As String = WB2.Url.ToString
            Dim scan2 As String

            If URLC.Contains("mediaURL") And URLC.Contains("s.mcstatic.com/") Then

                Dim pos As Single
                Dim lung As Single
                ' +11 skips mediaURL plus three characters. The value runs to the next double
                ' quote; %25 becomes % and backslashes are removed.
                pos = URLC.IndexOf("mediaURL") + 11
                URLC = URLC.Remove(0, pos)
                lung = URLC.IndexOf(""""c)
                scan = URLC.Substring(0, lung)
                scan = scan.Replace("%25", "%")
                scan = scan.Replace("\", "")

                ' The key value, read from six characters after key up to the next quote, is
                ' joined to the link as ?__gda__=<key>. Each read trims URLC, so later searches
                ' only see the text that follows.
                pos = URLC.IndexOf("key") + 6
                URLC = URLC.Remove(0, pos)
                lung = URLC.IndexOf(""""c)
                scan2 = URLC.Substring(0, lung)

                scan = scan & "?__gda__=" & scan2

                CmbChooseDownload.Items.Add("standard quality")
                CmbChooseDownloadURL.Items.Add(scan)

                ' A second, high-quality choice is added only if highDefinitionMP4 appears after
                ' the first key. Its mediaURL and key are read the same way.
                If URLC.Contains("highDefinitionMP4") Then
                    pos = URLC.IndexOf("mediaURL") + 11
                    URLC = URLC.Remove(0, pos)
                    lung = URLC.IndexOf(""""c)
                    scan = URLC.Substring(0, lung)
                    scan = scan.Replace("%25", "%")
                    scan = scan.Replace("\", "")

                    pos = URLC.IndexOf("key") + 6
                    URLC = URLC.Remove(0, pos)
                    lung = URLC.IndexOf(""""c)
                    scan2 = URLC.Substring(0, lung)

                    scan = scan & "?__gda__=" & scan2

                    CmbChooseDownload.Items.Add("high quality")
                    CmbChooseDownloadURL.Items.Add(scan)
                End If

                ' Index 0 preselected and the download button enabled, as in CmdDownload_Click.
                CmbChooseDownload.SelectedIndex = 0

                CmbChooseDownloadURL.SelectedIndex = 0

                CmbChooseDownload.Enabled = True

                CmdDownload02.Enabled = True

            Else
                ' notmetacafe stops the message from repeating on later title changes of the same
                ' request.
                If notmetacafe = False Then
                    notmetacafe = True
                    MsgBox(vettlang(8))
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Clears only the address box; choices already listed stay selectable.
    ''' </summary>
    Private Sub CmdClear_search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClear_search.Click
        TxtURL.Text = ""
    End Sub

    Private Sub DonationsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DonationsToolStripMenuItem.Click

        System.Diagnostics.Process.Start("http://sunboxsoftware.example/donate.html")

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        about.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only a non-empty FileName replaces the stored downloader path.
    ''' </summary>
    Private Sub CmdOFdm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOFdm.Click
        OFdm.ShowDialog()
        If OFdm.FileName <> "" Then
            TxtDownloaderPath.Text = OFdm.FileName
        End If
    End Sub

    ''' <summary>
    ''' Adds a trailing backslash, so D:\dl becomes D:\dl\. A path that already ends in \ is kept as
    ''' it is.
    ''' </summary>
    Private Sub CmdFBpath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFBpath.Click
        FBpath.ShowDialog()
        If FBpath.SelectedPath <> "" Then
            TxtPathDownloads.Text = FBpath.SelectedPath
            If TxtPathDownloads.Text(TxtPathDownloads.Text.Length - 1) <> "\" Then TxtPathDownloads.Text = TxtPathDownloads.Text + "\"
        End If
    End Sub

    ''' <summary>
    ''' Shows the media panel and hides the other three. Each of the four panel handlers leaves
    ''' exactly one of these panels visible.
    ''' </summary>
    Private Sub CmdHome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdHome.Click
        GBDownload.Visible = False
        GBOptions.Visible = False
        GBSubtitles.Visible = False
        GBmedia.Visible = True

    End Sub

    Private Sub CmdOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOptions.Click
        GBmedia.Visible = False
        GBDownload.Visible = False
        GBSubtitles.Visible = False
        GBOptions.Visible = True
    End Sub

    Private Sub CmdSubtitles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSubtitles.Click
        GBmedia.Visible = False
        GBDownload.Visible = False
        GBOptions.Visible = False
        GBSubtitles.Visible = True
    End Sub

    ''' <summary>
    ''' Gives the download button its WhiteSmoke color before showing the download panel.
    ''' </summary>
    Private Sub CmdMnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMnDownload.Click
        GBOptions.Visible = False
        GBmedia.Visible = False
        GBSubtitles.Visible = False

        If CmdMnDownload.BackColor <> Color.WhiteSmoke Then
            CmdMnDownload.BackColor = Color.WhiteSmoke
        End If

        GBDownload.Visible = True

    End Sub

    ''' <summary>
    ''' Loads &lt;language&gt;.lang from the startup folder, one line per vettlang index starting at
    ''' 0, and decodes a few numeric character entities for each language. It then relabels controls
    ''' by fixed vettlang indexes. The file's line order must match those indexes and the ones
    ''' compared elsewhere, such as 0, 1, 20 and 23 for status texts. t is a Byte, so the file can
    ''' hold at most 256 lines.
    ''' </summary>
    Private Sub CmbLang_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmbLang.SelectedIndexChanged

        Dim solostringa As String
        Dim reader As New System.IO.StreamReader(Application.StartupPath & "\" & CmbLang.Text & ".lang")
        solostringa = ""
        Dim t As Byte = 0
        While (Not reader.EndOfStream)
            solostringa = reader.ReadLine()

            ' Only the entities listed for the selected language are replaced; any other entity
            ' stays as literal text.
            Select Case CmbLang.Text
                Case "Español"
                    solostringa = solostringa.Replace("&#237;", "í")
                    solostringa = solostringa.Replace("&#225;", "á")
                    solostringa = solostringa.Replace("&#243;", "ó")
                    solostringa = solostringa.Replace("&#241;", "ñ")

                Case "Français"
                    solostringa = solostringa.Replace("&#233;", "é")
                    solostringa = solostringa.Replace("&#234;", "ê")
                    solostringa = solostringa.Replace("&#224;", "à")
                    solostringa = solostringa.Replace("&#201;", "É")
                    solostringa = solostringa.Replace("&#232;", "è")

                Case "Italiano"
                    solostringa = solostringa.Replace("&#232;", "è")
                    solostringa = solostringa.Replace("&#224;", "à")
            End Select

            vettlang(t) = solostringa
            t = t + 1

        End While
        reader.Close()
        reader = Nothing

        ' Some indexes are used twice. For example, vettlang(29) labels both CmdMnDownload and
        ' CmdTabDing, and vettlang(22) heads a column in both lists.
        DonationsToolStripMenuItem.Text = vettlang(9)
        CmdOptions.Text = vettlang(10)
        Label15.Text = vettlang(11)
        CmdMnDownload.Text = vettlang(29)
        CmdTabD.Text = vettlang(30)
        CmdTabDing.Text = vettlang(29)
        Controldcompleted1.ListDX.Columns(0).Text = vettlang(31)
        Controldcompleted1.ListDX.Columns(1).Text = vettlang(22)
        Label21.Text = vettlang(13)
        Rdb2.Text = vettlang(14)
        Label3.Text = vettlang(15)
        Label5.Text = vettlang(17)
        ChkUpdt.Text = vettlang(18)
        Rdb1.Text = vettlang(21)
        ProgressControl1.ListPX.Columns(0).Text = vettlang(22)
        ProgressControl1.ListPX.Columns(2).Text = vettlang(28)
        ProgressControl1.ListPX.Columns(1).Text = vettlang(12)
        ProgressControl1.ListPX.Columns(3).Text = vettlang(24)
        ProgressControl1.ListPX.Columns(4).Text = vettlang(32)

        Label2.Text = vettlang(6)


        ' Status texts in column 2 are compared with vettlang entries elsewhere, so they are
        ' rewritten after a change: "0%" gives vettlang(2), "100 %" gives vettlang(1), and anything
        ' else gives vettlang(0). Runs only when there are two or more rows.
        If ProgressControl1.ListPX.Items.Count - 1 > 0 Then

            Dim i As Byte
            ' CByte limits this loop to at most 256 rows.
            For i = 0 To CByte(ProgressControl1.ListPX.Items.Count - 1)
                Dim y As String
                y = ProgressControl1.ListPX.Items(i).SubItems(1).Text

                Select Case y

                    Case "0%"
                        ProgressControl1.ListPX.Items(i).SubItems(2).Text = vettlang(2)

                    Case "100 %"
                        ProgressControl1.ListPX.Items(i).SubItems(2).Text = vettlang(1)

                    Case Else
                        ProgressControl1.ListPX.Items(i).SubItems(2).Text = vettlang(0)
                End Select
            Next

        End If

    End Sub

    ''' <summary>
    ''' Mode 1 uses the downloads folder: its box and browse button are enabled, and the
    ''' downloader-path controls are disabled. Rdb2_CheckedChanged does the reverse.
    ''' </summary>
    Private Sub Rdb1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rdb1.CheckedChanged
        TxtDownloaderPath.Enabled = False
        TxtPathDownloads.Enabled = True
        CmdOFdm.Enabled = False
        CmdFBpath.Enabled = True
    End Sub

    Private Sub Rdb2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rdb2.CheckedChanged
        TxtDownloaderPath.Enabled = True
        TxtPathDownloads.Enabled = False
        CmdOFdm.Enabled = True
        CmdFBpath.Enabled = False
    End Sub

    Private Sub Rdb3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        TxtDownloaderPath.Enabled = False
        TxtPathDownloads.Enabled = False
        CmdOFdm.Enabled = False
        CmdFBpath.Enabled = False
    End Sub

    Private Sub CmdGoFolder_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGoFolder_0.Click
        GOFOLDER()
    End Sub

    ''' <summary>
    ''' Shows the finished list and greys out the queue buttons, which act on ProgressControl1's
    ''' rows. CmdTabDing_Click shows the progress list and re-enables them.
    ''' </summary>
    Private Sub CmdTabD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTabD.Click
        Controldcompleted1.Visible = True
        ProgressControl1.Visible = False
        CmdTabDing.BackColor = Color.WhiteSmoke
        CmdTabD.BackColor = Color.Khaki
        Cmdcanceldown.Enabled = False
        CmdDownQ.Enabled = False
        CmdUpQ.Enabled = False
        CmdNavigate.Enabled = False
        CmdClearCompleted.Enabled = False
    End Sub

    Private Sub CmdTabDing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTabDing.Click
        ProgressControl1.Visible = True
        Controldcompleted1.Visible = False
        CmdTabD.BackColor = Color.WhiteSmoke
        CmdTabDing.BackColor = Color.Khaki
        Cmdcanceldown.Enabled = True
        CmdDownQ.Enabled = True
        CmdUpQ.Enabled = True
        CmdNavigate.Enabled = True
        CmdClearCompleted.Enabled = True
    End Sub

    ''' <summary>
    ''' Each of the five Tick handlers sets one vettspeedcalc flag, whose index is the digit in the
    ''' handler's name.
    ''' </summary>
    Private Sub T0_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T0.Tick
        vettspeedcalc(0) = True
    End Sub

    Private Sub T1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T1.Tick
        vettspeedcalc(1) = True
    End Sub

    Private Sub T2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T2.Tick
        vettspeedcalc(2) = True
    End Sub

    Private Sub T3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T3.Tick
        vettspeedcalc(3) = True
    End Sub

    Private Sub T4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles T4.Tick
        vettspeedcalc(4) = True
    End Sub

    ''' <summary>
    ''' Cancels the focused row, but only when its status text is vettlang(0). Column 7 holds a slot
    ''' digit: 0 selects W, and 1 to 4 select W1 to W4. The row's status then becomes vettlang(20),
    ''' with 0 and 0% written in columns 3 and 1. Any other digit does nothing.
    ''' </summary>
    Private Sub Cmdcanceldown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cmdcanceldown.Click
        If ProgressControl1.ListPX.Items.Count > 0 Then
            If ProgressControl1.ListPX.FocusedItem.SubItems(2).Text = vettlang(0) Then

                Dim Down As String
                Down = ProgressControl1.ListPX.FocusedItem.SubItems(7).Text

                Select Case Down

                    Case "0"
                        W.CancelAsync()
                        ProgressControl1.ListPX.FocusedItem.SubItems(2).Text = vettlang(20)
                        ProgressControl1.ListPX.FocusedItem.SubItems(3).Text = "0"
                        ProgressControl1.ListPX.FocusedItem.SubItems(1).Text = "0%"

                    Case "1"
                        W1.CancelAsync()
                        ProgressControl1.ListPX.FocusedItem.SubItems(2).Text = vettlang(20)
                        ProgressControl1.ListPX.FocusedItem.SubItems(3).Text = "0"
                        ProgressControl1.ListPX.FocusedItem.SubItems(1).Text = "0%"

                    Case "2"
                        W2.CancelAsync()
                        ProgressControl1.ListPX.FocusedItem.SubItems(2).Text = vettlang(20)
                        ProgressControl1.ListPX.FocusedItem.SubItems(3).Text = "0"
                        ProgressControl1.ListPX.FocusedItem.SubItems(1).Text = "0%"

                    Case "3"
                        W3.CancelAsync()
                        ProgressControl1.ListPX.FocusedItem.SubItems(2).Text = vettlang(20)
                        ProgressControl1.ListPX.FocusedItem.SubItems(3).Text = "0"
                        ProgressControl1.ListPX.FocusedItem.SubItems(1).Text = "0%"

                    Case "4"
                        W4.CancelAsync()
                        ProgressControl1.ListPX.FocusedItem.SubItems(2).Text = vettlang(20)
                        ProgressControl1.ListPX.FocusedItem.SubItems(3).Text = "0"
                        ProgressControl1.ListPX.FocusedItem.SubItems(1).Text = "0%"

                End Select

            End If

        End If

    End Sub

    ''' <summary>
    ''' Opens column 5 of the focused row with the shell's default handler.
    ''' </summary>
    Private Sub CmdNavigate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNavigate.Click
        If ProgressControl1.ListPX.Items.Count > 0 Then
            System.Diagnostics.Process.Start(ProgressControl1.ListPX.FocusedItem.SubItems(5).Text)
        End If
    End Sub

    ''' <summary>
    ''' Lets only backspace (code 8) and the digits 0 to 9 through. Any other key is marked handled
    ''' and discarded.
    ''' </summary>
    Private Sub TxtParallel_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtParallel.KeyPress
        If Asc(e.KeyChar) <> 8 Then
            If Not (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Swaps the focused row with the nearest row above it whose status is also vettlang(23). The
    ''' loop keeps the last match below i, which is the closest one. Example: with row 3 focused and
    ''' rows 1 and 2 both vettlang(23), j ends as 2, and rows 2 and 3 swap.
    ''' </summary>
    Private Sub CmdUpQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdUpQ.Click
        If ProgressControl1.ListPX.Items.Count > 0 Then
            If ProgressControl1.ListPX.FocusedItem.SubItems(2).Text = vettlang(23) Then
                Dim i As Byte
                i = CByte(ProgressControl1.ListPX.FocusedItem.Index)
                ' The first row has nothing above it, so it is never moved up.
                If i > 0 Then
                    Dim vero As Boolean
                    vero = False
                    Dim j As Byte
                    Dim campi(7) As String
                    Dim y As Byte

                    For y = 0 To i - 1
                        If ProgressControl1.ListPX.Items(y).SubItems(2).Text = vettlang(23) Then
                            vero = True
                            j = y
                        End If
                    Next

                    If vero = True Then
                        ' semaforoCL stays True for the whole swap. Completion handlers are called
                        ' only after it returns to False.
                        semaforoCL = True

                        ' Only the cell texts move, all eight columns including the hidden slot
                        ' digit, so the ListViewItem objects stay where they are.
                        campi(0) = ProgressControl1.ListPX.Items(i).SubItems(0).Text
                        campi(1) = ProgressControl1.ListPX.Items(i).SubItems(1).Text
                        campi(2) = ProgressControl1.ListPX.Items(i).SubItems(2).Text
                        campi(3) = ProgressControl1.ListPX.Items(i).SubItems(3).Text
                        campi(4) = ProgressControl1.ListPX.Items(i).SubItems(4).Text
                        campi(5) = ProgressControl1.ListPX.Items(i).SubItems(5).Text
                        campi(6) = ProgressControl1.ListPX.Items(i).SubItems(6).Text
                        campi(7) = ProgressControl1.ListPX.Items(i).SubItems(7).Text

                        ProgressControl1.ListPX.Items(i).SubItems(0).Text = ProgressControl1.ListPX.Items(j).SubItems(0).Text
                        ProgressControl1.ListPX.Items(i).SubItems(1).Text = ProgressControl1.ListPX.Items(j).SubItems(1).Text
                        ProgressControl1.ListPX.Items(i).SubItems(2).Text = ProgressControl1.ListPX.Items(j).SubItems(2).Text
                        ProgressControl1.ListPX.Items(i).SubItems(3).Text = ProgressControl1.ListPX.Items(j).SubItems(3).Text
                        ProgressControl1.ListPX.Items(i).SubItems(4).Text = ProgressControl1.ListPX.Items(j).SubItems(4).Text
                        ProgressControl1.ListPX.Items(i).SubItems(5).Text = ProgressControl1.ListPX.Items(j).SubItems(5).Text
                        ProgressControl1.ListPX.Items(i).SubItems(6).Text = ProgressControl1.ListPX.Items(j).SubItems(6).Text
                        ProgressControl1.ListPX.Items(i).SubItems(7).Text = ProgressControl1.ListPX.Items(j).SubItems(7).Text

                        ProgressControl1.ListPX.Items(j).SubItems(0).Text = campi(0)
                        ProgressControl1.ListPX.Items(j).SubItems(1).Text = campi(1)
                        ProgressControl1.ListPX.Items(j).SubItems(2).Text = campi(2)
                        ProgressControl1.ListPX.Items(j).SubItems(3).Text = campi(3)
                        ProgressControl1.ListPX.Items(j).SubItems(4).Text = campi(4)
                        ProgressControl1.ListPX.Items(j).SubItems(5).Text = campi(5)
                        ProgressControl1.ListPX.Items(j).SubItems(6).Text = campi(6)
                        ProgressControl1.ListPX.Items(j).SubItems(7).Text = campi(7)

                        semaforoCL = False

                        ' Each vettsemCL flag that is still set is cleared before its completion
                        ' handler is called, so each handler runs once, and it receives this
                        ' click's sender and e.
                        If vettsemCL(0) = True Then
                            vettsemCL(0) = False
                            W_DownloadFileCompleted(sender, e)
                        End If

                        If vettsemCL(1) = True Then
                            vettsemCL(1) = False
                            W1_DownloadFileCompleted(sender, e)
                        End If

                        If vettsemCL(2) = True Then
                            vettsemCL(2) = False
                            W2_DownloadFileCompleted(sender, e)
                        End If

                        If vettsemCL(3) = True Then
                            vettsemCL(3) = False
                            W3_DownloadFileCompleted(sender, e)
                        End If

                        If vettsemCL(4) = True Then
                            vettsemCL(4) = False
                            W4_DownloadFileCompleted(sender, e)
                        End If

                    End If

                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Swaps the focused vettlang(23) row with the first later row that has the same status. The
    ''' loop stops at the first match or at the end of the list. Example: focused row 1, row 2
    ''' differs, row 3 matches, so j is 3.
    ''' </summary>
    Private Sub CmdDownQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDownQ.Click
        If ProgressControl1.ListPX.Items.Count > 0 Then
            If ProgressControl1.ListPX.FocusedItem.SubItems(2).Text = vettlang(23) Then
                Dim i As Byte
                i = CByte(ProgressControl1.ListPX.FocusedItem.Index)
                Dim p As Byte
                p = i + 1
                Dim vero As Boolean
                vero = False
                Dim j As Byte
                Dim campi(7) As String
                Do Until p >= ProgressControl1.ListPX.Items.Count Or vero = True
                    If ProgressControl1.ListPX.Items(p).SubItems(2).Text = vettlang(23) Then
                        vero = True
                        j = p
                    End If
                    p = p + 1
                Loop

                If vero = True Then
                    ' semaforoCL is held during the swap, and pending completions are replayed
                    ' after it is cleared, as in CmdUpQ_Click.
                    semaforoCL = True

                    campi(0) = ProgressControl1.ListPX.Items(i).SubItems(0).Text
                    campi(1) = ProgressControl1.ListPX.Items(i).SubItems(1).Text
                    campi(2) = ProgressControl1.ListPX.Items(i).SubItems(2).Text
                    campi(3) = ProgressControl1.ListPX.Items(i).SubItems(3).Text
                    campi(4) = ProgressControl1.ListPX.Items(i).SubItems(4).Text
                    campi(5) = ProgressControl1.ListPX.Items(i).SubItems(5).Text
                    campi(6) = ProgressControl1.ListPX.Items(i).SubItems(6).Text
                    campi(7) = ProgressControl1.ListPX.Items(i).SubItems(7).Text

                    ProgressControl1.ListPX.Items(i).SubItems(0).Text = ProgressControl1.ListPX.Items(j).SubItems(0).Text
                    ProgressControl1.ListPX.Items(i).SubItems(1).Text = ProgressControl1.ListPX.Items(j).SubItems(1).Text
                    ProgressControl1.ListPX.Items(i).SubItems(2).Text = ProgressControl1.ListPX.Items(j).SubItems(2).Text
                    ProgressControl1.ListPX.Items(i).SubItems(3).Text = ProgressControl1.ListPX.Items(j).SubItems(3).Text
                    ProgressControl1.ListPX.Items(i).SubItems(4).Text = ProgressControl1.ListPX.Items(j).SubItems(4).Text
                    ProgressControl1.ListPX.Items(i).SubItems(5).Text = ProgressControl1.ListPX.Items(j).SubItems(5).Text
                    ProgressControl1.ListPX.Items(i).SubItems(6).Text = ProgressControl1.ListPX.Items(j).SubItems(6).Text
                    ProgressControl1.ListPX.Items(i).SubItems(7).Text = ProgressControl1.ListPX.Items(j).SubItems(7).Text

                    ProgressControl1.ListPX.Items(j).SubItems(0).Text = campi(0)
                    ProgressControl1.ListPX.Items(j).SubItems(1).Text = campi(1)
                    ProgressControl1.ListPX.Items(j).SubItems(2).Text = campi(2)
                    ProgressControl1.ListPX.Items(j).SubItems(3).Text = campi(3)
                    ProgressControl1.ListPX.Items(j).SubItems(4).Text = campi(4)
                    ProgressControl1.ListPX.Items(j).SubItems(5).Text = campi(5)
                    ProgressControl1.ListPX.Items(j).SubItems(6).Text = campi(6)
                    ProgressControl1.ListPX.Items(j).SubItems(7).Text = campi(7)

                    semaforoCL = False

                    If vettsemCL(0) = True Then
                        vettsemCL(0) = False
                        W_DownloadFileCompleted(sender, e)
                    End If

                    If vettsemCL(1) = True Then
                        vettsemCL(1) = False
                        W1_DownloadFileCompleted(sender, e)
                    End If

                    If vettsemCL(2) = True Then
                        vettsemCL(2) = False
                        W2_DownloadFileCompleted(sender, e)
                    End If

                    If vettsemCL(3) = True Then
                        vettsemCL(3) = False
                        W3_DownloadFileCompleted(sender, e)
                    End If

                    If vettsemCL(4) = True Then
                        vettsemCL(4) = False
                        W4_DownloadFileCompleted(sender, e)
                    End If

                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Removes rows whose status is vettlang(1) or vettlang(20), walking from the last row down so
    ''' removals do not shift rows not yet visited. After each removal, the row indexes stored in
    ''' vettprogindex and vettqueue that lie above the removed row drop by one, and 255 entries stay
    ''' as they are. Example: removing row 2 turns a stored 4 into 3 and leaves a stored 1
    ''' unchanged.
    ''' </summary>
    Private Sub CmdClearCompleted_Click(sender As Object, e As EventArgs) Handles CmdClearCompleted.Click
        If ProgressControl1.ListPX.Items.Count > 0 Then
            semaforoCL = True
            For i As Integer = ProgressControl1.ListPX.Items.Count - 1 To 0 Step -1
                If ProgressControl1.ListPX.Items(i).SubItems(2).Text = vettlang(1) Or _
                ProgressControl1.ListPX.Items(i).SubItems(2).Text = vettlang(20) Then


                    ProgressControl1.ListPX.Items(i).Remove()
                    Dim j As Integer
                    For j = 0 To 4
                        If vettprogindex(j) <> 255 Then
                            If vettprogindex(j) > i Then vettprogindex(j) = vettprogindex(j) - 1
                        End If
                    Next
                    ' The queue loop always visits entry 0, then continues while the next entry is
                    ' not 255. It therefore covers the packed run at the front of vettqueue.
                    j = 0
                    Do
                        If vettqueue(j) <> 255 Then
                            If vettqueue(j) > i Then vettqueue(j) = vettqueue(j) - 1
                        End If
                        j = j + 1
                    Loop While vettqueue(j) <> 255

                End If

            Next
            ' Pending completions are replayed only after all removals and index shifts are done.
            semaforoCL = False
            If vettsemCL(0) = True Then
                vettsemCL(0) = False
                W_DownloadFileCompleted(sender, e)
            End If

            If vettsemCL(1) = True Then
                vettsemCL(1) = False
                W1_DownloadFileCompleted(sender, e)
            End If

            If vettsemCL(2) = True Then
                vettsemCL(2) = False
                W2_DownloadFileCompleted(sender, e)
            End If

            If vettsemCL(3) = True Then
                vettsemCL(3) = False
                W3_DownloadFileCompleted(sender, e)
            End If

            If vettsemCL(4) = True Then
                vettsemCL(4) = False
                W4_DownloadFileCompleted(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies the spinner value to the slots. Raising the count first turns on slots that are off
    ''' and idle (vettprogindex 255), then any other slots that are off, and then calls
    ''' SMISTAMENTOCODA once per vettlang(23) row, up to the number of slots added. Lowering it
    ''' turns off only slots that are on and idle. Example: going from 2 to 4 parallel moves
    ''' ParallelD from 1 to 3, so dif is 2.
    ''' </summary>
    Private Sub CmdParallelOK_Click(sender As Object, e As EventArgs) Handles CmdParallelOK.Click
        CmdParallelOK.Enabled = False

        Dim oldparallel As Byte
        oldparallel = ParallelD

        ParallelD = CByte(TxtParallel.Value - 1)

        If ParallelD > oldparallel Then
            'differenza
            Dim dif As Byte
            dif = ParallelD - oldparallel
            Dim cont As Integer

            cont = 0
            Do
                If vettwebstat(cont) = False And vettprogindex(cont) = 255 Then
                    dif = dif - 1
                    vettwebstat(cont) = True
                End If

                cont = cont + 1
            Loop Until cont > 4 Or dif = 0

            ' Only when there were not enough idle slots does the second pass also turn on slots
            ' that are busy.
            If dif > 0 Then
                cont = 0
                Do
                    If vettwebstat(cont) = False Then
                        dif = dif - 1
                        vettwebstat(cont) = True
                    End If
                    cont = cont + 1
                Loop Until cont > 4 Or dif = 0
            End If

            ' dif is reset to the number of added slots. Rows are scanned from the top until that
            ' many SMISTAMENTOCODA calls have been made or the list ends.
            If ProgressControl1.ListPX.Items.Count > 0 Then
                dif = ParallelD - oldparallel
                cont = 0
                Do
                    If ProgressControl1.ListPX.Items(cont).SubItems(2).Text = vettlang(23) Then
                        dif = dif - 1
                        SMISTAMENTOCODA()
                    End If
                    cont = cont + 1
                Loop Until cont = ProgressControl1.ListPX.Items.Count Or dif = 0
            End If

        ElseIf ParallelD < oldparallel Then

            'differenza
            Dim dif As Byte
            dif = oldparallel - ParallelD
            Dim cont As Integer

            ' Slots that are still busy keep running; only idle ones are switched off in this
            ' pass.
            cont = 0
            Do
                If vettwebstat(cont) = True And vettprogindex(cont) = 255 Then
                    dif = dif - 1
                    vettwebstat(cont) = False
                End If
                cont = cont + 1
            Loop Until cont > 4 Or dif = 0

        End If

    End Sub

    ''' <summary>
    ''' Any change enables CmdParallelOK. ParallelD is not touched until that button is clicked.
    ''' </summary>
    Private Sub TxtParallel_ValueChanged(sender As Object, e As EventArgs) Handles TxtParallel.ValueChanged
        CmdParallelOK.Enabled = True
    End Sub

    Private Sub ChkUpdt_CheckedChanged(sender As Object, e As EventArgs) Handles ChkUpdt.CheckedChanged

    End Sub

    ''' <summary>
    ''' Replaces the address box with the clipboard's text.
    ''' </summary>
    Private Sub Cmd_Paste_Click(sender As Object, e As EventArgs) Handles Cmd_Paste.Click
        TxtURL.Text = Clipboard.GetText
    End Sub
End Class
