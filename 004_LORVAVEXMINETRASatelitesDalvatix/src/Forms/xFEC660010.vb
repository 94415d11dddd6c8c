''' <summary>
''' "Resellado" (menu B. Resellado [66]).
''' </summary>
Public Class xFEC660010
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Resellado"
    End Sub

End Class
