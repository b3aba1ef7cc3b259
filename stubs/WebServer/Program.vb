' STAND-IN: starts the stand-in web server with the settings in App.config and serves until the
' process is ended.
Imports System.Configuration

Module Program
    Sub Main()
        Dim settings = ConfigurationManager.AppSettings
        Dim server As New StandInServer(CInt(settings("Port")))
        server.Version = settings("Version")
        server.Build = CInt(settings("Build"))
        server.ChunkDelay = CInt(settings("ChunkDelay"))
        server.Start()
        Console.WriteLine("Stand-in web server on 127.0.0.1:" & server.Port)
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
