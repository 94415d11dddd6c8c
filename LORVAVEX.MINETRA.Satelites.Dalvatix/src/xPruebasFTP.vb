' A Windows form that, on its first load, downloads three files over FTP into a fixed local folder
' and shows a message after each one. Its toolbar buttons then work on the saved CSD.txt file: one
' reads it line by line, one loads it into RichTextBox1, and one searches that box for a fixed
' text. The search button depends on the load button having filled RichTextBox1 first. A separate
' button restores a SQL Server database from a disk path.
Imports System.IO
Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.BusinessLayer
Public Class xPruebasFTP

#Region " Propiedades "
    Private serverName As String
    Private serverUser As String
    Private serverPass As String
    Private bddName As String
    Private backUpPath As String
#End Region

#Region " Funciones y Metodos "

#Region " Form Load "
    Private Sub xPruebasFTP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' bStart makes the body run only on the first load. bEnableEvents is cleared while the
        ' work runs and is set back in Finally, so other handlers that check it stay idle until
        ' then.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                Try
                    'Nombre del mantenimiento
                    StatusMinetraXtraStatusBar.FormName = Me.Name

                    'Mensaje del programa
                    SetProgramMessage("")
                    Dim negocios As New CLS_CertificadoBAL
                    Dim certificadoValido As Boolean
                    ' The check runs against a fixed identifier and number at the current time;
                    ' the Boolean result is kept in a local variable.
                    certificadoValido = negocios.CertificateIsValidForSAT("AAA010101AAA", "00001000000000000000", Now)

                    'Prueba FCT con FTP LORVAVEX
                    Dim strAddress As String = MOD_Funciones.RequiredSetting("PruebasFtpUrl")
                    Dim downloadFile As String = "C:\respaldoSQLpruebas\pruebaFtp.xml"
                    ' The downloads run in sequence. If any step throws, the remaining downloads
                    ' and messages are skipped and control goes to Catch.
                    CLS_FTP.DownLoadFile(strAddress, downloadFile, "<usuario>", "<contraseña>")
                    MessageBox.Show("Descargué del FTP LORVAVEX correctamente.")

                    'PRUEBAS ENCONTRAR SELLO Y FOLIOS EN EL FTP DEL SAT
                    Dim strAddress2 As String = MOD_Funciones.RequiredSetting("SatCertificatesUrl")
                    Dim downloadFile2 As String = "C:\respaldoSQLpruebas\CSD.txt"
                    ' The two public-service downloads pass empty strings as the user and
                    ' password.
                    CLS_FTP.DownLoadFile(strAddress2, downloadFile2, "", "")
                    MessageBox.Show("Descargué SELLOS del FTP SAT correctamente.")

                    Dim strAddress3 As String = MOD_Funciones.RequiredSetting("SatFoliosUrl")
                    Dim downloadFile3 As String = "C:\respaldoSQLpruebas\FoliosFCD.txt"
                    CLS_FTP.DownLoadFile(strAddress3, downloadFile3, "", "")
                    MessageBox.Show("Descargué FOLIOS del FTP SAT correctamente.")

                Catch ex As Exception
                    ' The method name is put in front of the error text so the dialog shows where
                    ' the failure came from.
                    MessageBox.Show(String.Format("xPruebasFTP_Load: {0}", ex.Message))
                Finally
                    ' Finally always clears the message, re-enables events and resets the cursor,
                    ' whether the downloads succeeded or failed.
                    SetProgramMessage("")
                    bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub
#End Region

#Region " Salir "
    Private Sub ExitBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExitBarLargeButtonItem.ItemClick
        Me.Dispose()
    End Sub
#End Region

    Private Sub ExaminarLargeButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExaminarLargeButtonItem.ItemClick

    End Sub

    Private Sub SearchBarButtonItemItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        ' Contenido gets each line followed by vbNewLine. For example, a file with lines a and b
        ' becomes "a" newline "b" newline.
        Dim UnArchivo As New StreamReader("C:\respaldoSQLpruebas\CSD.txt")
        Dim Contenido As String = ""
        Dim Linea As String
        Linea = UnArchivo.ReadLine()
        While Linea IsNot Nothing
            Contenido += Linea & vbNewLine
            Linea = UnArchivo.ReadLine()
        End While
        UnArchivo.Close()
        UnArchivo.Dispose()
        MessageBox.Show("terminé de leer línea por línea el txt")
    End Sub

    Private Sub ValidateBarLargeButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ValidateBarLargeButtonItem.ItemClick
        ' ReadToEnd loads the whole file at once. Filling RichTextBox1 is what gives the search
        ' button something to search.
        Dim sampleFile As New StreamReader("C:\respaldoSQLpruebas\CSD.txt")
        Dim contents As String = sampleFile.ReadToEnd()
        Me.RichTextBox1.Text = contents
        sampleFile.Close()
    End Sub

    Private Sub BackUpBarLargeButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BackUpBarLargeButtonItem.ItemClick
        Dim texto As String
        Dim posicion As Integer
        texto = "BBB020202BBB"
        ' RichTextBox.Find returns the zero-based index of the first match, or -1 when the text is
        ' absent, including when the box is empty.
        posicion = RichTextBox1.Find(texto)
        MessageBox.Show("El texto a buscar:  " & texto & " se encuentra en al posición " & posicion)
    End Sub

#Region " Restaurar "

    Private Sub RestoreBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles RestoreBarLargeButtonItem.ItemClick

        'Declaramos la variable
        Dim ruta As String = "C:\respaldoSQLpruebas\_pruebas\"
        Dim nombre_bd As String = "dbAlumnos"

        'Creamos los parámetros para la conexión
        Dim sql As String = "RESTORE DATABASE " & nombre_bd & " FROM DISK = '" & ruta & "' WITH REPLACE"
        Dim sb As New SqlConnectionStringBuilder

        sb.DataSource = LORVAVEX.PROCNASA.GLOBAL.CONFIG.Server
        ' The connection uses master rather than the target database, because a database cannot be
        ' restored while this connection is using it.
        sb.InitialCatalog = "master"
        'Para que utilice windows NT
        sb.IntegratedSecurity = True

        ' Using disposes the connection even when the restore throws, so the explicit Close
        ' matters only on success.
        Using cnx As New SqlConnection(sb.ConnectionString)

            Try
                cnx.Open()

                'Sentencia T-SQL
                Dim cmd As New SqlCommand(sql, cnx)
                cmd.ExecuteNonQuery()

                MessageBox.Show("Se ha restaurado la copia de la base de datos.", "Restaurar base de datos", MessageBoxButtons.OK, MessageBoxIcon.Information)

                cnx.Close()

            Catch ex As Exception
                ' Restore errors are shown in a dialog instead of being passed on to the caller.
                MessageBox.Show(ex.Message, "Error al restaurar la base de datos", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        End Using

    End Sub

#End Region

#End Region

End Class
