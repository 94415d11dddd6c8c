Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataAccessObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.BusinessLayer.InternalBooks

    ''' <summary>
    ''' The subsets (internal book iSubSets): what a subset lists and allows; its lines are the processes
    ''' after which the list is reloaded.
    ''' </summary>
    Public Class CLS_SubSet

        Friend Shared ReadOnly Book As New CLS_InternalBook("iSubSets", "Subconjuntos", "Code", "Title", "SourceType:NUMERO", "SourceId:NUMERO", "Filter:MEMO",
            "AllowNew:LOGICO", "AllowEdit:LOGICO", "AllowDelete:LOGICO", "AllowEditOnGrid:LOGICO", "ReadOnly:LOGICO", "MultiSelect:LOGICO",
            "DisplayEmailButton:LOGICO", "DisplayExcelButton:LOGICO", "DisplayPreviewButton:LOGICO", "IdCicloDeFirmas:NUMERO", "EmailTemplate:NUMERO",
            "ProcessName:TEXTO:D", "UpdateAfterExecution:LOGICO:D")

        ''' <summary>
        ''' The subset with that code, Nothing when there is none.
        ''' </summary>
        Public Function GetSubSetConfiguration(ByVal Code As String) As CLS_SubsetInfo
            Return Book.Find(Of CLS_SubsetInfo)("Code = @Code", "@Code", Code).FirstOrDefault()
        End Function

        Public Function GetSubSetConfiguration(ByVal SubsetId As Integer) As CLS_SubsetInfo
            Return Book.Find(Of CLS_SubsetInfo)("NUM_DOC = @Id", "@Id", SubsetId).FirstOrDefault()
        End Function

        ''' <summary>
        ''' Stores the subset (new when Id is 0) with its processes; returns its id.
        ''' </summary>
        Public Function Save(ByVal Info As CLS_SubsetInfo) As Integer
            Dim lines As List(Of List(Of CLS_FieldValues)) = Nothing
            If Info.Processes IsNot Nothing Then
                lines = Info.Processes.Select(Function(p) New List(Of CLS_FieldValues) From {New CLS_FieldValues("ProcessName", p.ProcessName), New CLS_FieldValues("UpdateAfterExecution", p.UpdateAfterExecution)}).ToList()
            End If
            Info.Id = Book.Save(Info, Info.Id, lines)
            Return Info.Id
        End Function

        Public Function GetSubsetProcessList(ByVal SubsetId As Integer) As List(Of CLS_SubsetProcessInfo)
            Return (From r As DataRow In Book.Lines(SubsetId).Rows Select CLS_InternalBook.ToEntity(Of CLS_SubsetProcessInfo)(r)).ToList()
        End Function

    End Class

End Namespace
