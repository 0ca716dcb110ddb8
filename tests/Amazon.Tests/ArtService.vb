''' <summary>
''' Starts the art-service stand-in once, on a free 127.0.0.1 port, and points the setting that
''' AmazonECSQuery reads in the host's .config (here the test runner's) at it.
''' </summary>
Public Module ArtService

    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Private started As Boolean

    Public Sub Start()
        If started Then Return
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Call New ArtServer.Server(Folder, port).Start()
        Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        config.AppSettings.Settings.Remove("AmazonECS.ServiceURL")
        config.AppSettings.Settings.Add("AmazonECS.ServiceURL", "http://127.0.0.1:" & port & "/onca/xml")
        config.Save()
        ' Mono's RefreshSection re-reads nothing: drop its cached configuration so the next read loads the file.
        Dim system As Object = GetType(ConfigurationManager).GetField("configSystem", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        system.GetType().GetField("cfg", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(system, Nothing)
        started = True
    End Sub

    ''' <summary>A fresh, empty output folder for one test.</summary>
    Public Function OutFolder(ByVal name As String) As String
        Dim path As String = IO.Path.Combine(Folder, "out", name)
        If Directory.Exists(path) Then Directory.Delete(path, True)
        Directory.CreateDirectory(path)
        Return path
    End Function

    Public Function Image(ByVal name As String) As Byte()
        Return File.ReadAllBytes(IO.Path.Combine(Folder, "images", name))
    End Function

End Module
