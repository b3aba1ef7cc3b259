Imports System.IO

Public Class SubtitleTests
    <Fact>
    Public Sub CheckedAndAddedSubtitleLinksAreTransferredIntoTheFolder()
        Dim home = OpenHome(Config())
        Run(Sub()
                home.CmdSubtitles.PerformClick()
                Assert.Equal({False, True}, {home.GBmedia.Visible, home.GBSubtitles.Visible})
                home.txtVideoUrl.Text = "http://subs.example/show/subtitles.html"
            End Sub)
        ' Posted rather than run, because the check blocks on modal boxes that AnswerMessage must
        ' answer from this thread.
        Post(Sub() home.btnCheckLink.PerformClick())
        Assert.StartsWith("No Source Found", AnswerMessage())
        Assert.Equal("Found 2 Subtitles", AnswerMessage())
        Dim folder = NewFolder().TrimEnd("\"c)
        Run(Sub()
                home.txtVideoUrl.Text = "http://subs.example/extra/episode3.srt"
                home.btnAddSubtitles.PerformClick()
                Assert.Equal("", home.txtVideoUrl.Text)
                home.txtLoc.Text = folder
            End Sub)
        ' The two links found on the page come first, then the added one.
        Dim links = {"http://subs.example/show/episode1.srt", "http://subs.example/subs/episode2.srt", "http://subs.example/extra/episode3.srt"}
        Assert.Equal(links, Run(Function() home.lbSubtitles.Items.Cast(Of String)().ToArray()))

        Post(Sub() home.btnGo.PerformClick())
        Assert.Equal("Download Finished.", AnswerMessage())
        ' Files are numbered from 1 in list order, so episode2.srt lands in 2.srt.
        For i = 1 To 3
            Assert.Contains(links(i - 1), File.ReadAllText(Path.Combine(folder, "Subtitles", i & ".srt")))
        Next
        Run(Sub()
                Assert.Equal("Downloading...", home.lblStatus.Text)
                Assert.Equal("Downloading..." & vbNewLine, home.txtLogBox.Text)
            End Sub)

        ' A location where the folder can't be made fails without "Download Finished."; the next
        ' transfer runs once.
        Run(Sub() home.txtLoc.Text = Path.Combine(folder, "Subtitles", "1.srt"))
        Post(Sub() home.btnGo.PerformClick())
        Assert.StartsWith("ERROR: ", AnswerMessage())
        ' The next click must wait until btnGo is back and the error box has closed.
        Assert.True(WaitFor(Function() home.btnGo.Visible AndAlso Not Application.OpenForms.Cast(Of Form)().Any(Function(f) f.GetType().Name = "MessageBoxForm")))
        Run(Sub() home.txtLoc.Text = folder)
        Post(Sub() home.btnGo.PerformClick())
        Assert.Equal("Download Finished.", AnswerMessage())
        Assert.True(WaitFor(Function() Not Application.OpenForms.Cast(Of Form)().Any(Function(f) f.GetType().Name = "MessageBoxForm")))
        ' One line comes from the first transfer, one from the failed one and one from the retry.
        Assert.Equal(String.Concat(Enumerable.Repeat("Downloading..." & vbNewLine, 3)), Run(Function() home.txtLogBox.Text))
    End Sub

    <Fact>
    Public Sub AVideoLinkIsFound()
        Dim home = OpenHome(Config())
        Run(Sub()
                home.CmdSubtitles.PerformClick()
                home.txtVideoUrl.Text = "http://subs.example/media/trailer.mp4"
            End Sub)
        Post(Sub() home.btnCheckLink.PerformClick())
        ' A direct video link adds nothing to the subtitle list.
        Assert.StartsWith("Video Found.", AnswerMessage())
        Assert.Equal(0, Run(Function() home.lbSubtitles.Items.Count))
    End Sub

    <Fact>
    Public Sub AnEmptyLinkFindsNoSubtitles()
        Dim home = OpenHome(Config())
        Run(Sub() home.CmdSubtitles.PerformClick())
        Post(Sub() home.btnCheckLink.PerformClick())
        ' An empty address gives the same first box as the subtitle page, then asks whether to
        ' continue; answering OK still leaves the list empty.
        Assert.StartsWith("No Source Found", AnswerMessage())
        Assert.Equal("No Subtitles Found. continue?", AnswerMessage())
        Assert.Equal(0, Run(Function() home.lbSubtitles.Items.Count))
    End Sub
End Class
