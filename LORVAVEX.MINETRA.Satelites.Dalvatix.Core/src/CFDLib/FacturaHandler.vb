Imports System.Xml
Imports CFDLib.Entities

Namespace Global.CFDLib.Bussines

    ''' <summary>
    ''' Reading of a CFDI's XML text: its timbre fiscal digital and the attributes of its root.
    ''' </summary>
    Public Class FacturaHandler

        Private Const TimbreNamespace As String = "http://www.sat.gob.mx/TimbreFiscalDigital"

        ''' <summary>
        ''' The UUID and stamping date of the CFDI's tfd:TimbreFiscalDigital, Nothing when it has none.
        ''' </summary>
        Public Function GetTimbreFiscalDigital(ByVal CFDXML As String) As TimbreFiscalDigitalEntity
            Dim doc As New XmlDocument With {.XmlResolver = Nothing}
            doc.LoadXml(CFDXML)
            Dim timbre As XmlElement = TryCast(doc.GetElementsByTagName("TimbreFiscalDigital", TimbreNamespace).Item(0), XmlElement)
            If timbre Is Nothing Then Return Nothing
            Return New TimbreFiscalDigitalEntity With {.UUID = timbre.GetAttribute("UUID"),
                                                       .FechaTimbrado = XmlConvert.ToDateTime(timbre.GetAttribute("FechaTimbrado"), XmlDateTimeSerializationMode.Unspecified)}
        End Function

        ''' <summary>
        ''' The value of the root element's attribute of that name, "" when it has none.
        ''' </summary>
        Public Function GetDocumentAttribute(ByVal Doc As XmlDocument, ByVal Name As String) As String
            Return Doc.DocumentElement.GetAttribute(Name)
        End Function

    End Class

End Namespace
