Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.PROCNASA.BusinessLayer

Namespace Chk_Net.BusinessLayer

    ''' <summary>
    ''' The projects of the licence as saved on this machine, and their connection settings.
    ''' </summary>
    Public Class CLS_Project

        ''' <summary>
        ''' The modules (assembly structures) whose books the project's databases hold. The program
        ''' registers its own at start, as it hands in the licence client; this library cannot name them.
        ''' </summary>
        Public Shared ReadOnly Property AssemblyStructures As New List(Of Func(Of eBook.BusinessLayer.CLS_AssemblyStructure))

        ''' <summary>
        ''' One row (Paso: the book's key) for each book VerifyProjectDatabases has verified.
        ''' </summary>
        Public ReadOnly Property ProgressTable As New DataTable("Progreso")

        Public Sub New()
            ProgressTable.Columns.Add("Paso", GetType(String))
        End Sub

        ''' <summary>
        ''' Runs the installation of every registered module (ExecuteAssemblyBookStructure: its books
        ''' created or completed, then the module's own data) in the project's book database, that of
        ''' the program's settings (GLOBAL.CONFIG, which the program hands in as Config).
        ''' </summary>
        Public Sub VerifyProjectDatabases(ByVal Config As CLS_Config99)
            Try
                For Each factory As Func(Of eBook.BusinessLayer.CLS_AssemblyStructure) In AssemblyStructures
                    Dim modulo As eBook.BusinessLayer.CLS_AssemblyStructure = factory.Invoke()
                    modulo.ExecuteAssemblyBookStructure()
                    ProgressTable.Merge(modulo.ProgressTable)
                Next
            Catch ex As Exception
                Throw New Exception("CLS_Project.VerifyProjectDatabases: " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' The saved project list: Projects.xml (a serialized List(Of CLS_ProjectInfo)) in the
        ''' settings folder (CLS_Config99.SettingsDirectory). Empty when there is no such file.
        ''' </summary>
        Public Function DeserializeProjects() As List(Of CLS_ProjectInfo)
            Dim fileName As String = IO.Path.Combine(CLS_Config99.SettingsDirectory(), "Projects.xml")
            If Not IO.File.Exists(fileName) Then Return New List(Of CLS_ProjectInfo)
            Try
                Using reader As New IO.StreamReader(fileName)
                    Return CType(New XmlSerializer(GetType(List(Of CLS_ProjectInfo))).Deserialize(reader), List(Of CLS_ProjectInfo))
                End Using
            Catch ex As Exception
                Throw New Exception("CLS_Project.DeserializeProjects: " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Settings for the project's database: its server parts, and its SQL Server connection
        ''' string as SystemConnectionString and CONN_STRING_BOOK.
        ''' </summary>
        Public Function GetConnectionStringsObject(ByVal project As CLS_ProjectInfo) As CLS_Config99
            Dim builder As New SqlConnectionStringBuilder With {.DataSource = project.Server, .InitialCatalog = project.DbSystem,
                                                                .UserID = project.Username, .Password = project.Password}
            Dim config As New CLS_Config99(project.ProjectName) With {.ProjectName = project.ProjectName, .Server = project.Server,
                                                                      .DbSystem = project.DbSystem, .Username = project.Username,
                                                                      .Password = project.Password, .SystemConnectionString = builder.ConnectionString}
            config.CONN_STRING_BOOK = config.SystemConnectionString
            Return config
        End Function

    End Class

End Namespace
