Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The customers' addendas a voucher can carry (combo index = value, in this order).
    ''' </summary>
    Public Class CLS_AddendaInfo
        Public Enum eAddenda
            SorianaCbB
            SorianaDeptoCompras
            SorianaReceptor
            WalmartStandar
            Oxxo
            Comex
            Volkswagen
            Superneto
            Qualitas
            ArcelorMittall
            Coppel
            Liverpool
            AHMSA
        End Enum
    End Class

    ''' <summary>
    ''' The addendas added to vouchers (book eFact_Addenda) and their removal from a voucher's XML.
    ''' </summary>
    Public Class CLS_AddendaBAL

        Private ReadOnly m_Book As New CLS_DalvatixBook("eFact_Addenda", "Addendas de comprobantes", "ComprobanteBookId:NUMERO", "ComprobanteId:NUMERO",
                                                        "AddendaTypeCode", "AddendaXML:MEMO")

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return m_Book.GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' Adds the fields it lacks to the addendas' book.
        ''' </summary>
        Public Sub AlterTableFieldAddenda()
            m_Book.Verify()
        End Sub

        ''' <summary>
        ''' Removes the Addenda element from the voucher's XML (Info.CFDXML).
        ''' </summary>
        Public Sub RemoveAddendaNode(ByVal Info As CLS_ComprobanteInfo)
            Info.CFDXML = CLS_IoXMLBAL.RemoveNode(Info.CFDXML, "Addenda")
        End Sub

    End Class

    ''' <summary>
    ''' The addenda each customer (by RFC) asks for on its vouchers (book eFact_AddendaType).
    ''' </summary>
    Public Class CLS_AddendaTypeBAL

        Private Shared Function Book() As CLS_DalvatixBook
            Return New CLS_DalvatixBook("eFact_AddendaType", "Addenda por cliente", "Rfc", "AddendaTypeCode", "Descripcion")
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return Book().GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' Creates the book when missing, else adds the fields it lacks.
        ''' </summary>
        Public Shared Sub VerifyData()
            Book().Verify()
        End Sub

        ''' <summary>
        ''' The addenda code of the voucher's receiver; "" when it needs none.
        ''' </summary>
        Public Function GetAddendaTypeCode(ByVal Info As CLS_ComprobanteInfo) As String
            Dim rows As DataTable = Book().Rows("Rfc = @Rfc", "@Rfc", If(Info.ReceptorRfc, "").Trim())
            Return If(rows.Rows.Count = 0, "", rows.Rows(0)("AddendaTypeCode").ToString().Trim())
        End Function

    End Class

    ''' <summary>
    ''' XML of the vouchers.
    ''' </summary>
    Public Class CLS_IoXMLBAL

        ''' <summary>
        ''' Removes the Complemento element (timbre and complements) from the voucher's XML.
        ''' </summary>
        Public Sub RemoveComplementosNode(ByVal Info As CLS_ComprobanteInfo)
            Info.CFDXML = RemoveNode(Info.CFDXML, "Complemento")
        End Sub

        ''' <summary>
        ''' The XML without the child elements of the root named LocalName (any prefix).
        ''' </summary>
        Friend Shared Function RemoveNode(ByVal Xml As String, ByVal LocalName As String) As String
            If String.IsNullOrEmpty(Xml) Then Return Xml
            Dim document As XDocument = XDocument.Parse(Xml, LoadOptions.PreserveWhitespace)
            document.Root.Elements().Where(Function(e) e.Name.LocalName = LocalName).Remove()
            Return If(document.Declaration IsNot Nothing, document.Declaration.ToString(), "") & document.Root.ToString(SaveOptions.DisableFormatting)
        End Function

    End Class

End Namespace

Namespace BusinessLayer.Addendas

    ''' <summary>
    ''' The book of one customer's addenda data (one document per voucher): its key is
    ''' eFact_Addenda&lt;customer&gt;.
    ''' </summary>
    Public MustInherit Class CLS_AddendaBookBAL
        Friend Shared Function AddendaBook(ByVal Customer As String, ByVal AssemblyName As String) As CLS_BookStructure
            Return New CLS_DalvatixBook("eFact_Addenda" & Customer, "Addenda " & Customer, "FolioSeries", "FolioNumber:NUMERO", "NumeroProveedor", "NumeroPedido",
                                        "FechaPedido:FECHA", "NumeroRemision", "Observaciones:MEMO").GetBookStructure(AssemblyName)
        End Function
    End Class

    Public Class CLS_AddendaSorianaBAL
        Inherits CLS_AddendaBookBAL
        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return AddendaBook("Soriana", AssemblyName)
        End Function
    End Class

    Public Class CLS_AddendaWalmartBAL
        Inherits CLS_AddendaBookBAL
        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return AddendaBook("Walmart", AssemblyName)
        End Function
    End Class

    Public Class CLS_AddendaOxxoBAL
        Inherits CLS_AddendaBookBAL
        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return AddendaBook("Oxxo", AssemblyName)
        End Function
    End Class

    Public Class CLS_AddendaComexBAL
        Inherits CLS_AddendaBookBAL
        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return AddendaBook("Comex", AssemblyName)
        End Function
    End Class

    Public Class CLS_AddendaVolkswagenBAL
        Inherits CLS_AddendaBookBAL
        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return AddendaBook("Volkswagen", AssemblyName)
        End Function
    End Class

    Public Class CLS_AddendaSupernetoBAL
        Inherits CLS_AddendaBookBAL
        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return AddendaBook("Superneto", AssemblyName)
        End Function
    End Class

    Public Class CLS_AddendaArcelorMittalBAL
        Inherits CLS_AddendaBookBAL
        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return AddendaBook("ArcelorMittal", AssemblyName)
        End Function
    End Class

    Public Class CLS_AddendaQualitasBAL
        Inherits CLS_AddendaBookBAL
        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return AddendaBook("Qualitas", AssemblyName)
        End Function
    End Class

    Public Class CLS_AddendaLiverpoolBAL
        Inherits CLS_AddendaBookBAL
        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return AddendaBook("Liverpool", AssemblyName)
        End Function
    End Class

    Public Class CLS_AddendaAHMSABAL
        Inherits CLS_AddendaBookBAL
        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return AddendaBook("AHMSA", AssemblyName)
        End Function
    End Class

    Public Class CLS_AddendaCoppelBAL
        Inherits CLS_AddendaBookBAL
        Public Shared Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return AddendaBook("Coppel", AssemblyName)
        End Function
    End Class

End Namespace
