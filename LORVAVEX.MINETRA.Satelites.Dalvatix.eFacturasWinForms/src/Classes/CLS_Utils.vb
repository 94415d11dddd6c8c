Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer

''' <summary>
''' What the invoice actions share: the voucher of a grid row, the folder to write files to and the
''' files' names.
''' </summary>
Public NotInheritable Class CLS_Utils

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The voucher of a row (DataRow or DataRowView) of the vouchers' grids: document num_doc of book
    ''' BookId.
    ''' </summary>
    Friend Shared Function Comprobante(ByVal Row As Object) As CLS_ComprobanteInfo
        Dim r As DataRow = If(TypeOf Row Is DataRowView, CType(Row, DataRowView).Row, CType(Row, DataRow))
        Dim info As CLS_ComprobanteInfo = New CLS_ComprobanteBAL().GetComprobante(New CLS_ComprobanteInfo With {.Id = CInt(r("num_doc")), .ComprobanteBookId = CInt(r("BookId"))})
        If info Is Nothing Then Throw New Exception(String.Format("No existe el comprobante {0} del book {1}.", r("num_doc"), r("BookId")))
        Return info
    End Function

    ''' <summary>
    ''' The rows checked in the grid.
    ''' </summary>
    Friend Shared Function SelectedRows(ByVal Selection As WinForms.Common.GridCheckMarksSelection) As List(Of Object)
        Return Enumerable.Range(0, Selection.SelectedCount).Select(Function(i) Selection.GetSelectedRow(i)).ToList()
    End Function

    ''' <summary>
    ''' The folder the user picks for the files, "" when cancelled.
    ''' </summary>
    Friend Shared Function AskForFolder() As String
        Using dialog As New FolderBrowserDialog With {.Description = "Seleccione la carpeta destino"}
            Return If(dialog.ShowDialog() = DialogResult.OK, dialog.SelectedPath, "")
        End Using
    End Function

    ''' <summary>
    ''' The title of the voucher's representation: its series and folio.
    ''' </summary>
    Friend Shared Function Title(ByVal Info As CLS_ComprobanteInfo) As String
        Return String.Format("Comprobante {0}{1}", Info.FolioSeries, Info.FolioNumber)
    End Function

    ''' <summary>
    ''' Writes the voucher's XML and its printed representation (PDF) into Folder, as chosen.
    ''' </summary>
    Friend Shared Sub WriteFiles(ByVal Folder As String, ByVal Info As CLS_ComprobanteInfo, ByVal Xml As Boolean, ByVal Pdf As Boolean)
        If Xml Then IO.File.WriteAllText(FileName(Folder, Info, ".xml"), Info.CFDXML, Text.Encoding.UTF8)
        If Pdf Then CLS_FacturaPreview.WritePdf(FileName(Folder, Info, ".pdf"), Info, Title(Info))
    End Sub

    ''' <summary>
    ''' The file of the voucher in Folder: its series and folio (its UUID when it has neither) and
    ''' Extension.
    ''' </summary>
    Friend Shared Function FileName(ByVal Folder As String, ByVal Info As CLS_ComprobanteInfo, ByVal Extension As String) As String
        Dim name As String = If(Info.FolioNumber > 0 OrElse Info.FolioSeries <> "", Info.FolioSeries & Info.FolioNumber, Info.UUID)
        Return IO.Path.Combine(Folder, name & Extension)
    End Function

End Class
