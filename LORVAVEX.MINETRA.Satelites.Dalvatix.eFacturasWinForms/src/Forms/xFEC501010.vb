''' <summary>
''' "Anticipos Pendientes por Emitir" (menu J. Anticipos Pendientes por Emitir [ANTPXE]), a variant of the pending
''' invoices (xFEC500110).
''' </summary>
Public Class xFEC501010
    Inherits xFEC500110

    Public Sub New()
        Text = "Anticipos Pendientes por Emitir"
    End Sub

End Class
