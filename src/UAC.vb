Imports System.Windows.Forms, System.Diagnostics, System.ComponentModel
Imports System.Security.Principal
Module UAC


''' <summary>
''' Functions asociated to vista and up restriced actions.
''' </summary>
''' <remarks></remarks>
Public NotInheritable Class VistaSecurity

	''' <summary>
	''' Wrapper to SendMessage() Windows API call.
	''' </summary>
	''' <remarks></remarks>
	Public Declare Function SendMessage Lib "user32" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal msg As UInteger, ByVal wParam As UInteger, ByVal lParam As UInteger) As UInteger

	' Code values below from Borland:
	' http://cc.borland.com/Item.aspx?id=21911

	''' <summary>
	''' Vista Style Windows Message definitions
	''' </summary>
	''' <remarks></remarks>
	Friend Const BCM_FIRST As Integer = &H1600 'Normal button
	''' <summary>
	''' The shield message is an offset of &amp;HC from the button message base.
	''' </summary>
	Friend Const BCM_SETSHIELD As Integer = (BCM_FIRST + &HC) 'Elevated button

	Private Sub New()
	End Sub

	''' <summary>
	''' Detects the Operating System.
	''' </summary>
	''' <returns>Returns true on Vista or above.</returns>
	''' <remarks></remarks>
	Friend Shared Function IsVistaOrHigher() As Boolean
		' Major version 6 is Vista, and later releases report 6 or more.
		Return Environment.OSVersion.Version.Major >= 6
	End Function

	''' <summary>
	''' Detects current user rights
	''' </summary>
	''' <returns>Returns true if running as admin</returns>
	''' <remarks></remarks>
	Friend Shared Function IsAdmin() As Boolean
		Dim id As WindowsIdentity = WindowsIdentity.GetCurrent()
		Dim p As WindowsPrincipal = New WindowsPrincipal(id)
		Return p.IsInRole(WindowsBuiltInRole.Administrator)
	End Function

	''' <summary>
	''' Adds a UAC Sheild icon to a button.
	''' </summary>
	''' <param name="b">Button !MUST BE NON-FLAT!</param>
	''' <remarks></remarks>
	Friend Shared Sub AddShieldToButton(ByVal b As Button)
		' The shield is only drawn on system-styled buttons, so the style is forced before the
		' message is sent.
		b.FlatStyle = FlatStyle.System
		' A nonzero lParam turns the shield on.
		SendMessage(b.Handle, BCM_SETSHIELD, 0, &HFFFFFFFFL)
	End Sub

	''' <summary>
	''' Restart the application with Admin rights.
	''' </summary>
	''' <remarks></remarks>
	Friend Shared Sub RestartElevated()
		Dim startInfo As New ProcessStartInfo()
		startInfo.UseShellExecute = True
		startInfo.WorkingDirectory = Environment.CurrentDirectory
		startInfo.FileName = System.Windows.Forms.Application.ExecutablePath
		' Element 0 is the executable. Only exactly two user arguments are passed on, each
		' quoted; any other count restarts with none.
		If Environment.GetCommandLineArgs().Length.Equals(3) Then
			startInfo.Arguments = """" & Environment.GetCommandLineArgs()(1) & """ """ & Environment.GetCommandLineArgs()(2) & """"
		End If
		' The runas verb raises the elevation prompt and needs UseShellExecute.
		startInfo.Verb = "runas"

		Try
			Process.Start(startInfo)
		Catch ex As Win32Exception
			Application.Exit()
		End Try

		Application.Exit()
	End Sub

End Class

End Module
