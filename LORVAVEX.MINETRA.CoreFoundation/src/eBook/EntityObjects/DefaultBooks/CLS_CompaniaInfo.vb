Namespace eBook.EntityObjects.DefaultBooks

    ''' <summary>
    ''' The company (issuer of the invoices), book eFact_CompanyInfo.
    ''' </summary>
    Public Class CLS_CompaniaInfo
        Public Property Id As Integer
        Public Property Rfc As String = ""
        Public Property RazonSocial As String = ""
        Public Property Telefono As String = ""
        Public Property DomicilioFical As New CLS_DomicilioInfo
    End Class

    ''' <summary>
    ''' A fiscal address.
    ''' </summary>
    Public Class CLS_DomicilioInfo
        Public Property Calle As String = ""
        Public Property noExterior As String = ""
        Public Property noInterior As String = ""
        Public Property Colonia As String = ""
        Public Property Localidad As String = ""
        Public Property Municipio As String = ""
        Public Property Estado As String = ""
        Public Property Pais As String = ""
        Public Property CodigoPostal As String = ""
        Public Property Referencia As String = ""
    End Class

End Namespace

Namespace eBook.EntityObjects.DefaultBooks

    ''' <summary>
    ''' A supplier (book eSupplier).
    ''' </summary>
    Public Class CLS_SupplierInfo
        Public Property Id As Integer
        Public Property RFC As String = ""
        Public Property NombreComercial As String = ""
        Public Property RazonSocial As String = ""
    End Class

    ''' <summary>
    ''' A client (book eClient).
    ''' </summary>
    Public Class CLS_ClientInfo
        Public Property Id As Integer
        Public Property RFC As String = ""
        Public Property CveCtaContable As String = ""
    End Class

End Namespace

Namespace eBook.EntityObjects.Dalvatix

    ''' <summary>
    ''' The general settings of the invoicing module: the CFD version it issues.
    ''' </summary>
    Public Class CLS_GeneralConfigInfo
        Public Enum eCFDVersion
            V2
            V3_2_XML
            VER_33
            Standar
        End Enum

        Public Property Id As Integer
        Public Property CFDVersion As eCFDVersion
    End Class

End Namespace
