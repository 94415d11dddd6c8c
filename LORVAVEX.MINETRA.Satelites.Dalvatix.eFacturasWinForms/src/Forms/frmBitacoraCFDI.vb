''' <summary>
''' "Bitácora CFDI": the log of the CFDIs, one row per event of the period, newest first: a voucher
''' issued (its date), stamped (its stamping date), cancelled (when it was) or received.
''' </summary>
Public Class frmBitacoraCFDI
    Inherits xFrmComprobantes

    ''' <summary>
    ''' The vouchers are read from here on: a voucher of an earlier period may be stamped or cancelled in this one.
    ''' </summary>
    Private Shared ReadOnly Desde1900 As New Date(1900, 1, 1)

    Public Sub New()
        MyBase.New("Bitácora CFDI", CLS_ComprobanteInfo.eCFDDirection.Emitidas, "Evento:Evento", "FechaEvento:Fecha del evento")
        ListadoGridView.Columns("FechaEvento").VisibleIndex = 0
        ListadoGridView.Columns("Evento").VisibleIndex = 1
    End Sub

    Protected Overrides Function Comprobantes(ByVal Desde As Date, ByVal Hasta As Date) As DataTable
        Dim issued As DataTable = Vouchers.GetComprobantesTable(CLS_ComprobanteInfo.eCFDDirection.Emitidas, Desde1900, Hasta, "")
        Dim received As DataTable = Vouchers.GetComprobantesTable(CLS_ComprobanteInfo.eCFDDirection.Recibidas, Desde1900, Hasta, "")
        Dim log As DataTable = issued.Clone()
        log.Merge(received.Clone(), False, MissingSchemaAction.Add)
        log.Columns.Add("Evento", GetType(String))
        log.Columns.Add("FechaEvento", GetType(Date))
        Dim add As Action(Of DataRow, String, String) = Sub(row, evento, column)
                                                           If IsDBNull(row(column)) OrElse CDate(row(column)) < Desde.Date OrElse CDate(row(column)) >= Hasta.Date.AddDays(1) Then Exit Sub
                                                           Dim entry As DataRow = log.Rows.Add()
                                                           For Each c As DataColumn In row.Table.Columns
                                                               entry(c.ColumnName) = row(c)
                                                           Next
                                                           entry("Evento") = evento
                                                           entry("FechaEvento") = row(column)
                                                       End Sub
        For Each row As DataRow In issued.Rows
            add(row, "Emitido", "InvoiceDate")
            add(row, "Timbrado", "FechaTimbrado")
            add(row, "Cancelado", "CancelledOn")
        Next
        For Each row As DataRow In received.Rows
            add(row, "Recibido", "InvoiceDate")
        Next
        log.DefaultView.Sort = "FechaEvento DESC"
        Return log.DefaultView.ToTable()
    End Function

End Class
