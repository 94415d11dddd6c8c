Imports System.Net

Namespace BusinessLayer

    Public Class CLS_FTP

        ''' <summary>
        ''' Downloads the ftp:// file at address into the local file localFileName (created or
        ''' overwritten). An empty user signs in anonymously. Throws when the transfer fails.
        ''' </summary>
        Public Shared Sub DownLoadFile(ByVal address As String, ByVal localFileName As String, ByVal user As String, ByVal password As String)
            Try
                Dim request As FtpWebRequest = CType(WebRequest.Create(address), FtpWebRequest)
                request.Method = WebRequestMethods.Ftp.DownloadFile
                request.UseBinary = True
                If Not String.IsNullOrEmpty(user) Then request.Credentials = New NetworkCredential(user, password)
                Using response As WebResponse = request.GetResponse(),
                      source As IO.Stream = response.GetResponseStream(),
                      target As New IO.FileStream(localFileName, IO.FileMode.Create)
                    source.CopyTo(target)
                End Using
            Catch ex As Exception
                Throw New Exception("CLS_FTP.DownLoadFile: " & ex.Message)
            End Try
        End Sub

    End Class

End Namespace
