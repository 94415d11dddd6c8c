Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects
Imports LORVAVEX.PROCNASA

''' <summary>
''' An error of the interface's import, with the text for the log (LogMessage, written to the
''' console when it is raised), and what the import does with a file that failed: it moves it to
''' the error folder (&lt;InputDirectory&gt;\Error of [GLOBAL].gSystemConfig) and mails the error to
''' the client's mailbox (the login of the mail settings of Estuder).
''' </summary>
Public Class CoreException
    Inherits Exception

    Public ReadOnly Property LogMessage As String

    Public Sub New(ByVal Message As String, ByVal LogMessage As String)
        MyBase.New(Message)
        Me.LogMessage = LogMessage
        Console.WriteLine(LogMessage)
    End Sub

    ''' <summary>
    ''' Moves the header file FileName (a name without folder) with its companions (same name,
    ''' extension .cpo or .com in any case) to the error folder, from the input folder or, when they
    ''' were already archived, from FolderName.
    ''' </summary>
    Public Shared Sub CoreException_MoverArchivosImportacion_AError(ByVal FileName As String, ByVal FolderName As String)
        MoverAError(FileName, FolderName, {Path.GetExtension(FileName), ".cpo", ".com"})
    End Sub

    ''' <summary>
    ''' Moves the payment file FileName alone to the error folder, from the input folder or FolderName.
    ''' </summary>
    Public Shared Sub CoreException_MoverArchivosImportacion_AErrorPago(ByVal FileName As String, ByVal FolderName As String)
        MoverAError(FileName, FolderName, {Path.GetExtension(FileName)})
    End Sub

    Private Shared Sub MoverAError(ByVal FileName As String, ByVal FolderName As String, ByVal Extensions As String())
        Try
            Dim ErrorFolder As String = Path.Combine([GLOBAL].gSystemConfig.InputDirectory, "Error")
            For Each Folder As String In {[GLOBAL].gSystemConfig.InputDirectory, FolderName}
                If String.IsNullOrEmpty(Folder) OrElse Not Directory.Exists(Folder) Then Continue For
                Dim Files As String() = Directory.GetFiles(Folder, Path.GetFileNameWithoutExtension(FileName) & ".*").
                    Where(Function(f) Extensions.Contains(Path.GetExtension(f), StringComparer.OrdinalIgnoreCase)).ToArray()
                If Files.Length = 0 Then Continue For
                Directory.CreateDirectory(ErrorFolder)
                For Each FullFileName As String In Files
                    Dim Target As String = Path.Combine(ErrorFolder, Path.GetFileName(FullFileName))
                    If File.Exists(Target) Then File.Delete(Target)
                    File.Move(FullFileName, Target)
                Next
                Exit For
            Next
        Catch ex As Exception
            Throw New Exception("CoreException.MoverAError: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Mails the error to the client's mailbox through the client's mail server; nothing is sent
    ''' while no mail server is configured.
    ''' </summary>
    Public Shared Sub CoreException_EnviarCorreoError(ByVal Subject As String, ByVal Body As String)
        Try
            Dim Config As CLS_EstuderConfigurationInfo = New CLS_ClientConfiguration().GetConfig()
            If String.IsNullOrEmpty(Config.SmtpServer) Then Exit Sub
            LORVAVEX.PROCNASA.BusinessLayer.CLS_Email.SendEmailMessage(Config.SmtpServer, Config.SmtpPort, Config.SmtpLogin, Config.SmtpPass, Config.SmtpLogin,
                Config.ClientName, New List(Of String) From {Config.SmtpLogin}, Subject, Body, False, False, Nothing, Config.SmtpSSL)
        Catch ex As Exception
            Throw New Exception("CoreException.EnviarCorreoError: " & ex.Message)
        End Try
    End Sub

End Class
