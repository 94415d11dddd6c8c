''' <summary>
''' "Captura Complemento Notario" (menu C. Captura Complemento Notario).
''' </summary>
Public Class xFEC860010
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Captura Complemento Notario"
    End Sub

End Class
