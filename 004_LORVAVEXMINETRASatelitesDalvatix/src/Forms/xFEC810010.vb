''' <summary>
''' "Importacion de Excel a prefacturas" (menu O. Importacion de Excel a prefacturas [CCACD]).
''' </summary>
Public Class xFEC810010
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Importacion de Excel a prefacturas"
    End Sub

End Class
