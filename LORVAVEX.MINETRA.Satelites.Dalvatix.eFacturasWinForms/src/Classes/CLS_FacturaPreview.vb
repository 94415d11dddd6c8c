Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

''' <summary>
''' The printed representation of a voucher: a table of its fields (Campo, Valor; the XML apart),
''' shown as a print preview or written as a PDF; and the PDF file attached to its pre-invoice.
''' </summary>
Public NotInheritable Class CLS_FacturaPreview

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The fields of Data (a voucher or another fiscal document; its XML apart) in a grid titled
    ''' Title that is on no form (its own BindingContext binds it).
    ''' </summary>
    Friend Shared Function RepresentationGrid(ByVal Data As Object, ByVal Title As String) As GridControl
        Dim table As New DataTable("CFD")
        table.Columns.Add("Campo")
        table.Columns.Add("Valor")
        For Each p As Reflection.PropertyInfo In Data.GetType().GetProperties()
            If p.Name <> "CFDXML" Then table.Rows.Add(p.Name, Convert.ToString(p.GetValue(Data, Nothing)))
        Next
        Dim grid As New GridControl With {.BindingContext = New BindingContext}
        Dim view As New GridView With {.ViewCaption = Title}
        grid.ViewCollection.Add(view)
        grid.MainView = view
        grid.DataSource = table
        view.PopulateColumns()
        grid.ForceInitialize()
        Return grid
    End Function

    Friend Shared Sub Preview(ByVal Data As Object, ByVal Title As String)
        Using grid As GridControl = RepresentationGrid(Data, Title)
            grid.ShowPrintPreview()
        End Using
    End Sub

    Friend Shared Sub WritePdf(ByVal File As String, ByVal Data As Object, ByVal Title As String)
        Using grid As GridControl = RepresentationGrid(Data, Title)
            grid.ExportToPdf(File)
        End Using
    End Sub

    ''' <summary>
    ''' The voucher's print preview. Formato names a print format (0: the one of its print rule);
    ''' the representation is the same for all.
    ''' </summary>
    Public Shared Sub ShowPreviewSelector(ByVal Info As CLS_ComprobanteInfo, ByVal Formato As Integer)
        If Info Is Nothing Then Throw New Exception("No existe el comprobante.")
        Preview(Info, CLS_Utils.Title(Info))
    End Sub

    ''' <summary>
    ''' The PDF file attached to the voucher's pre-invoice (field PDFFile) in the system's viewer.
    ''' Imprimir is not used: the file opens in the viewer, which prints it.
    ''' </summary>
    Public Shared Sub ShowPreviewPDF(ByVal Info As CLS_ComprobanteInfo, ByVal Imprimir As Boolean)
        Dim file As String = AttachedPdf(Info, IO.Path.GetTempPath())
        If file = "" Then Throw New Exception(String.Format("El comprobante {0}{1} no tiene archivo PDF.", Info.FolioSeries, Info.FolioNumber))
        Process.Start(file)
    End Sub

    ''' <summary>
    ''' A voucher of the CBB scheme (printed with a bidimensional bar code) is shown as its XML.
    ''' </summary>
    Public Shared Sub ShowPreviewCBB(ByVal Info As CLS_ComprobanteInfo)
        If Info Is Nothing Then
            MessageBox.Show("No se encontró el comprobante.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Using viewer As New xFEC750010(Info)
                viewer.ShowDialog()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Writes the PDF attached to the voucher's pre-invoice (field PDFFile) into Folder; its path,
    ''' "" when there is none.
    ''' </summary>
    Friend Shared Function AttachedPdf(ByVal Info As CLS_ComprobanteInfo, ByVal Folder As String) As String
        Dim key As String = String.Format("{0}|E|PDFFile", Info.OperationBookId)
        Dim attached As CoreFoundation.eBook.EntityObjects.CLS_FileAttachInfo = New CLS_FileAttach().GetFileAttach(key, Info.OperationId, True)
        If attached.FileData Is Nothing Then Return ""
        Dim file As String = IO.Path.Combine(Folder, attached.FileName)
        IO.File.WriteAllBytes(file, attached.FileData)
        Return file
    End Function

End Class
