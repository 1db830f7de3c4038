''' <summary>
''' Runs Sync and UnSync end to end on real folders. Each test gets a fresh Dropbox folder and a
''' docs folder holding a.txt and sub/b.txt, with the saved Dropbox path set to the new folder.
''' Answering dismisses the program's dialogs and reports their type names. The tests then check the
''' link target, file contents and the action in the last log line.
''' </summary>
Public Class SyncTests

    ''' <summary>
    ''' Field initializers run before New, so both folders exist when the constructor stores
    ''' DropboxPath.
    ''' </summary>
    Private ReadOnly Dropbox As String = NewFolder("Dropbox")
    Private ReadOnly Docs As String = NewFolder("docs")

    Public Sub New()
        Dropbox_Folder_Sync.My.Settings.DropboxPath = Dropbox
        IO.File.WriteAllText(Docs & "/a.txt", "a")
        IO.Directory.CreateDirectory(Docs & "/sub")
        IO.File.WriteAllText(Docs & "/sub/b.txt", "b")
    End Sub

    <Fact>
    Public Sub SyncThenUnsync_MovesTheFolderIntoDropboxAndBack()
        Dim dialogs = Answering(DialogResult.OK, Sub() Assert.True(SyncModule.Sync(Docs)))
        Assert.Equal({"CustomMsgBox"}, dialogs)
        Assert.True(UnsyncModule.IsSymbolicLink(Docs))
        ' The forward slash matches MakeJunction, which turns the backslash that Sync joins with
        ' into "/" on Linux.
        Assert.Equal(Dropbox & "/docs", UnsyncModule.FindTarget_rp(Docs))
        Assert.Equal("b", IO.File.ReadAllText(Dropbox & "/docs/sub/b.txt"))
        ' Reading b.txt through Docs proves the link resolves to the moved folder.
        Assert.Equal("b", IO.File.ReadAllText(Docs & "/sub/b.txt"))
        Assert.Equal("syncsuccess", LastLogLine().Split(ControlChars.Tab)(1))

        dialogs = Answering(DialogResult.OK, Sub() Assert.True(UnsyncModule.UnSync(Docs)))
        Assert.Equal({"CustomMsgBox"}, dialogs)
        Assert.False(UnsyncModule.IsSymbolicLink(Docs))
        ' Unsync moves the folder back, so nothing remains under Dropbox.
        Assert.False(IO.Directory.Exists(Dropbox & "/docs"))
        Assert.Equal("b", IO.File.ReadAllText(Docs & "/sub/b.txt"))
        Assert.Equal("unsyncsuccess", LastLogLine().Split(ControlChars.Tab)(1))
    End Sub

    <Fact>
    Public Sub Sync_WhenTheNameIsTakenInDropbox_NoMovesItUnderTheNextFreeName()
        IO.Directory.CreateDirectory(Dropbox & "/docs")
        ' Answering No to the name-clash question makes Sync pick docs_2 and leaves the existing
        ' docs folder empty.
        Dim dialogs = Answering(DialogResult.No, Sub() Assert.True(SyncModule.Sync(Docs)))

        Assert.Equal({"MessageBoxForm", "CustomMsgBox"}, dialogs)
        Assert.Equal(Dropbox & "/docs_2", UnsyncModule.FindTarget_rp(Docs))
        Assert.Equal("a", IO.File.ReadAllText(Dropbox & "/docs_2/a.txt"))
        Assert.Empty(IO.Directory.GetFileSystemEntries(Dropbox & "/docs"))
    End Sub

    <Fact>
    Public Sub Sync_WhenTheNameIsTakenInDropbox_CancelLeavesTheFolder()
        IO.Directory.CreateDirectory(Dropbox & "/docs")
        ' Cancel makes the move give up, so Sync logs syncfail and returns False with docs
        ' untouched.
        Answering(DialogResult.Cancel, Sub() Assert.False(SyncModule.Sync(Docs)))

        Assert.False(UnsyncModule.IsSymbolicLink(Docs))
        Assert.Equal("a", IO.File.ReadAllText(Docs & "/a.txt"))
        Assert.Equal("syncfail", LastLogLine().Split(ControlChars.Tab)(1))
    End Sub

    <Fact>
    Public Sub SyncAndUnsync_RefuseAMissingFolderAndSyncRefusesALink()
        Dim missing As String = Docs & "-missing"
        Assert.Equal({"MessageBoxForm"}, Answering(DialogResult.OK, Sub() Assert.False(SyncModule.Sync(missing))))
        Assert.Equal({"MessageBoxForm"}, Answering(DialogResult.OK, Sub() Assert.False(UnsyncModule.UnSync(missing))))

        Answering(DialogResult.OK, Sub() SyncModule.Sync(Docs))
        ' The first Sync turned Docs into a link, so the second is refused by the link check and
        ' the target stays the same.
        Assert.Equal({"MessageBoxForm"}, Answering(DialogResult.OK, Sub() Assert.False(SyncModule.Sync(Docs))))
        Assert.Equal(Dropbox & "/docs", UnsyncModule.FindTarget_rp(Docs))
    End Sub

    <Fact>
    Public Sub Unsync_RefusesAPlainFolder()
        Assert.Equal({"MessageBoxForm"}, Answering(DialogResult.OK, Sub() Assert.False(UnsyncModule.UnSync(Docs))))
        Assert.Equal("a", IO.File.ReadAllText(Docs & "/a.txt"))
        Assert.Equal("unsyncfail", LastLogLine().Split(ControlChars.Tab)(1))
    End Sub

End Class
