''' <summary>
''' The program's folders and its log.
''' </summary>
Module helper

    ''' <summary>
    ''' Appends one line to log.txt in GetAppDataPath(): date and time, the action word, the two
    ''' paths and the message, separated by tabs.
    ''' </summary>
    Public Sub UpdateLog(action As String, path As String, path2 As String, message As String)
        IO.File.AppendAllText(GetAppDataPath() & "\log.txt", DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & action & vbTab & path & vbTab & path2 & vbTab & message & Environment.NewLine)
    End Sub

    ''' <summary>
    ''' The program's folder under the user's application data, made when missing.
    ''' </summary>
    Public Function GetAppDataPath() As String
        Dim AppDataPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Dropbox Folder Sync"
        My.Computer.FileSystem.CreateDirectory(AppDataPath)
        Return AppDataPath
    End Function

    Public Function GetAppInstallFolderPath() As String
        Return My.Application.Info.DirectoryPath
    End Function

    ''' <summary>
    ''' Opens a document with its program; throws when it is missing. Mono's own shell open never
    ''' reaches xdg-open, so on Linux xdg-open is called here.
    ''' </summary>
    Public Sub OpenDocument(path As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException(path)
            Process.Start("xdg-open", """" & path.Replace("\", "/") & """")
        Else
            Process.Start(path)
        End If
    End Sub

End Module
