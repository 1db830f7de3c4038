<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Points the user's application data (host.db, the log) and the saved settings at a new
''' folder, and answers the dialogs that the program opens.
''' </summary>
Public Module TestSupport

    Public ReadOnly Root As String = MakeRoot()

    Private Function MakeRoot() As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "dfs-tests-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Path.Combine(folder, "config"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", IO.Path.Combine(folder, "data"))
        Return folder
    End Function

    ''' <summary>
    ''' A new empty folder under Root.
    ''' </summary>
    Public Function NewFolder(name As String) As String
        Dim folder As String = IO.Path.Combine(Root, Guid.NewGuid().ToString("N"), name)
        IO.Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Runs action while a timer answers every modal dialog with result; returns the type names
    ''' of the dialogs it answered, in order.
    ''' </summary>
    Public Function Answering(result As DialogResult, action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If dialog.Modal AndAlso dialog.DialogResult = DialogResult.None Then
                                           seen.Add(dialog.GetType().Name)
                                           dialog.DialogResult = result
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return seen
    End Function

    Public Function LastLogLine() As String
        Return IO.File.ReadAllLines(helper.GetAppDataPath() & "\log.txt").Last()
    End Function

End Module
