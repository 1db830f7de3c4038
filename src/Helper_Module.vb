Option Strict On

Imports System
Imports System.IO
Imports System.Net
Imports System.Text

Module Helper_Module

#Region "Dropbox Path Operation"

    ''' <summary>
    ''' Reads the second line of Dropbox's host.db as a Base64 path. A missing file, bad Base64 or a
    ''' nonexistent folder all yield an empty string.
    ''' </summary>
    Public Function GetDropboxPath() As String
        'Returns the dropbox path from host.db
        'if unable to get valid path then return empty string
        Dim i As Integer = 0
        Dim ApplicationDataFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
        Try
            For Each line As String In System.IO.File.ReadLines(ApplicationDataFolder & "\Dropbox\host.db")
                i = i + 1
                'The second line will have Dropbox path
                If (i.Equals(2)) Then
                    'We Do Have Dropbox Location on Users Computer
                    'Lets decode and test whether this location actually exists.
                    Dim DropboxLoc As String = DecodeBase64String(line)

                    'Does this directory indeed exist
                    'If it does then return its path; else return empty string
                    If My.Computer.FileSystem.DirectoryExists(DropboxLoc) Then
                        Return DecodeBase64String(line)
                    Else
                        Return ""
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
        Return ""
    End Function

    Public Function DecodeBase64String(S As String) As String
        ' ASCII turns any byte above 127 into "?", so such a path fails the DirectoryExists check.
        DecodeBase64String = Encoding.ASCII.GetString(Convert.FromBase64String(S))
    End Function

    Public Sub UpdateDropboxPath(path As String)
        With My.Settings

            .DropboxPath = path

            ' Saved at once so the path persists even if the process exits right after.
            .Save()
        End With
        helper.UpdateLog("dbpathupdate", path, "", "")
    End Sub

#End Region

#Region "Web Downloader"

    ''' <summary>
    ''' Returns Nothing on any failure, including the 10000 ms (10 s) timeout.
    ''' </summary>
    Public Function DownloadHTMLPage(ByVal _URL As String) As String
        Dim _HTMLCode As String = Nothing

        ' First, we need to connect and check if the URL exists 
        Try
            Dim myRequest As HttpWebRequest = CType(WebRequest.Create(_URL), HttpWebRequest)
            myRequest.UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.1)"
            myRequest.Referer = "http://home.example/"
            myRequest.Timeout = 10000
            Dim myStreamReader As StreamReader
            Dim myResponse As WebResponse = myRequest.GetResponse
            Try
                Dim myResponseStream As Stream = myResponse.GetResponseStream
                myStreamReader = New StreamReader(myResponseStream)

                _HTMLCode = myStreamReader.ReadToEnd

                myStreamReader.Close()
                myResponseStream.Close()
            Finally
                ' Closing the response also closes its stream, so a failed read releases the connection.
                myResponse.Close()
            End Try

        Catch ex As Exception
            Console.WriteLine("Exception caught in process: {0}", ex.ToString())
            Return Nothing
        End Try

        Return _HTMLCode
    End Function

#End Region

End Module
