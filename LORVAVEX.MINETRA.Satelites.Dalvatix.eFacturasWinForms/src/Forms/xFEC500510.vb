''' <summary>
''' "Brisavan Regency Merida" (menu A. Brisavan Regency Merida [5014]).
''' </summary>
Public Class xFEC500510
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Brisavan Regency Merida"
    End Sub

End Class
