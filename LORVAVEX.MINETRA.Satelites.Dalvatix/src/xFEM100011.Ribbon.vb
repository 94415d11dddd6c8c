' Main ribbon window of the application. On load it signs the user in, then sends each ribbon
' button to a shared Perform routine, a new MDI child form or a modal dialog. Login, the
' status-bar captions and the license check all run through PerformLoginEvent. Load calls it
' first, and every exit button calls it again, so ending a session means logging in anew or
' closing the program. Many handlers use the global bEnableEvents flag as a reentrancy guard: they
' skip work while it is False, clear it during the call, and restore it with the default cursor in
' a Finally block.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CoreFramework.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.AssemblyStructures
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms.Controls
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms.ModGlobal
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.Classes
Imports System.Deployment.Application

Partial Public Class xFEM100011
    Inherits DevExpress.XtraBars.Ribbon.RibbonForm

    Private Sub xFEM100011_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    ''' <summary>
    ''' Runs when the form loads. It selects RibbonPage2 and places a new CLS_USUARIO in the global
    ''' gUsuario before calling PerformLoginEvent, which hands that object to Funciones.login_. Any
    ''' exception is shown in a message box and the form stays open.
    ''' </summary>
    Private Sub xFEM100011_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' This Exit Sub sits inside the Try, so the Finally still runs. If the flag was False
            ' on entry, login is skipped but the method leaves with bEnableEvents set to True.
            If Not bEnableEvents Then Exit Sub
            ' Clearing the flag makes every guarded ribbon handler treat the form as busy until
            ' the Finally below restores it, whether login succeeds or throws.
            bEnableEvents = False

            RibbonControl.SelectedPage = RibbonPage2

            gUsuario = New CLS_USUARIO
            PerformLoginEvent()
        Catch ex As Exception
            MessageBox.Show("xFEM100011_Load" & ex.Message)
        Finally
            bEnableEvents = True
        End Try
    End Sub

    ''' <summary>
    ''' The handlers from here to rbbtnSalir1 forward straight to routines in MOD_General or the
    ''' imported modules. They have no bEnableEvents guard and no error handling of their own, so an
    ''' exception from a routine leaves the click event unhandled.
    ''' </summary>
    Private Sub rbbtnPendienteEmitir_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnPendienteEmitir.ItemClick
        MOD_General.PerformMenuPendientesEmitirClick(Me, "", "")
    End Sub

    Private Sub rbbtnPendienteEnvio_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnPendienteEnvio.ItemClick
        MOD_General.PerformMenuPendientesEnvioClick(Me)
    End Sub

    Private Sub rbbtnNueva_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnNueva.ItemClick
        PerformMenuNuevaOperacionClick("", "")
    End Sub

    Private Sub rbbtnEmpresa_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnEmpresa.ItemClick
        PerformMenuCompaniaClick(Nothing)
    End Sub

    Private Sub rbbtnOperaciones_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnOperaciones.ItemClick
        PerformMenuTipoOperacionClick(Nothing)
    End Sub

    Private Sub rbbtnSucursales_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnSucursales.ItemClick
        PerformMenuSucursalesClick(Nothing)
    End Sub

    Private Sub rbbtnCertificados_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnCertificados.ItemClick
        PerformMenuCertificadoClick(Me, Nothing)
    End Sub

    Private Sub rbbtnFolios_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnFolios.ItemClick
        PerformMenuFoliosClick(Me, Nothing)
    End Sub

    Private Sub rbbtnPlantillaCorreo_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnPlantillaCorreo.ItemClick
        PerformMenuCorreoTemplateClick(Me, Nothing)
    End Sub

    Private Sub rbbtnFormatoImpresion_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnFormatoImpresion.ItemClick
        PerformMenuFormatoImpresionClick(Me)
    End Sub

    Private Sub rbbtnClientes_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnClientes.ItemClick
        PerformMenuClientesClick()
    End Sub

    Private Sub rbbtnEmitidas_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnEmitidas.ItemClick
        ' Builds a new non-modal xFEC540010 on every click and attaches it to this form as an MDI
        ' child, so repeated clicks open several copies side by side.
        Dim myForm As New xFEC540010 With {.MdiParent = Me} : myForm.Show()
    End Sub

    Private Sub rbbtnCanceladas_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnCanceladas.ItemClick
        PerformMenuComprobantesCanceladosClick(Me, "", "")
    End Sub

    Private Sub rbbtnSatFile_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnSatFile.ItemClick
        PerformMenuArchicoSatClick(Me)
    End Sub

    ''' <summary>
    ''' All three Salir buttons call PerformLoginEvent instead of closing the window. A successful
    ''' login keeps the form open and refreshes the captions for the new user. A failed login makes
    ''' PerformLoginEvent call Application.Exit.
    ''' </summary>
    Private Sub rbbtnSalir_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnSalir.ItemClick
        PerformLoginEvent()
    End Sub

    Private Sub rbbtnSalir2_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnSalir2.ItemClick
        PerformLoginEvent()
    End Sub

    Private Sub rbbtnSalir1_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnSalir1.ItemClick
        PerformLoginEvent()
    End Sub

    ''' <summary>
    ''' Returns True whenever no exception escapes. That includes a failed login, after
    ''' Application.Exit has been requested, and a login whose user name is empty. It returns False
    ''' only after showing an unexpected error. Neither caller here looks at the result.
    ''' </summary>
    Private Function PerformLoginEvent() As Boolean
        Try
            ' login_ works on the shared gUsuario, so whatever it sets on that object is what the
            ' captions below and the rest of the program read.
            If Funciones.login_(gUsuario) Then
                ' AndAlso short-circuits, so Login is read only when gUsuario exists. A Nothing or
                ' empty login skips both the captions and the license check, and the method still
                ' returns True.
                If Not gUsuario Is Nothing AndAlso Not gUsuario.Login Is Nothing AndAlso gUsuario.Login <> "" Then
                    blblForma.Caption = Name
                    ' The version text comes from a fixed literal in the format call, not from the
                    ' assembly or the deployment version, so it changes only when this line is
                    ' edited.
                    blblVersion.Caption = String.Format("Version v{0}", "4.7.6.8")
                    blblUsuario.Caption = gUsuario.Nombre
                    blblProyecto.Caption = CONFIG.ProjectName
                    Dim oSatBAL As New CLS_SatelliteBAL
                    Dim oCFDi As New CLS_eFacturacion
                    ' Any exception thrown by the license check is caught and discarded here, so
                    ' an error while checking lets the session continue as if the license were
                    ' still valid.
                    Try
                        ' The expiry check is keyed by the assembly name that CLS_eFacturacion
                        ' reports. A False result shows the expiry message, then End stops the
                        ' whole process at once, without returning to Load or running any later
                        ' statement.
                        If Not oSatBAL.VerifyProductExpiration(oCFDi.GetAssemblyName) Then
                            MessageBox.Show(String.Format("La licencia de {0} expiró favor de contactar a su distribuidor de minetra.", oCFDi.GetAssemblyName))
                            End
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Else
                ' Application.Exit only asks the message loops to close. Execution still reaches
                ' Return True, so a failed login looks like success to the caller.
                Application.Exit()
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Typical guarded handler. A click that arrives while the flag is False is silently ignored.
    ''' The wait cursor shows until the Finally resets both the flag and the cursor, even when the
    ''' routine throws.
    ''' </summary>
    Private Sub SendCFD2CustomerBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SendCFD2CustomerBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                PerformSendCFD2Customer(Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("SendCFD2CustomerBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same guard, written as an early Exit Sub before the Try. Because the exit comes before the
    ''' Try, nothing is reset when a click is ignored, and the flag keeps the value set by whichever
    ''' action cleared it.
    ''' </summary>
    Private Sub DeliveryBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DeliveryBarButtonItem.ItemClick
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Cursor = Cursors.WaitCursor
        Try
            PerformMenuEntregaSucursalClick()
        Catch ex As Exception
            MessageBox.Show(String.Format("AddExecutiveSimpleButton_Click: {0}", ex.Message))
        Finally
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Three separate addenda buttons each map to a different routine. This one passes the form to
    ''' PerformMenuAddendasCfgClick under the usual guard and wait cursor.
    ''' </summary>
    Private Sub AddendasBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AddendasBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                PerformMenuAddendasCfgClick(Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("AddendasBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Sends the click to PerformAddendaConfigurationClick. This is a different routine from the
    ''' handlers just above and below, though the guard, the cursor handling and the reset are the
    ''' same.
    ''' </summary>
    Private Sub BarButtonItemAddenda_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemAddenda.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                PerformAddendaConfigurationClick(Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("AddendasBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Tax detail configuration uses the same guarded pattern and passes this form to
    ''' PerformDetailTaxConfiguration. Errors are reported with this handler's name.
    ''' </summary>
    Private Sub IVADetBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles IVADetBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                PerformDetailTaxConfiguration(Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("IVADetBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Third addenda entry point. It calls PerformAddendaConfiguration, not the ...Click variant
    ''' used by BarButtonItemAddenda.
    ''' </summary>
    Private Sub AddendaBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AddendaBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                PerformAddendaConfiguration(Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("AddendaBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' ExecuteDalvatixChk takes no form reference, unlike most guarded routines here. The wait
    ''' cursor still covers the whole run.
    ''' </summary>
    Private Sub ChkVerificationBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ChkVerificationBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                ExecuteDalvatixChk()
            Catch ex As Exception
                MessageBox.Show(String.Format("ChkVerificationBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' CFD import can run long, so it holds the guard and the wait cursor until PerformImportCfd
    ''' returns or throws.
    ''' </summary>
    Private Sub ImportCFDBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportCFDBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                PerformImportCfd(Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("ImportCFDBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Unlike rbbtnClientes, the products catalog opens under the guard and the wait cursor, so a
    ''' second click during loading is dropped.
    ''' </summary>
    Private Sub rbbtnProductos_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnProductos.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                PerformMenuProductosClick()
            Catch ex As Exception
                MessageBox.Show(String.Format("rbbtnProductos_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Interface configuration receives this form. Its error text reuses the products handler's
    ''' label, so a message naming rbbtnProductos_ItemClick can come from either handler.
    ''' </summary>
    Private Sub InterfaseConfigBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles InterfaseConfigBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                PerformMenuInterfaseCfgClick(Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("rbbtnProductos_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Using disposes the xFEC650010 dialog as soon as ShowDialog returns. WinForms does not
    ''' dispose a form shown modally when it closes.
    ''' </summary>
    Private Sub eFacturasWatcherBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles eFacturasWatcherBarButtonItem.ItemClick
        Using frm As New xFEC650010
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Print rules follow the early-exit form of the guard. Ignored clicks leave the flag and the
    ''' cursor untouched.
    ''' </summary>
    Private Sub PrintRulesBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PrintRulesBarButtonItem.ItemClick
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Cursor = Cursors.WaitCursor
        Try
            PerformReglasDeImpresionClick(Me)
        Catch ex As Exception
            MessageBox.Show(String.Format("PrintRulesBarButtonItem_ItemClick: {0}", ex.Message))
        Finally
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' General configuration is guarded. PerformMenuGeneralConfigClick gets this form, and any
    ''' exception appears in a message box instead of escaping the event.
    ''' </summary>
    Private Sub GeneralConfigBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles GeneralConfigBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                PerformMenuGeneralConfigClick(Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("GeneralConfigBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Received invoices open under the guard. Suppliers, just below, are opened directly without
    ''' it.
    ''' </summary>
    Private Sub ReceivedInvoicesBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ReceivedInvoicesBarButtonItem.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                PerformMenuFacturasRecibidasClick(Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("ReceivedInvoicesBarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub SuppliersBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SuppliersBarButtonItem.ItemClick
        PerformMenuProveedoresClick()
    End Sub

    ''' <summary>
    ''' Restarting the project runs under the guard. If RestartDalvatixProject throws, the message
    ''' is shown and the flag and the cursor are still restored.
    ''' </summary>
    Private Sub ReiniciarBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ReiniciarBarButtonItem.ItemClick
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Cursor = Cursors.WaitCursor
        Try
            RestartDalvatixProject()
        Catch ex As Exception
            MessageBox.Show(String.Format("ReiniciarBarButtonItem_ItemClick: {0}", ex.Message))
        Finally
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Beta interface configuration uses the early-exit guard, like print rules and restart, and
    ''' passes this form to its routine.
    ''' </summary>
    Private Sub InterfaseBetaConfigBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles InterfaseBetaConfigBarButtonItem.ItemClick
        If Not bEnableEvents Then Exit Sub
        bEnableEvents = False
        Cursor = Cursors.WaitCursor
        Try
            PerformMenuInterfaseBetaConfigClick(Me)
        Catch ex As Exception
            MessageBox.Show(String.Format("InterfaseBetaConfigBarButtonItem_ItemClick: {0}", ex.Message))
        Finally
            bEnableEvents = True
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Most handlers from here to the end forward clicks directly, with no guard. They can start
    ''' even while bEnableEvents is False, and their exceptions are not caught here.
    ''' </summary>
    Private Sub ConcentradorBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ConcentradorBarButtonItem.ItemClick
        PerformConcentradorClick()
    End Sub

    Private Sub EnvioConcentradorBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles EnvioConcentradorBarButtonItem.ItemClick
        PerformEnvioConcentradorClick(Me)
    End Sub

    ''' <summary>
    ''' Uses the same argument shape as the pending-to-issue button: the form plus two empty
    ''' strings.
    ''' </summary>
    Private Sub PendienteEnvioBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PendienteEnvioBarButtonItem.ItemClick
        PerformMenuPendientesPorEnviarClick(Me, "", "")
    End Sub

    Private Sub CFDIDalvatixBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CFDIDalvatixBarButtonItem.ItemClick
        PerformMenuCFDIsEmitidosClick(Me)
    End Sub

    Private Sub AsistenteBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AsistenteBarButtonItem.ItemClick
        ' Opens xFEC790010 as a modal dialog. The ribbon stays blocked until that dialog closes.
        Dim parametrosForm As New xFEC790010
        parametrosForm.ShowDialog()
    End Sub

    Private Sub ManagerBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ManagerBarButtonItem.ItemClick
        PerfomInvoicesManagerFrm()
    End Sub

    Private Sub PrefacturasFijasBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PrefacturasFijasBarButtonItem.ItemClick
        PerformPrefacturasFijas(Me)
    End Sub

    Private Sub ImportBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ImportBarButtonItem.ItemClick
        PerformImportacionPrefacturas(Me)
    End Sub

    Private Sub ReselloBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ReselloBarButtonItem.ItemClick
        PerformResignCFDsClick(Me)
    End Sub

    Private Sub CleanQRcodeBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CleanQRcodeBarButtonItem.ItemClick
        CleanQRCodes()
    End Sub

    Private Sub RulersSendMailBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RulersSendMailBarButtonItem.ItemClick
        perfromMailTemplateRulers()
    End Sub

    ''' <summary>
    ''' BarButtonItem1 opens xFEC860010 modally and disposes it afterwards, the same pattern as the
    ''' watcher dialog.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        Using frm As New xFEC860010
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' The retentions entry and the issued-retentions view call parameterless routines. Neither
    ''' receives this form.
    ''' </summary>
    Private Sub RetencionesFormButton_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RetencionesFormButton.ItemClick
        performRetencion()
    End Sub

    Private Sub RetencionesEmitidasFormButton_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RetencionesEmitidasFormButton.ItemClick
        ShowRetencion()
    End Sub


    ''' <summary>
    ''' Warehouse configuration is called with Nothing, like the company, operation type and branch
    ''' catalogs above.
    ''' </summary>
    Private Sub rbnbtnConfigAlmacen_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbnbtnConfigAlmacen.ItemClick
        PerformMenuAlmacenClick(Nothing)
    End Sub

    Private Sub rbbtnSalidaInventarios_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnSalidaInventarios.ItemClick
        PerformMenuSalidaInventarioClick(Me)
    End Sub

    Private Sub CierreDiarioBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CierreDiarioBarButtonItem.ItemClick
        PerformProcesoDeCierreDiario(Me)
    End Sub

    Private Sub RestriccionesBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles RestriccionesBarButtonItem.ItemClick
        PerformMenuRestriccionesClick(Me)
    End Sub


    ''' <summary>
    ''' One handler serves both DescargarCatalogosCfdi33BarButtonItem and BarButtonItem3 through its
    ''' Handles list. Either button runs the same guarded catalog download, and a click on one is
    ''' ignored while the other is running.
    ''' </summary>
    Private Sub DescargarCatalogosCfdi33BarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles DescargarCatalogosCfdi33BarButtonItem.ItemClick, BarButtonItem3.ItemClick
        If bEnableEvents Then
            bEnableEvents = False
            Cursor = Cursors.WaitCursor
            Try
                DescargarCatalogosCfdi33(Me)
            Catch ex As Exception
                MessageBox.Show(String.Format("DescargarCatalogosCfdi33BarButtonItem_ItemClick: {0}", ex.Message))
            Finally
                bEnableEvents = True
                Cursor = Cursors.Default
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Series configuration takes the form plus Nothing, the same pair used by the certificate and
    ''' folio handlers.
    ''' </summary>
    Private Sub rbbtnSeries_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles rbbtnSeries.ItemClick
        PerformMenuSeriesClick(Me, Nothing)
    End Sub

    ''' <summary>
    ''' Issued payments and received payments open through parameterless routines, with no guard and
    ''' no error handling here.
    ''' </summary>
    Private Sub PagosEmitidasFormButton_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PagosEmitidasFormButton.ItemClick
        ShowPagos()
    End Sub

    Private Sub PagosRecibidosFormButton_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles PagosRecibidosFormButton.ItemClick
        ShowPagosRecibidos()
    End Sub


    ''' <summary>
    ''' Pre-invoice reconstruction calls PerfomReconsPref directly, so its exceptions are not caught
    ''' by this form.
    ''' </summary>
    Private Sub ReconstruirPrefacturaBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ReconstruirPrefacturaBarButtonItem.ItemClick
        PerfomReconsPref()
    End Sub

    ''' <summary>
    ''' Pending advances use the pending-to-issue argument pattern of the form plus two empty
    ''' strings, and run without the guard.
    ''' </summary>
    Private Sub AntPendXEmitBarButtonItem_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AntPendXEmitBarButtonItem.ItemClick
        PerformMenuAnticiposPendientesEmitirClick(Me, "", "")
    End Sub
End Class
