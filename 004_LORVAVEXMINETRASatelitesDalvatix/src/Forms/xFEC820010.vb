''' <summary>
''' "Conector ValidaNet-SAP(Evneren)" (menu A. Conector ValidaNet-SAP(Evneren) [82]).
''' </summary>
Public Class xFEC820010
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New()
        Text = "Conector ValidaNet-SAP(Evneren)"
    End Sub

End Class
