Imports System.Net.Mail

Namespace BusinessLayer

    ''' <summary>
    ''' Sends mail through an SMTP server (System.Net.Mail).
    ''' </summary>
    Public Class CLS_Email

        ''' <summary>
        ''' True when the text is one mail address and nothing more.
        ''' </summary>
        Public Shared Function IsValidEmailAddress(ByVal address As String) As Boolean
            If String.IsNullOrWhiteSpace(address) Then Return False
            Try
                ' MailAddress also parses a display name followed by an address in angle brackets.
                ' Comparing its Address with the trimmed text rejects that form, so only a bare
                ' address passes.
                Return New MailAddress(address.Trim()).Address = address.Trim()
            Catch ex As FormatException
                ' Only a FormatException counts as invalid here. Blank text never reaches the
                ' parser because of the check above.
                Return False
            End Try
        End Function

        Public Shared Sub SendEmailMessage(ByVal server As String, ByVal port As Integer, ByVal login As String, ByVal password As String,
                                           ByVal fromAddress As String, ByVal displayName As String, ByVal toAddresses As List(Of String),
                                           ByVal subject As String, ByVal body As String, ByVal requestReadReceipt As Boolean, ByVal isBodyHtml As Boolean,
                                           ByVal attachments As IEnumerable(Of String), ByVal enableSsl As Boolean)
            ' Passing Nothing for the copies makes the main overload skip the CC list entirely.
            SendEmailMessage(server, port, login, password, fromAddress, displayName, toAddresses, subject, body, requestReadReceipt, isBodyHtml, attachments, enableSsl, Nothing)
        End Sub

        ''' <summary>
        ''' Sends one message to the addresses in toAddresses, with copies to ccAddresses and the
        ''' files named in attachments. An empty login sends without credentials; a read receipt
        ''' is asked of the receivers when requestReadReceipt is True.
        ''' </summary>
        Public Shared Sub SendEmailMessage(ByVal server As String, ByVal port As Integer, ByVal login As String, ByVal password As String,
                                           ByVal fromAddress As String, ByVal displayName As String, ByVal toAddresses As List(Of String),
                                           ByVal subject As String, ByVal body As String, ByVal requestReadReceipt As Boolean, ByVal isBodyHtml As Boolean,
                                           ByVal attachments As IEnumerable(Of String), ByVal enableSsl As Boolean, ByVal ccAddresses As List(Of String))
            Try
                ' Disposing the message also disposes its attachments, which releases the files
                ' they opened.
                Using message As New MailMessage()
                    message.From = New MailAddress(fromAddress, displayName)
                    ' toAddresses is walked without a Nothing check, so callers must pass a list.
                    ' Blank entries in it are skipped, and each address is trimmed before it is
                    ' added.
                    For Each address As String In toAddresses
                        If Not String.IsNullOrWhiteSpace(address) Then message.To.Add(address.Trim())
                    Next
                    If ccAddresses IsNot Nothing Then
                        For Each address As String In ccAddresses
                            If Not String.IsNullOrWhiteSpace(address) Then message.CC.Add(address.Trim())
                        Next
                    End If
                    message.Subject = subject
                    message.Body = body
                    message.IsBodyHtml = isBodyHtml
                    ' The Disposition-Notification-To header asks the receiving mail program to
                    ' send a read receipt back to fromAddress.
                    If requestReadReceipt Then message.Headers.Add("Disposition-Notification-To", fromAddress)
                    If attachments IsNot Nothing Then
                        For Each file As String In attachments
                            ' Each Attachment opens the named file here, so a missing file fails
                            ' before anything is sent.
                            If Not String.IsNullOrWhiteSpace(file) Then message.Attachments.Add(New Attachment(file))
                        Next
                    End If
                    Using client As New SmtpClient(server, port)
                        client.EnableSsl = enableSsl
                        ' Credentials are set only for a non-empty login. Otherwise the client
                        ' sends without them.
                        If Not String.IsNullOrEmpty(login) Then client.Credentials = New Net.NetworkCredential(login, password)
                        client.Send(message)
                    End Using
                End Using
            Catch ex As Exception
                ' Every failure (bad address, unreadable attachment, SMTP error) is rethrown as a
                ' plain Exception whose message starts with the method name.
                Throw New Exception("CLS_Email.SendEmailMessage: " & ex.Message)
            End Try
        End Sub

    End Class

End Namespace
