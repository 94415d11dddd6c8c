' Registers an electronic-receipt module with the host book framework by overriding the
' assembly-structure hooks of its base class. ExecuteAssemblyBookStructure is the setup entry
' point. It runs the base setup, brings tables, catalogs, stored procedures and reports up to
' date, and then builds the module's menu and ribbon, writes local files and migrates stored
' receipt keys. GetDefaultBookStruct supplies the book definitions, and the other overrides return
' the name, description, icon and link that identify the module. The constant m_AssemblyName ties
' these together: it keys the books and names the root menu and ribbon entries, and the menu and
' ribbon existence checks look for it before rebuilding.
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.PROCNASA.BusinessLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The class keeps no instance state beyond constants, so every override creates the business
    ''' objects it needs on each call.
    ''' </summary>
    Public Class CLS_ReciboNet
        Inherits LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.CLS_AssemblyStructure

        ''' <summary>
        ''' Passed as the book key to most GetBookStructure calls, used as the root menu caption and
        ''' menu owner, as the ribbon root description and as the mail template display name. The
        ''' menu and ribbon existence checks depend on this exact text.
        ''' </summary>
        Private Const m_AssemblyName As String = "ReciboNET"
        Private Const m_AssemblyDescription As String = "Módulo de Recibos Electrónicos."
        ''' <summary>
        ''' Executable names that CreateMenuOption records as the program each menu entry launches;
        ''' the options are split between these two.
        ''' </summary>
        Private Const mDefaultReciboNetExe As String = "ReciboNET.exe"
        Private Const mDefaultDalvatixExe As String = "eFacturas.exe"
        Private Const CppInstaller As String = "vcredist_x86.exe"
        Private Const OpenSSLInstaller As String = "Win32OpenSSL_Light-0_9_8i.exe"
        Private Const OpenSSLExecutablePath As String = "C:\OpenSSL\bin\openssl.exe"

        ''' <summary>
        ''' Runs the setup steps in a fixed order and returns 1 only when all of them finish. Any
        ''' exception ends the sequence and is rethrown as a plain Exception with only the original
        ''' message, so its type and stack trace do not reach the caller; CreateTmpFolder is the
        ''' exception, because it swallows its own errors. The menu, ribbon, procedure, file and
        ''' key-migration steps in this class each check existing state before writing.
        ''' </summary>
        Public Overrides Function ExecuteAssemblyBookStructure() As Integer
            Try
                ' The base setup runs before any of the table changes and data checks below.
                Call MyBase.ExecuteAssemblyBookStructure()

                Satelites.Dalvatix.MOD_Funciones.VerifyDataBase()

                ' The schema alterations run here, ahead of the currency, addenda, template and
                ' catalog verifications that follow.
                Dim addendaCertificadoTimbrado As New Satelites.Dalvatix.CLS_CertificadoBAL
                addendaCertificadoTimbrado.AlterTableCertificateTable()

                Dim alterTableTypeComprobante As New Satelites.Dalvatix.CLS_TipoComprobanteBAL
                alterTableTypeComprobante.AlterTableFieldReport()

                Dim printTemplateBAL As New Satelites.Dalvatix.CLS_PrintTemplateBAL
                printTemplateBAL.AlterTableFieldTemplate()

                Dim AddendaBAL As New Satelites.Dalvatix.BusinessLayer.CLS_AddendaBAL
                AddendaBAL.AlterTableFieldAddenda()

                Call DefaultBooks.CLS_Currency.VerifyData()

                Call Satelites.Dalvatix.BusinessLayer.CLS_AddendaTypeBAL.VerifyData()

                Satelites.Dalvatix.BusinessLayer.CLS_MailTemplateBAL.VerifyDefaultTemplatesCfg()
                alterTableTypeComprobante.VerifyReciboNEtCFDTypes()
                CLS_TipoNominaBAL.InsertDefaultValues()
                Call Satelites.Dalvatix.BusinessLayer.CLS_QRCodeBAL.AlterTableFieldQRCode()


                Dim tipoOperacionBAL As New Satelites.Dalvatix.CLS_TipoOperacionBAL
                tipoOperacionBAL.VerifyDefaultCFDTypes()
                ' Runs after the operation-type and mail-template verification calls above, and it
                ' only edits templates that exist at that moment.
                Call ModifyMailTemplateReciboNet()
                Call ExecuteDefaultStoredProcedures()
                Call Satelites.Dalvatix.BusinessLayer.Interfaces.CLS_InvoiceControlBAL.CreateInvoiceControlTable()

                Dim qrCodeBAL As New Satelites.Dalvatix.BusinessLayer.CLS_QRCodeBAL
                qrCodeBAL.VerifyQRCodeProcedure()

                Dim recibonetReports As New CLS_BasicReciboNetReportsBAL
                Call recibonetReports.CreateReports()

                Dim configPACBAL As New Satelites.Dalvatix.BusinessLayer.CLS_ConfiguracionPacBAL
                Call Satelites.Dalvatix.BusinessLayer.CLS_ConfiguracionPacBAL.DefaultValue()

                ' The same SAT catalog classes are listed again in GetDefaultBookStruct; keep the
                ' two lists aligned when adding a catalog.
                Dim sat_Bancos As New Satelites.Dalvatix.Business.CLS_SATBancosBAL
                Call sat_Bancos.VerifyData()

                Dim sat_Estados As New Satelites.Dalvatix.Business.CLS_SATEstadosBAL
                Call sat_Estados.VerifyData()

                Dim sat_origenRecurso As New Satelites.Dalvatix.Business.CLS_SATOrigenRecursoBAL
                Call sat_origenRecurso.VerifyData()

                Dim sat_PeriodicidadPago As New Satelites.Dalvatix.Business.CLS_SATPeriodicidadPagoBAL
                Call sat_PeriodicidadPago.VerifyData()

                Dim sat_regimenFiscal As New Satelites.Dalvatix.Business.CLS_SATRegimenFiscalBAL
                Call sat_regimenFiscal.VerifyData()

                Dim sat_TipoContrato As New Satelites.Dalvatix.Business.CLS_SATTipoContratoBAL
                Call sat_TipoContrato.VerifyData()

                Dim sat_TipoDeduccion As New Satelites.Dalvatix.Business.CLS_SATTipoDeduccionBAL
                Call sat_TipoDeduccion.VerifyData()

                Dim sat_TipoHoras As New Satelites.Dalvatix.Business.CLS_SATTipoHorasBAL
                Call sat_TipoHoras.VerifyData()

                Dim sat_TipoIncapacidad As New Satelites.Dalvatix.Business.CLS_SATTipoIncapacidadBAL
                Call sat_TipoIncapacidad.VerifyData()

                Dim sat_TipoJornada As New Satelites.Dalvatix.Business.CLS_SATTipoJornadaBAL
                Call sat_TipoJornada.VerifyData()

                Dim sat_TipoNomina As New Satelites.Dalvatix.Business.CLS_SATTipoNominaBAL
                Call sat_TipoNomina.VerifyData()

                Dim sat_TipoOtroPago As New Satelites.Dalvatix.Business.CLS_SATTipoOtroPagoBAL
                Call sat_TipoOtroPago.VerifyData()

                Dim sat_TipoPercepcion As New Satelites.Dalvatix.Business.CLS_SATTipoPercepcionBAL
                Call sat_TipoPercepcion.VerifyData()

                Dim sat_TipoRegimen As New Satelites.Dalvatix.Business.CLS_SATTipoRegimenBAL
                Call sat_TipoRegimen.VerifyData()

                Dim sat_RiesgoPuesto As New Satelites.Dalvatix.Business.CLS_SATRiesgoPuestoBAL
                Call sat_RiesgoPuesto.VerifyData()

                Dim cuentaPagoBAL As New CoreFoundation.eBook.BusinessLayer.Dalvatix.CLS_CuentaPagoBAL()
                Call cuentaPagoBAL.GetDefaultData()

                ' The ribbon step finds menu options by caption, so the menu must be built before
                ' it.
                VerifyReciboNetMenu()
                VerifyReciboNETRibbon()

                Call Satelites.Dalvatix.BusinessLayer.AssemblyStructures.CLS_eFacturacion.InstallOpenSSLLibrary()

                ' The Boolean result is ignored; a failure surfaces as an exception instead.
                InstallBackgroundImage()
                NormalizeClaveNominaField()
                ' This is the last step, and its errors are swallowed, so a missing or unready C:
                ' drive does not stop setup from returning 1.
                CreateTmpFolder()

                Return 1
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Builds the list of book definitions for the framework, one per business object, in the
        ''' order they are added. Most entries are built with m_AssemblyName as the key, but the two
        ''' operation-type entries come from GetTipoOperacionBookStructure, which takes no key.
        ''' </summary>
        Public Overrides Function GetDefaultBookStruct() As System.Collections.Generic.List(Of CoreFoundation.eBook.BusinessLayer.CLS_BookStructure)
            Dim booksStructures As New List(Of CLS_BookStructure)

            Dim nominaBooks As New CLS_TipoNominaBAL
            booksStructures.Add(nominaBooks.GetBookStructure(m_AssemblyName))

            ' The unqualified CLS_GeneralConfigBAL resolves through this file's namespace and
            ' imports; the fully qualified one added further down is a separate entry.
            Dim configBooks As New CLS_GeneralConfigBAL
            booksStructures.Add(configBooks.GetBookStructure(m_AssemblyName))

            Dim recibosBooks As New CLS_ReciboBAL
            booksStructures.Add(recibosBooks.GetBookStructure(m_AssemblyName))

            Dim bitacoraBooks As New CLS_BitacoraBAL
            booksStructures.Add(bitacoraBooks.GetBookStructure(m_AssemblyName))

            Dim dalvatixBAL As New Satelites.Dalvatix.CLS_TipoComprobanteBAL
            booksStructures.Add(dalvatixBAL.GetTipoOperacionBookStructure)

            Dim recibonetBAL As New Satelites.Dalvatix.CLS_TipoOperacionBAL
            booksStructures.Add(recibonetBAL.GetTipoOperacionBookStructure)

            Dim companyBAL As New DefaultBooks.CLS_CompaniaBAL
            booksStructures.add(companyBAL.GetCompanyInfobookStructure(m_AssemblyName))

            Dim sucursalBAL As New Satelites.Dalvatix.BusinessLayer.CLS_SucursalBAL
            booksStructures.Add(sucursalBAL.GetSucursalesBookStructure(m_AssemblyName))

            Dim certificateBAL As New Satelites.Dalvatix.CLS_CertificadoBAL
            booksStructures.Add(certificateBAL.GetCertificateBookStructure(m_AssemblyName))

            Dim serieBAL As New Satelites.Dalvatix.BusinessLayer.CLS_SerieBAL
            booksStructures.Add(serieBAL.GetSeriesBookStructure(m_AssemblyName))

            Dim mailTemplateBAL As New Satelites.Dalvatix.BusinessLayer.CLS_MailTemplateBAL
            booksStructures.add(mailTemplateBAL.GetEmailBookStructure(m_AssemblyName))

            Dim generalConfig As New Satelites.Dalvatix.BusinessLayer.CLS_GeneralConfigBAL
            booksStructures.Add(generalConfig.GetBookStructure(m_AssemblyName))

            Dim myQRCode As New Satelites.Dalvatix.BusinessLayer.CLS_QRCodeBAL
            booksStructures.Add(myQRCode.GetBookStructure(m_AssemblyName))

            Dim printTemplateBAL As New Satelites.Dalvatix.CLS_PrintTemplateBAL
            booksStructures.add(printTemplateBAL.GetPrintTemplatesBookStructure(m_AssemblyName))

            Dim printRuleBAL As New Satelites.Dalvatix.CLS_PrintRuleBAL
            booksStructures.Add(printRuleBAL.GetPrintRulesBookStructure(m_AssemblyName))

            Dim addendaBAL As New Satelites.Dalvatix.BusinessLayer.CLS_AddendaBAL
            booksStructures.add(addendaBAL.GetBookStructure(m_AssemblyName))

            Dim addendaTypeBAL As New Satelites.Dalvatix.BusinessLayer.CLS_AddendaTypeBAL
            booksStructures.Add(addendaTypeBAL.GetBookStructure(m_AssemblyName))

            Dim emailRulerBAL As New Satelites.Dalvatix.BusinessLayer.CLS_EmailRulerBAL
            booksStructures.Add(emailRulerBAL.GetBookStructure(m_AssemblyName))

            Dim currencyBAL As New DefaultBooks.CLS_Currency
            booksStructures.Add(currencyBAL.GetBookStructure(m_AssemblyName))

            ' CLS_ConfiguracionPacBAL exposes its book structure as a shared method, so no
            ' instance is created here.
            booksStructures.Add(Satelites.Dalvatix.BusinessLayer.CLS_ConfiguracionPacBAL.GetBookStructure(m_AssemblyName))

            Dim sat_Bancos As New Satelites.Dalvatix.Business.CLS_SATBancosBAL
            booksStructures.Add(sat_Bancos.GetBookStructure(m_AssemblyName))

            Dim sat_Estados As New Satelites.Dalvatix.Business.CLS_SATEstadosBAL
            booksStructures.Add(sat_Estados.GetBookStructure(m_AssemblyName))

            Dim sat_OrigenRecurso As New Satelites.Dalvatix.Business.CLS_SATOrigenRecursoBAL
            booksStructures.Add(sat_OrigenRecurso.GetBookStructure(m_AssemblyName))

            Dim sat_PeriodicidadPago As New Satelites.Dalvatix.Business.CLS_SATPeriodicidadPagoBAL
            booksStructures.Add(sat_PeriodicidadPago.GetBookStructure(m_AssemblyName))

            Dim sat_RegimenFiscal As New Satelites.Dalvatix.Business.CLS_SATRegimenFiscalBAL
            booksStructures.Add(sat_RegimenFiscal.GetBookStructure(m_AssemblyName))

            Dim sat_TipoContrato As New Satelites.Dalvatix.Business.CLS_SATTipoContratoBAL
            booksStructures.Add(sat_TipoContrato.GetBookStructure(m_AssemblyName))

            Dim sat_TipoDeduccion As New Satelites.Dalvatix.Business.CLS_SATTipoDeduccionBAL
            booksStructures.Add(sat_TipoDeduccion.GetBookStructure(m_AssemblyName))

            Dim sat_TipoHoras As New Satelites.Dalvatix.Business.CLS_SATTipoHorasBAL
            booksStructures.Add(sat_TipoHoras.GetBookStructure(m_AssemblyName))

            Dim sat_TipoIncapacidad As New Satelites.Dalvatix.Business.CLS_SATTipoIncapacidadBAL
            booksStructures.Add(sat_TipoIncapacidad.GetBookStructure(m_AssemblyName))

            Dim sat_TipoJornada As New Satelites.Dalvatix.Business.CLS_SATTipoJornadaBAL
            booksStructures.Add(sat_TipoJornada.GetBookStructure(m_AssemblyName))

            Dim sat_TipoNomina As New Satelites.Dalvatix.Business.CLS_SATTipoNominaBAL
            booksStructures.Add(sat_TipoNomina.GetBookStructure(m_AssemblyName))

            Dim sat_TipoOtroPago As New Satelites.Dalvatix.Business.CLS_SATTipoOtroPagoBAL
            booksStructures.Add(sat_TipoOtroPago.GetBookStructure(m_AssemblyName))

            Dim sat_TipoPercepcion As New Satelites.Dalvatix.Business.CLS_SATTipoPercepcionBAL
            booksStructures.Add(sat_TipoPercepcion.GetBookStructure(m_AssemblyName))

            Dim sat_TipoRegimen As New Satelites.Dalvatix.Business.CLS_SATTipoRegimenBAL
            booksStructures.Add(sat_TipoRegimen.GetBookStructure(m_AssemblyName))

            Dim sat_RiesgoPuesto As New Satelites.Dalvatix.Business.CLS_SATRiesgoPuestoBAL
            booksStructures.Add(sat_RiesgoPuesto.GetBookStructure(m_AssemblyName))

            ' The instance is created and used inline, and no variable keeps it.
            booksStructures.Add((New CoreFoundation.ebook.BusinessLayer.Dalvatix.CLS_CuentaPagoBAL()).GetBookStructure(m_AssemblyName))

            Dim foliosControlBAL As New Satelites.Dalvatix.BusinessLayer.CLS_FoliosControlBAL
            booksStructures.Add(foliosControlBAL.GetBookStructure(m_AssemblyName))

            Return booksStructures
        End Function

        Public Overrides Function GetAssemblyDescription() As String
            Return m_AssemblyDescription
        End Function

        ''' <summary>
        ''' The icon comes from the project's embedded resources.
        ''' </summary>
        Public Overrides Function GetAssemblyIcon() As System.Drawing.Image
            Return My.Resources.recibonet_02
        End Function

        Public Overrides Function GetAssemblyName() As String
            Return m_AssemblyName
        End Function

        Public Overrides Function GetAssemblyUrl() As String
            Return "http://www.nomina-app.example"
        End Function

        ''' <summary>
        ''' Creates the module's menu tree only when no top-level item (ParentId 0) with the caption
        ''' m_AssemblyName exists, so later runs leave the tree untouched. Options added or renamed
        ''' below reach only databases where that root is missing. Each CreateMenuItem returns the
        ''' new item's id, which then parents the next level down. The general configuration
        ''' parameters are updated at the end whether or not the tree was built.
        ''' </summary>
        Private Sub VerifyReciboNetMenu()
            Try
                Dim procnasaMenuCriteria As New Estuder.EntityObjects.CLS_MenuInfo
                procnasaMenuCriteria.OptionName = m_AssemblyName
                procnasaMenuCriteria.ParentId = 0

                Dim procnasaMenuBAL As New LORVAVEX.MINETRA.CoreFoundation.Estuder.BusinessLayer.CLS_MENU

                Dim resultCollection As List(Of Estuder.EntityObjects.CLS_MenuInfo) = procnasaMenuBAL.FindBy(procnasaMenuCriteria)
                Dim idItem As Integer


                Dim reportBAL = New CLS_ReportBAL

                ' A null result is treated the same as an empty one.
                If (resultCollection Is Nothing) OrElse ((resultCollection IsNot Nothing) AndAlso (resultCollection.Count <= 0)) Then
                    ' Root item; its returned id parents both the configuration branch and the
                    ' operation branch.
                    idItem = procnasaMenuBAL.CreateMenuItem(0, m_AssemblyName, "", m_AssemblyName)

                    Dim idConfig As Integer = procnasaMenuBAL.CreateMenuItem(idItem, "Configuración", "", m_AssemblyName)

                    Dim idConfigInit As Integer = procnasaMenuBAL.CreateMenuItem(idConfig, "Inicializa Sistema", "", m_AssemblyName)

                    ' Arguments in order: parent id, caption, an empty string, launch type,
                    ' executable, an argument string made of &USR &PASS followed by a code,
                    ' optional icon bytes, a help link and the owning module. A caption can appear
                    ' under several parents, and each call creates a separate option.
                    procnasaMenuBAL.CreateMenuOption(idConfigInit, "Asistente de configuración inicial", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS AALA", Nothing, "http://www.screencast.com/users/minetra/folders/ReciboNet/media/3ebbc710-8cdd-4217-bceb-cdd26dc1aaa0", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idConfigInit, "Configuracion de facturacion", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS AAK2", Nothing, "http://www.youtube.com/watch?v=adJTE6wf0TI", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idConfigInit, "Configuracion de General", "", "EXE", String.Format("{0}", mDefaultReciboNetExe), "&USR &PASS AAB", Nothing, "http://www.screencast.com/users/minetra/folders/ReciboNet/media/cf1e7a01-998e-4f10-a0bf-df9de99afd9e", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idConfigInit, "Datos de la Empresa", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS AA", Nothing, "http://www.screencast.com/users/minetra/folders/ReciboNet/media/88bb23f5-1770-4be5-b295-b1948ff7046d", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idConfigInit, "Sucursales", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS AC", Nothing, "http://www.screencast.com/users/minetra/folders/ReciboNet/media/72f11371-10fa-4733-80a5-2ed197d5d3c7", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idConfigInit, "Certificados", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS AD", Nothing, "http://www.screencast.com/users/minetra/folders/ReciboNet/media/7173cfc9-7df5-4460-a4f3-5a86671a7294", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idConfigInit, "Series/Folios", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS AE", Nothing, "http://www.screencast.com/users/minetra/folders/ReciboNet/media/63cc3d2e-a77e-41d8-b81d-e30de2d4a907", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idConfigInit, "Formatos de Impresión", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS AG", Nothing, "http://www.screencast.com/users/minetra/folders/ReciboNet/media/beb9c835-3c35-4d63-88c3-6a87a16f8d0c", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idConfigInit, "Plantillas de correo", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS AF", Nothing, "http://www.screencast.com/users/minetra/folders/ReciboNet/media/896787c3-cb31-4482-9c71-ad005cd8a6d0", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idConfigInit, "Control de Folios", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS AE3", Nothing, "", m_AssemblyName)

                    ' The basic branch repeats five entries of the initialization branch with the
                    ' same executables and argument strings.
                    Dim idConfigBasic As Integer = procnasaMenuBAL.CreateMenuItem(idConfig, "Configuración Básica", "", m_AssemblyName)

                    procnasaMenuBAL.CreateMenuOption(idConfigBasic, "Datos de la Empresa", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS AA", Nothing, "http://www.screencast.com/users/minetra/folders/ReciboNet/media/88bb23f5-1770-4be5-b295-b1948ff7046d", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idConfigBasic, "Sucursales", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS AC", Nothing, "http://www.screencast.com/users/minetra/folders/ReciboNet/media/72f11371-10fa-4733-80a5-2ed197d5d3c7", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idConfigBasic, "Certificados", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS AD", Nothing, "http://www.screencast.com/users/minetra/folders/ReciboNet/media/7173cfc9-7df5-4460-a4f3-5a86671a7294", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idConfigBasic, "Series/Folios", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS AE", Nothing, "http://www.screencast.com/users/minetra/folders/ReciboNet/media/63cc3d2e-a77e-41d8-b81d-e30de2d4a907", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idConfigBasic, "Control de Folios", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS AE3", Nothing, "", m_AssemblyName)

                    Dim idConfigAdvanced As Integer = procnasaMenuBAL.CreateMenuItem(idConfig, "Configuración Avanzada", "", m_AssemblyName)

                    ' The argument code here differs from the same-named option under Inicializa
                    ' Sistema, so the two entries do not pass identical arguments.
                    procnasaMenuBAL.CreateMenuOption(idConfigAdvanced, "Configuracion de facturacion", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS AAK", Nothing, "http://www.youtube.com/watch?v=adJTE6wf0TI", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idConfigAdvanced, "Configuracion de General", "", "EXE", String.Format("{0}", mDefaultReciboNetExe), "&USR &PASS AAB", Nothing, "http://www.screencast.com/users/minetra/folders/ReciboNet/media/cf1e7a01-998e-4f10-a0bf-df9de99afd9e", m_AssemblyName)

                    Dim idProcessMenu As Integer = procnasaMenuBAL.CreateMenuItem(idItem, "Operación", "", m_AssemblyName)

                    Dim idDailyProcessMenu As Integer = procnasaMenuBAL.CreateMenuItem(idProcessMenu, "Diaria", "", m_AssemblyName)
                    ' Only the four daily-operation options carry icons, which are converted to
                    ' PNG bytes. Their captions must stay equal to the names that
                    ' VerifyReciboNETRibbon looks up.
                    procnasaMenuBAL.CreateMenuOption(idDailyProcessMenu, "Importacion de recibos", "", "EXE", mDefaultReciboNetExe, "&USR &PASS AAA", CLS_Image.ConvertImageToByteArray(My.Resources.ImportRecibos, Drawing.Imaging.ImageFormat.Png), "http://www.screencast.com/users/minetra/folders/ReciboNet/media/d28fdaa1-bb6a-4045-81b0-c7b30e95d147", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idDailyProcessMenu, "Recibos Pendientes de Enviar", "", "EXE", String.Format("{0}", mDefaultDalvatixExe), "&USR &PASS CCA", CLS_Image.ConvertImageToByteArray(My.Resources.Email_Send, Drawing.Imaging.ImageFormat.Png), "http://www.youtube.com/watch?v=RhkvHn2PlzU", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idDailyProcessMenu, "Recibos Canceladas", "", "EXE", String.Format("{0}", mDefaultReciboNetExe), "&USR &PASS AAJ", CLS_Image.ConvertImageToByteArray(My.Resources.Document_2_Delete, Drawing.Imaging.ImageFormat.Png), "http://www.youtube.com/watch?v=ncAxcSuQf3s", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idDailyProcessMenu, "Recibos Generados", "", "EXE", mDefaultReciboNetExe, "&USR &PASS AAF", CLS_Image.ConvertImageToByteArray(My.Resources.Document_2_Check, Drawing.Imaging.ImageFormat.Png), "", m_AssemblyName)

                    Dim idProcess As Integer = procnasaMenuBAL.CreateMenuItem(idProcessMenu, "Procesos", "", m_AssemblyName)

                    ' All of the process options launch the receipt executable with no icon and no
                    ' help link.
                    procnasaMenuBAL.CreateMenuOption(idProcess, "Importacion de xml", "", "EXE", mDefaultReciboNetExe, "&USR &PASS AAH", Nothing, "", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idProcess, "Depurar eRecibos", "", "EXE", mDefaultReciboNetExe, "&USR &PASS AAI", Nothing, "", m_AssemblyName)
                    procnasaMenuBAL.CreateMenuOption(idProcess, "Verificacion de Tablas", "", "EXE", mDefaultReciboNetExe, "&USR &PASS RECIBONET_CHK", Nothing, "", m_AssemblyName)
                End If

                Dim configBAL As New CLS_GeneralConfigBAL
                ' Runs on every call, including when the menu already existed.
                configBAL.UpdateParams()
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' When no ribbon row has the description 'ReciboNET', inserts a root (ItemType 0), one
        ''' group (ItemType 1) and one child (ItemType 2) per listed daily option, and links each
        ''' child to its menu option id. The child ids are read from the menu options table, which
        ''' is why this runs after VerifyReciboNetMenu.
        ''' </summary>
        Private Sub VerifyReciboNETRibbon()
            Dim ribbonBAL As New Estuder.BusinessLayer.CLS_RibbonConfiguration

            ' This read sits outside the Try, so an error here reaches the caller unwrapped.
            Dim dtResult As DataTable = ribbonBAL.GetSimpleTable

            Try
                ' The filter literal equals m_AssemblyName, which is the description given to the
                ' root below. The check and the inserted root must stay in step, or a new root is
                ' added on every run.
                Dim resultRibbonMenu As Array = dtResult.Select("Description = 'ReciboNET'")

                If resultRibbonMenu.Length <= 0 Then
                    Dim ribbonInfo As New Estuder.EntityObjects.CLS_RibbonConfigurationInfo

                    With ribbonInfo
                        .Descripcion = m_AssemblyName
                        .ParentId = 0
                        .Order = 0
                        .ItemType = 0
                    End With

                    ' The root gets ItemType 0 and the group ItemType 1. idMenuDalvaTix is reused
                    ' so that it ends up holding the group id, which the children point to.
                    Dim idMenuDalvaTix As Integer = ribbonBAL.InsertParent(ribbonInfo)

                    ribbonInfo = New Estuder.EntityObjects.CLS_RibbonConfigurationInfo

                    With ribbonInfo
                        .Descripcion = "Operación Diaria"
                        .ParentId = idMenuDalvaTix
                        .Order = 0
                        .ItemType = 1
                    End With

                    idMenuDalvaTix = ribbonBAL.InsertParent(ribbonInfo)

                    ' These captions must match the Opcion column of the menu options table
                    ' exactly, as created by VerifyReciboNetMenu.
                    Dim children As New List(Of String)

                    children.Add("Importacion de recibos")
                    children.Add("Recibos Pendientes de Enviar")
                    children.Add("Recibos Canceladas")
                    children.Add("Recibos Generados")

                    ' The table is loaded once and filtered in memory for each caption.
                    Dim menuOptionTable As DataTable = ribbonBAL.GetOptionMenu

                    For Each item As String In children
                        ribbonInfo = New Estuder.EntityObjects.CLS_RibbonConfigurationInfo

                        ' GetValue(0) takes the first match. When a caption has no matching option
                        ' there is no element 0, and the resulting exception is rethrown by the
                        ' Catch below, with the root and group already inserted.
                        Dim currentRow As DataRow = menuOptionTable.Select(String.Format("Opcion = '{0}'", item)).GetValue(0)
                        ' Column 0 is read as the option id and column 1 as its description, so
                        ' both reads depend on the column order that GetOptionMenu returns.
                        Dim idMenuOpcion As Integer = currentRow(0)
                        Dim description As String = currentRow(1)

                        With ribbonInfo
                            .Descripcion = description
                            .ItemType = 2
                            .MenuOptionId = idMenuOpcion
                            .Order = 0
                            .ParentId = idMenuDalvaTix
                        End With

                        ribbonBAL.InsertChild(ribbonInfo)
                    Next
                End If

            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Finds the eFact_OperType header row whose TypeDescription is 'RECIBOS DE NOMINA' and
        ''' takes its NUM_DOC as an id. For each mail template with that OperationType, it sets
        ''' DisplayName to m_AssemblyName, sets a fixed subject and saves the template. Nothing
        ''' happens if the table is missing or empty, no row matches, or the id is not positive. It
        ''' runs on every setup, so manual edits to those two fields are overwritten each time.
        ''' </summary>
        Private Sub ModifyMailTemplateReciboNet()
            Dim tipoOperacionDataset As New CLS_BookDataset("eFact_OperType")
            If Not (tipoOperacionDataset.HeaderTable Is Nothing) AndAlso (tipoOperacionDataset.HeaderTable.Rows.Count > 0) Then
                Dim resultDataRows() As DataRow = tipoOperacionDataset.HeaderTable.Select("TypeDescription = 'RECIBOS DE NOMINA'")

                If resultDataRows.Length > 0 Then
                    ' If several rows match, only the first one is used.
                    Dim idTipoOperacion As Integer = resultDataRows(0).Item("NUM_DOC")

                    If idTipoOperacion > 0 Then
                        Dim templateBAL As New Satelites.Dalvatix.BusinessLayer.CLS_MailTemplateBAL
                        Dim templateCollection As New List(Of Satelites.Dalvatix.EntityObjects.CLS_MailTemplateInfo)
                        templateCollection = templateBAL.GetMailTemplates
                        For Each template As Satelites.Dalvatix.EntityObjects.CLS_MailTemplateInfo In templateCollection
                            If template.OperationType = idTipoOperacion Then
                                template.DisplayName = m_AssemblyName
                                template.Subject = "Recibo Electronico"
                                templateBAL.Save(template)
                            End If
                        Next
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Executes the DropStored_Procedures resource script first. Then, for each report
        ''' procedure, it runs the resource script only when a procedure of the checked name is not
        ''' found. Because the first script always runs before the checks, each check sees the
        ''' database as that script leaves it. Each checked name must be the name its resource
        ''' actually creates; otherwise the check never succeeds and that script runs on every
        ''' setup.
        ''' </summary>
        Private Sub ExecuteDefaultStoredProcedures()
            SqlHelper.ExecuteNonQuery(My.Resources.DropStored_Procedures, [GLOBAL].CONFIG.SystemConnectionString)

            If Not SqlHelper.StoreProcedureExists("USP_RPT_GetDeducciones") Then
                SqlHelper.ExecuteNonQuery(My.Resources.GetDeducciones, [GLOBAL].CONFIG.SystemConnectionString)
            End If

            If Not SqlHelper.StoreProcedureExists("RPT_USP_GetPercepciones") Then
                SqlHelper.ExecuteNonQuery(My.Resources.GetPercepciones, [GLOBAL].CONFIG.SystemConnectionString)
            End If

            If Not SqlHelper.StoreProcedureExists("RPT_USP_GetIncapacidad") Then
                SqlHelper.ExecuteNonQuery(My.Resources.GetIncapacidades, [GLOBAL].CONFIG.SystemConnectionString)
            End If

            If Not SqlHelper.StoreProcedureExists("RPT_USP_GetHorasExtra") Then
                SqlHelper.ExecuteNonQuery(My.Resources.GetHorasExtra, [GLOBAL].CONFIG.SystemConnectionString)
            End If

            If Not SqlHelper.StoreProcedureExists("RPT_USP_GetTipoNomina") Then
                SqlHelper.ExecuteNonQuery(My.Resources.GetTipoNomina, [GLOBAL].CONFIG.SystemConnectionString)
            End If

            If Not SqlHelper.StoreProcedureExists("RPT_USP_GetRecibosTimbrados") Then
                SqlHelper.ExecuteNonQuery(My.Resources.Get_RecibosTimbrados, [GLOBAL].CONFIG.SystemConnectionString)
            End If
        End Sub

        ''' <summary>
        ''' Ensures the background image exists in the process's current working directory, which
        ''' need not be the executable's folder. The image is written from resources only when
        ''' absent, so an existing file is kept. The path is then registered through
        ''' CLS_ClientConfiguration. Returns True on success, and any failure is rethrown with the
        ''' image path added to the message.
        ''' </summary>
        Private Function InstallBackgroundImage() As Boolean
            Dim fileName As String = "FondoReciboNet.png"
            Dim imagePath As String = IO.Path.Combine(Environment.CurrentDirectory, fileName)

            Try
                If Not IO.File.Exists(imagePath) Then
                    Dim backbroundImageByte As Byte() = CLS_Image.ConvertImageToByteArray(My.Resources.FondoReciboNet, Drawing.Imaging.ImageFormat.Png)
                    CLS_FileAccess.WriteFile(imagePath, backbroundImageByte)
                End If

                Dim clientBAL As New Estuder.BusinessLayer.CLS_ClientConfiguration
                clientBAL.InstallBackgroundImage(imagePath)
                Return True
            Catch ex As Exception
                Throw New Exception(String.Format("Error al intentar instalar [{0}]: {1}", imagePath, ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Creates the fixed temporary folder on drive C and places the resource file in it. It
        ''' acts only when the drive reports ready, and every exception is swallowed, so a failure
        ''' here leaves setup unaffected and unreported.
        ''' </summary>
        Private Sub CreateTmpFolder()
            Try
                Dim driveInfo As IO.DriveInfo = My.Computer.FileSystem.GetDriveInfo("c:\")
                If driveInfo.IsReady Then
                    Dim path As String = "C:\RenviNo\LORVAVEX\Minetra\eFactTMP"

                    If Not IO.Directory.Exists(path) Then
                        ' CreateDirectory also creates any missing parent folders along the path.
                        IO.Directory.CreateDirectory(path)
                    End If
                    ' Called even when the folder already existed, so a deleted file is restored
                    ' on the next setup.
                    Call CreateFacturaPDF(path)
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Path is passed ByVal, so reassigning it does not change the caller's variable. The
        ''' resource file is written only when absent, so an existing copy, edited or not, is never
        ''' overwritten.
        ''' </summary>
        Private Sub CreateFacturaPDF(ByVal Path As String)
            Path = IO.Path.Combine(Path, "facturaPDF.xml")

            If Not IO.File.Exists(Path) Then
                CLS_FileAccess.WriteFile(Path, My.Resources.facturaPDF)
            End If
        End Sub

        ''' <summary>
        ''' Migrates clavenomina for rows whose version is null or below 2 and marks those rows
        ''' version 2, so each row is rewritten once. The initial SELECT only decides whether there
        ''' is any work; both updates use the same filter and run together as one batch.
        ''' </summary>
        Private Sub NormalizeClaveNominaField()
            Try
                Dim sqlCommand As String = "Select * from erecibos where  [version] is null or [version] < 2 ; "
                Dim sqlDatatable As DataTable = SqlHelper.ExecuteDatatable(sqlCommand, [GLOBAL].CONFIG.SystemConnectionString, 600)
                If (sqlDatatable IsNot Nothing) AndAlso (sqlDatatable.Rows.Count > 0) Then
                    ' The first update cuts everything from the first hyphen on, and the second
                    ' appends a hyphen plus ConceptoPago with its spaces removed. Example:
                    ' clavenomina 'Q01-OLD' with ConceptoPago 'Pago Semanal' gives CHARINDEX 4,
                    ' SUBSTRING from 0 for 4 yields 'Q01', and the second update stores
                    ' 'Q01-PagoSemanal'. A key without a hyphen keeps its whole value before the
                    ' suffix is added. Cutting first means an existing suffix is replaced rather
                    ' than doubled.
                    Dim sqlscript As String = "update erecibos set clavenomina = case when CHARINDEX ('-',clavenomina) > 0 then substring(clavenomina,0,CHARINDEX ('-',clavenomina)) else clavenomina end where( [version] is null or [version] < 2 );" & vbCrLf &
                        "update erecibos set clavenomina = clavenomina + '-' + replace(ConceptoPago,' ', ''), [Version] = 2 where [version] is null or [version] < 2 ;"
                    ' ExecuteScalar is used only to run the batch, and its returned value is
                    ' discarded.
                    SqlHelper.ExecuteScalar(sqlscript, [GLOBAL].CONFIG.SystemConnectionString, 600)
                End If
            Catch ex As Exception
                Throw New Exception(ex.Message)
            End Try
        End Sub
    End Class

End Namespace
