''' <summary>
''' The maintenance functions (MOD_General.PerformHELP): SelectedFunction is the one chosen, by the
''' name MOD_General runs it under.
''' </summary>
Public Class xFEC740010
    Inherits LORVAVEX.PROCNASA.Forms.Generic.xFrmSimpleComboSelector

    Public Sub New()
        Text = "Funciones de mantenimiento"
        InstructionsLabelControl.Text = "Seleccione la función que desea ejecutar."
        LabelControl.Text = "Función:"
        ComboBoxEdit.Properties.Items.AddRange({"ExecuteDalvatixChk", "PerformResignCFDsClick(Nothing)", "RestartDalvatixProject", "CleanQRCodes"})
        IsMandatory = True
    End Sub

    Public ReadOnly Property SelectedFunction As String
        Get
            Return ComboBoxEdit.Text
        End Get
    End Property

End Class
