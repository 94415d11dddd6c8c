Imports DevExpress.XtraEditors

Namespace Forms.Generic

    ''' <summary>
    ''' Asks for one date. SelectedDate is the date given by the caller until the user accepts
    ''' another one; cancelling keeps it.
    ''' </summary>
    Public Class SimpleDateSelection
        Inherits XtraForm

        ''' <summary>
        ''' Stays today's date unless the caller sets SelectedDate or the user accepts another date,
        ''' so a cancelled dialog returns the caller's date, or today when the caller set none.
        ''' </summary>
        Private _selectedDate As Date = Date.Today
        Friend FechaDateEdit As New DateEdit With {.Location = New Point(12, 12), .Size = New Size(200, 20), .EditValue = Date.Today}
        Friend WithEvents AceptarButton As New SimpleButton With {.Text = "Aceptar", .Location = New Point(12, 45)}
        ''' <summary>
        ''' Cancel closes the form through its DialogResult alone, so _selectedDate keeps the
        ''' caller's date.
        ''' </summary>
        Friend WithEvents CancelarButton As New SimpleButton With {.Text = "Cancelar", .Location = New Point(107, 45), .DialogResult = DialogResult.Cancel}

        Public Sub New()
            Text = "Seleccione la fecha"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            MaximizeBox = False
            MinimizeBox = False
            ClientSize = New Size(224, 80)
            Controls.AddRange({FechaDateEdit, AceptarButton, CancelarButton})
            ' Enter clicks AceptarButton and Esc clicks CancelarButton.
            AcceptButton = AceptarButton
            CancelButton = CancelarButton
        End Sub

        Public Property SelectedDate As Date
            Get
                Return _selectedDate
            End Get
            Set(ByVal value As Date)
                ' The setter updates both the field and the editor, so the dialog opens showing
                ' the caller's date.
                _selectedDate = value
                FechaDateEdit.EditValue = value
            End Set
        End Property

        Private Sub AceptarButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AceptarButton.Click
            ' An editor that holds no date leaves the previous date in place; the form still
            ' closes with OK.
            If TypeOf FechaDateEdit.EditValue Is Date Then _selectedDate = CDate(FechaDateEdit.EditValue)
            DialogResult = DialogResult.OK
        End Sub

    End Class

End Namespace
