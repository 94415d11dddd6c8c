Namespace Forms

    ''' <summary>
    ''' Calculator: evaluates the arithmetic written in the box (+ - * / and parentheses).
    ''' </summary>
    Public Class xFrmCalculadora
        Inherits Form

        Friend WithEvents ExpresionTextBox As New TextBox With {.Location = New Point(12, 12), .Width = 200}
        Friend WithEvents IgualButton As New Button With {.Text = "=", .Location = New Point(220, 10), .Width = 40}
        Friend WithEvents ResultadoLabel As New Label With {.Location = New Point(12, 42), .Size = New Size(248, 20), .TextAlign = ContentAlignment.MiddleRight}

        Public Sub New()
            Text = "Calculadora"
            FormBorderStyle = FormBorderStyle.FixedToolWindow
            ClientSize = New Size(272, 72)
            Controls.AddRange({ExpresionTextBox, IgualButton, ResultadoLabel})
            ' Enter in the expression box evaluates it, the same as a click on "=".
            AcceptButton = IgualButton
        End Sub

        Private Sub IgualButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles IgualButton.Click
            Try
                Using table As New DataTable
                    ' DataTable.Compute evaluates the text as a DataColumn expression over an
                    ' empty table, with no row filter; for example "2*(3+4)" shows 14.
                    ResultadoLabel.Text = Convert.ToString(table.Compute(ExpresionTextBox.Text, ""))
                End Using
            Catch ex As Exception
                ' Any exception from Compute, such as unbalanced parentheses, shows this message
                ' instead of leaving the form.
                ResultadoLabel.Text = "Expresión no válida"
            End Try
        End Sub

    End Class

End Namespace
