''' <summary>
''' Keeps the newest release version in application settings and compares it with the running
''' version. One shared instance guards settings access with padlock. When nothing is stored, a
''' background thread fetches the version and stores it through setLatestVersion.
''' </summary>
Public Class Updater
	
	Private Shared Instance As Updater = New Updater
	
	Private Sub New()
	End Sub
	Public Shared Function GetInstance() As Updater
		Return Instance
	End Function
	
	Private padlock As Object = New Object
	'Latest Version
	Public Function getLatestVersion() As String
		SyncLock (padlock)
			' Nothing or "None" means no version is known yet. Returning ProductVersion shows no
			' pending update until the fetch completes.
			If My.Settings.LatestVersion Is Nothing OrElse My.Settings.LatestVersion.Equals("None") Then
				check_update()
				Return Application.ProductVersion
			Else
				Return My.Settings.LatestVersion
			End If
		End SyncLock
	End Function
	Public Shared Sub check_update()
		Dim fetch_thread As Threading.Thread
		fetch_thread = New Threading.Thread(AddressOf fetch_update_page)
		fetch_thread.Start()
	End Sub

	Private Shared Sub fetch_update_page()
		Dim latest_version As String = Nothing
		latest_version = Helper_Module.DownloadHTMLPage("http://updates.example/dfs-latest")
		If latest_version IsNot Nothing Then
			GetInstance.setLatestVersion(latest_version)
		End If
	End Sub
	
	Private Shared Function compare_version(ByVal sLatestVersion As String) As Boolean
		' Any difference between the strings counts as an update, not only a higher number.
		If sLatestVersion IsNot Nothing And Application.ProductVersion = sLatestVersion Then
			Return False
		Else
			Return True
		End If
	End Function
	
	Public Shared Function isUpdatePending() As Boolean
		Return compare_version(GetInstance().getLatestVersion) Or Application.ProductVersion Is Nothing
	End Function
	
	Public Sub setLatestVersion(ByVal version As String)
		SyncLock (padlock)
			My.Settings.LatestVersion = version
			My.Settings.Save()
		End SyncLock
	End Sub

End Class
