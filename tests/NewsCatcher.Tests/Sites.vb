''' <summary>
''' Serves tests/sites through the site stand-in and points the browser-engine stand-in and
''' http_proxy at it, once for all tests.
''' </summary>
Public Module Sites
    Public ReadOnly Folder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../sites"))
    Private started As Boolean

    Public Sub Start()
        If started Then Exit Sub
        started = True
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & SiteServer.Start(Folder, 0) & "/")
        Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
    End Sub
End Module
