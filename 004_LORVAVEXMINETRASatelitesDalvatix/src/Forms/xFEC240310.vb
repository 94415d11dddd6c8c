''' <summary>
''' "Lista folios SAT" (menu N. Lista folios SAT [AE2]).
''' </summary>
Public Class xFEC240310
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Lista folios SAT"
    End Sub

End Class
