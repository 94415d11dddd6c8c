Imports DevExpress.XtraBars

''' <summary>
''' "Comprobantes por Cliente": the issued vouchers of the period whose receptor is the client of RFC
''' RFCClient (editable on the screen).
''' </summary>
Public Class xFEC570010
    Inherits xFrmComprobantes

    Public RfcBarEditItem As New BarEditItem With {.Name = "RfcBarEditItem", .Caption = "RFC", .EditWidth = 120, .EditValue = ""}

    Public Sub New()
        MyBase.New("Comprobantes por Cliente", CLS_ComprobanteInfo.eCFDDirection.Emitidas, "IsCancelled:Cancelada", "IsPaid:Pagada")
        AddItem(PeriodoRibbonPageGroup, RfcBarEditItem)
    End Sub

    Public Property RFCClient As String
        Get
            Return Convert.ToString(RfcBarEditItem.EditValue).Trim()
        End Get
        Set(ByVal value As String)
            RfcBarEditItem.EditValue = value
        End Set
    End Property

    Protected Overrides Function Comprobantes(ByVal Desde As Date, ByVal Hasta As Date) As DataTable
        If RFCClient = "" Then Throw New Exception("Indique el RFC del cliente.")
        Return Vouchers.GetComprobantesTable(Direction, Desde, Hasta, "ReceptorRFC = @Rfc", "@Rfc", RFCClient)
    End Function

End Class
