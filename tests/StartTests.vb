Imports System.IO
Imports OneBoxDownloader

''' <summary>
''' Checks that starting the main window restores settings, the completed log and the language from
''' the files beside the program, and that closing it writes config.ini so that the next start
''' restores it. OpenHome writes the files, and the controls are read inside Run on the UI thread.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub LoadRestoresSettingsCompletedLogAndLanguage()
        File.WriteAllLines(Path.Combine(Application.StartupPath, "Italiano.lang"), Enumerable.Range(0, 34).Select(Function(i) "lang line " & i))
        Dim home = OpenHome(Config(folder:="/tmp/videos\", language:=3), "01/02/2026 10:00:00,#@,clip.mp4" & vbLf)
        Run(Sub()
                Assert.Equal("/tmp/videos\", home.TxtPathDownloads.Text)
                Assert.Equal("clip.mp4", home.Controldcompleted1.ListDX.Items(0).SubItems(1).Text)
                Assert.Equal("lang line 17", home.Label5.Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub UpdateCheckAtStartShowsOnlyANewerVersion()
        ' The load is not waited for, because it shows the update message.
        OpenHome(Config(update:=True), wait:=False)
        Dim message = AnswerMessage()
        Assert.Equal(vettlang(19) & Web.Version, message)
        ' With Build at 5, neither check below may open a box, whether online or offline.
        Web.Build = 5
        Try
            Run(AddressOf CHKNewUPDATES)
            Offline(Sub() Run(AddressOf CHKNewUPDATES))
            Assert.Empty(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm"))
        Finally
            ' Web is shared by all tests, so Build is set back to 7 even when an assertion fails.
            Web.Build = 7
        End Try
    End Sub

    <Fact>
    Public Sub CloseWritesSettingsAndLogThatTheNextStartRestores()
        Dim folder = NewFolder()
        Dim home = OpenHome(Config(folder:=folder), "01/02/2026 10:00:00,#@,clip.mp4" & vbLf)
        Run(Sub()
                home.Rdb2.Checked = True
                home.CmbLang.SelectedIndex = 1
                home.TxtParallel.Value = 3
                home.Close()
            End Sub)
        ' Rdb2 gives mode 2, CmbLang index 1 gives language 1, and the parallel count is 3.
        Assert.Equal("2,#@,,#@," & folder & ",#@,1,#@,3,#@,260,#@,80,#@,160,#@,128,#@,100,#@,200,#@,False",
                     File.ReadAllText(Path.Combine(Application.StartupPath, "config.ini")))
        ' Nothing leaves config.ini and dlog.ini as Close wrote them.
        home = OpenHome(Nothing)
        Run(Sub()
                Assert.True(home.Rdb2.Checked)
                Assert.Equal("Español", home.CmbLang.Text)
                Assert.Equal(3D, home.TxtParallel.Value)
                Assert.Equal(folder, home.TxtPathDownloads.Text)
                Assert.Equal("clip.mp4", home.Controldcompleted1.ListDX.Items(0).SubItems(1).Text)
            End Sub)
    End Sub
End Class
