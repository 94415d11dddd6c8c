Namespace BusinessLayer

    ''' <summary>
    ''' The stamping provider (PAC): an HTTP service at the setting PacUrl that stamps a sealed voucher
    ''' (POST timbrar: the voucher's XML; answers it with its TimbreFiscalDigital) and cancels a stamped
    ''' one (POST cancelar: &lt;Cancelacion UUID="..."/&gt;). A refusal comes back as its reason.
    ''' </summary>
    Public Class CLS_PacBAL

        ''' <summary>
        ''' The voucher (sealed XML) stamped by the PAC: its XML with the TimbreFiscalDigital.
        ''' </summary>
        Public Function Timbrar(ByVal Xml As String) As String
            Return Send("timbrar", Xml)
        End Function

        ''' <summary>
        ''' Asks the PAC to cancel the voucher of that fiscal folio; its refusal is an error.
        ''' </summary>
        Public Sub Cancelar(ByVal UUID As String)
            Send("cancelar", New XElement("Cancelacion", New XAttribute("UUID", UUID)).ToString())
        End Sub

        Private Shared Function Send(ByVal Operation As String, ByVal Body As String) As String
            Using client As New Net.WebClient With {.Encoding = Text.Encoding.UTF8}
                client.Headers(Net.HttpRequestHeader.ContentType) = "text/xml; charset=utf-8"
                Try
                    Return client.UploadString(New Uri(New Uri(MOD_Funciones.RequiredSetting("PacUrl")), Operation), Body)
                Catch ex As Net.WebException When TypeOf ex.Response Is Net.HttpWebResponse
                    Using reader As New IO.StreamReader(ex.Response.GetResponseStream(), Text.Encoding.UTF8)
                        Throw New Exception("PAC: " & reader.ReadToEnd())
                    End Using
                End Try
            End Using
        End Function

    End Class

End Namespace
