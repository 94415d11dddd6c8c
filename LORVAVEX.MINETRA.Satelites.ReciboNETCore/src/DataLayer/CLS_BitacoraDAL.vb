Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer

Namespace DataLayer

    ''' <summary>
    ''' The import log (book eRecibosBitacora): one entry per imported file; its NUM_DOC is the
    ''' IdBitacora the imported eRecibos rows carry.
    ''' </summary>
    Public Class CLS_BitacoraDAL

        Friend Shared ReadOnly Book As New CLS_DalvatixBook("eRecibosBitacora", "Bitácora de importación de recibos", "NombreArchivo", "Descripcion",
                                                            "FechaImportacion:FECHA", "FechaGeneracion:FECHA", "NumRegistros:NUMERO", "NumRecibos:NUMERO",
                                                            "NumRecinosGenerados:NUMERO", "Completo:LOGICO", "HasError:LOGICO") With {.HeaderTableName = "eRecibosBitacora", .DetailTableName = "eRecibosBitacoraDET"}

        ''' <summary>
        ''' The entry with that id, Nothing when there is none.
        ''' </summary>
        Public Function GetentityObject(ByVal Id As Integer) As CLS_BitacoraInfo
            Return Book.Find(Of CLS_BitacoraInfo)("NUM_DOC = @Id", "@Id", Id).FirstOrDefault()
        End Function

        ''' <summary>
        ''' Stores a new entry; returns its id.
        ''' </summary>
        Public Function Insert(ByVal Info As CLS_BitacoraInfo) As Integer
            Info.Id = Book.Save(Book.Values(Info), 0)
            Return Info.Id
        End Function

        Public Function Update(ByVal Info As CLS_BitacoraInfo) As Integer
            Return Book.Save(Book.Values(Info), Info.Id)
        End Function

        ''' <summary>
        ''' The id the next entry stored will get.
        ''' </summary>
        Public Function GetNextId() As Integer
            Return CInt(CLS_Sql.Scalar(Nothing, "SELECT CAST(fol_act AS int) FROM dbconf_bloq WHERE cve_bloq = @Id", "@Id", Book.Book().Id))
        End Function

    End Class

End Namespace
