''' <summary>
''' "Listado Sellos y Folios SAT" (menu M. Listado Sellos y Folios SAT [AD3]).
''' </summary>
Public Class xFEC230310
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Listado Sellos y Folios SAT"
    End Sub

End Class
