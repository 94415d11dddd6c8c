Imports DevExpress.XtraEditors

Namespace Common.Forms

    ''' <summary>
    ''' Asks for a name to save under; a name that is empty or among NotAllowedNames is refused.
    ''' </summary>
    Public Class xSaveAs
        Inherits XtraForm

        ''' <summary>
        ''' This label is docked to the top and shows the text set through Intructions. The other
        ''' controls sit at fixed points inside the 346 by 132 client area.
        ''' </summary>
        Private ReadOnly m_Instructions As New Label With {.Dock = DockStyle.Top, .Height = 40}
        Private ReadOnly m_Prompt As New Label With {.Location = New Point(8, 50), .AutoSize = True}
        ''' <summary>
        ''' It is public so a caller can prefill a suggested name before showing the dialog.
        ''' </summary>
        Public ReadOnly NameTextEdit As New TextEdit With {.Name = "NameTextEdit", .Location = New Point(8, 70), .Width = 330}
        ''' <summary>
        ''' WithEvents lets the Handles clause below bind the click. Because the button has no
        ''' DialogResult of its own, the dialog stays open until the handler accepts the name.
        ''' </summary>
        Public WithEvents AceptarButton As New SimpleButton With {.Name = "AceptarButton", .Text = "Aceptar", .Location = New Point(182, 100)}
        ''' <summary>
        ''' Its Cancel result closes the dialog, and as the form's CancelButton it also answers Esc.
        ''' </summary>
        Private ReadOnly m_Cancel As New SimpleButton With {.Text = "Cancelar", .Location = New Point(262, 100), .DialogResult = DialogResult.Cancel}

        ''' <summary>
        ''' When this is Nothing, every non-empty name is accepted.
        ''' </summary>
        Public Property NotAllowedNames As List(Of String)
        Public Property SelectedName As String = ""

        Public Sub New()
            ClientSize = New Size(346, 132)
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            CancelButton = m_Cancel
            Controls.AddRange({m_Instructions, m_Prompt, NameTextEdit, AceptarButton, m_Cancel})
        End Sub

        Public Property Intructions As String
            Get
                Return m_Instructions.Text
            End Get
            Set(ByVal value As String)
                m_Instructions.Text = value
            End Set
        End Property

        Public Property FieldPrompt As String
            Get
                Return m_Prompt.Text
            End Get
            Set(ByVal value As String)
                m_Prompt.Text = value
            End Set
        End Property

        Private Sub AceptarButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AceptarButton.Click
            Dim name As String = NameTextEdit.Text.Trim()
            ' The check runs on the trimmed text and ignores case, so " Informe " is refused when
            ' the list holds "INFORME". The dialog stays open after the message.
            If name = "" OrElse (NotAllowedNames IsNot Nothing AndAlso NotAllowedNames.Contains(name, StringComparer.OrdinalIgnoreCase)) Then
                MessageBox.Show(If(name = "", "Escriba un nombre.", String.Format("El nombre [{0}] ya existe.", name)), "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            SelectedName = name
            ' Setting DialogResult closes the modal dialog. SelectedName stays "" when the user
            ' cancels.
            DialogResult = DialogResult.OK
        End Sub

    End Class

End Namespace
