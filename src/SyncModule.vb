Module SyncModule
	Private Declare Function symlink Lib "libc" (ByVal target As String, ByVal linkpath As String) As Integer

	''' <summary>
	''' Moves the folder into the Dropbox folder and leaves a junction at its old path that points
	''' at where it went.
	''' </summary>
	Public Function Sync(ByVal DirPath As String) As Boolean
		helper.UpdateLog("syncstart", DirPath, "", "")
		Dim currMsgBox As CustomMsgBox
		If Not My.Computer.FileSystem.DirectoryExists(DirPath) Then
			helper.UpdateLog("syncfail", DirPath, "", "")
			MsgBox("The folder """ & DirPath & """ does not exist.", MsgBoxStyle.Exclamation)
			Return False
		End If
		If UnsyncModule.IsSymbolicLink(DirPath) Then
			helper.UpdateLog("syncfail", DirPath, "", "")
			MsgBox("The folder is already a symbolic link.", MsgBoxStyle.Exclamation)
			Return False
		End If
		' A junction needs an NTFS volume on Windows.
		If Environment.OSVersion.Platform <> PlatformID.Unix AndAlso Not FileOps.IsNTFS(DirPath) Then
			helper.UpdateLog("syncfail", DirPath, "", "")
			MsgBox("Sorry, only folders on NTFS drives can be synced.", MsgBoxStyle.Exclamation)
			Return False
		End If
		
		' An empty result counts as failure; MoveFolder has already told the user why.
		Dim destActual As String = FileOps.MoveFolder(DirPath, My.Settings.DropboxPath & "\" & My.Computer.FileSystem.GetName(DirPath))
		If destActual = "" Then
			helper.UpdateLog("syncfail", DirPath, "", "")
			Return False
		End If
		
		Try
			MakeJunction(DirPath, destActual)
		Catch ex As Exception
			helper.UpdateLog("syncfail", DirPath, destActual, ex.Message)
			MsgBox("Error making the junction to """ & destActual & """: " & ex.Message, MsgBoxStyle.Exclamation)
			Return False
		End Try
		
		helper.UpdateLog("syncsuccess", DirPath, destActual, "")
		
		currMsgBox = New CustomMsgBox("Your Folder """ & My.Computer.FileSystem.GetName(DirPath) & """ is Synced to Dropbox")
		currMsgBox.ShowDialog()
		Return True
	End Function
	
	''' <summary>
	''' On Linux, where there are no junctions, a symbolic link to the folder stands for one.
	''' </summary>
	Private Sub MakeJunction(ByVal LinkPath As String, ByVal TargetPath As String)
		If Environment.OSVersion.Platform = PlatformID.Unix Then
			If symlink(TargetPath.Replace("\", "/"), LinkPath) <> 0 Then Throw New ComponentModel.Win32Exception()
		Else
			Dim mklink As Process = Process.Start(New ProcessStartInfo("cmd.exe", "/c mklink /J """ & LinkPath & """ """ & TargetPath & """") With {.UseShellExecute = False, .CreateNoWindow = True})
			mklink.WaitForExit()
			If mklink.ExitCode <> 0 Then Throw New IO.IOException("mklink /J failed with exit code " & mklink.ExitCode)
		End If
	End Sub
	
End Module
