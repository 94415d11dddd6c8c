Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

''' <summary>
''' Example of what the maker's launcher (a host program that is not here) does with the module
''' plug-ins: it reads the settings as the program does, then for each module class calls what a
''' launcher calls and prints what each returns.
''' </summary>
Module Program

    ''' <summary>
    ''' The module classes the launcher loads, one per module.
    ''' </summary>
    Function Modulos() As List(Of CLS_AssemblyStructure)
        Return New List(Of CLS_AssemblyStructure) From {
            New LORVAVEX.MINETRA.Satelites.ComprasCore.BusinessLayer.CLS_ChkCompras(),
            New LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer.CLS_KioskoNet(),
            New LORVAVEX.MINETRA.Satelites.ReciboNETCore.BusinessLayer.CLS_ReciboNet(),
            New LORVAVEX.ESPIRIT.Layers.BAL.CLS_CHKEspiritBAL()
        }
    End Function

    Function Main() As Integer
        LORVAVEX.PROCNASA.GLOBAL.CONFIG = New LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99("Lorvavex")
        With LORVAVEX.PROCNASA.GLOBAL.CONFIG
            .Read()
            .CONN_STRING_SIST = .EstuderConnectionString
            .CONN_STRING_PASS = .PassConnectionString
            .CONN_STRING_BOOK = .SystemConnectionString
        End With
        Dim failed As Integer = 0
        For Each modulo As CLS_AssemblyStructure In Modulos()
            Console.WriteLine("GetAssemblyName: " & modulo.GetAssemblyName())
            Console.WriteLine("GetAssemblyDescription: " & modulo.GetAssemblyDescription())
            Console.WriteLine("GetDefaultBookStruct:")
            For Each struct As CLS_BookStructure In modulo.GetDefaultBookStruct()
                Console.WriteLine("  " & struct.Book.Name)
            Next
            Try
                Console.WriteLine("ExecuteAssemblyBookStructure: " & modulo.ExecuteAssemblyBookStructure())
            Catch ex As Exception
                Console.WriteLine("ExecuteAssemblyBookStructure: " & ex.Message)
                failed += 1
            End Try
        Next
        Return failed
    End Function

End Module
