Imports DevExpress.XtraEditors

''' <summary>
''' "Lista folios SAT" (menu N. Lista folios SAT [AE2]): the SAT's list of approved folios (SAT_Folios) of an
''' RFC and a series, or all.
''' </summary>
Public Class xFEC240310
    Inherits xFrmListado

    Public RfcTextEdit As New TextEdit With {.Name = "RfcTextEdit"}
    Public SerieTextEdit As New TextEdit With {.Name = "SerieTextEdit"}

    Public Sub New()
        MyBase.New("Lista folios SAT")
        AddFilter("RFC:", RfcTextEdit)
        AddFilter("Serie:", SerieTextEdit)
    End Sub

    Protected Overrides Function Datos() As Object
        Return SatList(New BusinessLayer.CLS_SerieBAL().GetSatFoliosTable(RfcTextEdit.Text, SerieTextEdit.Text), "folios")
    End Function

End Class
