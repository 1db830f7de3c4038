Namespace ReparsePoints

    ''' <summary>
    ''' A folder's reparse point: its tag and the folder it points at. On Windows it is read with
    ''' FSCTL_GET_REPARSE_POINT; on Linux, where a symbolic link to a folder stands for the
    ''' junction, with readlink.
    ''' </summary>
    Public Class ReparsePoint

        Public Enum TagType As UInteger
            JunctionPoint = &HA0000003UI
            SymbolicLink = &HA000000CUI
        End Enum

        Private Const FSCTL_GET_REPARSE_POINT As Integer = &H900A8
        Private Const FILE_SHARE_ALL As Integer = 7
        Private Const OPEN_EXISTING As Integer = 3
        Private Const FILE_FLAG_BACKUP_SEMANTICS_OPEN_REPARSE_POINT As Integer = &H2200000

        Private Declare Unicode Function CreateFile Lib "kernel32" Alias "CreateFileW" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As IntPtr, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As IntPtr) As Microsoft.Win32.SafeHandles.SafeFileHandle
        Private Declare Function DeviceIoControl Lib "kernel32" (ByVal hDevice As Microsoft.Win32.SafeHandles.SafeFileHandle, ByVal dwIoControlCode As Integer, ByVal lpInBuffer As IntPtr, ByVal nInBufferSize As Integer, ByVal lpOutBuffer As Byte(), ByVal nOutBufferSize As Integer, ByRef lpBytesReturned As Integer, ByVal lpOverlapped As IntPtr) As Boolean
        Private Declare Function readlink Lib "libc" (ByVal path As String, ByVal buf As Byte(), ByVal bufsiz As IntPtr) As IntPtr

        Private ReadOnly Target As String

        Public ReadOnly Property Tag As TagType

        ''' <summary>
        ''' Throws when the folder has no reparse point or it can't be read.
        ''' </summary>
        Public Sub New(ByVal path As String)
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                Dim buf(4095) As Byte
                Dim length As Integer = readlink(path, buf, New IntPtr(buf.Length)).ToInt32()
                If length < 0 Then Throw New ComponentModel.Win32Exception()
                Tag = TagType.JunctionPoint
                ' A relative link is relative to the folder that holds it.
                Target = IO.Path.Combine(IO.Path.GetDirectoryName(path), Text.Encoding.UTF8.GetString(buf, 0, length))
            Else
                Using handle As Microsoft.Win32.SafeHandles.SafeFileHandle = CreateFile(path, 0, FILE_SHARE_ALL, IntPtr.Zero, OPEN_EXISTING, FILE_FLAG_BACKUP_SEMANTICS_OPEN_REPARSE_POINT, IntPtr.Zero)
                    If handle.IsInvalid Then Throw New ComponentModel.Win32Exception()
                    Dim buf(16383) As Byte
                    Dim length As Integer
                    If Not DeviceIoControl(handle, FSCTL_GET_REPARSE_POINT, IntPtr.Zero, 0, buf, buf.Length, length, IntPtr.Zero) Then Throw New ComponentModel.Win32Exception()
                    Tag = CType(BitConverter.ToUInt32(buf, 0), TagType)
                    ' The substitute name follows a 16-byte header, 20 bytes for a symbolic link.
                    Dim PathBuffer As Integer = If(Tag = TagType.SymbolicLink, 20, 16)
                    Target = Text.Encoding.Unicode.GetString(buf, PathBuffer + BitConverter.ToUInt16(buf, 8), BitConverter.ToUInt16(buf, 10))
                    If Target.StartsWith("\??\") Then Target = Target.Substring(4)
                End Using
            End If
        End Sub

        ''' <summary>
        ''' The path of the folder the reparse point leads to.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Target
        End Function

    End Class

End Namespace
