''' <summary>
''' "Bitácora CFDI": the CFDI log.
''' </summary>
Public Class frmBitacoraCFDI
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Bitácora CFDI"
    End Sub

End Class
