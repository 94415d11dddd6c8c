Imports System.Data.SqlClient

Namespace Classes

    ''' <summary>
    ''' A user of the program, from the table dbUsuarios of the Estuder database
    ''' (GLOBAL.CONFIG.EstuderConnectionString). Passwords are compared exactly (case counts).
    ''' </summary>
    Public Class CLS_USUARIO

#Region "Properties"
        Public Property ID As Integer
        Public Property Login As String = ""
        Public Property Password As String = ""
        Public Property Nombre As String = ""
        Public Property Correo As String
        Public Property Iniciales As String = ""
#End Region

#Region "Shared"
        ''' <summary>
        ''' True when a user with this login exists and its password is exactly this one.
        ''' </summary>
        Public Shared Function ExistUsuario_(ByVal login As String, ByVal password As String) As Boolean
            Dim usuario As CLS_USUARIO = GetUsuaurioByLogin_(login)
            Return usuario IsNot Nothing AndAlso String.Equals(usuario.Password, password, StringComparison.Ordinal)
        End Function

        ''' <summary>
        ''' The user with this login, or Nothing.
        ''' </summary>
        Public Shared Function GetUsuaurioByLogin_(ByVal login As String) As CLS_USUARIO
            Return GetUser("Login", login)
        End Function

        ''' <summary>
        ''' The first user with this display name, or Nothing.
        ''' </summary>
        Public Shared Function GetUserByName_(ByVal nombre As String) As CLS_USUARIO
            Return GetUser("Nombre", nombre)
        End Function

        ''' <summary>
        ''' Stores a new password for the login; returns False when no user has that login.
        ''' </summary>
        Public Shared Function ChangePassword_(ByVal login As String, ByVal newPassword As String) As Boolean
            Try
                Using cn As New SqlConnection([GLOBAL].CONFIG.EstuderConnectionString),
                      cmd As New SqlCommand("UPDATE dbUsuarios SET Password = @Password WHERE Login = @Login", cn)
                    cmd.Parameters.AddWithValue("@Password", newPassword)
                    cmd.Parameters.AddWithValue("@Login", login)
                    cn.Open()
                    Return cmd.ExecuteNonQuery() > 0
                End Using
            Catch ex As Exception
                Throw New Exception("CLS_USUARIO.ChangePassword_: " & ex.Message)
            End Try
        End Function
#End Region

        Private Shared Function GetUser(ByVal column As String, ByVal value As String) As CLS_USUARIO
            Try
                Dim table As New DataTable
                Using cn As New SqlConnection([GLOBAL].CONFIG.EstuderConnectionString),
                      cmd As New SqlCommand(String.Format("SELECT ID, Login, Password, Nombre, Correo, Iniciales FROM dbUsuarios WHERE {0} = @Value ORDER BY ID", column), cn),
                      adapter As New SqlDataAdapter(cmd)
                    cmd.Parameters.AddWithValue("@Value", If(value, ""))
                    adapter.Fill(table)
                End Using
                If table.Rows.Count = 0 Then Return Nothing
                Dim row As DataRow = table.Rows(0)
                Return New CLS_USUARIO With {.ID = CInt(row("ID")), .Login = row("Login").ToString(), .Password = row("Password").ToString(),
                                             .Nombre = row("Nombre").ToString(), .Correo = If(IsDBNull(row("Correo")), Nothing, row("Correo").ToString()),
                                             .Iniciales = row("Iniciales").ToString()}
            Catch ex As Exception
                Throw New Exception("CLS_USUARIO.GetUser: " & ex.Message)
            End Try
        End Function

    End Class

End Namespace
