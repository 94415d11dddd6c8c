Imports DevExpress.XtraBars

''' <summary>
''' "Certificados" (menu D. Certificados [AD]): the company's certificates of digital seal (book
''' eFact_Certificados) in the book editor. Cargar certificado reads the certificate and its key from the
''' files and with the password the document's fields name (CLS_CertificadoBAL.LoadCertificate: serial
''' number, RFC and validity from the .cer; the key must open and belong to it) and keeps it as the one in use.
''' </summary>
Public Class xFEC230011
    Inherits BookEditorForm

    Public WithEvents LoadCertificateBarButtonItem As New BarButtonItem With {.Caption = "Cargar certificado", .Name = "LoadCertificateBarButtonItem"}

    Public Sub New()
        BookStructure = New CLS_CertificadoBAL().GetCertificateBookStructure(ModuleName)
        RibbonControl.Items.Add(LoadCertificateBarButtonItem)
        RibbonControl.Pages(0).Groups(0).ItemLinks.Add(LoadCertificateBarButtonItem)
    End Sub

    Private Function FieldText(ByVal Field As String) As String
        Return Convert.ToString(FieldsPanel.Controls(Field).Text).Trim()
    End Function

    Private Sub LoadCertificateBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles LoadCertificateBarButtonItem.ItemClick
        Try
            If FieldText("CertificateFile") = "" OrElse FieldText("KeyFile") = "" Then
                MessageBox.Show("Indique el archivo del certificado (.cer), el de su llave privada (.key) y la contraseña de la llave.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim info As CLS_CertificadoInfo = New CLS_CertificadoBAL().LoadCertificate(FieldText("CertificateFile"), FieldText("KeyFile"), FieldText("KeyPassword"))
            LoadDocuments()
            ShowDocument(info.Id)
            MessageBox.Show(String.Format("Se cargó el certificado {0} de {1}, vigente del {2:d} al {3:d}.", info.SerialNumber, info.Rfc, info.ValidFrom, info.ValidTo),
                            "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Importante", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
