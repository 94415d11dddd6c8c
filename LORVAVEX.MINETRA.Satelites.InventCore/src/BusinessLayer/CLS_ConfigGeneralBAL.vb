Imports LORVAVEX.MINETRA.Satelites.InventCore.EntityObjects
Namespace BusinessLayer

    ''' <summary>
    ''' The general settings of the inventory module (book INV_Config_General).
    ''' </summary>
    Public Class CLS_ConfigGeneralBAL

        Public Const BookName As String = "INV_Config_General"

        ''' <summary>
        ''' The settings row of the inventory module that meets the filter (SQL on the book's columns);
        ''' Nothing when the book or the row does not exist.
        ''' </summary>
        Public Function GetEntityObject(ByVal Filtro As String) As CLS_ConfigGeneralInfo
            Try
                Dim table As String = CoreFoundation.eBOOK.DataLayer.Functions.GetHeaderTableName(BookName)
                If table = "" Then Return Nothing
                Dim rows As DataTable = PROCNASA.DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM [{0}] WHERE NUM_DOC > 0 AND ({1})", table, Filtro), PROCNASA.GLOBAL.CONFIG.SystemConnectionString)
                If rows.Rows.Count = 0 Then Return Nothing
                Dim r As DataRow = rows.Rows(0)
                Return New CLS_ConfigGeneralInfo With {.Id = CInt(r("NUM_DOC")), .ID_SC = r("ID_SC").ToString(), .fhaSistema = If(IsDBNull(r("fhaSistema")), Now, CDate(r("fhaSistema")))}
            Catch ex As Exception
                Throw New Exception("CLS_ConfigGeneralBAL.GetEntityObject: " & ex.Message)
            End Try
        End Function

    End Class

End Namespace
