''' <summary>
''' "Conector ValidaNet-SAP(Evneren)" (menu A. Conector ValidaNet-SAP(Evneren) [82]): the received
''' vouchers handed on as xFEC820110 does.
''' </summary>
Public Class xFEC820010
    Inherits xFEC820110

    Public Sub New()
        MyBase.New("SAP(Evneren)")
    End Sub

End Class
