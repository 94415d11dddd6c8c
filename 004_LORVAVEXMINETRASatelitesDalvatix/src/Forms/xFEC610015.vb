''' <summary>
''' The CFD import (xFEC610010) for the branch Sucursal.
''' </summary>
Public Class xFEC610015
    Inherits xFEC610010

    Public Property Sucursal As Integer = 1

End Class
