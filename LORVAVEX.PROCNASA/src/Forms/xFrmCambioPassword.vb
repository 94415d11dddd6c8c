Namespace Forms

    ''' <summary>
    ''' Password change of one user: the current password, then the new one twice.
    ''' </summary>
    Public Class xFrmCambioPassword
        Inherits Form

        ''' <summary>
        ''' The user whose password changes; its Password is updated in place after a successful
        ''' change, so the caller's object matches the database.
        ''' </summary>
        Private ReadOnly _usuario As Classes.CLS_USUARIO
        Friend WithEvents ActualTextBox As New TextBox With {.Name = "ActualTextBox", .Location = New Point(140, 15), .Width = 150, .PasswordChar = "*"c}
        Friend WithEvents NuevaTextBox As New TextBox With {.Name = "NuevaTextBox", .Location = New Point(140, 45), .Width = 150, .PasswordChar = "*"c}
        Friend WithEvents ConfirmarTextBox As New TextBox With {.Name = "ConfirmarTextBox", .Location = New Point(140, 75), .Width = 150, .PasswordChar = "*"c}
        ''' <summary>
        ''' Shows the first check that failed, or an error message; the form stays open so the user
        ''' can correct the input.
        ''' </summary>
        Friend WithEvents MensajeLabel As New Label With {.Name = "MensajeLabel", .Location = New Point(12, 105), .Size = New Size(280, 20), .ForeColor = Color.Red}
        Friend WithEvents AceptarButton As New Button With {.Name = "AceptarButton", .Text = "Aceptar", .Location = New Point(120, 130)}
        Friend WithEvents CancelarButton As New Button With {.Name = "CancelarButton", .Text = "Cancelar", .Location = New Point(215, 130), .DialogResult = DialogResult.Cancel}

        Public Sub New(ByVal usuario As Classes.CLS_USUARIO)
            _usuario = usuario
            Text = "Cambiar contraseña"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            MaximizeBox = False
            MinimizeBox = False
            ClientSize = New Size(305, 165)
            Controls.AddRange({New Label With {.Text = "Contraseña actual", .Location = New Point(12, 18), .AutoSize = True}, ActualTextBox,
                               New Label With {.Text = "Nueva contraseña", .Location = New Point(12, 48), .AutoSize = True}, NuevaTextBox,
                               New Label With {.Text = "Confirmar", .Location = New Point(12, 78), .AutoSize = True}, ConfirmarTextBox,
                               MensajeLabel, AceptarButton, CancelarButton})
            AcceptButton = AceptarButton
            CancelButton = CancelarButton
        End Sub

        Private Sub AceptarButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AceptarButton.Click
            Try
                ' The checks run in order and stop at the first that fails. The current password
                ' is checked against the row read from dbUsuarios by login, case counting, not
                ' against _usuario.Password.
                If Not Classes.CLS_USUARIO.ExistUsuario_(_usuario.Login, ActualTextBox.Text) Then
                    MensajeLabel.Text = "La contraseña actual no es correcta"
                ElseIf NuevaTextBox.Text = "" Then
                    MensajeLabel.Text = "La nueva contraseña no puede quedar vacía"
                ElseIf NuevaTextBox.Text <> ConfirmarTextBox.Text Then
                    MensajeLabel.Text = "La confirmación no coincide con la nueva contraseña"
                ElseIf Classes.CLS_USUARIO.ChangePassword_(_usuario.Login, NuevaTextBox.Text) Then
                    _usuario.Password = NuevaTextBox.Text
                    DialogResult = DialogResult.OK
                End If
            Catch ex As Exception
                ' Database errors arrive with the class and method name in front of the message
                ' and are shown here instead of closing the form.
                MensajeLabel.Text = ex.Message
            End Try
        End Sub

    End Class

End Namespace
