''' <summary>
''' "Configuracion Interfase" (menu K. Configuracion Interfase [AI]).
''' </summary>
Public Class xFEC640110
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Configuracion Interfase"
    End Sub

End Class
