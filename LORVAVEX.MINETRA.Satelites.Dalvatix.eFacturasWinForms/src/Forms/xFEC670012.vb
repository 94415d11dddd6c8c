Imports DevExpress.XtraEditors
Imports DevExpress.XtraWizard

''' <summary>
''' "Asistente Config Inicial Validanet" (menu E. Asistente Config Inicial Validanet [ACI]) and, with IsReciboNET,
''' the ReciboNET one (menu U. Asistente Config Inicial ReciboNet [AALA]): the initial set-up, one step after the
''' other, each the screen of its own menu, opened on arriving at its page (and again with its button): the
''' company, the branches, the certificates, the series and the module's general settings.
''' </summary>
Public Class xFEC670012
    Inherits XtraForm

#Region " Miembros "

    Public Property IsReciboNET As Boolean

    Public WithEvents WizardControl As New WizardControl With {.Name = "WizardControl", .Dock = DockStyle.Fill, .NextText = "Siguiente >",
                                                               .PreviousText = "< Anterior", .FinishText = "Terminar", .CancelText = "Cancelar"}
    ''' <summary>
    ''' The step of each page: the screen it opens.
    ''' </summary>
    Private ReadOnly m_Steps As New Dictionary(Of BaseWizardPage, Action)

#End Region

    Public Sub New()
        ClientSize = New Size(560, 360)
        StartPosition = FormStartPosition.CenterParent
        WizardControl.Pages.Add(New WelcomeWizardPage With {.Text = "Configuración inicial",
            .IntroductionText = "Este asistente lo lleva por la configuración inicial: la empresa, sus sucursales, sus certificados de sello digital, las series de folios y la configuración general.",
            .ProceedText = "Presione Siguiente para continuar."})
        AddStep("Empresa", "Los datos fiscales de la empresa.", Sub() ShowStep(New BookEditorForm("eFact_CompanyInfo", OnlyOneDocument:=True)))
        AddStep("Sucursales", "Las sucursales que emiten los comprobantes.", Sub() ShowStep(New BookEditorForm("eFact_Sucursales")))
        AddStep("Certificados", "El certificado de sello digital y su llave privada.", Sub() ShowStep(New xFEC230011))
        AddStep("Series", "Las series de folios de los comprobantes.", Sub() PerformMenuSeriesClick(Nothing, Nothing))
        AddStep("Configuración general", "La configuración general del módulo.",
                Sub() ShowStep(New xFEC670011 With {.IsRecibonet = IsReciboNET}))
        WizardControl.Pages.Add(New CompletionWizardPage With {.Text = "Configuración terminada", .FinishText = "La configuración inicial está completa.",
                                                               .ProceedText = "Presione Terminar para cerrar el asistente."})
        Controls.Add(WizardControl)
    End Sub

    Private Sub xFEC670012_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Text = If(IsReciboNET, "Asistente Config Inicial ReciboNet", "Asistente Config Inicial Validanet")
    End Sub

    Private Sub AddStep(ByVal Caption As String, ByVal Description As String, ByVal Screen As Action)
        Dim page As New WizardPage With {.Name = Caption, .Text = String.Format("Paso {0}. {1}", m_Steps.Count + 1, Caption), .DescriptionText = Description}
        Dim open As New SimpleButton With {.Name = "AbrirSimpleButton", .Text = "Abrir " & Caption, .Location = New Point(12, 12), .AutoSize = True}
        AddHandler open.Click, Sub() Screen()
        page.Controls.Add(open)
        m_Steps.Add(page, Screen)
        WizardControl.Pages.Add(page)
    End Sub

    Private Sub ShowStep(ByVal Screen As Form)
        Using Screen
            Screen.ShowDialog(Me)
        End Using
    End Sub

    Private Sub WizardControl_SelectedPageChanged(ByVal sender As Object, ByVal e As WizardPageChangedEventArgs) Handles WizardControl.SelectedPageChanged
        Dim screen As Action = Nothing
        If m_Steps.TryGetValue(e.Page, screen) Then screen()
    End Sub

End Class
