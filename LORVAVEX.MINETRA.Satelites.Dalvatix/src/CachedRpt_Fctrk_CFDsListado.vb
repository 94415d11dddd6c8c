''' <summary>
''' The cached report of the invoice list that the stock-exit screen (xFEC760010) places on its form;
''' the screen creates it and prints nothing through it.
''' </summary>
Public Class CachedRpt_Fctrk_CFDsListado
    Inherits System.ComponentModel.Component
End Class
