' Provides folder operations for the sync and unsync steps: moving a folder with a prompt on name
' clashes, deleting a folder with all its contents, and drive checks. Failures never propagate.
' MoveFolder returns an empty string and DeleteFolder returns False, each after logging through
' helper.UpdateLog and showing a message box. MoveFolder calls IsNetworkDrive first and refuses
' network sources.
Option Strict On

Imports System.IO
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Module FileOps

#Region "File & Directory Operations"

    Public Function MoveFolder(Src As String, Target As String) As String
        'Moves folder from Src to Target and returns the target folder location on success; returns empty string on failure

        Dim ReturnString As String = ""
        'Is Source on a network drive? If yes, then throw msgbox and return error
        If IsNetworkDrive(Src) Then
            ' Reaching here also covers sources whose drive information could not be read, since
            ' IsNetworkDrive reports those as network. The drive root is logged only if it can be
            ' resolved.
            Try
                Dim NetworkDriveRoot As String = My.Computer.FileSystem.GetDirectoryInfo(Src).Root.ToString
                helper.UpdateLog("networkdrive", NetworkDriveRoot, "", "")
            Catch ex As Exception
                helper.UpdateLog("networkdrive", "", "", "")
            End Try
            helper.UpdateLog("movefail", Src, Target, "")
            MsgBox("Sorry, Network drives are not supported.", vbExclamation)
            Return ""
        End If

        ' Yes keeps Target, so MoveDirectory merges into the existing folder. Cancel logs a
        ' failure and returns an empty string.
        If My.Computer.FileSystem.DirectoryExists(Target) Then
            '' Target Folder Already Exists
            Dim response As MsgBoxResult = MsgBox("Destination Already Exists. Merge and Overwrite?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question)

            ' You can evaluate the response.
            If response.Equals(MsgBoxResult.No) Then
                'Move Folder with a Different Name
                Dim Existingcopyindex As Integer = 2
                ' Picks the first free suffix starting at _2. For example, with C:\A and C:\A_2
                ' present, the loop stops and the move goes to C:\A_3.
                While My.Computer.FileSystem.DirectoryExists(Target & "_" & Existingcopyindex.ToString)
                    Existingcopyindex = Existingcopyindex + 1
                End While
                Target = Target & "_" & Existingcopyindex.ToString
            ElseIf response.Equals(MsgBoxResult.Cancel) Then
                helper.UpdateLog("movefail", Src, Target, "")
                Return ""
            End If

        End If
        'Try Moving Directory
        Try
            ' AllDialogs shows the shell progress and error dialogs. If the user cancels, the
            ' resulting exception lands in the Catch and the move is reported as failed.
            My.Computer.FileSystem.MoveDirectory(Src, Target, FileIO.UIOption.AllDialogs)
            helper.UpdateLog("movesuccess", Src, Target, "")
            ReturnString = Target
        Catch ex As Exception
            helper.UpdateLog("movefail", Src, Target, ex.Message)
            MsgBox("Error Moving folder: " & ex.Message, vbExclamation)
            ReturnString = ""
        Finally
            MoveFolder = ReturnString
        End Try
    End Function

    ''' <summary>
    ''' Returns False when the folder is missing or deletion throws, and True otherwise.
    ''' DeleteAllContents removes nested files and folders without asking.
    ''' </summary>
    Public Function DeleteFolder(Src As String) As Boolean
        Dim ReturnBoolean As Boolean = True
        'Deletes folder from the Src Path
        If Not My.Computer.FileSystem.DirectoryExists(Src) Then
            'Folder does not exist, so report it and return False
            helper.UpdateLog("deletefail", Src, "", "")
            MsgBox("Error Unsyncin': Directory """ & Src & """ does not exist", vbExclamation)
            Return False
        End If
        Try
            My.Computer.FileSystem.DeleteDirectory(Src, FileIO.DeleteDirectoryOption.DeleteAllContents)
            helper.UpdateLog("deletesuccess", Src, "", "")
        Catch ex As Exception
            helper.UpdateLog("deletefail", Src, "", ex.Message)
            MsgBox("Error Unsyncin': " & ex.Message, vbExclamation)
            ReturnBoolean = False
        Finally
            DeleteFolder = ReturnBoolean
        End Try
    End Function

    ''' <summary>
    ''' Any failure to read drive information counts as a network drive, so callers treat unknown
    ''' drives as unsupported.
    ''' </summary>
    Public Function IsNetworkDrive(dirpath As String) As Boolean
        Try
            Dim DirPathDriveInfo As System.IO.DriveInfo = My.Computer.FileSystem.GetDriveInfo(dirpath)
            If DirPathDriveInfo.DriveType.Equals(IO.DriveType.Network) Then Return True Else Return False
        Catch ex As Exception
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Exact, case-sensitive comparison against the drive format name, and unreadable drives report
    ''' False.
    ''' </summary>
    Public Function IsNTFS(dirpath As String) As Boolean
        Try
            Dim DirPathDriveInfo As System.IO.DriveInfo = My.Computer.FileSystem.GetDriveInfo(dirpath)
            If DirPathDriveInfo.DriveFormat.Equals("NTFS") Then Return True Else Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Module
