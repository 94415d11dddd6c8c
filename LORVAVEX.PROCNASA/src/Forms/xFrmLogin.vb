Namespace Forms

    ''' <summary>
    ''' Sign-in dialog: closes with OK once the users table accepts the login and password (the
    ''' user is then in Usuario); a refused pair leaves it open with a message.
    ''' </summary>
    Public Class xFrmLogin
        Inherits Form

        ''' <summary>
        ''' The Name values let other code look these controls up with Controls.Find; the sign-in
        ''' test fills and clicks them that way.
        ''' </summary>
        Friend WithEvents LoginTextBox As New TextBox With {.Name = "LoginTextBox", .Location = New Point(110, 15), .Width = 170}
        Friend WithEvents PasswordTextBox As New TextBox With {.Name = "PasswordTextBox", .Location = New Point(110, 45), .Width = 170, .PasswordChar = "*"c}
        Friend WithEvents MensajeLabel As New Label With {.Name = "MensajeLabel", .Location = New Point(12, 78), .Size = New Size(270, 20), .ForeColor = Color.Red}
        Friend WithEvents AceptarButton As New Button With {.Name = "AceptarButton", .Text = "Aceptar", .Location = New Point(110, 105)}
        ''' <summary>
        ''' Only the cancel button carries a DialogResult, so a click on it closes the modal dialog
        ''' with Cancel. Aceptar has none, so the dialog stays open until its handler sets OK.
        ''' </summary>
        Friend WithEvents CancelarButton As New Button With {.Name = "CancelarButton", .Text = "Cancelar", .Location = New Point(205, 105), .DialogResult = DialogResult.Cancel}

        Public Property Usuario As Classes.CLS_USUARIO

        Public Sub New()
            Text = "Iniciar sesión"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            MaximizeBox = False
            MinimizeBox = False
            ClientSize = New Size(295, 140)
            Controls.AddRange({New Label With {.Text = "Usuario", .Location = New Point(12, 18), .AutoSize = True}, LoginTextBox,
                               New Label With {.Text = "Contraseña", .Location = New Point(12, 48), .AutoSize = True}, PasswordTextBox,
                               MensajeLabel, AceptarButton, CancelarButton})
            ' Enter presses Aceptar and Esc presses Cancelar, so a refused login can be retried
            ' from the keyboard.
            AcceptButton = AceptarButton
            CancelButton = CancelarButton
        End Sub

        Private Sub AceptarButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AceptarButton.Click
            Try
                ' The login is trimmed before the check and the lookup, so both use the same key;
                ' the password is compared exactly as typed.
                If Classes.CLS_USUARIO.ExistUsuario_(LoginTextBox.Text.Trim(), PasswordTextBox.Text) Then
                    Usuario = Classes.CLS_USUARIO.GetUsuaurioByLogin_(LoginTextBox.Text.Trim())
                    ' Setting DialogResult on a modal form closes it, so ShowDialog returns OK and
                    ' the caller can read Usuario.
                    DialogResult = DialogResult.OK
                Else
                    MensajeLabel.Text = "Usuario o contraseña incorrectos"
                    ' Only the password is cleared, so the user can retype it without retyping the
                    ' login.
                    PasswordTextBox.Clear()
                    PasswordTextBox.Focus()
                End If
            Catch ex As Exception
                ' Any failure, such as a database error, shows its text here and leaves the dialog
                ' open with Usuario unchanged.
                MensajeLabel.Text = ex.Message
            End Try
        End Sub

    End Class

End Namespace
