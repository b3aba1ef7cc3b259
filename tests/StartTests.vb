Imports System.IO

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
End Class
