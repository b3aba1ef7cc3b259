Imports OneBoxDownloader

Public Class QueueTests
    ''' <summary>
    ''' Reads the first column of each row in list order, on the UI thread.
    ''' </summary>
    Private Shared Function Names(ByVal home As Home) As String()
        Return Run(Function() home.ProgressControl1.ListPX.Items.Cast(Of ListViewItem)().Select(Function(row) row.Text).ToArray())
    End Function

    ''' <summary>
    ''' The queue buttons act on the focused row, so the row is focused first.
    ''' </summary>
    Private Shared Sub Press(ByVal home As Home, ByVal row As Integer, ByVal button As Button)
        Run(Sub()
                home.CmdMnDownload.PerformClick()
                home.ProgressControl1.ListPX.FocusedItem = home.ProgressControl1.ListPX.Items(row)
                button.PerformClick()
            End Sub)
    End Sub

    Private Shared Sub SetParallel(ByVal home As Home, ByVal count As Integer)
        Run(Sub()
                home.CmdOptions.PerformClick()
                home.TxtParallel.Value = count
                home.CmdParallelOK.PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub QueuedRowsMoveStartInTurnAndClearingShiftsTheirIndices()
        Web.ChunkDelay = 20
        Try
            Dim home = OpenHome(Config(folder:=NewFolder()))
            For Each video In {"a", "b", "c", "d"}
                DownloadQuality(home, video, 1)
            Next
            ' With one slot the first video starts and the other three wait; the queue holds rows
            ' 1, 2 and 3 and its fourth entry is 255, not a row index.
            Assert.Equal({vettlang(23), vettlang(23), vettlang(23)}, Statuses(home).Skip(1))
            Assert.Equal({1, 2, 3, 255}, Run(Function() vettqueue.Take(4).Select(Function(q) CInt(q)).ToArray()))

            ' Moving the last row up swaps it with row 2, moving row 2 down swaps it back, and
            ' moving the last row down changes nothing.
            Press(home, 3, home.CmdUpQ)
            Assert.Equal({"Stand-in clip a.mp4", "Stand-in clip b.mp4", "Stand-in clip d.mp4", "Stand-in clip c.mp4"}, Names(home))
            Press(home, 2, home.CmdDownQ)
            Assert.Equal({"Stand-in clip a.mp4", "Stand-in clip b.mp4", "Stand-in clip c.mp4", "Stand-in clip d.mp4"}, Names(home))
            Press(home, 3, home.CmdDownQ)
            Assert.Equal({"Stand-in clip a.mp4", "Stand-in clip b.mp4", "Stand-in clip c.mp4", "Stand-in clip d.mp4"}, Names(home))

            Assert.True(WaitFor(Function() Statuses(home)(0) = vettlang(0)))
            ' Cancelling the running row marks it at once, and its slot must then take row 1 from
            ' the queue.
            Press(home, 0, home.Cmdcanceldown)
            Assert.Equal(vettlang(20), Statuses(home)(0))
            Assert.True(WaitFor(Function() vettprogindex(0) = 1), "the cancelled slot did not take the next queued row")

            Assert.True(WaitFor(Function() Statuses(home)(1) = vettlang(1) AndAlso vettprogindex(0) = 2, 30), "the next queued row did not start")
            Assert.Equal(vettlang(23), Statuses(home)(3))
            ' Clearing removes the cancelled and finished rows 0 and 1, so every stored index
            ' drops by two: the slot goes from 2 to 0 and the queued row from 3 to 1, with 255
            ' after it.
            Press(home, 0, home.CmdClearCompleted)
            Assert.Equal({"Stand-in clip c.mp4", "Stand-in clip d.mp4"}, Names(home))
            Assert.Equal({0, 1, 255}, Run(Function() {vettprogindex(0), vettqueue(0), vettqueue(1)}.Select(Function(q) CInt(q)).ToArray()))
            WaitForDownloads(home)
            Assert.Equal({vettlang(1), vettlang(1)}, Statuses(home))
        Finally
            Web.ChunkDelay = 2
        End Try
    End Sub

    <Fact>
    Public Sub ParallelSlotsAndChangingTheirCount()
        Web.ChunkDelay = 20
        Try
            Dim home = OpenHome(Config(folder:=NewFolder(), parallel:=2))
            For Each video In {"p0", "p1", "p2"}
                DownloadQuality(home, video, 1)
            Next
            ' Two slots take rows 0 and 1; the third slot entry is 255 and row 2 waits.
            Assert.Equal({0, 1, 255}, Run(Function() vettprogindex.Take(3).Select(Function(q) CInt(q)).ToArray()))
            Assert.Equal(vettlang(23), Statuses(home)(2))

            ' Raising the count to 3 stores 2, and the new slot takes the waiting row 2 at once.
            SetParallel(home, 3)
            Assert.Equal(2, CInt(ParallelD))
            Assert.Equal(2, CInt(Run(Function() vettprogindex(2))))
            Assert.NotEqual(vettlang(23), Statuses(home)(2))
            WaitForDownloads(home)

            SetParallel(home, 1)
            ' After lowering to one with nothing running, exactly one slot flag is set.
            Assert.Equal(1, vettwebstat.Count(Function(slot) slot))

            ' Lowered and raised twice while all five slots are busy.
            SetParallel(home, 5)
            For Each video In {"q0", "q1", "q2", "q3", "q4"}
                DownloadQuality(home, video, 1)
            Next
            For Each count In {1, 5, 1, 5}
                SetParallel(home, count)
            Next
            WaitForDownloads(home)
        Finally
            Web.ChunkDelay = 2
        End Try
    End Sub

    <Fact>
    Public Sub AFullListTakesNoMoreRows()
        Dim folder = NewFolder()
        Try
            Dim home = OpenHome(Config(folder:=folder, parallel:=5))
            ' Each ehow page starts one 500 KB download; the 256th request is posted because it
            ' must show the full-list message and add no row.
            For video = 1 To 255
                FindLinks(home, "http://www.ehow.com/video_" & video & "_knot.html")
            Next
            Post(Sub() FindLinks(home, "http://www.ehow.com/video_256_knot.html"))
            Assert.Equal(vettlang(34), AnswerMessage())
            Assert.Equal(255, Statuses(home).Length)
            WaitForDownloads(home)
        Finally
            ' The folder path ends in "\", which is trimmed before the folder and its 255 files
            ' are deleted.
            IO.Directory.Delete(folder.TrimEnd("\"c), True)
        End Try
    End Sub
End Class
