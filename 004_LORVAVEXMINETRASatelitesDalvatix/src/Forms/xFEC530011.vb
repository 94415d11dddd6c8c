''' <summary>
''' "Formato Impresion" (menu H. Formato Impresion [AG]).
''' </summary>
Public Class xFEC530011
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Formato Impresion"
    End Sub

End Class
