''' <summary>
''' "Pendientes Emitir" (menu B. Pendientes Emitir [CB, 50]).
''' </summary>
Public Class xFEC500110
    Inherits DevExpress.XtraEditors.XtraForm

    Public Property ViewOperation As String = ""
    Public Property ViewSeries As String = ""

    Public Sub New()
        Text = "Pendientes Emitir"
    End Sub

End Class
