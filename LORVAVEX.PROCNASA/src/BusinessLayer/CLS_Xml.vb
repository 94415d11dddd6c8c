Imports System.Xml

Namespace BusinessLayer

    Public Class CLS_Xml

        ''' <summary>
        ''' The XML text of the file; when xPath is not empty, the text of the first node it selects
        ''' (an empty string when none).
        ''' </summary>
        Public Shared Function GetXMLString(ByVal fileName As String, ByVal xPath As String) As String
            Dim document As New XmlDocument
            document.Load(fileName)
            If String.IsNullOrEmpty(xPath) Then Return document.OuterXml
            Dim node As XmlNode = document.SelectSingleNode(xPath)
            Return If(node Is Nothing, "", node.OuterXml)
        End Function

    End Class

End Namespace
