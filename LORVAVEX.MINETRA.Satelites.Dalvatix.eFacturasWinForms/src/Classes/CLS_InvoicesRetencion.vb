Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer

''' <summary>
''' The withholding vouchers (CFDI de retenciones, book eFact_Retenciones), named by their number:
''' stamped and cancelled through the stamping provider (PAC), viewed and exported.
''' </summary>
Public Class CLS_InvoicesRetencion

    Private Shared Function Retencion(ByVal Id As Object) As CLS_RetencionesInfo
        Dim data As CLS_RetencionInfo = New CLS_RetencionesBAL().GetRetencion(CInt(Id))
        If data Is Nothing Then Throw New Exception(String.Format("No existe la retención {0}.", Id))
        Return data.Retenciones
    End Function

    Private Shared Function Title(ByVal Data As CLS_RetencionesInfo) As String
        Return String.Format("Retencion{0}", Data.Id)
    End Function

    ''' <summary>
    ''' Stamps the withholding (CLS_RetencionesBAL.Timbrar) and tells its UUID, or why not.
    ''' </summary>
    Public Sub Commit(ByVal Id As Integer)
        Tell(Function() New CLS_RetencionesBAL().Timbrar(Id), "timbrar", "Se timbró la {0} con el UUID {1}.")
    End Sub

    ''' <summary>
    ''' Cancels the withholding through the PAC (CLS_RetencionesBAL.Cancelar) and tells it, or why not.
    ''' </summary>
    Public Sub CancelarRetencion(ByVal Id As String)
        Tell(Function() New CLS_RetencionesBAL().Cancelar(CInt(Id)), "cancelar", "Se canceló la {0} (UUID {1}).")
    End Sub

    Private Shared Sub Tell(ByVal Work As Func(Of CLS_RetencionesInfo), ByVal Action As String, ByVal Done As String)
        Try
            Dim data As CLS_RetencionesInfo = Work()
            MessageBox.Show(String.Format(Done, Title(data), data.UUID), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(String.Format("No se pudo {0} la retención: {1}", Action, ex.Message), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Public Sub ViewReport(ByVal Id As Integer)
        Dim data As CLS_RetencionesInfo = Retencion(Id)
        CLS_FacturaPreview.Preview(data, Title(data))
    End Sub

    Public Sub ViewXML(ByVal Id As String)
        Dim data As CLS_RetencionesInfo = Retencion(Id)
        Using viewer As New xFEC750010(New CLS_ComprobanteInfo With {.FolioSeries = "Retencion", .FolioNumber = data.Id, .CFDXML = data.CFDXML})
            viewer.ShowDialog()
        End Using
    End Sub

    Public Sub Export2PDF(ByVal Id As String)
        Export(Retencion(Id), Sub(file, data) CLS_FacturaPreview.WritePdf(file & ".pdf", data, Title(data)))
    End Sub

    Public Sub Export2XML(ByVal Id As String)
        Export(Retencion(Id), Sub(file, data) IO.File.WriteAllText(file & ".xml", data.CFDXML, Text.Encoding.UTF8))
    End Sub

    ''' <summary>
    ''' Writes the withholding's file (named Retencion&lt;id&gt;) into the folder the user picks.
    ''' </summary>
    Private Shared Sub Export(ByVal Data As CLS_RetencionesInfo, ByVal Write As Action(Of String, CLS_RetencionesInfo))
        Dim folder As String = CLS_Utils.AskForFolder()
        If folder = "" Then Exit Sub
        Write(IO.Path.Combine(folder, Title(Data)), Data)
        MessageBox.Show(String.Format("Se exportó la {0} a {1}.", Title(Data), folder), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
