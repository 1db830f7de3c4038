''' <summary>
''' Tests four helpers against real files, a local socket and the shared Updater instance: reading
''' the Dropbox path from host.db, saving it to the settings with a log line, downloading a page and
''' comparing a stored latest version with the running one. Application data is redirected by
''' TestSupport, so each test reads only what it wrote there.
''' </summary>
Public Class HelperTests

    <Fact>
    Public Sub GetDropboxPath_ReadsTheSecondLineOfHostDbAsBase64()
        Dim dropbox As String = NewFolder("Dropbox")
        Dim hostDb As String = IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Dropbox").FullName & "\host.db"

        ' The path goes Base64-encoded on the second line; the first line is filler that the
        ' reader is expected to skip.
        IO.File.WriteAllLines(hostDb, {"0123456789abcdef", Convert.ToBase64String(Text.Encoding.ASCII.GetBytes(dropbox))})
        Assert.Equal(dropbox, Helper_Module.GetDropboxPath())

        ' A path that does not exist, bad Base64 and a missing file all give an empty string.
        IO.File.WriteAllLines(hostDb, {"0123456789abcdef", Convert.ToBase64String(Text.Encoding.ASCII.GetBytes(dropbox & "-gone"))})
        Assert.Equal("", Helper_Module.GetDropboxPath())
        IO.File.WriteAllLines(hostDb, {"0123456789abcdef", "not base64!"})
        Assert.Equal("", Helper_Module.GetDropboxPath())
        ' Deleting only the file leaves the Dropbox folder in place, so this checks the
        ' missing-file case alone.
        IO.File.Delete(hostDb)
        Assert.Equal("", Helper_Module.GetDropboxPath())
    End Sub

    <Fact>
    Public Sub UpdateDropboxPath_SavesThePathAndLogsIt()
        Dim dropbox As String = NewFolder("Dropbox")
        Helper_Module.UpdateDropboxPath(dropbox)

        Assert.Equal(dropbox, Dropbox_Folder_Sync.My.Settings.DropboxPath)
        Dim fields As String() = LastLogLine().Split(ControlChars.Tab)
        ' The timestamp changes every run, so it is only checked to parse; the remaining fields
        ' are the action, both paths and the message.
        Assert.True(DateTime.TryParse(fields(0), Nothing))
        Assert.Equal({"dbpathupdate", dropbox, "", ""}, fields.Skip(1))
    End Sub

    <Fact>
    Public Sub DownloadHTMLPage_ReturnsThePageOrNothing()
        ' Binding to port 0 makes the system pick a free port, and stopping the probe leaves
        ' nothing listening, so the first download must return Nothing instead of throwing.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Dim url As String = "http://127.0.0.1:" & port & "/dfs-latest"
        Assert.Null(Helper_Module.DownloadHTMLPage(url))

        Using listener As New Net.HttpListener()
            listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
            listener.Start()
            ' The server runs on another task because DownloadHTMLPage blocks until the reply
            ' arrives; GetContext serves exactly one request.
            Dim serve = Threading.Tasks.Task.Run(Sub()
                                                     Dim context = listener.GetContext()
                                                     Dim body As Byte() = Text.Encoding.ASCII.GetBytes("2.5.1")
                                                     context.Response.OutputStream.Write(body, 0, body.Length)
                                                     context.Response.Close()
                                                 End Sub)
            Assert.Equal("2.5.1", Helper_Module.DownloadHTMLPage(url))
            ' Wait rethrows any failure inside the server task before the listener is disposed.
            serve.Wait()
        End Using
    End Sub

    <Fact>
    Public Sub IsUpdatePending_ComparesTheStoredVersionWithTheRunningOne()
        ' The program's version, as Application.ProductVersion reads it inside the program.
        Dim running As String = GetType(Updater).Assembly.GetCustomAttributes(GetType(Reflection.AssemblyInformationalVersionAttribute), False).Cast(Of Reflection.AssemblyInformationalVersionAttribute)().Single().InformationalVersion
        Updater.GetInstance().setLatestVersion(running)
        Assert.False(Updater.isUpdatePending())
        ' Appending ".1" makes the stored version differ from the running one, for example 1.0.0
        ' against 1.0.0.1.
        Updater.GetInstance().setLatestVersion(running & ".1")
        Assert.True(Updater.isUpdatePending())
        Assert.Equal(running & ".1", Updater.GetInstance().getLatestVersion())
    End Sub

End Class
