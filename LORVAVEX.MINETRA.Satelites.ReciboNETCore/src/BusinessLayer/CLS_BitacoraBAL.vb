Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.DataLayer
Imports LORVAVEX.MINETRA.Satelites.ReciboNETCore.EntityLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The import log of the payroll receipts (CLS_BitacoraDAL).
    ''' </summary>
    Public Class CLS_BitacoraBAL

        Private ReadOnly m_DAL As New CLS_BitacoraDAL

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return CLS_BitacoraDAL.Book.GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' The id the next entry will get; an import stamps it on its rows before it saves the entry.
        ''' </summary>
        Public Function GetNextIdBitacora() As Integer
            Return m_DAL.GetNextId()
        End Function

        ''' <summary>
        ''' Logs the import of a file: its name, now, the rows read and the employees (RFC) among them.
        ''' Returns the entry's id.
        ''' </summary>
        Public Function Save(ByVal Data As DataTable, ByVal FileName As String) As Integer
            Return Save(New CLS_BitacoraInfo With {.NombreArchivo = FileName, .Descripcion = "Importación de recibos", .FechaImportacion = Now,
                                                   .NumRegistros = Data.Rows.Count, .NumRecibos = New CLS_ReciboBAL().GetRFCs(Data).Length})
        End Function

        ''' <summary>
        ''' Stores the entry: a new one when its Id is 0, else entry Id. Returns its id.
        ''' </summary>
        Public Function Save(ByVal Info As CLS_BitacoraInfo) As Integer
            If Info.Id > 0 Then
                m_DAL.Update(Info)
                Return Info.Id
            End If
            Return m_DAL.Insert(Info)
        End Function

        Public Function GetentityObject(ByVal Id As Integer) As CLS_BitacoraInfo
            Return m_DAL.GetentityObject(Id)
        End Function

    End Class

End Namespace
