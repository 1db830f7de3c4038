' Reverses a folder sync by replacing a junction point with the folder it points to. UnSync checks
' the path, uses IsSymbolicLink and FindTarget_rp to read the reparse point, deletes the link,
' then moves the target into the link's place. It logs start, failure or success.
Imports Dropbox_Folder_Sync.ReparsePoints
Module UnsyncModule
	Public Property fso As Object
	''' <summary>
	''' Returns the reparse point's ToString text as the target path. On any error it shows a
	''' message and returns the literal string "False", which UnSync checks for.
	''' </summary>
	Public Function FindTarget_rp(ByVal DirPath As String) As String
		Dim rp As ReparsePoint
		Try
			rp = New ReparsePoint(DirPath)
			Return rp.ToString
		Catch ex As Exception
			MsgBox("Error: Cannot find target of the symlink- " & ex.Message, MsgBoxStyle.Exclamation)
			Return "False"
		End Try
	End Function
	
	''' <summary>
	''' True only for a junction point tag; any other tag, or any exception while reading, yields
	''' False.
	''' </summary>
	Public Function IsSymbolicLink(ByVal DirPath As String) As Boolean
		Dim rp As ReparsePoint
		Try
			rp = New ReparsePoint(DirPath)
			If rp.Tag = ReparsePoint.TagType.JunctionPoint Then
				Return True
			End If
		Catch ex As Exception
		End Try
		Return False
	End Function
	
	Public Function UnSync(ByVal DirPath As String) As Boolean
		helper.UpdateLog("unsyncstart", DirPath, "", "")
		Dim bSuccess As Boolean = False
		Dim currMsgBox As CustomMsgBox
		Dim Destination As String
		Try
			' The target is moved back to the link's own location. Building that path throws on a
			' malformed path, which is caught below.
			Destination = My.Computer.FileSystem.GetParentPath(DirPath) + "\" + My.Computer.FileSystem.GetName(DirPath)
		Catch ex As Exception
			helper.UpdateLog("unsyncfail", DirPath, "", "")
			MsgBox("Sorry, the source path """ & DirPath & """ is invalid.", MsgBoxStyle.Exclamation)
			Return False
		End Try
		If Not My.Computer.FileSystem.DirectoryExists(DirPath) Then
			helper.UpdateLog("unsyncfail", DirPath, "", "")
			MsgBox("The folder """ & DirPath & """ does not exist.", MsgBoxStyle.Exclamation)
			Return False
		Else
			If IsSymbolicLink(DirPath) Then
				Dim targetFolder As String = FindTarget_rp(DirPath)
				If targetFolder.Equals("False") Then
					helper.UpdateLog("unsyncfail", DirPath, "", "")
					Return False
				End If
				
				If Not My.Computer.FileSystem.DirectoryExists(targetFolder) Then
					helper.UpdateLog("unsyncfail", DirPath, "", "")
					MsgBox("The Target of the symlink is not available at " & targetFolder, MsgBoxStyle.Exclamation)
					Return False
				End If
				
				' The link is removed first because the target is moved onto the very path the
				' link occupies.
				If Not FileOps.DeleteFolder(DirPath) Then
					helper.UpdateLog("unsyncfail", DirPath, "", "")
					Return False
				End If
				
				Dim destActual As String = FileOps.MoveFolder(targetFolder, Destination)
				
				' MoveFolder reports failure with an empty string.
				If destActual = "" Then
					helper.UpdateLog("unsyncfail", DirPath, "", "")
					Return False
				End If
				
				helper.UpdateLog("unsyncsuccess", DirPath, "", "")
				
				bSuccess = True
				
				currMsgBox = New CustomMsgBox("Your Folder """ & My.Computer.FileSystem.GetName(DirPath) & """ is Unsynced from Dropbox")
				currMsgBox.ShowDialog()
			Else
				helper.UpdateLog("unsyncfail", DirPath, "", "")
				MsgBox("The folder is not a symbolic link.", MsgBoxStyle.Exclamation)
			End If
		End If
		Return bSuccess
	End Function
	
End Module
