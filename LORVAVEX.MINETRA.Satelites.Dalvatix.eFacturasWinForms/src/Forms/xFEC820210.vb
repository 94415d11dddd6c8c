''' <summary>
''' "Conector ValidaNet-Dorvovik" (menu A. Conector ValidNet-Dorvovik [82.04]): the received vouchers
''' handed on as xFEC820110 does.
''' </summary>
Public Class xFEC820210
    Inherits xFEC820110

    Public Sub New()
        MyBase.New("Dorvovik")
    End Sub

End Class
