Imports System.IO
Imports OneBoxDownloader

Public Class DownloadTests
    <Fact>
    Public Sub MultiLinkSitesFillPairedQualityLists()
        Dim home = OpenHome(Config(folder:=NewFolder()))
        FindLinks(home, "www.youtube.com/watch?v=abc")
        Run(Sub()
                Assert.Equal({".mp4   || 720p", ".mp4   || 360p"}, home.CmbChooseDownload.Items.Cast(Of String)())
                Assert.Equal({"http://r1.googlevideo.com/media/2200/videoplayback?&id=abc&itag=22&signature=S22abc",
                              "http://r1.googlevideo.com/media/1800/videoplayback?&id=abc&itag=18&signature=S18abc"}, home.CmbChooseDownloadURL.Items.Cast(Of String)())
                Assert.True(home.CmdDownload02.Enabled)
            End Sub)
        FindLinks(home, "http://vimeo.com/777")
        Run(Sub()
                Assert.Equal({".mp4   || high quality", ".mp4   || standard quality"}, home.CmbChooseDownload.Items.Cast(Of String)())
                Assert.Equal({"http://pdl.vimeo.com/media/1500/777.mp4?token=hd", "http://pdl.vimeo.com/media/700/777.mp4?token=sd"}, home.CmbChooseDownloadURL.Items.Cast(Of String)())
            End Sub)
    End Sub

    <Fact>
    Public Sub SingleLinkSiteDownloadsAtOnce()
        Dim folder = NewFolder()
        Dim home = OpenHome(Config(folder:=folder))
        FindLinks(home, "http://www.ehow.com/video_12_tie-a-knot.html")
        Assert.Equal("How to video_12_tie-a-knot.flv", Run(Function() home.ProgressControl1.ListPX.Items(0).Text))
        WaitForDownloads(home)
        Assert.Equal(500 * 1024, New FileInfo(folder & "How to video_12_tie-a-knot.flv").Length)
    End Sub

    <Fact>
    Public Sub EmptyAddressAndUnknownSiteShowTheirMessages()
        Dim home = OpenHome(Config(folder:=NewFolder()))
        ' Post is used where a message box will block the click, so the test can read and answer
        ' it.
        Post(Sub() home.CmdDownload.PerformClick())
        Assert.Equal(vettlang(7), AnswerMessage())
        Post(Sub()
                 home.TxtURL.Text = "http://videos.example/watch/1"
                 home.CmdDownload.PerformClick()
             End Sub)
        Assert.Equal(vettlang(3), AnswerMessage())
        Assert.Equal(0, Run(Function() home.ProgressControl1.ListPX.Items.Count + home.CmbChooseDownload.Items.Count))
    End Sub

    <Fact>
    Public Sub ChosenQualityIsSavedUnderThePageTitleAndLogged()
        Dim folder = NewFolder()
        Dim home = OpenHome(Config(folder:=folder))
        DownloadQuality(home, "j3", 1)
        WaitForDownloads(home)
        Run(Sub()
                Dim row = home.ProgressControl1.ListPX.Items(0)
                Assert.Equal({"Stand-in clip j3.mp4", "100 %", vettlang(1), "1.76"}, {row.Text, row.SubItems(1).Text, row.SubItems(2).Text, row.SubItems(4).Text})
                Assert.Equal("Stand-in clip j3.mp4", home.Controldcompleted1.ListDX.Items(0).SubItems(1).Text)
            End Sub)
        Assert.Equal(1800 * 1024, New FileInfo(folder & "Stand-in clip j3.mp4").Length)

        FindLinks(home, "http://www.youtube.com/watch?v=lost")
        Offline(Sub()
                    Run(Sub() home.CmdDownload02.PerformClick())
                    WaitForDownloads(home)
                End Sub)
        Assert.Equal({vettlang(1), vettlang(20)}, Statuses(home))
        Assert.Equal(1, Run(Function() home.Controldcompleted1.ListDX.Items.Count))
    End Sub

    <Fact>
    Public Sub ExistingFileAsksBeforeDownloadingAgain()
        Dim folder = NewFolder()
        ' A three-byte file stands in the way; answering No must add no row, and answering Yes
        ' must replace it with the 2200 KB first quality.
        File.WriteAllText(folder & "Stand-in clip again.mp4", "old")
        Dim home = OpenHome(Config(folder:=folder))
        FindLinks(home, "http://www.youtube.com/watch?v=again")
        Post(Sub() home.CmdDownload02.PerformClick())
        Assert.Equal(vettlang(4), AnswerMessage(DialogResult.No))
        Assert.Equal(0, Run(Function() home.ProgressControl1.ListPX.Items.Count))
        Post(Sub() home.CmdDownload02.PerformClick())
        AnswerMessage(DialogResult.Yes)
        WaitForDownloads(home)
        Assert.Equal(2200 * 1024, New FileInfo(folder & "Stand-in clip again.mp4").Length)
    End Sub

    <Fact>
    Public Sub MissingFolderShowsItsMessage()
        ' This folder does not exist, so the download is refused before any row is added.
        Dim home = OpenHome(Config(folder:="/nonexistent/videos\"))
        FindLinks(home, "http://www.youtube.com/watch?v=nofolder")
        Post(Sub() home.CmdDownload02.PerformClick())
        Assert.Equal(vettlang(5), AnswerMessage())
        Assert.Equal(0, Run(Function() home.ProgressControl1.ListPX.Items.Count))
    End Sub

    <Fact>
    Public Sub ExternalModeHandsTheLinkToTheDownloadManager()
        Dim manager = StubCopy("downloadmanager.exe")
        Dim home = OpenHome(Config(mode:="2", manager:=manager))
        ' Index 0 is the itag 22 entry; the test waits for the log beside the copied manager and
        ' expects it to hold exactly that address.
        DownloadQuality(home, "ext", 0)
        Dim log = Path.Combine(Path.GetDirectoryName(manager), "downloadmanager.log")
        Assert.True(WaitFor(Function() File.Exists(log)))
        Assert.Equal("http://r1.googlevideo.com/media/2200/videoplayback?&id=ext&itag=22&signature=S22ext", File.ReadAllText(log).Trim())
    End Sub
End Class
