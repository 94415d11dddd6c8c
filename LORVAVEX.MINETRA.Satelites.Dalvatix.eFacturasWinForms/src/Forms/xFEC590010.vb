''' <summary>
''' The pre-invoice of a payment (MOD_General.PerformMenuNuevaOperacionClick, for a series whose
''' voucher type is a payment): the new pre-invoice (xFEC130110) of the series SerieInfo;
''' IdPrefactura is its number, 0 when cancelled.
''' </summary>
Public Class xFEC590010
    Inherits xFEC130110

    Public Sub New()
        Text = "Prefactura de Pago"
    End Sub

    Public Property SerieInfo As CLS_SerieInfo
        Get
            Return Serie
        End Get
        Set(ByVal value As CLS_SerieInfo)
            Serie = value
        End Set
    End Property

    Public ReadOnly Property IdPrefactura As Integer
        Get
            Return OperationId
        End Get
    End Property

End Class
