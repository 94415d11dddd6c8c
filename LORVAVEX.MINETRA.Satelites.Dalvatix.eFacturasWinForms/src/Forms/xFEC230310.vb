Imports DevExpress.XtraEditors

''' <summary>
''' "Listado Sellos y Folios SAT" (menu M. Listado Sellos y Folios SAT [AD3]): the SAT's lists of certificates
''' of digital seal (sellos, SAT_CSD) or of approved folios (SAT_Folios), of one RFC or all.
''' </summary>
Public Class xFEC230310
    Inherits xFrmListado

    Public ListaComboBoxEdit As New ComboBoxEdit With {.Name = "ListaComboBoxEdit"}
    Public RfcTextEdit As New TextEdit With {.Name = "RfcTextEdit"}

    Public Sub New()
        MyBase.New("Listado Sellos y Folios SAT")
        ListaComboBoxEdit.Properties.Items.AddRange({"Sellos", "Folios"})
        ListaComboBoxEdit.SelectedIndex = 0
        AddFilter("Lista:", ListaComboBoxEdit)
        AddFilter("RFC:", RfcTextEdit)
    End Sub

    Protected Overrides Function Datos() As Object
        If ListaComboBoxEdit.SelectedIndex = 1 Then Return SatList(New BusinessLayer.CLS_SerieBAL().GetSatFoliosTable(RfcTextEdit.Text, ""), "folios")
        Return SatList(New CLS_CertificadoBAL().GetSatCertificatesTable(RfcTextEdit.Text), "sellos")
    End Function

End Class
