''' <summary>
''' "Reglas de Impresión" (menu S. Reglas de Impresión [AAJ2]).
''' </summary>
Public Class xFEC101010
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Reglas de Impresión"
    End Sub

End Class
