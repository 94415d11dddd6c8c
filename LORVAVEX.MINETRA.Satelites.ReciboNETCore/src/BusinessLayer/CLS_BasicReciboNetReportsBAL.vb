Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace BusinessLayer

    ''' <summary>
    ''' The basic reports of ReciboNET in the framework's report store, over the report procedures
    ''' CLS_ReciboNet creates.
    ''' </summary>
    Public Class CLS_BasicReciboNetReportsBAL

        Friend Const RecibosTimbrados As String = "ReciboNET - Recibos timbrados"

        ''' <summary>
        ''' Stores each report that the store lacks, or rewrites one whose ActualizarPorChk is set.
        ''' </summary>
        Public Sub CreateReports()
            Dim reports As New CLS_ReportBAL
            Dim stored As CLS_ReportInfo = reports.GetReport(RecibosTimbrados)
            If stored IsNot Nothing AndAlso Not stored.ActualizarPorChk Then Exit Sub
            Dim questions As New List(Of CLS_ReportQuestionInfo)
            For Each filter As String In {"Tipo", "Empresa", "Sucursal", "TipoNomina", "Periodo", "FechaInicio", "FechaFinal"}
                questions.Add(New CLS_ReportQuestionInfo With {.FilterName = "@" & filter, .FilterPrompt = filter})
            Next
            reports.Save(New CLS_ReportInfo With {.Id = If(stored Is Nothing, 0, stored.Id), .Name = RecibosTimbrados, .Description = "Recibos de nómina timbrados",
                                                  .SQLStatement = "exec RPT_USP_GetRecibosTimbrados @Tipo, @Empresa, @Sucursal, @TipoNomina, @Periodo, @FechaInicio, @FechaFinal",
                                                  .ActualizarPorChk = True}, questions)
        End Sub

    End Class

End Namespace
