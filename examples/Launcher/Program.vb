Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

''' <summary>
''' Example of the launcher's part: the maker's launcher, which loads the modules (plug-ins deriving
''' from CLS_AssemblyStructure) and installs their books, is a host program that is not here. This
''' reads the settings as the program does and, for each module of Modulos(), calls what a launcher
''' calls, printing what each call returns.
''' </summary>
Module Program

    ''' <summary>
    ''' The modules the launcher knows, one line each.
    ''' </summary>
    Function Modulos() As List(Of CLS_AssemblyStructure)
        Return New List(Of CLS_AssemblyStructure) From {
            New LORVAVEX.MINETRA.Satelites.KioskoCore.BusinessLayer.CLS_KioskoNet(),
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
        Dim result As Integer = 0
        For Each modulo As CLS_AssemblyStructure In Modulos()
            Try
                Console.WriteLine("Módulo: {0} - {1}", modulo.GetAssemblyName(), modulo.GetAssemblyDescription())
                For Each book As CLS_BookStructure In modulo.GetDefaultBookStruct()
                    Console.WriteLine("  Libro: {0} ({1})", book.Book.Name, book.Book.Description)
                Next
                Console.WriteLine("  ExecuteAssemblyBookStructure: {0}", modulo.ExecuteAssemblyBookStructure())
            Catch ex As Exception
                Console.WriteLine("  Error: {0}", ex.Message)
                result = 1
            End Try
        Next
        Return result
    End Function

End Module
