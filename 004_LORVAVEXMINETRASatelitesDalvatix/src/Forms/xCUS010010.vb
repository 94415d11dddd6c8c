''' <summary>
''' The CFD import (xFEC610010) of a customer's received vouchers.
''' </summary>
Public Class xCUS010010
    Inherits xFEC610010

End Class
