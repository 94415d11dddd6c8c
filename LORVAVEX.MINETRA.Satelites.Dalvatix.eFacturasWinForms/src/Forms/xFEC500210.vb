''' <summary>
''' "Pendientes por Emitir(Galbedex)" (menu A. Pendientes por Emitir(Galbedex) [5012]), a variant of the pending
''' invoices (xFEC500110).
''' </summary>
Public Class xFEC500210
    Inherits xFEC500110

    Public Sub New()
        Text = "Pendientes por Emitir(Galbedex)"
    End Sub

End Class
