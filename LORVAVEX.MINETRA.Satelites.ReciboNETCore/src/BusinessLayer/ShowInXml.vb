Namespace BusinessLayer

    ''' <summary>
    ''' Whether a previewed XML file can be imported (CLS_ImportXml2ReciboBAL.GetXmlFileInfo).
    ''' </summary>
    Public Enum ShowInXml
        inValid = 0
        Valid = 1
    End Enum

End Namespace
