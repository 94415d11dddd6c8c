Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.Forms

    ''' <summary>
    ''' Signs in one batch (of series MatriculaInfo) the documents pending signature (dtPendienteXFirmar),
    ''' in the cycle and group given, and shows the outcome per document.
    ''' </summary>
    Public Class xEBD440010
        Inherits XtraForm

        Private ReadOnly m_Grid As New DevExpress.XtraGrid.GridControl With {.Dock = DockStyle.Fill}
        Private ReadOnly m_View As New DevExpress.XtraGrid.Views.Grid.GridView
        Public WithEvents FirmarButton As New SimpleButton With {.Name = "FirmarButton", .Text = "Firmar lote", .Dock = DockStyle.Bottom}

        Public Property MatriculaInfo As CLS_MatriculaInfo
        Public Property dtPendienteXFirmar As DataTable
        Public Property CicloFirmasInfo As CLS_CicloDeFirmasInfo
        Public Property GF As CLS_GruposFirmantesInfo

        Public Sub New()
            ClientSize = New Size(700, 400)
            ' The grid and view are linked both ways and editing is switched off, so the table is
            ' only shown.
            m_Grid.MainView = m_View
            m_View.GridControl = m_Grid
            m_View.OptionsBehavior.Editable = False
            ' The fill-docked grid is added before the bottom-docked button; WinForms docks the
            ' later control first, so the button takes the bottom strip and the grid fills what is
            ' left.
            Controls.Add(m_Grid)
            Controls.Add(FirmarButton)
        End Sub

        ''' <summary>
        ''' Load reads MatriculaInfo and dtPendienteXFirmar without checks, so the caller must set
        ''' both before showing the form.
        ''' </summary>
        Private Sub xEBD440010_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
            Text = String.Format("Firma por lote {0}-{1}", MatriculaInfo.Serie, MatriculaInfo.NextFol)
            m_Grid.DataSource = dtPendienteXFirmar
        End Sub

        Private Sub FirmarButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FirmarButton.Click
            Try
                ' Select() with no filter returns every row, so each pending row's NUM_DOC goes
                ' into the batch; rows with NUM_DOC 12 and 15 give {12, 15}, and a non-numeric
                ' NUM_DOC makes CInt throw into the Catch.
                Dim ids As Integer() = dtPendienteXFirmar.Select().Select(Function(r) CInt(r("NUM_DOC"))).ToArray()
                Dim firma As New CLS_FIrmaDeDocumento
                ' The group id is 0 when no signer group was given.
                firma.FirmarDocumento(CicloFirmasInfo, ids, 0, If(GF Is Nothing, 0, GF.Id), 0)
                ' The grid switches to the signing messages and PopulateColumns rebuilds the
                ' columns, since that table has a different layout from the pending one.
                m_Grid.DataSource = firma.MensajesDataTable
                m_View.PopulateColumns()
                ' The button is disabled after one run, so the same batch cannot be sent again
                ' from this form.
                FirmarButton.Enabled = False
            Catch ex As Exception
                MessageBox.Show(String.Format("xEBD440010: {0}", ex.Message))
            End Try
        End Sub

    End Class

End Namespace
