''' <summary>
''' The base library's entry points for the program: sign-in, password change, the toolbar's
''' calculator, calendar and messages, and small text helpers.
''' </summary>
Public Class Funciones

#Region "Dialogs"
    ''' <summary>
    ''' Shows the sign-in dialog until a login and password that the users table accepts are given
    ''' (then usr is that user and the result is True) or the dialog is cancelled (False, usr kept).
    ''' </summary>
    Public Shared Function login_(ByRef usr As Classes.CLS_USUARIO) As Boolean
        Using form As New Forms.xFrmLogin
            If form.ShowDialog() <> DialogResult.OK Then Return False
            usr = form.Usuario
            Return True
        End Using
    End Function

    ''' <summary>
    ''' Shows the password-change dialog for the user; on success the new password is stored and
    ''' set on usr.
    ''' </summary>
    Public Shared Sub ChPass_(ByVal usr As Classes.CLS_USUARIO)
        Using form As New Forms.xFrmCambioPassword(usr)
            form.ShowDialog()
        End Using
    End Sub

    Public Shared Sub Calculadora_()
        Call New Forms.xFrmCalculadora().Show()
    End Sub

    Public Shared Sub Calendario_()
        Call New Forms.xFrmCalendario().Show()
    End Sub

    ''' <summary>
    ''' Shows the messages addressed to the user.
    ''' </summary>
    Public Shared Sub Mensajes_(ByVal usr As Classes.CLS_USUARIO)
        Call New Forms.xFrmMensajes(usr).Show()
    End Sub
#End Region

#Region "Text"
    ''' <summary>
    ''' The folder path with a trailing separator.
    ''' </summary>
    Public Shared Function mod_path_(ByVal path As String) As String
        If path.EndsWith("\") OrElse path.EndsWith("/") Then Return path
        Return path & IO.Path.DirectorySeparatorChar
    End Function

    ''' <summary>
    ''' The text with each quote doubled, for a T-SQL string literal.
    ''' </summary>
    Public Shared Function sqlEscape(ByVal text As String) As String
        Return If(text, "").Replace("'", "''")
    End Function
#End Region

End Class
