''' <summary>
''' "Enviar a Concentrador" (menu G. Enviar a Concentrador [DG]).
''' </summary>
Public Class xFEC510011
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Enviar a Concentrador"
    End Sub

End Class
