Partial Class xFEC600010

    ''' <summary>
    ''' The log of the interface's steps that the grid shows (ID, Proceso, Archivo, Fecha and the
    ''' Guardado, CFD, Impreso and Error flags).
    ''' </summary>
    Private dtMENSAJES As DataTable

    Private Sub xFEC600010_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        SetDataGridViewStyle()
    End Sub

    Private Sub InitMessageLogTable()
        dtMENSAJES = New DataTable("Mensajes")
        dtMENSAJES.Columns.Add("ID", GetType(Integer)).AutoIncrement = True
        dtMENSAJES.Columns.Add("Proceso", GetType(String))
        dtMENSAJES.Columns.Add("Archivo", GetType(String))
        dtMENSAJES.Columns.Add("Fecha", GetType(DateTime))
        For Each flag As String In {"Guardado", "CFD", "Impreso", "Error"}
            dtMENSAJES.Columns.Add(flag, GetType(Boolean)).DefaultValue = False
        Next
    End Sub

    ''' <summary>
    ''' Adds a step to the log, with the time it happened.
    ''' </summary>
    Private Sub SetNewMensaje(ByVal Mensaje As String)
        Dim row As DataRow = dtMENSAJES.NewRow()
        row("Proceso") = Mensaje
        row("Fecha") = Now
        dtMENSAJES.Rows.Add(row)
    End Sub

End Class
