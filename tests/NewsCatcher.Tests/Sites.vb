''' <summary>
''' Serves tests/sites through the site stand-in and points the browser-engine stand-in and
''' http_proxy at it, once for all tests.
''' </summary>
Public Module Sites
    Public ReadOnly Folder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../sites"))
    Private started As Boolean
    Private ReadOnly Gate As New Object

    ' The test classes run in parallel, and the first request fixes the process's proxy: no class
    ' goes on before http_proxy is set.
    Public Sub Start()
        SyncLock Gate
            If started Then Exit Sub
            Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & SiteServer.Start(Folder, 0) & "/")
            Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
            started = True
        End SyncLock
    End Sub
End Module
