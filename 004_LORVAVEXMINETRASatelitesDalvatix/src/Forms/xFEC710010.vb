''' <summary>
''' "Reglas de impresion" (menu L. Reglas de impresion [AAJ]; V. Config Reglas de Impresión [RI, 70]).
''' </summary>
Public Class xFEC710010
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Reglas de impresion"
    End Sub

End Class
