''' <summary>
''' Tests Update (Button3) against files served from update/adblocker beside the tests. The shared
''' constructor starts the server in this process on a background thread and waits until port 8765
''' listens. It then routes web requests through the server as a proxy, so each test only clicks
''' Update and checks the status lines, the database and the settings.
''' </summary>
Public Class UpdateTests
    Inherits Form1Tests

    'The stand-in update server answers in this process; the program's own URLs reach it through the proxy,
    'and the program trusts its certificate from the trust store beside it.
    Shared Sub New()
        ' This is set before the server starts, so Mono in this process reads the trust store that
        ' holds the server's certificate.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", AppDomain.CurrentDomain.BaseDirectory)
        Dim server As New Threading.Thread(Sub() AppDomain.CurrentDomain.ExecuteAssembly(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UpdateServer.exe")))
        server.IsBackground = True
        server.Start()
        Do 'until it listens: its first start makes its certificate
            Threading.Thread.Sleep(100)
        Loop Until NetworkInformation.IPGlobalProperties.GetIPGlobalProperties().GetActiveTcpListeners().Any(Function(listener) listener.Port = 8765)
        ' Routing through the proxy is set only once the listener is up.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:8765")
    End Sub

    Private Shared Function Served(ByVal name As String) As String
        Return File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "update", "adblocker", name))
    End Function

    <Fact>
    Public Sub UpdateInstallsTheNewDatabase()
        File.WriteAllText(HostsFile, "")
        form.Button3.PerformClick()
        Assert.Contains("Latest version: 2", Said())
        Assert.Contains("Update complete", Said())
        Assert.Equal(Served("ad_block.dat"), File.ReadAllText(Database))
        ' Version and DB_HASH take the served values, so the later Check's MD5 comparison passes.
        Assert.Equal("2", Settings.Version)
        Assert.Equal(Served("ad_block.md5"), Settings.DB_HASH)

        form.Button2.PerformClick()
        Assert.Contains("MD5: OK", Said())
    End Sub

    <Fact>
    Public Sub UpdateKeepsTheDatabaseWhenTheRemoteMd5DoesNotMatch()
        ' Copying DB_Version into DB_MD5 should make the remote MD5 check fail, leaving the
        ' database and Version 1 untouched.
        Settings.DB_MD5 = Settings.DB_Version
        form.Button3.PerformClick()
        Assert.Contains("Remote Check: FAIL", Said())
        Assert.Equal(SavedDatabase, File.ReadAllText(Database))
        Assert.Equal("1", Settings.Version)
    End Sub

    <Fact>
    Public Sub UpdateSaysWhenTheRemoteDataIsUnreachable()
        ' The ".missing" suffix should lead to a path with no file, which the server answers with
        ' 404.
        Settings.DB_Version += ".missing"
        form.Button3.PerformClick()
        Assert.Contains("ERROR: Cant find remote data, please try later!", Said())
    End Sub
End Class
