''' <summary>
''' "Asistente Config Inicial Validanet" (menu E. Asistente Config Inicial Validanet [ACI]).
''' </summary>
Public Class xFEC670012
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Asistente Config Inicial Validanet"
    End Sub

End Class
