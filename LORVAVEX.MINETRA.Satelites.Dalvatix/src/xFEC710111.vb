' A modal dialog that publishes an .rpt file for the print template it receives. Load shows the
' template's description and report name. The browse button fills the file field, and Publish
' saves the template, looks up its "PrintTemplate" attachment record, stores the file bytes in it,
' then saves the template again with the file name. The lContinua flag blocks a second click while
' either handler is running.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.eBook.WinForms.Controls
Imports System.IO
Imports DevExpress.XtraEditors.Controls

Public Class xFEC710111
#Region "Declaration"
    Private m_FileAttach As CLS_FileAttachInfo
    Private m_TemplateInfo As CLS_PrintTemplateInfo
    Private m_TemplateBAL As CLS_PrintTemplateBAL
    ''' <summary>
    ''' Reentry guard. Each handler sets it False before working and resets it in Finally, so an
    ''' Exit Sub inside the Try still frees the form.
    ''' </summary>
    Dim lContinua As Boolean = True


#End Region

#Region "Constructors"
    Public Sub New(ByVal TemplateInfo As CLS_PrintTemplateInfo)
        InitializeComponent()
        ' Publish uses this object without a check, while Load only fills the fields when it is
        ' not Nothing.
        m_TemplateInfo = TemplateInfo
    End Sub
#End Region

    Private Sub xFEC710111_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not m_TemplateInfo Is Nothing Then
            txtTypeDescription.Text = m_TemplateInfo.Descripcion
            etxtFileName.Text = m_TemplateInfo.ReportName
        End If
    End Sub


    Private Sub btneBrowseFile_ButtonClick(ByVal sender As System.Object, ByVal e As ButtonPressedEventArgs) Handles etxtFileName.ButtonClick
        If lContinua Then
            Try
                lContinua = False
                Me.Cursor = Cursors.WaitCursor
                ShowDialogBrowseFile()
            Catch ex As Exception
                MessageBox.Show("btnBrowse_Click: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                Me.Cursor = Cursors.Default
                lContinua = True
            End Try
        End If
    End Sub

    Private Sub btnPublicar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPublicar.Click
        If lContinua Then
            Try
                If Me.etxtFileName.Text.Trim <> String.Empty Then
                    lContinua = False
                    Me.Cursor = Cursors.WaitCursor
                    lblMessage.Text = "Publicando archivo de Crystal Reports..."
                    lblMessage.Visible = True
                    ' Pumps messages so the label and wait cursor appear before the blocking saves
                    ' and file read.
                    System.Windows.Forms.Application.DoEvents()
                    m_TemplateBAL = New CLS_PrintTemplateBAL
                    ' The first save returns the Id, which is written back so the attachment
                    ' lookup below can find the record for this template.
                    m_TemplateInfo.Id = m_TemplateBAL.Save(m_TemplateInfo)
                    Dim lFileAttachBAL As New CLS_FileAttach
                    m_FileAttach = lFileAttachBAL.GetFileAttach("PrintTemplate", m_TemplateInfo.Id, False)
                    ' A Nothing result aborts publishing, but the template was already saved
                    ' above.
                    If m_FileAttach IsNot Nothing Then
                        Dim lFileInfo As New FileInfo(Me.etxtFileName.Text.Trim)
                        If lFileInfo.Exists Then
                            Using stream As New FileStream(lFileInfo.FullName, FileMode.Open, FileAccess.Read)
                            ' The upper bound is Length - 1, so the array holds exactly Length
                            ' bytes. The whole file is read before its size is checked.
                            Dim b(stream.Length - 1) As Byte
                            stream.Read(b, 0, stream.Length)
                            ' 3145728 is 3 × 1024 × 1024. A file of 3,145,728 bytes is accepted
                            ' and one of 3,145,729 bytes is rejected.
                            If stream.Length > 3145728 Then
                                stream.Close()
                                MessageBox.Show("El archivo no puede ser mayor a 3 MB", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            Else
                                m_FileAttach.FileName = lFileInfo.Name
                                m_FileAttach.FileData = b
                                ' Extension includes the dot, so a file such as report.rpt gives
                                ' ".rpt".
                                m_FileAttach.ContentType = lFileInfo.Extension
                                stream.Close()
                                ' An Id above zero marks an attachment that was already stored.
                                ' AndAlso skips the prompt for a new record. Answering No leaves
                                ' the old attachment unchanged.
                                If m_FileAttach.Id > 0 AndAlso MessageBox.Show("Existe publicado previamente un archivo RPT, ¿Desea reemplazarlo?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                    Exit Sub
                                Else
                                    Try
                                        lFileAttachBAL.Save(m_FileAttach)
                                        ' Template fields are updated only after the attachment
                                        ' save succeeds. ReportName and Report get the bare file
                                        ' name, not the path.
                                        m_TemplateInfo.ReportType = "Rpt"
                                        m_TemplateInfo.ReportName = m_FileAttach.FileName
                                        m_TemplateInfo.Report = m_FileAttach.FileName
                                        m_TemplateBAL.Save(m_TemplateInfo)
                                        MessageBox.Show("Archivo de Crystal Reports publicado correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        ' Lets the caller detect a successful publish. Every other
                                        ' exit path returns without setting it.
                                        DialogResult = Windows.Forms.DialogResult.OK
                                        Me.Close()
                                    Catch ex As Exception
                                        ' A failure here shows the message and keeps the dialog
                                        ' open for a retry.
                                        MessageBox.Show(ex.Message)
                                    End Try
                                End If
                            End If
                            End Using
                        Else
                            MessageBox.Show("No encuentro el archivo seleccionado.", "Importante", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                    Else
                        MessageBox.Show("Debe seleccionar un tipo de operación para este archivo RPT.", "Importante", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    MessageBox.Show("Debe seleccionar archivo a publicar.", "Importante", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Catch ex As Exception
                MessageBox.Show("btnPublish_Click: " & ex.Message)
            Finally
                ' This runs on every path, including each Exit Sub, so the label and cursor are
                ' always restored.
                lblMessage.Visible = False
                System.Windows.Forms.Application.DoEvents()
                Me.Cursor = Cursors.Default
                lContinua = True
            End Try
        End If
    End Sub

    Private Sub ShowDialogBrowseFile()
        ' The dialog opens in the application folder. RestoreDirectory puts the process's current
        ' directory back after the dialog closes.
        Dim dirInicial As String = Application.StartupPath
        Dim ofDialog As New OpenFileDialog
        Try
            ofDialog.Multiselect = False
            ofDialog.Title = "Seleccione archivo de rpt"
            ofDialog.Filter = "Archivos de Crystal Reports (*.rpt)|*.rpt"
            ofDialog.InitialDirectory = dirInicial
            ofDialog.RestoreDirectory = True
            If ofDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            ' The path is kept only if it has at most 99 characters. A cancelled dialog returns
            ' before this check, so the field keeps its value.
            If ofDialog.FileName.Length <= 99 Then
                Me.etxtFileName.Text = ofDialog.FileName
            Else
                MessageBox.Show("Excedió el número máximo de caracteres perimitidos.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("ShowDialogBrowseFile: " & ex.Message)
        End Try
    End Sub

End Class
