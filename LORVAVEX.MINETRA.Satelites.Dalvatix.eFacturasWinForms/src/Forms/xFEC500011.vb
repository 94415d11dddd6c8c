''' <summary>
''' "Pendientes por Emitir(Belsarel)" (menu A. Pendientes por Emitir(Belsarel) [5011]).
''' </summary>
Public Class xFEC500011
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Pendientes por Emitir(Belsarel)"
    End Sub

End Class
