Imports System.Data.SqlClient

Namespace Forms

    ''' <summary>
    ''' The messages addressed to one user (table dbABCPMensajes of the Estuder database, where
    ''' CLS_Message writes them), newest first; the selected message's text shows below the list.
    ''' </summary>
    Public Class xFrmMensajes
        Inherits Form

        ''' <summary>
        ''' Rows are read-only and selected whole, so CurrentRow is always the entire message that
        ''' was clicked.
        ''' </summary>
        Friend WithEvents MensajesGrid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                                                 .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Friend WithEvents TextoTextBox As New TextBox With {.Dock = DockStyle.Bottom, .Height = 150, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical}

        Public Sub New(ByVal usuario As Classes.CLS_USUARIO)
            Text = "Mensajes de " & usuario.Nombre
            ClientSize = New Size(600, 400)
            Controls.AddRange({MensajesGrid, TextoTextBox})
            Try
                Dim table As New DataTable
                ' The adapter opens and closes the connection itself during Fill, and Using
                ' disposes all three objects even when Fill throws.
                Using cn As New SqlConnection([GLOBAL].CONFIG.EstuderConnectionString),
                      cmd As New SqlCommand("SELECT InitialDate AS Fecha, SenderName AS De, Asunto, HTMLField FROM dbABCPMensajes WHERE DestinationId = @Id ORDER BY InitialDate DESC", cn),
                      adapter As New SqlDataAdapter(cmd)
                    ' The user's ID goes in as a parameter rather than being joined into the SQL
                    ' text.
                    cmd.Parameters.AddWithValue("@Id", usuario.ID)
                    adapter.Fill(table)
                End Using
                ' Binding raises DataBindingComplete, which hides HTMLField; the column stays in
                ' the table so the selection handler can still read it.
                MensajesGrid.DataSource = table
            Catch ex As Exception
                ' On failure the grid stays unbound and the error text takes the place of a
                ' message body.
                TextoTextBox.Text = ex.Message
            End Try
        End Sub

        Private Sub MensajesGrid_DataBindingComplete(ByVal sender As Object, ByVal e As DataGridViewBindingCompleteEventArgs) Handles MensajesGrid.DataBindingComplete
            MensajesGrid.Columns("HTMLField").Visible = False
        End Sub

        Private Sub MensajesGrid_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MensajesGrid.SelectionChanged
            ' CurrentRow is Nothing while the grid is empty or while binding clears the selection.
            If MensajesGrid.CurrentRow Is Nothing Then Exit Sub
            ' A NULL HTMLField arrives as DBNull, whose ToString gives empty text. The body is
            ' shown as raw text and not rendered.
            TextoTextBox.Text = MensajesGrid.CurrentRow.Cells("HTMLField").Value.ToString()
        End Sub

    End Class

End Namespace
