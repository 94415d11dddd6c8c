' A dialog that lists email templates in a grid so the caller can pick one and read it back from
' EmailTemplate. On first activation it checks that the internal template book exists, then loads
' the templates, filtered by ProgramSec and IdSec when the caller has set ProgramSec. The select
' button stores the focused row and closes with OK. Each handler checks the shared bEnableEvents
' flag, clears it while working and restores it in Finally, so clicks that arrive during a running
' handler are ignored.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.WinForms.Common
Imports DevExpress.XtraBars

Namespace eBOOK.Forms
Public Class xEBC580011

#Region "Properties"

    Private m_ProgramSec As String
    Public Property ProgramSec() As String
        Get
            Return Me.m_ProgramSec
        End Get
        Set(ByVal value As String)
            Me.m_ProgramSec = value
        End Set
    End Property

    Private m_IdSec As Integer
    Public Property IdSec() As Integer
        Get
            Return Me.m_IdSec
        End Get
        Set(ByVal value As Integer)
            Me.m_IdSec = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the dialog's result and is meant to be read after DialogResult is OK. It can also be
    ''' Nothing with OK when the lookup returned no list.
    ''' </summary>
    Public Property EmailTemplate As EntityObjects.InternalBooks.CLS_EmailTemplateInfo

#End Region

#Region "Buttons"

    Private Sub EditBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles selectBarButtonItem.ItemClick
        If bEnableEvents Then
            Try
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor

                ' The exact type comparison rejects anything that is not precisely
                ' CLS_EmailTemplateInfo, such as no focused row or a row of another type. In that
                ' case nothing happens and the dialog stays open.
                If Not Me.TemplateGridView.GetFocusedRow() Is Nothing AndAlso GetType(EntityObjects.InternalBooks.CLS_EmailTemplateInfo).Equals(Me.TemplateGridView.GetFocusedRow().GetType()) Then
                    Me.EmailTemplate = DirectCast(Me.TemplateGridView.GetFocusedRow(), EntityObjects.InternalBooks.CLS_EmailTemplateInfo)

                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                End If

            Catch ex As Exception
                MessageBox.Show("EditBarButtonItem_ItemClick: " & ex.Message)
            Finally
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub

    Private Sub ExportBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportBarButtonItem.ItemClick
        If bEnableEvents Then
            Try
                bEnableEvents = False
                Me.Cursor = Cursors.WaitCursor
                Me.SetProgramMessage("Espere un momento por favor...")
                ' Lets the status message paint before the export blocks the UI thread.
                Application.DoEvents()
                Call Classes.CLS_Excel.ExportAndOpenExcelFile(TemplateGridControl)
            Catch ex As Exception
                MessageBox.Show("tsbExportExcel_Click: " & ex.Message)
            Finally
                Me.SetProgramMessage("")
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If
    End Sub


#End Region

    Private Sub xEBC580011_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Activated fires every time the form regains focus, so bStart limits the check and the
        ' load to the first activation.
        If bStart Then
            bStart = False

            If bEnableEvents Then
                Try
                    bEnableEvents = False
                    Me.Cursor = Cursors.WaitCursor

                    FormNameBarStaticItem.Caption = Me.Name
                    TemplateGridView.ShowFindPanel()
                    Me.SetProgramMessage("Obteniendo las plantillas de correo existentes...")

                    Dim book As New EntityObjects.CLS_BookInfo()
                    ' The book name comes from a fresh template instance, so the existence check
                    ' uses the same name the template entity uses.
                    book.Name = New EntityObjects.InternalBooks.CLS_EmailTemplateInfo().BookName

                    Dim blb As New BusinessLayer.CLS_Book()
                    If blb.ChkifBookExists(Of EntityObjects.InternalBooks.CLS_EmailTemplateInfo)(book) Then
                        Me.LoadEmailTemplates()
                    Else
                        MessageBox.Show("No existe el book interno para poder usar esta configuración. Favor de ejecutar la revisión de tablas.")
                        ' The dialog closes without setting DialogResult to OK, so the caller
                        ' should not read EmailTemplate as a choice.
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("xEBC580011_Activated: " & ex.Message)
                Finally
                    Me.SetProgramMessage("")
                    bEnableEvents = True
                    Me.Cursor = Cursors.Default
                End Try
            End If
        End If
    End Sub

    Private Sub VistaPreviaBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles VistaPreviaBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Previews the grid as it is currently shown, including any find-panel filtering.
                Me.TemplateGridView.ShowPrintPreview()
            Catch ex As Exception
                MessageBox.Show(String.Format("VistaPreviaBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                Me.SetProgramMessage("")
                bEnableEvents = True
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub SearchBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick
        Me.TemplateGridView.ShowFindPanel()
    End Sub


#Region "Methods"

    Private Sub LoadEmailTemplates()
        Dim blb As New BusinessLayer.InternalBooks.CLS_EmailTemplate()
        Dim etfi As New EntityObjects.InternalBooks.CLS_EmailTemplateInfo()

        ' With an empty ProgramSec, IdSec is ignored as well, and both filter fields keep their
        ' defaults.
        If Not String.IsNullOrEmpty(Me.m_ProgramSec) Then
            etfi.ProgramSec = Me.m_ProgramSec
            etfi.IdSec = Me.m_IdSec
        End If

        Dim lst As New List(Of EntityObjects.InternalBooks.CLS_EmailTemplateInfo)
        lst = blb.FindBy(etfi)
        Me.TemplateGridControl.DataSource = lst
        Me.TemplateGridView.BestFitColumns()

        ' Outcomes: exactly one template is chosen automatically and the form closes before the
        ' user sees the grid. A null result clears EmailTemplate and also closes with OK. Zero or
        ' several templates leave the grid open for the user to choose.
        If Not IsNothing(lst) AndAlso lst.Count = 1 Then
            Me.EmailTemplate = lst(0)

            Me.DialogResult = DialogResult.OK
            Me.Close()
        ElseIf IsNothing(lst) Then
            'reset the default value since there aren't records
            Me.EmailTemplate = Nothing

            Me.DialogResult = DialogResult.OK
            Me.Close()
        End If
    End Sub


#End Region

End Class
End Namespace
