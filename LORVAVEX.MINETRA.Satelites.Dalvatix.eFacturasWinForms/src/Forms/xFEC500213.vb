''' <summary>
''' "Pendientes por Emitir(Garberex)" (menu A. Pendientes por Emitir(Garberex) [5013]).
''' </summary>
Public Class xFEC500213
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Pendientes por Emitir(Garberex)"
    End Sub

End Class
