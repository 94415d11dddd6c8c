Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The general settings of ReciboNET (book and table RECIBOGENERALCONFIG, one document), such as
    ''' the archive project the receipts go to (idGuardataProject).
    ''' </summary>
    Public Class CLS_GeneralConfigBAL

        Private Shared ReadOnly Book As New CLS_DalvatixBook("RECIBOGENERALCONFIG", "Configuración general de ReciboNET", "idGuardataProject:NUMERO") With {
            .HeaderTableName = "RECIBOGENERALCONFIG", .DetailTableName = "RECIBOGENERALCONFIGDET"}

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return Book.GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' Completes the settings book with the fields it lacks and stores the settings document,
        ''' with its defaults, when there is none.
        ''' </summary>
        Public Sub UpdateParams()
            If Book.Rows("").Rows.Count = 0 Then Book.Save(Book.Values(New With {.idGuardataProject = 0}), 0)
        End Sub

    End Class

End Namespace
