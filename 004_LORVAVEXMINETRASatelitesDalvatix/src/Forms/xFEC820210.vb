''' <summary>
''' "Conector ValidaNet-Dorvovik" (menu A. Conector ValidNet-Dorvovik [82.04]).
''' </summary>
Public Class xFEC820210
    Inherits DevExpress.XtraEditors.XtraForm

    Public Enum TypeSource
        ValidaNet
    End Enum

    Public Property SourceDataFrom As TypeSource

    Public Sub New()
        Text = "Conector ValidaNet-Dorvovik"
    End Sub

End Class
