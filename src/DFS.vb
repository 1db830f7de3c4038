' Runs either as a one-shot command-line tool or as a small settings window for the stored folder
' path. On load it validates the path saved in My.Settings and falls back to GetDropboxPath if
' needed. With a valid path and arguments, it elevates if required, dispatches the verb to
' SyncModule or UnsyncModule, and exits without showing the form. Without a valid path, the form
' is shown and the command waits on PendingDropboxLocation until the form closes. DFS_Load fills
' args and argc, so they must be set before processCommandLine or CheckAndRaisePrivileges read
' them.
Imports System.Windows.Forms
Imports System.IO

Public Class DFS
    ''' <summary>
    ''' Set only in DFS_Load when no usable path exists. CheckPendingJobs clears it before running
    ''' the deferred command, so that command runs at most once even when closing calls
    ''' CheckPendingJobs twice.
    ''' </summary>
    Private PendingDropboxLocation As Boolean = False

    ' Syncing => Declare objects in Form Level
    Dim args() As String
    Dim argc As Integer

    Private Sub DFS_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' We have closed main form explicitly, so complete the pending jobs and close the Application
        CheckPendingJobs()
        ' Application.Exit closes the forms again; Mono, unlike .NET, would recurse here.
        If e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
    End Sub

    Private Sub DFS_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Expecting a command-line command
        Me.Hide()
        args = System.Environment.GetCommandLineArgs()
        argc = args.Length

        ' Tooltips
        ToolTip1.SetToolTip(Button2, "Help")
        ToolTip2.SetToolTip(Button3, "About")
        ToolTip3.SetToolTip(Button4, "Display Log File")

        'Do we have dropboxpath in settings?
        Dim DropboxPath As String = My.Settings.DropboxPath
        ' The setting holds the literal "None" until a path is stored, and a stored path whose
        ' folder has since vanished is also re-detected.
        If DropboxPath.Equals("None") Or Not My.Computer.FileSystem.DirectoryExists(DropboxPath) Then
            'We don't have dropboxpath yet
            DropboxPath = GetDropboxPath()
            ' The detected value is saved even when detection returns an empty string. That value
            ' then fails the existence check below, and the form is shown.
            UpdateDropboxPath(DropboxPath)
        End If

        'Now check if we have valid path with a existing dropbox folder
        If My.Computer.FileSystem.DirectoryExists(DropboxPath) Then
            TextBox1.Text = DropboxPath
            ToolTip4.SetToolTip(TextBox1, TextBox1.Text)
        Else
            'Display DFS dialog
            Me.Show()
            MsgBox("Please Set your Dropbox Location!", vbInformation)

            'We have a command-line command but need to set dropbox path first
            'Finish that job once we have set the dropbox path
            PendingDropboxLocation = True
        End If

        ' For example, argc = 3 with a valid path runs the command and quits unseen. With argc =
        ' 2, processCommandLine does nothing, and the application still exits.
        If argc > 1 And Not PendingDropboxLocation Then
            Updater.check_update()
            processCommandLine()
            Application.Exit()
            Return
        End If

        Me.Show()
        ToolTip4.SetToolTip(TextBox1, TextBox1.Text)
        Updater.check_update()
    End Sub

    ''' <summary>
    ''' Needs both a folder and a verb, and the verb match is exact and case-sensitive. Elevation is
    ''' checked before dispatch. Me.Close afterwards raises FormClosing and so CheckPendingJobs.
    ''' </summary>
    Private Sub processCommandLine()
        'We have a command line command to process
        If (argc > 2) Then
            CheckAndRaisePrivileges()

            If args(2).Equals("sync") Then
                SyncModule.Sync(args(1))
            ElseIf (args(2).Equals("unsync")) Then
                UnsyncModule.UnSync(args(1))
            Else
                MsgBox("Invalid Usage, Please try re-installing the application!", vbExclamation)
            End If
            Me.Close()
        End If

    End Sub

    Private Sub CheckPendingJobs()
        If PendingDropboxLocation Then
            PendingDropboxLocation = False

            ' The path is re-read from settings because the user may close the window without
            ' choosing a valid folder, in which case the deferred command is dropped.
            If My.Computer.FileSystem.DirectoryExists(My.Settings.DropboxPath) Then
                processCommandLine()
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim sfbd As New FolderBrowserDialog
        With sfbd
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            .Description = "Select the Location of Dropbox"
            If .ShowDialog = DialogResult.OK Then
                ' Cancelling the dialog or picking a missing folder leaves the stored path
                ' unchanged.
                If My.Computer.FileSystem.DirectoryExists(.SelectedPath) Then
                    TextBox1.Text = .SelectedPath
                    ToolTip4.SetToolTip(TextBox1, TextBox1.Text)
                    UpdateDropboxPath(.SelectedPath)
                End If
            End If
        End With
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Try
            helper.OpenDocument(helper.GetAppInstallFolderPath() & "\" & "Dropbox Folder Sync Help.pdf")
        Catch ex As Exception
            MsgBox("Help file not found! Refer our website", vbExclamation)
        End Try
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        AboutBox1.ShowDialog()
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        Try
            helper.OpenDocument(helper.GetAppDataPath() & "\log.txt")
        Catch ex As Exception
            MsgBox("Log file not found! Try Reinstalling the application", vbExclamation)
        End Try
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        Me.Close()
        ' Me.Close already raised FormClosing, which ran CheckPendingJobs, so this second call
        ' finds the flag cleared and does nothing.
        CheckPendingJobs()
        Application.Exit()
    End Sub

    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged
        ToolTip4.SetToolTip(TextBox1, TextBox1.Text)
    End Sub


    ''' <summary>
    ''' Elevation is attempted when args(1) contains either Program Files path, or when the stored
    ''' path contains the ProgramFiles path. When only the stored path contains the x86 path, the
    ''' verb must also be sync or unsync. Every other case jumps to DonotRaisePrivilege. Matching is
    ''' by substring: a stored path of ProgramFilesX86 &amp; "\Sync" with verb "sync" reaches
    ''' CheckPrivilege.
    ''' </summary>
    Private Sub CheckAndRaisePrivileges()
        'Are we trying to sync Dropbox folder on Program Files or Sub folder
        Dim ProgramFiles As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        Dim ProgramFilesx86 As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)
        If Not args(1).Contains(ProgramFiles) Then
            If Not args(1).Contains(ProgramFilesx86) Then
                If Not My.Settings.DropboxPath.Contains(ProgramFiles) Then
                    If My.Settings.DropboxPath.Contains(ProgramFilesx86) Then
                        If args(2).Equals("sync") Or args(2).Equals("unsync") Then
                            GoTo CheckPrivilege
                        Else
                            GoTo DonotRaisePrivilege
                        End If
                    Else
                        GoTo DonotRaisePrivilege
                    End If
                End If
            End If
        End If

CheckPrivilege:
        'Raise user privileges to admin if needed
        If UAC.VistaSecurity.IsVistaOrHigher() Then
            If Not UAC.VistaSecurity.IsAdmin() Then
                helper.UpdateLog("raiseprivileges", args(1), "", "")
                UAC.VistaSecurity.RestartElevated()
            End If
        End If
DonotRaisePrivilege:
    End Sub

End Class
