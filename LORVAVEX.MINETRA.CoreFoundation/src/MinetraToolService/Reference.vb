''' <summary>
''' The client of the maker's tool web service. The agenda (008 xSCC130011) creates it and sets its
''' address and credentials but calls no operation of it, so none is declared: the plainest in-process
''' form, with no host behind it.
''' </summary>
Namespace MinetraToolService

    <System.Web.Services.WebServiceBindingAttribute(Name:="Service1Soap", [Namespace]:="http://tempuri.org/")>
    Public Class Service1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    End Class

End Namespace
