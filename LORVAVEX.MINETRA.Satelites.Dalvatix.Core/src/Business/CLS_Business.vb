Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.Entity

Namespace Entity

    ''' <summary>
    ''' A voucher as the second business layer hands it out.
    ''' </summary>
    Public Class CLS_gComprobanteInfo
        Public Property Id As Integer
        Public Property EmisorRazonSocial As String = ""
    End Class

    ''' <summary>
    ''' A line of a voucher's pre-invoice: code, quantity, description and unit value.
    ''' </summary>
    Public Class CLS_gComprobanteDetalleInfo
        Public Property Clave As String = ""
        Public Property Cantidad As Decimal
        Public Property Descripcion As String = ""
        Public Property valorUnitario As Decimal
    End Class

End Namespace

Namespace Business

    ''' <summary>
    ''' The vouchers as the second business layer reads them.
    ''' </summary>
    Public Class CLS_ComprobanteBAL

        ''' <summary>
        ''' The lines of document NumDoc of the book with key BookKey (its code is Codigo, else
        ''' Identificacion); empty when the book does not exist.
        ''' </summary>
        Public Function GetEntityObjectsDetalle(ByVal NumDoc As Integer, ByVal BookKey As String) As List(Of CLS_gComprobanteDetalleInfo)
            Dim result As New List(Of CLS_gComprobanteDetalleInfo)
            Dim book As CLS_BookInfo = New CLS_Book With {.ConnectionString = CLS_Sql.Connection(Nothing)}.GetBook(BookKey)
            If book Is Nothing OrElse book.DetailTableName = "" Then Return result
            For Each row As DataRow In CLS_Sql.Table(Nothing, String.Format("SELECT * FROM [{0}] WHERE num_doc = @n ORDER BY idDet", book.DetailTableName), "@n", NumDoc).Rows
                Dim line As CLS_gComprobanteDetalleInfo = CLS_DalvatixBook.ToEntity(Of CLS_gComprobanteDetalleInfo)(row)
                If line.Clave = "" Then
                    For Each column As String In {"Codigo", "Identificacion"}
                        If row.Table.Columns.Contains(column) AndAlso row(column).ToString() <> "" Then line.Clave = row(column).ToString() : Exit For
                    Next
                End If
                result.Add(line)
            Next
            Return result
        End Function

    End Class

End Namespace

Namespace Business

    ''' <summary>
    ''' The SAT's catalogues of CFDI 3.3.
    ''' </summary>
    Public Class CLS_CFDIMaster

        ''' <summary>
        ''' Downloads the SAT's catalogue workbook (setting SatCatalogosUrl; one sheet per catalogue,
        ''' key in the first column and description in the second) and keeps each sheet in a book
        ''' SAT_&lt;sheet&gt; (Clave, Descripcion), replacing what it held. Owner is the screen that asked.
        ''' </summary>
        Public Sub DescargarCatalogosCfdi33(ByVal Owner As System.Windows.Forms.Form)
            Dim file As String = IO.Path.GetTempFileName() & IO.Path.GetExtension(New Uri(MOD_Funciones.RequiredSetting("SatCatalogosUrl")).AbsolutePath)
            Try
                LORVAVEX.EVRERA.BusinessLayer.CLS_FTP.DownLoadFile(MOD_Funciones.RequiredSetting("SatCatalogosUrl"), file, "", "")
                For Each sheet As DataTable In LORVAVEX.PROCNASA.BusinessLayer.CLS_Excel.GetExcelData(file).Tables
                    If sheet.Columns.Count < 2 Then Continue For
                    Dim book As CLS_DalvatixBook = CLS_SATCatalogoBAL.CatalogBook(sheet.TableName)
                    CLS_DalvatixBook.Clear(book.Book(), Nothing)
                    For Each row As DataRow In sheet.Rows
                        If IsDBNull(row(0)) Then Continue For
                        book.Save(book.Values(New With {.Clave = row(0).ToString().Trim(), .Descripcion = row(1).ToString().Trim()}), 0)
                    Next
                Next
            Catch ex As Exception
                Throw New Exception("CLS_CFDIMaster.DescargarCatalogosCfdi33: " & ex.Message)
            Finally
                If IO.File.Exists(file) Then IO.File.Delete(file)
            End Try
        End Sub

    End Class

End Namespace

Namespace Entity

    ''' <summary>
    ''' An entry of the audit's master list: where it comes from and its id.
    ''' </summary>
    Public Class CLS_gMaestraInfo
        Public Property ID As Integer
        Public Property Origen As String = ""
    End Class

    ''' <summary>
    ''' A payroll receipt as the audit reads it: the voucher it became.
    ''' </summary>
    Public Class CLS_ReciboInfo
        Public Property ComprobanteId As Integer
    End Class

End Namespace
