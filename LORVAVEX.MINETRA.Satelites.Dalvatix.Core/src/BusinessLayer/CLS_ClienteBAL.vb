Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.DefaultBooks
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

''' <summary>
''' The customers of the client catalogue (book eClient of the framework) as receptors of the
''' operations: RFC, names, mail, phone and, where the book has them, the address fields.
''' </summary>
Public Class CLS_ClienteDAO

    ''' <summary>
    ''' The customers that meet the condition.
    ''' </summary>
    Friend Shared Function Find(ByVal Condition As String, ByVal ParamArray Args() As Object) As List(Of CLS_ClienteInfo)
        Dim result As Boolean
        Dim books As New CLS_Book With {.ConnectionString = CLS_Sql.Connection(Nothing)}
        If Not books.ChkifBookExists("eClient") Then books.VerifyBookStruct(New Client().GetClientsBookStructure(MOD_Funciones.AssemblyName), result)
        Dim table As String = books.GetBook("eClient").HeaderTableName
        Dim list As New List(Of CLS_ClienteInfo)
        For Each row As DataRow In CLS_Sql.Table(Nothing, String.Format("SELECT * FROM [{0}] WHERE NUM_DOC > 0 AND ({1}) ORDER BY NUM_DOC", table, Condition), Args).Rows
            Dim info As New CLS_ClienteInfo
            CLS_DalvatixBook.Fill(info, row)
            CLS_DalvatixBook.Fill(info.DomicilioFical, row)
            list.Add(info)
        Next
        Return list
    End Function

    ''' <summary>
    ''' The customer with this RFC; Nothing when there is none.
    ''' </summary>
    Public Function GetClienteByRfc(ByVal Rfc As String) As CLS_ClienteInfo
        Return Find("RFC = @Rfc", "@Rfc", If(Rfc, "").Trim()).FirstOrDefault()
    End Function

End Class

''' <summary>
''' The customers, checked by RFC and catalogue number together.
''' </summary>
Public Class CLS_ClienteBAL

    ''' <summary>
    ''' The customer with this RFC and number (NUM_DOC); Nothing when they do not match.
    ''' </summary>
    Public Function GetClienteByRfcNum_Doc(ByVal Rfc As Object, ByVal NumDoc As Object) As CLS_ClienteInfo
        If Rfc Is Nothing OrElse IsDBNull(Rfc) OrElse NumDoc Is Nothing OrElse IsDBNull(NumDoc) OrElse Not IsNumeric(NumDoc) Then Return Nothing
        Return CLS_ClienteDAO.Find("RFC = @Rfc AND NUM_DOC = @NumDoc", "@Rfc", Rfc.ToString().Trim(), "@NumDoc", CInt(NumDoc)).FirstOrDefault()
    End Function

End Class
