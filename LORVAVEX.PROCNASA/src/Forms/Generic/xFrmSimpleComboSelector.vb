Namespace Forms.Generic

    ''' <summary>
    ''' Asks for one value of a list: the caller fills ComboBoxEdit.Properties.Items and the two
    ''' labels, and reads ComboBoxEdit.SelectedIndex after OK. With IsMandatory, OK needs a choice.
    ''' </summary>
    Public Class xFrmSimpleComboSelector
        Inherits DevExpress.XtraEditors.XtraForm

        ''' <summary>
        ''' AutoSizeMode None keeps the label at 370 by 34, so long instructions wrap inside it
        ''' instead of widening the label.
        ''' </summary>
        Public InstructionsLabelControl As New DevExpress.XtraEditors.LabelControl With {.Location = New Point(12, 12), .Size = New Size(370, 34), .AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None}
        Public LabelControl As New DevExpress.XtraEditors.LabelControl With {.Location = New Point(12, 57)}
        Public ComboBoxEdit As New DevExpress.XtraEditors.ComboBoxEdit With {.Location = New Point(100, 54), .Size = New Size(282, 20)}
        ''' <summary>
        ''' Stays empty until OK is pressed with no item chosen while IsMandatory is set.
        ''' </summary>
        Public MensajeLabelControl As New DevExpress.XtraEditors.LabelControl With {.Location = New Point(12, 84), .ForeColor = Color.Red}
        Friend WithEvents AceptarButton As New DevExpress.XtraEditors.SimpleButton With {.Text = "Aceptar", .Location = New Point(212, 108)}
        ''' <summary>
        ''' Cancel closes the form with no check, even when IsMandatory is set.
        ''' </summary>
        Friend WithEvents CancelarButton As New DevExpress.XtraEditors.SimpleButton With {.Text = "Cancelar", .Location = New Point(307, 108), .DialogResult = DialogResult.Cancel}

        ''' <summary>
        ''' False by default: OK then closes even with nothing chosen, and the caller reads
        ''' SelectedIndex -1.
        ''' </summary>
        Public Property IsMandatory As Boolean

        Public Sub New()
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterScreen
            MaximizeBox = False
            MinimizeBox = False
            ClientSize = New Size(394, 142)
            ' With the text editor disabled, the user can only pick from Items, so SelectedIndex
            ' is an item's position or -1 for no choice.
            ComboBoxEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
            Controls.AddRange({InstructionsLabelControl, LabelControl, ComboBoxEdit, MensajeLabelControl, AceptarButton, CancelarButton})
            AcceptButton = AceptarButton
            CancelButton = CancelarButton
        End Sub

        Private Sub AceptarButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AceptarButton.Click
            ' The form stays open while a mandatory choice is missing; the message tells the user
            ' why.
            If IsMandatory AndAlso ComboBoxEdit.SelectedIndex < 0 Then
                MensajeLabelControl.Text = "Seleccione un elemento de la lista"
            Else
                DialogResult = DialogResult.OK
            End If
        End Sub

    End Class

End Namespace
