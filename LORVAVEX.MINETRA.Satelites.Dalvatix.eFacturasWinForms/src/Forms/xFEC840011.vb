Namespace Forms

    ''' <summary>
    ''' "Prefacturas Fijas" (menu E. Prefacturas Fijas [XFEC8400]): the pre-invoices configured as
    ''' fixed (Fija) in the series' operation books; "Generar Prefacturas" repeats the checked ones
    ''' into new pre-invoices.
    ''' </summary>
    Public Class xFEC840011
        Inherits xFrmListado

        Public Sub New()
            MyBase.New("Prefacturas Fijas", {"FolioSerie:Serie", "NUM_DOC:Prefactura", "Rfc:RFC", "RazonSocial:Cliente", "FechaFactura:Fecha", "TotalImporte:Total"})
            ListadoRibbonPage.Text = "Prefacturas"
            AddAction(AccionesRibbonPageGroup, "GenerarBarButtonItem", "Generar Prefacturas", Sub() Invoices.CopyFixedOperations(Selection))
        End Sub

        Protected Overrides Function Datos() As Object
            Return New CLS_OperacionBAL().GetPrefacturasFijas()
        End Function

    End Class

End Namespace
