' STAND-IN (not the product): the business layer of the Espirit payroll product, which AuditaNET's export
' (001 xANC110012) calls to load payroll receipts, employees and catalogues into an Espirit database. That
' product (its database schema, kardex, closing and accumulation processes) is not part of this project and is
' not rebuilt here. The export reaches these classes only after the licence service has handed it the Espirit
' project's connection, which the licence stand-in always refuses; so this stand-in only lets the screen's code
' build and run: the connection check opens the connection, the emptiness check counts the database's tables,
' the steps change nothing and the lists it returns are empty.
Imports System.Data.SqlClient

Namespace BusinessLayer

    Public Class CLS_ExportarEspirit_BAL

        ''' <summary>
        ''' True when the connection to the Espirit database opens.
        ''' </summary>
        Public Function VerificaConexionEspirit(ByVal ConnectionString As String) As Boolean
            Try
                Using cn As New SqlConnection(ConnectionString)
                    cn.Open()
                End Using
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' True when the Espirit database holds no tables.
        ''' </summary>
        Public Function CompruebaBaseVaciaEspirit(ByVal ConnectionString As String) As Boolean
            Using cn As New SqlConnection(ConnectionString), cmd As New SqlCommand("SELECT COUNT(*) FROM INFORMATION_SCHEMA.TABLES", cn)
                cn.Open()
                Return CInt(cmd.ExecuteScalar()) = 0
            End Using
        End Function

    End Class

    Public Class CLS_ImportarXMLEspiritBAL

        Public Sub GeneraIndices(ByVal ConnectionString As String, ByVal Operacion As String)
        End Sub

        Public Sub CreaKardexNominaTrabajador(ByVal ConnectionString As String)
        End Sub

        ''' <summary>
        ''' The log entry's id: Id when given, else 1.
        ''' </summary>
        Public Function RegistraBitacora(ByVal Id As Integer, ByVal Satelite As String, ByVal Descripcion As String, ByVal Registros As Integer, ByVal ConnectionString As String) As Integer
            Return If(Id > 0, Id, 1)
        End Function

        Public Sub ImportaComprobantesSAT(ByVal Comprobante As Object, ByVal Satelite As String, ByVal ConnectionString As String)
        End Sub

        Public Function ValidaTipoComprobanteXML(ByVal Comprobante As Object, ByVal Recibo As Object, ByVal ConnectionString As String) As String
            Return ""
        End Function

        Public Sub ImportarRegistrosEspiritXML(ByVal Comprobante As Object, ByVal Recibo As Object, ByVal ConnectionString As String, ByVal ClavePeriodo As String, ByVal TipoMigracion As Object)
        End Sub

        Public Sub TraspasaNominaPasoTmpXML(ByVal Comprobante As Object, ByVal Recibo As Object, ByVal ConnectionString As String)
        End Sub

        Public Sub AfectaKardexFiniquitoTrabajador(ByVal ConnectionString As String)
        End Sub

        Public Sub AfectaKardexNominaTrabajador(ByVal ConnectionString As String)
        End Sub

        Public Sub ImportarProcesoCierreXML(ByVal ConnectionString As String)
        End Sub

        Public Sub ImportarProcesoAcumuladosXML(ByVal ConnectionString As String)
        End Sub

        Public Sub DepuraLOGOperacion(ByVal BaseDatos As String, ByVal ConnectionString As String)
        End Sub

        Public Sub ImportarRegistrosTrabajadores(ByVal Trabajador As DataRow, ByVal Compania As Object, ByVal ConnectionString As String)
        End Sub

        Public Sub ImportarRegistrosCatalogos(ByVal Catalogo As DataRow, ByVal Compania As Object, ByVal ConnectionString As String)
        End Sub

        Public Function GetEspiritClaveEmpresa(ByVal ConnectionString As String) As DataTable
            Return New DataTable()
        End Function

        Public Function GetEspiritClaveSucursal(ByVal ConnectionString As String) As DataTable
            Return New DataTable()
        End Function

        Public Function GetEspiritClaveDeptoPuesto(ByVal ConnectionString As String) As DataTable
            Return New DataTable()
        End Function

    End Class

    ''' <summary>
    ''' The employees and catalogues of the payroll receipts that go to Espirit (none here).
    ''' </summary>
    Public Class CLS_EmployeeSAT_BAL

        Public Function GetCountEmployees() As DataTable
            Dim table As New DataTable()
            table.Columns.Add("NumEmpleado", GetType(Integer))
            table.Rows.Add(0)
            Return table
        End Function

        Public Function GetTopEmployeesAll(ByVal Top As Integer) As DataTable
            Dim table As New DataTable()
            table.Columns.Add("NumEmpleado", GetType(String))
            Return table
        End Function

        Public Sub MarcaEmployeeEspirit(ByVal NumEmpleado As String)
        End Sub

        Public Function GetCatalogos() As DataTable
            Return New DataTable()
        End Function

        Public Sub ImportaClaveEmpresa(ByVal Clave As DataRow)
        End Sub

        Public Sub ImportaClaveSucursal(ByVal Clave As DataRow)
        End Sub

        Public Sub ImportaClaveDeptoPuesto(ByVal Clave As DataRow)
        End Sub

    End Class

End Namespace
