''' <summary>
''' "CFDI Dalvatix" (menu A. CFDI Dalvatix [CCB3]).
''' </summary>
Public Class xFEC580010
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "CFDI Dalvatix"
    End Sub

End Class
