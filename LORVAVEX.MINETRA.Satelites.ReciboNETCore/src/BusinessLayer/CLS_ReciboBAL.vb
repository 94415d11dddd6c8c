Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The payroll receipts (book eRecibos, table eRecibos, CLS_ReciboDAL): one row per movement of a
    ''' receipt, as the importers fill it.
    ''' </summary>
    Public Class CLS_ReciboBAL

        ''' <summary>
        ''' One shared book backs every instance and, being Friend, the rest of the assembly. Its
        ''' field specs use the "Name:Type" form. The header table is named like the book, and the
        ''' detail table adds "DET". The columns listed here are the ones the Excel importer can
        ''' fill by name. Any sheet column not listed is dropped there unless the importer maps it
        ''' itself, as it does for FormaDePago and MetodoDePago.
        ''' </summary>
        Friend Shared ReadOnly Book As New CLS_DalvatixBook(CLS_ReciboDAL.BookName, "Recibos de nómina",
            "Serie", "Moneda", "MetodoPago", "CondicionesDePago", "FormaPago", "RFC", "RazonSocial", "Calle", "NoExterior", "NoInterior", "Referencia",
            "Colonia", "Localidad", "Municipio", "Estado", "Pais", "CodigoPostal", "Email", "NoControl", "ConceptoPago", "TipoNomina", "ClaveNomina", "CURP",
            "RegistroPatronal", "RfcPatronOrigen", "OrigenRecurso", "NumSeguridadSocial", "Antiguedad", "TipoContrato", "Sindicalizado", "TipoJornada",
            "TipoRegimen", "NumEmpleado", "Departamento", "Puesto", "RiesgoPuesto", "PeriodicidadPago", "Banco", "CuentaBancaria", "CLABE", "ClaveEntFed",
            "SubRFCLabora", "TipoMovimiento", "TipoPercepcion_Deduccion", "Clave", "Concepto", "TipoHorasExtra", "TipoOtroPago", "OtroPagoClave",
            "OtroPagoConcepto", "OtroPagoImporte", "OtroPagoSubsidioCausado", "CompensacionSaldoAFavor", "CompensacionAnio", "Folio", "Series_Folios",
            "EncObservaciones1", "EncObservaciones2", "EncObservaciones3", "EncObservaciones4", "EncObservaciones5", "EncObservaciones6", "EncObservaciones7",
            "EncObservaciones8", "EncObservaciones9", "EncObservaciones10", "DetObservaciones1", "DetObservaciones2", "DetObservaciones3", "DetObservaciones4",
            "DetObservaciones5", "DetObservaciones6", "DetObservaciones7", "DetObservaciones8", "DetObservaciones9", "DetObservaciones10", "espirit_empresa",
            "espirit_sucursal", "espirit_tiponomina", "espirit_periodo", "ErrorMessage:MEMO", "FechaPago:FECHA", "FechaInicialPago:FECHA",
            "FechaFinalPago:FECHA", "FechaInicioRelLaboral:FECHA", "Sucursal:NUMERO", "TipodeCambio:NUMERO", "Subtotal:NUMERO", "IVAImporte:NUMERO",
            "Total:NUMERO", "NumDiasPagados:NUMERO", "MontoRecursoPropio:NUMERO", "SalarioBaseCotApor:NUMERO", "SalarioDiarioIntegrado:NUMERO",
            "SubPorcentajeTiempo:NUMERO", "ImporteGravado:NUMERO", "ImporteExento:NUMERO", "AccionValorMercado:NUMERO", "AccionPrecioAlOtorgarse:NUMERO",
            "DiasHorasExtra:NUMERO", "HorasExtra:NUMERO", "ImportePagadoHorasExtra:NUMERO", "DiasIncapacidad:NUMERO", "TipoIncapacidad:NUMERO",
            "DescuentoIncapacidad:NUMERO", "SepTotalPagado:NUMERO", "SepNumAniosServicio:NUMERO", "SepUltimoSueldoMensOrd:NUMERO", "SepIngresoAcumulable:NUMERO",
            "SepIngresoNoAcumulable:NUMERO", "JubTotalPagado:NUMERO", "JubTotalParcialidad:NUMERO", "JubMontoDiario:NUMERO", "JubIngresoAcumulable:NUMERO",
            "JubIngresoNoAcumulable:NUMERO", "CompensacionRemanenteSalFav:NUMERO", "EncExtraNumerico1:NUMERO", "EncExtraNumerico2:NUMERO",
            "EncExtraNumerico3:NUMERO", "EncExtraNumerico4:NUMERO", "EncExtraNumerico5:NUMERO", "EncExtraNumerico6:NUMERO", "EncExtraNumerico7:NUMERO",
            "EncExtraNumerico8:NUMERO", "EncExtraNumerico9:NUMERO", "EncExtraNumerico10:NUMERO", "DetExtraNumerico1:NUMERO", "DetExtraNumerico2:NUMERO",
            "DetExtraNumerico3:NUMERO", "DetExtraNumerico4:NUMERO", "DetExtraNumerico5:NUMERO", "DetExtraNumerico6:NUMERO", "DetExtraNumerico7:NUMERO",
            "DetExtraNumerico8:NUMERO", "DetExtraNumerico9:NUMERO", "DetExtraNumerico10:NUMERO", "IdOperation:NUMERO", "Procesado:NUMERO", "IdBitacora:NUMERO",
            "ComprobanteId:NUMERO", "ComprobanteBookId:NUMERO", "Version:NUMERO", "IsCanceled:LOGICO", "IsInGuardata:LOGICO", "IsCancelledInGuardata:LOGICO") With {.HeaderTableName = CLS_ReciboDAL.BookName, .DetailTableName = CLS_ReciboDAL.BookName & "DET"}

        ''' <summary>
        ''' AssemblyName is passed straight to the shared book, which builds the structure from the
        ''' field list above.
        ''' </summary>
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            ' Every call reads the same shared Book, so the structure always reflects the field
            ' list declared in this class.
            Return Book.GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' A new CLS_ReciboDAL is created on each call, so nothing is kept between lookups.
        ''' </summary>
        Public Function GetRecibosBySeriesFolios(ByVal SeriesFolios As String) As DataTable
            ' The DataTable comes straight from the DAL and is not reshaped here.
            Return New CLS_ReciboDAL().GetRecibosBySeriesFolios(SeriesFolios)
        End Function

        ''' <summary>
        ''' CLS_BitacoraBAL.Save records the length of this array as the log entry's NumRecibos, the
        ''' count of receipts in an imported file.
        ''' </summary>
        Public Function GetRFCs(ByVal Data As DataTable) As String()
            ' The table is passed through unchanged.
            Return New CLS_ReciboDAL().GetRFCs(Data)
        End Function

        ''' <summary>
        ''' The receipts of the criteria's voucher (ComprobanteId), as AuditaNET reads them; Nothing when the book does not exist.
        ''' </summary>
        Public Function FindBy(ByVal Criteria As Dalvatix.Entity.CLS_ReciboInfo) As List(Of Dalvatix.Entity.CLS_ReciboInfo)
            ' The book is looked up by name so the query can use the header table name that is
            ' actually stored.
            Dim bookInfo As CLS_BookInfo = New CLS_Book With {.ConnectionString = CLS_Sql.Connection(Nothing)}.GetBook(CLS_ReciboDAL.BookName)
            ' A missing book returns Nothing rather than an empty list, so callers must test for
            ' both.
            If bookInfo Is Nothing Then Return Nothing
            ' Only ComprobanteId is selected, so it is the one value read from the database into
            ' each entity. The id goes in as the @Id parameter, while the table name is formatted
            ' in inside brackets. Rows with NUM_DOC of 0 or less are excluded. A voucher with five
            ' rows yields five entities with the same ComprobanteId, and no match yields an empty
            ' list.
            Return (From row As DataRow In CLS_Sql.Table(Nothing, String.Format("SELECT ComprobanteId FROM [{0}] WHERE NUM_DOC > 0 AND ComprobanteId = @Id", bookInfo.HeaderTableName), "@Id", Criteria.ComprobanteId).Rows
                    Select CLS_DalvatixBook.ToEntity(Of Dalvatix.Entity.CLS_ReciboInfo)(row)).ToList()
        End Function

    End Class

End Namespace
