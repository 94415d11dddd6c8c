Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.Estuder.EntityObjects

Namespace Internal

    ''' <summary>
    ''' Runs a process button: an executable (ExeParameters holds the program and its arguments; an
    ''' argument named in Parameters is replaced by its value) or a stored procedure (usp_&lt;Prompt&gt;, with
    ''' the parameters whose names start with @).
    ''' </summary>
    Public Class CLS_Process

        Public Sub ExecuteProcess(ByVal Button As CLS_ButtonInfo, ByVal Parameters As Hashtable)
            ' A button is run as a program when either its process type is Executable or its
            ' option type is Excecutable. This test comes first, so it takes precedence over the
            ' stored-procedure branch.
            If Button.ProcessType = CLS_ButtonInfo.eType.Executable OrElse Button.MinetraOptionType = CLS_OptionTypeInfo.eMinetraElement.Excecutable Then
                ' Splitting on spaces with empty entries dropped turns "  calc.exe  @Id " into
                ' ["calc.exe", "@Id"]. The first token is the program and the rest are its
                ' arguments.
                Dim tokens As String() = Button.ExeParameters.Trim().Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                If tokens.Length = 0 Then Throw New Exception(String.Format("El proceso [{0}] no indica el programa.", Button.Prompt))
                ' Each whole token is looked up as a key. With Parameters {"@Id" → 42}, "@Id"
                ' becomes "42", and tokens that are not keys pass through unchanged.
                Dim args As IEnumerable(Of String) = tokens.Skip(1).Select(Function(t) If(Parameters IsNot Nothing AndAlso Parameters.ContainsKey(t), Convert.ToString(Parameters(t)), t))
                ' Disposing only releases the Process object, so the call does not wait for the
                ' program to finish.
                Using p As Process = Process.Start(tokens(0), String.Join(" ", args))
                End Using
            ElseIf Button.MinetraOptionType = CLS_OptionTypeInfo.eMinetraElement.Procedimiento OrElse Button.MinetraOptionType = CLS_OptionTypeInfo.eMinetraElement.Process Then
                Dim args As New Hashtable
                If Parameters IsNot Nothing Then
                    For Each entry As DictionaryEntry In Parameters
                        ' Only keys starting with "@" reach the procedure, so other entries, such
                        ' as executable placeholders, are left out.
                        If CStr(entry.Key).StartsWith("@") Then args(entry.Key) = entry.Value
                    Next
                End If
                ' A Prompt of "CierreMes" calls "usp_CierreMes" on the system connection.
                LORVAVEX.PROCNASA.DataAccess.SqlHelper.ExecuteStoredProcedure("usp_" & Button.Prompt, args, LORVAVEX.PROCNASA.GLOBAL.CONFIG.SystemConnectionString, 0)
            Else
                Throw New Exception(String.Format("El tipo de proceso [{0}] no se puede ejecutar desde aquí.", Button.MinetraOptionType))
            End If
        End Sub

    End Class

End Namespace
