Imports System.IO
Imports OneBoxDownloader

Public Class PanelTests
    <Fact>
    Public Sub TabsSwitchTheListsAndClearLogEmptiesTheCompletedList()
        ' The second argument supplies one record, so the completed list has an item that clearing
        ' must remove.
        Dim home = OpenHome(Config(folder:=NewFolder()), "01/02/2026 10:00:00,#@,clip.mp4" & vbLf)
        Run(Sub()
                home.CmdMnDownload.PerformClick()
                home.CmdTabD.PerformClick()
                ' The D tab shows the completed list, hides the progress list and disables
                ' cancelling; the Ding tab reverses all three.
                Assert.Equal({True, False, False}, {home.Controldcompleted1.Visible, home.ProgressControl1.Visible, home.Cmdcanceldown.Enabled})
                home.Controldcompleted1.CmdClear_search.PerformClick()
                Assert.Equal(0, home.Controldcompleted1.ListDX.Items.Count)
                home.CmdTabDing.PerformClick()
                Assert.Equal({False, True, True}, {home.Controldcompleted1.Visible, home.ProgressControl1.Visible, home.Cmdcanceldown.Enabled})
            End Sub)
    End Sub

    <Fact>
    Public Sub OpenFolderStartsExplorerOnTheDownloadFolder()
        ' The explorer copy is placed in the application's startup folder, and the test polls its
        ' log until it names the file written into the download folder.
        Dim explorer = StubCopy("explorer.exe", Application.StartupPath)
        Dim folder = NewFolder()
        File.WriteAllText(folder & "clip.mp4", "")
        Dim home = OpenHome(Config(folder:=folder))
        Run(Sub()
                home.CmdMnDownload.PerformClick()
                home.CmdGoFolder_0.PerformClick()
            End Sub)
        Dim log = Path.Combine(Path.GetDirectoryName(explorer), "explorer.log")
        Assert.True(WaitFor(Function() File.Exists(log) AndAlso File.ReadAllText(log).Contains("clip.mp4")))
    End Sub

    <Fact>
    Public Sub LanguageSwitchRelabelsAndRewritesEachRowsStatus()
        ' At 20 ms between 16 KB chunks an 1800 KB file needs 113 chunks, about 2.3 seconds, so
        ' the second and third rows are still unfinished when the language changes; the Finally
        ' block puts back the 2 ms the other tests run with.
        Web.ChunkDelay = 20
        Try
            Dim home = OpenHome(Config(folder:=NewFolder()))
            DownloadQuality(home, "done", 1)
            WaitForDownloads(home)
            DownloadQuality(home, "running", 1)
            DownloadQuality(home, "waiting", 1)
            Run(Sub()
                    home.CmdOptions.PerformClick()
                    ' Index 2 switches the labels to French, and each row's status is rewritten in
                    ' that language: the finished first row and the third row, which is still
                    ' waiting.
                    home.CmbLang.SelectedIndex = 2
                    Assert.Equal("Langue :", home.Label5.Text)
                End Sub)
            Assert.Equal("Terminé", Statuses(home)(0))
            Assert.Equal("Démarrage...", Statuses(home)(2))
            Run(Sub()
                    home.CmdMnDownload.PerformClick()
                    ' Clearing completed rows drops only the finished first row, leaving the two
                    ' unfinished ones.
                    home.CmdClearCompleted.PerformClick()
                End Sub)
            Assert.Equal(2, Statuses(home).Length)
            WaitForDownloads(home)
        Finally
            Web.ChunkDelay = 2
        End Try
    End Sub

    <Fact>
    Public Sub OptionsSwitchTheModeAndTakeOnlyDigitsForTheParallelCount()
        Dim home = OpenHome(Config())
        Run(Sub()
                home.CmdOptions.PerformClick()
                home.Rdb2.Checked = True
                ' Mode 2 enables the downloader path and its browse button and disables the folder
                ' browser; mode 1 reverses all three.
                Assert.Equal({True, True, False}, {home.TxtDownloaderPath.Enabled, home.CmdOFdm.Enabled, home.CmdFBpath.Enabled})
                home.Rdb1.Checked = True
                Assert.Equal({False, False, True}, {home.TxtDownloaderPath.Enabled, home.CmdOFdm.Enabled, home.CmdFBpath.Enabled})
                ' OnKeyPress is protected, so it is reached by reflection; Handled set to True
                ' means the key was refused, so a letter is refused while a digit and backspace
                ' (character 8) pass.
                Dim onKeyPress = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Dim refused = Function(key As Char)
                                  Dim press As New KeyPressEventArgs(key)
                                  onKeyPress.Invoke(home.TxtParallel, {press})
                                  Return press.Handled
                              End Function
                Assert.Equal({True, False, False}, {refused("a"c), refused("3"c), refused(ChrW(8))})
            End Sub)
    End Sub

    <Fact>
    Public Sub MenuButtonsSwitchPanelsAndTheAddressBoxPastesAndClears()
        Dim home = OpenHome(Config())
        Run(Sub()
                home.CmdOptions.PerformClick()
                Assert.Equal({False, True}, {home.GBmedia.Visible, home.GBOptions.Visible})
                home.CmdMnDownload.PerformClick()
                Assert.Equal({False, True}, {home.GBOptions.Visible, home.GBDownload.Visible})
                home.CmdHome.PerformClick()
                Assert.Equal({False, True}, {home.GBDownload.Visible, home.GBmedia.Visible})
                ' Pasting copies the clipboard text into the address box, and the clear button
                ' then empties it.
                Clipboard.SetText("http://vimeo.com/42")
                home.Cmd_Paste.PerformClick()
                Assert.Equal("http://vimeo.com/42", home.TxtURL.Text)
                home.CmdClear_search.PerformClick()
                Assert.Equal("", home.TxtURL.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsThanksAndChecksTheLatestVersion()
        Dim home = OpenHome(Config())
        ' The about dialog is opened through Post and found by polling the open forms until it is
        ' visible.
        Post(Sub() home.AboutToolStripMenuItem.PerformClick())
        Dim dialog As about = Nothing
        Assert.True(WaitFor(Function()
                                dialog = Application.OpenForms.OfType(Of about)().FirstOrDefault()
                                Return dialog IsNot Nothing AndAlso dialog.Visible
                            End Function))
        Run(Sub()
                Assert.Equal({".:: Donators ::.", "Kestrel99", "Paolo B."}, dialog.ListThanksto.Items.Cast(Of String)())
                Assert.Equal(vettlang(33), dialog.CmdChkVer.Text)
            End Sub)
        Post(Sub() dialog.CmdChkVer.PerformClick())
        Dim message = AnswerMessage()
        Assert.Equal(vettlang(19) & Web.Version, message)
        Offline(Sub()
                    Post(Sub() dialog.CmdChkVer.PerformClick())
                    Assert.DoesNotContain(Web.Version, AnswerMessage())
                End Sub)
        Run(Sub() dialog.Close())
    End Sub
End Class
