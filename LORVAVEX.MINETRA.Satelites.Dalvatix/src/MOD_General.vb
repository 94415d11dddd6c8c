' Gathers the entry points that the host's menus and launch arguments call to open the invoicing
' screens and run maintenance processes, so most routines here build one form, set a few
' properties and show it. Two display modes recur: with a parent form, the new form becomes a
' modeless MDI child and the call returns at once; with Nothing, it is shown modally and the call
' waits until it closes. Screens backed by a book look the book id up by key through CLS_Book and
' hand it to the generic book editor, sometimes with a preselected document and single-document
' mode. Issuing and listing screens are gated by the private ValidaSeries and ValidaCertificado
' checks, which show their own warnings and return False to stop the caller. Errors are handled
' routine by routine: most show a message box prefixed with a routine name, some are swallowed
' silently, and a few are rethrown wrapped in a new exception.
#Region "Imports"

Imports System.IO
Imports DevExpress.XtraEditors.Base
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports LORVAVEX.MINETRA.CoreFoundation.eBook
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.Tipos
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.DefaultBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Dalvatix
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.Interfaces
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.Addendas
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.CFDLib
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms.Forms
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.EntityObjects.Interfaces
Imports LORVAVEX.MINETRA.WinForms
Imports LORVAVEX.MINETRA.WinForms.Common.Forms
Imports LORVAVEX.PROCNASA
Imports LORVAVEX.PROCNASA.BusinessLayer
Imports LORVAVEX.PROCNASA.DataAccess
Imports System.Text
Imports LORVAVEX.PROCNASA.Forms
Imports LORVAVEX.PROCNASA.Forms.Generic
Imports CFDLib.Entities
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms.Forms.Cancela
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer

#End Region

Module MOD_General

    ''' <summary>
    ''' Both constants hold the same text, so code that reads either one gets the same identifier;
    ''' changing one without the other makes them differ.
    ''' </summary>
    Public Const SystemName As String = "eFact"
    Public Const ModuleName As String = "eFact"

    ''' <summary>
    ''' Opens the generic book editor on the company book in single-document mode, preselecting the
    ''' stored company record when there is one. The startup arguments are optional: with Nothing,
    ''' no help address is read and the form keeps its own. Any exception, including one from the
    ''' lookups, ends in a message box instead of reaching the caller.
    ''' </summary>
    Public Sub PerformMenuCompaniaClick(ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)

        Dim BookId As Integer
        Dim CompanyDocument As Integer

        Try

            Dim bal As New DefaultBooks.CLS_CompaniaBAL
            Dim cpania_info As DefaultBooks.CLS_CompaniaInfo = bal.GetCompaniaInfo

            ' The code treats any id above zero as a found book; zero or a negative value takes
            ' the missing-book branch further down instead of opening the editor.
            BookId = New CLS_Book().GetId("eFact_CompanyInfo")
            ' A missing company record and a record with Id 0 both collapse to 0, which leaves
            ' DocumentNumber unset below, so the editor opens with no preselected document; a
            ' record with Id 7 opens document 7.
            CompanyDocument = If(cpania_info IsNot Nothing AndAlso cpania_info.Id > 0, cpania_info.Id, 0)

            If BookId > 0 Then
                Using myform As New eBook.xEBC110014
                    With myform
                        .BookId = BookId
                        If CompanyDocument > 0 Then .DocumentNumber = CompanyDocument

                        'Si el forma de presentacion es llamada por el Lanza podemos obtener
                        'La direccion de URL para mostrar ayuda 
                        If Not e Is Nothing Then
                            ' ArgumentRequest reads the URLDOC key from the launch arguments; when
                            ' the key is absent or empty, the form's existing help address stays
                            ' as it was.
                            Dim strDocumentation As String = CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
                            If Not String.IsNullOrEmpty(strDocumentation) Then .UrlDocumentation = strDocumentation
                        End If

                        ' Every property is assigned before ShowDialog, because the modal call
                        ' blocks here until the user closes the editor and the form reads its
                        ' settings when it loads.
                        .WindowState = FormWindowState.Normal
                        .OnlyOneDocument = True
                        ' The Using block disposes the editor as soon as this modal session ends,
                        ' so nothing of it can be read after End Using.
                        .ShowDialog()
                    End With
                End Using
            Else
                MessageBox.Show("No se encuentra el book de datos de la empresa.", _
                                "Importante", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("{0}{1}", "ModGlobal.PerformCompanyInfo: ", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as PerformMenuCompaniaClick, against the warehouse book and the stored warehouse
    ''' record: a positive book id opens the editor in single-document mode, a missing or zero-id
    ''' record opens it with no preselected document.
    ''' </summary>
    Public Sub PerformMenuAlmacenClick(ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)

        Dim BookId As Integer
        Dim CompanyDocument As Integer

        Try

            Dim bal As New CLS_AlmacenaBAL
            Dim almacen_info As CLS_AlmacenInfo = bal.GetAlmacenInfo

            BookId = New CLS_Book().GetId("eFact_Almacen")
            CompanyDocument = If(almacen_info IsNot Nothing AndAlso almacen_info.Id > 0, almacen_info.Id, 0)

            If BookId > 0 Then
                Using myform As New eBook.xEBC110014
                    With myform
                        .BookId = BookId
                        If CompanyDocument > 0 Then .DocumentNumber = CompanyDocument

                        'Si el forma de presentacion es llamada por el Lanza podemos obtener
                        'La direccion de URL para mostrar ayuda 
                        If Not e Is Nothing Then
                            Dim strDocumentation As String = CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
                            If Not String.IsNullOrEmpty(strDocumentation) Then .UrlDocumentation = strDocumentation
                        End If

                        .WindowState = FormWindowState.Normal
                        .OnlyOneDocument = True
                        .ShowDialog()
                    End With
                End Using
            Else
                ' Reached when GetId gave zero or less for the warehouse key; the editor is not
                ' opened at all in that case.
                MessageBox.Show("No se encuentra el book de datos de Almacen.", _
                                "Importante", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("{0}{1}", "ModGlobal.PerformAlmacenInfo: ", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Refuses to open when no series are configured; ValidaSeries has already shown the reason, so
    ''' this just returns. With a parent, the form becomes a modeless MDI child and the call returns
    ''' at once; without one, it is modal and the call returns after the form closes.
    ''' </summary>
    Public Sub PerformMenuSalidaInventarioClick(ByVal Parent As Form)

        If ValidaSeries() = False Then
            Exit Sub
        End If

        Dim myform As New xFEC760010
        If Not Parent Is Nothing Then
            myform.MdiParent = Parent
            myform.Show()
        Else
            myform.ShowDialog()
        End If

    End Sub

    Public Sub PerformValidaContraSATClick(ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
        Dim invoices_bal As New CLS_Invoices
        ' CommandLine(3) is the fourth launch argument, so this needs a non-null e with at least
        ' four entries; otherwise the indexing throws and, with no handler here, the exception
        ' reaches the caller.
        invoices_bal.ValidarContraElSAT(e.CommandLine(3))
    End Sub

    ''' <summary>
    ''' Loads the date of the last daily close, offers it in a date picker, then opens the close
    ''' form; the picker's result is read back before the picker is disposed.
    ''' </summary>
    Public Sub PerformProcesoDeCierreDiario(ByVal Parent As Form)
        Dim _bll As New BusinessLayer.CLS_CIerreDiarioBAL
        Dim fecha_lastCierre As DateTime = _bll.ObtenFechaDelDia

        ' A stored date at or before the threshold in the comparison counts as no recorded close
        ' and is replaced by yesterday at the current time of day. IIf evaluates both branches and
        ' returns Object, hence the CDate around it.
        fecha_lastCierre = CDate(IIf(fecha_lastCierre > New Date(1901, 12, 31), _
                                   fecha_lastCierre, _
                                   Now.AddDays(-1)))

        Using myform As New SimpleDateSelection With _
                    {.SelectedDate = fecha_lastCierre}

            myform.ShowDialog()
            ' Read while the picker is still in scope, since the end of the Using block disposes
            ' it right after.
            fecha_lastCierre = myform.SelectedDate

        End Using

        ' Opened after the picker however the picker was closed, because no DialogResult is
        ' checked in between.
        Using myform As New xFEP140010

            myform.ShowDialog()

        End Using

    End Sub

    ''' <summary>
    ''' Unlike the company entry, there is no check on the id: whatever GetId returns is handed
    ''' straight to the editor, and a lookup failure surfaces only through the Catch.
    ''' </summary>
    Public Sub PerformMenuTipoOperacionClick(ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
        Try
            Const BOOKKEY As String = "eFact_OperType"

            Dim BookId As Integer = New CLS_Book().GetId(BOOKKEY)

            Using myForm As New eBook.xEBC110014
                With myForm
                    .BookId = BookId
                    Dim xURLDOC As String
                    If Not e Is Nothing Then
                        xURLDOC = CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
                        If Not String.IsNullOrEmpty(xURLDOC) Then .UrlDocumentation = xURLDOC
                    End If
                    .WindowState = FormWindowState.Normal
                    .ShowDialog()
                    ' Runs after the editor has closed, so the default mail template check sees
                    ' the operation types as the user left them; it runs even when the user closed
                    ' without changes.
                    BusinessLayer.CLS_MailTemplateBAL.VerifyDefaultTemplatesCfg()
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}{1}", "rbbtnNueva_ItemClick: ", ex.Message))
        End Try

    End Sub

    ''' <summary>
    ''' Same as PerformMenuTipoOperacionClick, for the branch book, without the mail template check
    ''' after the editor closes.
    ''' </summary>
    Public Sub PerformMenuSucursalesClick(ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
        Try
            Const BOOKKEY As String = "eFact_Sucursales"
            Dim BookId As Integer = New CLS_Book().GetId(BOOKKEY)
            Using myForm As New eBook.xEBC110014
                With myForm
                    .BookId = BookId
                    Dim xURLDOC As String
                    If Not e Is Nothing Then
                        xURLDOC = CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
                        If Not String.IsNullOrEmpty(xURLDOC) Then .UrlDocumentation = xURLDOC
                    End If
                    .WindowState = FormWindowState.Normal
                    .ShowDialog()
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}{1}", "rbbtnNueva_ItemClick: ", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' The help address is applied before either display path, so the MDI child and the modal
    ''' dialog both get it.
    ''' </summary>
    Public Sub PerformMenuCertificadoClick(Parent As Form, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
        Dim myForm As New xFEC230011
        If Not e Is Nothing Then
            Dim strDocumentation As String = CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
            If Not String.IsNullOrEmpty(strDocumentation) Then myForm.UrlDocumentation = strDocumentation
        End If
        If Not Parent Is Nothing Then
            myForm.MdiParent = Parent
            myForm.Show()
        Else
            myForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' A parent makes this a modeless MDI child; Nothing shows it modally.
    ''' </summary>
    Public Sub PerformListadoCertificado(ByVal Parent As Form)
        Dim myForm As New xFEC230210
        If Parent IsNot Nothing Then
            myForm.MdiParent = Parent
            myForm.Show()
        Else
            myForm.ShowDialog()
        End If
    End Sub

    'Si la factura fue recibida en un esquema CBB lo que se muestra es el XML
    'Si no mostrearemos el preview
    Public Sub PerformPreviewDataFactRecibidas(ByVal FolioNumber As String)
        ' Looks the received voucher up by folio and picks one of three previews: a CBB voucher
        ' goes to the CBB preview; any other voucher shows its attached PDF when its operation has
        ' one, otherwise the preview selector.
        Try

            Const BOOKKEY As String = "eFact_ReceivedCFD"
            Dim BookId As Integer = New CLS_Book().GetId(BOOKKEY)
            Dim Comp_bal As New BusinessLayer.CLS_ComprobanteBAL
            Dim Comp_Info As New CLS_ComprobanteInfo

            Comp_Info = Comp_bal.GetComprobanteRecibido(FolioNumber)
            ' A folio that finds no record gives Nothing, fails this test and so lands in the CBB
            ' branch, which then receives Nothing as its argument.
            If Not Comp_Info Is Nothing AndAlso Comp_Info.Version <> "CBB" Then
                'NO CBB
                Comp_Info.FolioSeries = "Recibidas"
                Dim FileFieldBal As New CLS_FileFieldAttachmentBAL
                ' The attachment is looked up by the operation's book and id, not the voucher's
                ' own, and the name is trimmed so a whitespace-only value counts as no file.
                Dim physicalFilename As String = FileFieldBal.GetFileName(Comp_Info.OperationBookId, "E", Comp_Info.OperationId, "PDFFile").Trim
                If physicalFilename = "" Then
                    'SE VERIFICA QUE EXISTA EL ARCHIVO PHD EN EL CAMPO DE ARCHIVO
                    eFacturasWinForms.CLS_FacturaPreview.ShowPreviewSelector(Comp_Info, 0)
                Else
                    eFacturasWinForms.CLS_FacturaPreview.ShowPreviewPDF(Comp_Info, False)
                End If
            Else
                'CBB
                eFacturasWinForms.CLS_FacturaPreview.ShowPreviewCBB(Comp_Info)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Shows the XML viewer for a received voucher that is not CBB; a CBB voucher and a folio with
    ''' no record both get the same informational message instead.
    ''' </summary>
    Public Sub VerXMLFact(ByVal FolioNumber As String)
        Try
            Const BOOKKEY As String = "eFact_ReceivedCFD"
            Dim BookId As Integer = New CLS_Book().GetId(BOOKKEY)
            Dim Comp_bal As New BusinessLayer.CLS_ComprobanteBAL
            Dim Comp_Info As New CLS_ComprobanteInfo
            Comp_Info = Comp_bal.GetComprobanteRecibido(FolioNumber)
            If Not Comp_Info Is Nothing AndAlso Comp_Info.Version <> "CBB" Then
                'NO CBB
                Dim FC As New xFEC750010(Comp_Info)
                FC.ShowDialog()
            Else
                MessageBox.Show(String.Format("El Documento seleccionado pertenece al esquema CBB."), "Presione el botón para continuar", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' A parent makes the form a modeless MDI child; Nothing makes it modal.
    ''' </summary>
    Public Sub PerformProcesoWebServiceFoliosCertificados(ByVal Parent As Form)
        Dim myForm As New xFEC230310
        If Parent IsNot Nothing Then
            myForm.MdiParent = Parent
            myForm.Show()
        Else
            myForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' myForm is typed Object, so UrlDocumentation, MdiParent, Show and ShowDialog are bound at run
    ''' time; a misspelt member fails only when its line runs, and this relies on Option Strict
    ''' being off.
    ''' </summary>
    Public Sub PerformMenuDocRelacionClick(Parent As Form, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
        Dim myForm As Object = New xFEC590110
        If Not e Is Nothing Then
            Dim strDocumentation As String = CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
            If Not String.IsNullOrEmpty(strDocumentation) Then myForm.UrlDocumentation = strDocumentation
        End If
        If Not Parent Is Nothing Then
            myForm.MdiParent = Parent
            myForm.Show()
        Else
            myForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Same parent-or-modal display as the other list entries.
    ''' </summary>
    Public Sub PerformListadoSeries(ByVal Parent As Form)
        Dim myForm As New xFEC240310
        If Parent IsNot Nothing Then
            myForm.MdiParent = Parent
            myForm.Show()
        Else
            myForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Construction and showing are both inside the Try here, so a failing constructor is reported
    ''' with this routine's name rather than reaching the caller.
    ''' </summary>
    Public Sub PerformMenuCorreoTemplateClick(ByVal Parent As Form, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
        Try
            Dim myForm As New xFEC220012()
            If Not e Is Nothing Then
                Dim strDocumentation As String = CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
                If Not String.IsNullOrEmpty(strDocumentation) Then myForm.UrlDocumentation = strDocumentation
            End If

            If Not Parent Is Nothing Then
                myForm.MdiParent = Parent
                myForm.Show()
            Else
                myForm.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}{1}", "PerformMenuCorreoTemplateClick: ", ex.Message))
        End Try
    End Sub

    Public Sub PerformMenuFormatoImpresionClick(ByVal Parent As Form)
        Try
            Dim myform As New xFEC710011
            If Not Parent Is Nothing Then
                myform.MdiParent = Parent
                myform.Show()
            Else
                myform.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}{1}", "rbbtnNueva_ItemClick: ", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Opens the client book in the generic editor with no preselected document and without
    ''' single-document mode; a missing book gives an error message instead of an empty editor.
    ''' </summary>
    Public Sub PerformMenuClientesClick()
        Try
            Const BOOKKEY As String = "eClient"

            Dim BookId As Integer = New CLS_Book().GetId(BOOKKEY)

            If BookId > 0 Then
                Using myform As New eBook.xEBC110014
                    With myform
                        .BookId = BookId
                        .WindowState = FormWindowState.Normal
                        .ShowDialog()
                    End With
                End Using
            Else
                MessageBox.Show("No existe el book de Clientes", _
                                "Importante", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformMenuClientesClick: {0}", ex.Message))
        End Try

    End Sub

    Public Sub PerformConcentradorClick()
        Try


            Dim _bal As New CLS_Book
            Dim result As Boolean
            ' VerifyBookStruct runs before the id lookup, so the configuration book exists with
            ' its current structure by the time GetId reads it; the result flag it fills is not
            ' read afterwards.
            _bal.VerifyBookStruct(CLS_ConcentradorBAL.GetBookStructure(My.Resources.AssemblyName), result)

            Const BOOKKEY As String = "ConcentradorCfg"

            Dim BookId As Integer = _bal.GetId(BOOKKEY)

            Dim bal As New CLS_ConcentradorBAL
            Dim Inf As CLS_ConcentradorInfo = bal.LoadGeneralConfiguracion
            ' As in the company entry, a missing configuration or one with Id 0 leaves the editor
            ' without a preselected document.
            Dim DocNumber As Integer = If(Inf IsNot Nothing AndAlso Inf.Id > 0, Inf.Id, 0)

            If BookId > 0 Then
                Using myform As New eBook.xEBC110014
                    With myform
                        .BookId = BookId
                        If DocNumber > 0 Then
                            .DocumentNumber = DocNumber
                        End If
                        .OnlyOneDocument = True
                        .WindowState = FormWindowState.Normal
                        .ShowDialog()
                    End With
                End Using
            Else
                ' This branch is taken when GetId gives zero or less even after the structure
                ' check above.
                MessageBox.Show("No existe el book de Clientes", _
                                "Importante", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformMenuClientesClick: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as PerformMenuClientesClick, for the supplier book.
    ''' </summary>
    Public Sub PerformMenuProveedoresClick()
        Try
            Const BOOKKEY As String = "eSupplier"

            Dim BookId As Integer = New CLS_Book().GetId(BOOKKEY)

            If BookId > 0 Then
                Using myform As New eBook.xEBC110014
                    With myform
                        .BookId = BookId
                        .WindowState = FormWindowState.Normal
                        .ShowDialog()
                    End With
                End Using
            Else
                MessageBox.Show("No existe el book de Proveedores", _
                                "Importante", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformMenuProveedoresClick: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as PerformMenuClientesClick, for the product book.
    ''' </summary>
    Public Sub PerformMenuProductosClick()
        Try
            Const BOOKKEY As String = "eProduct"

            Dim BookId As Integer = New CLS_Book().GetId(BOOKKEY)

            If BookId > 0 Then
                Using myform As New eBook.xEBC110014
                    With myform
                        .BookId = BookId
                        .WindowState = FormWindowState.Normal
                        .ShowDialog()
                    End With
                End Using
            Else
                MessageBox.Show("No existe el book de Productos", _
                                "Importante", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformMenuProductosClick: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as PerformMenuClientesClick, for the delivery information book.
    ''' </summary>
    Public Sub PerformMenuEntregaSucursalClick()
        Try
            Const BOOKKEY As String = "efact_DeliveryInfo"

            Dim BookId As Integer = New CLS_Book().GetId(BOOKKEY)

            If BookId > 0 Then
                Using myform As New eBook.xEBC110014
                    With myform
                        .BookId = BookId
                        .WindowState = FormWindowState.Normal
                        .ShowDialog()
                    End With
                End Using
            Else
                MessageBox.Show("No existe el book de información de entrega.", _
                                "Importante", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformMenuEntregaSucursalClick: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Opens the same form as PerformAddendaConfigClick, PerformAddendaConfigurationClick and the
    ''' two print-rule entries further down; they differ only in their error prefix or in having no
    ''' Try at all.
    ''' </summary>
    Public Sub PerformMenuAddendasCfgClick(ByVal Parent As Form)
        Try
            Dim myform As New xFEC700010
            If Not Parent Is Nothing Then
                myform.MdiParent = Parent
                myform.Show()
            Else
                myform.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("PerformMenuGeneralConfigClick: {0}", ex.Message))
        End Try
    End Sub

    Public Sub PerformMenuInterfaseCfgClick(ByVal Parent As Form)
        Try
            Dim myform As New xFEC640110
            If Not Parent Is Nothing Then
                myform.MdiParent = Parent
                myform.Show()
            Else
                myform.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("PerformMenuInterfaseCfgClick: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' PerformMenuGeneralRECIBONETConfigClick and PerformMenuGeneralvALIDANETConfigClick open this
    ''' same form, each with one flag set first.
    ''' </summary>
    Public Sub PerformMenuGeneralConfigClick(ByVal Parent As Form)
        Try
            Dim myform As New xFEC670011
            If Not Parent Is Nothing Then
                myform.MdiParent = Parent
                myform.Show()
            Else
                myform.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("PerformMenuGeneralConfigClick: {0}", ex.Message))
        End Try
    End Sub

    Public Sub PerformMenuGeneralRECIBONETConfigClick(ByVal Parent As Form)
        Try
            Dim myform As New xFEC670011
            ' Set before Show, so the flag is already in place when the form loads on either
            ' display path.
            myform.IsRecibonet = True
            If Not Parent Is Nothing Then
                myform.MdiParent = Parent
                myform.Show()
            Else
                myform.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("PerformMenuGeneralConfigClick: {0}", ex.Message))
        End Try
    End Sub
    Public Sub PerformMenuRestriccionesClick(ByVal Parent As Form)
        Try
            Dim myform As New xFER130010
            If Not Parent Is Nothing Then
                myform.MdiParent = Parent
                myform.Show()
            Else
                myform.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("PerformMenuRestriccionesClick: {0}", ex.Message))
        End Try
    End Sub

    Public Sub PerformMenuGeneralvALIDANETConfigClick(ByVal Parent As Form)
        Try
            Dim myform As New xFEC670011
            ' Same form as the general configuration entry, with IsValidaNet set before showing
            ' instead of IsRecibonet.
            myform.IsValidaNet = True
            If Not Parent Is Nothing Then
                myform.MdiParent = Parent
                myform.Show()
            Else
                myform.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("PerformMenuGeneralConfigClick: {0}", ex.Message))
        End Try
    End Sub

    Public Sub PerformAddendaConfigClick(ByVal Parent As Form)
        Try
            Dim myform As New xFEC700010
            If Not Parent Is Nothing Then
                myform.MdiParent = Parent
                myform.Show()
            Else
                myform.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("PerformMenuGeneralConfigClick: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation first, since the download contacts the SAT site and can take up to a
    ''' minute; answering No returns without showing the wait form or creating the business object.
    ''' </summary>
    Public Sub PerformDownloadCertificates()
        If MessageBox.Show("Este proceso se conectará al Sitio Web del SAT y descargará la consulta de los Sellos Digitales dados de Alta fiscalmente (esta consulta puede tardar hasta un minuto) ¿Desea ejecutar el proceso?", _
                       "Aviso", _
                       MessageBoxButtons.YesNo, _
                       MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Dim splashScreenManager As New DevExpress.XtraSplashScreen.SplashScreenManager()
            ' ShowForm is static and takes the wait form's type, so the splash manager creates and
            ' owns that form itself.
            DevExpress.XtraSplashScreen.SplashScreenManager.ShowForm(GetType(WaitForm1))
            Dim CertificadoBll As New CLS_CertificadoBAL
            ' The success message, or a failure's, appears while the wait form is still up. The
            ' wait form closes after that message is dismissed, or straight away when the download
            ' returns False.
            Try
                If CertificadoBll.DownloadCertificatesFromSAT Then
                    MessageBox.Show("Se registraron los certificados correctamente.")
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("PerformDownloadCertificates: {0}", ex.Message))
            Finally
                ' Closing in Finally also covers the exception path: the Catch shows its message
                ' first, so the wait form stays up until that message is dismissed and then
                ' closes.
                DevExpress.XtraSplashScreen.SplashScreenManager.CloseForm()
            End Try
        End If
    End Sub

    Public Sub PerformEnvioConcentradorClick(ByVal Parent As Form)
        Try
            Dim myform As New xFEC510011
            If Not Parent Is Nothing Then
                myform.MdiParent = Parent
                myform.Show()
            Else
                myform.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("PerformEnvioConcentradorClick: {0}", ex.Message))
        End Try
    End Sub

    Public Sub PerformEnvioConcentradorDineroElectronicoClick(ByVal Parent As Form)
    End Sub


    ''' <summary>
    ''' Shown modally with no parent option, so the caller waits until the credit invoices form
    ''' closes.
    ''' </summary>
    Public Sub PerformFacturasDeCreditos()
        Try
            Dim form = New xFEC500610
            form.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformFacturasDeCreditos: {0}", ex.Message))
        End Try
    End Sub

    Public Sub PerformMenuInterfaseBetaConfigClick(ByVal Parent As Form)
        Try
            Dim myform As New xFEC680110
            If Not Parent Is Nothing Then
                myform.MdiParent = Parent
                myform.Show()
            Else
                myform.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("PerformMenuInterfaseBetaConfigClick: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Runs the new-operation wizard: a selector picks series and operation book, a payment-type
    ''' series then opens the payment capture form, and a captured pre-invoice is opened in the book
    ''' editor. The editor's DialogResult is returned; every other path, including cancel,
    ''' non-payment series and caught exceptions, falls off the end and returns the default
    ''' DialogResult.None.
    ''' </summary>
    Public Function PerformMenuNuevaOperacionClick(Optional ByVal ViewOperation As String = "",
                                                   Optional ByVal ViewSeries As String = "") As Windows.Forms.DialogResult

        Try
            ' Stays 0 unless the payment form reports a pre-invoice id; the Double is narrowed
            ' with CInt before use, so 42 from the payment form opens document 42.
            Dim NumeroPrefactura As Double = 0

            Using oForm As New FC210010

                With oForm
                    ' Both view filters are set before ShowDialog so the selector has them when it
                    ' loads.
                    .ViewSeries = ViewSeries
                    .ViewOperation = ViewOperation
                    .ShowDialog()

                    'Si el Book de datos generales fue desplegado
                    'Verificamos que el resultado del formulario corresponda al
                    'OK.
                    'Si cumplimos con estas condiciones mandamos a llamar 
                    'el siguiente formulario con el Book de datos 
                    'generales.
                    If .DialogResult <> Windows.Forms.DialogResult.OK OrElse
                       .OperationBook <= 0 Then
                        'if the process was not complete sucessfully 
                        Exit Try
                    End If


                    ' Exit Try above leaves the Using block, disposing the selector, and skips
                    ' everything from here on.
                    Dim sbll As New BusinessLayer.CLS_SerieBAL
                    ' The series comes from the selector's combo after it has closed; a value that
                    ' finds no series gives Nothing, and reading OperationType then throws into
                    ' the Catch, which writes to the console only.
                    Dim serieI As CLS_SerieInfo = sbll.GetSerie(.cboSerie.SelectedValue)
                    Dim Tipo_Comprobante As CLS_TipoComprobanteInfo = New CLS_TipoComprobanteBAL().GetTipoComprobante(serieI.OperationType)

                    ' Only a payment-type series gets the payment step; for any other type
                    ' NumeroPrefactura stays 0 and no editor opens.
                    If Tipo_Comprobante.TipoOperacion = TipoOperacion.Pagos Then
                        Using myFormPago As New xFEC590010
                            myFormPago.OperationId = 0
                            ' OperationId and SerieInfo are both set before ShowDialog, so the
                            ' payment form has the series when it loads.
                            myFormPago.SerieInfo = serieI
                            myFormPago.ShowDialog()

                            NumeroPrefactura = myFormPago.IdPrefactura
                        End Using
                    End If

                    ' A payment form closed without a pre-invoice leaves the number at 0, and the
                    ' function then returns DialogResult.None.
                    If NumeroPrefactura > 0 Then
                        Using MyOperationForm As New eBook.xEBC110014
                            With MyOperationForm
                                .BookId = oForm.OperationBook
                                .OnlyOneDocument = True
                                .DocumentNumber = CInt(NumeroPrefactura)
                                ' Returning from inside the nested Using blocks still disposes the
                                ' editor, the payment form and the selector in turn.
                                Return .ShowDialog
                            End With
                        End Using
                    End If


                End With

            End Using

        Catch ex As Exception
            ' Errors go to the console, not to a message box, so on this path the user sees
            ' nothing and the return value is DialogResult.None.
            Console.WriteLine("ModGlobal.PerformNewOperation: {0}", ex.Message)
        End Try

    End Function

    Public Sub PerformMenuEditarOperacionClick()

    End Sub

    ''' <summary>
    ''' The certificate is checked before the series, so a missing or expired certificate stops the
    ''' call before any series message appears; the certificate is looked up for the current date
    ''' and time.
    ''' </summary>
    Public Sub PerformMenuPendientesEmitirClick(ByVal Parent As Form, Optional ByVal ViewOperation As String = "", Optional ByVal ViewSeries As String = "")
        If ValidaCertificado(Now) = False Then
            Exit Sub
        End If

        If ValidaSeries() = False Then
            Exit Sub
        End If

        Dim myForm As New xFEC500110
        If Not Parent Is Nothing Then
            myForm.MdiParent = Parent
            ' The view filters are set in both branches before the form is shown, so the MDI child
            ' and the modal dialog start with the same filters.
            myForm.ViewOperation = ViewOperation
            myForm.ViewSeries = ViewSeries
            myForm.Show()
        Else
            myForm.ViewOperation = ViewOperation
            myForm.ViewSeries = ViewSeries
            myForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Opens the same form as PerformMenuPendientesPorEnviarClick, but without setting view
    ''' filters, so the form keeps its own defaults.
    ''' </summary>
    Public Sub PerformMenuPendientesEnvioClick(ByVal Parent As Form)
        If ValidaSeries() = False Then
            Exit Sub
        End If

        Dim myForm As New xFEC510010

        If Not Parent Is Nothing Then
            myForm.MdiParent = Parent
            myForm.Show()
        Else
            myForm.ShowDialog()
        End If

    End Sub

    Public Sub PerformMenuPendientesPorEnviarClick(ByVal Parent As Form, Optional ByVal ViewOperation As String = "", Optional ByVal ViewSeries As String = "")

        If ValidaSeries() = False Then
            Exit Sub
        End If

        Dim myForm As New xFEC510010
        If Not Parent Is Nothing Then
            myForm.MdiParent = Parent
            myForm.ViewOperation = ViewOperation
            myForm.ViewSeries = ViewSeries
            myForm.Show()
        Else
            myForm.ViewOperation = ViewOperation
            myForm.ViewSeries = ViewSeries
            myForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' A parent makes the form a modeless MDI child; Nothing makes it modal. PerformHELP reaches
    ''' this with Nothing.
    ''' </summary>
    Public Sub PerformResignCFDsClick(Parent As Form)
        Dim myform As New xFEC660010

        If Not Parent Is Nothing Then
            myform.MdiParent = Parent
            myform.Show()
        Else
            myform.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Folios are downloaded only when the certificate download returns True; False, or an
    ''' exception shown by the Catch, stops before them. Unlike PerformDownloadCertificates there is
    ''' no confirmation and no wait form.
    ''' </summary>
    Public Sub PerformUpdateCertificatesAndFolios()
        Try
            Dim CertificadoBll As New CLS_CertificadoBAL
            Dim [continue] As Boolean
            [continue] = CertificadoBll.DownloadCertificatesFromSAT
            If [continue] Then
                Dim SerieBll As New CLS_SerieBAL
                SerieBll.DownloadFoliosFromSAT()
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformUpdateCertificatesAndFolios: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Loads the voucher by document number, book and series, then opens the preview selector.
    ''' Returns 1 when both steps finish and 0 when either throws; the exception itself is not shown
    ''' or passed on.
    ''' </summary>
    Public Function PerformShowPreviewDocument(NumDoc As Integer, BookId As Integer, Serie As String) As Integer
        Try
            Dim comp_bal As New BusinessLayer.CLS_ComprobanteBAL
            Dim CompInfo As New CLS_ComprobanteInfo
            CompInfo.Id = NumDoc
            CompInfo.ComprobanteBookId = BookId
            CompInfo.FolioSeries = Serie

            CompInfo = comp_bal.GetComprobante(CompInfo)

            eFacturasWinForms.CLS_FacturaPreview.ShowPreviewSelector(CompInfo, 0)
            Return 1

        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Mails the voucher with its print rule, then previews it, and reports 1 or 0 like
    ''' PerformShowPreviewDocument. Mailing and previewing each have their own empty Catch, so the
    ''' function still returns 1 when either fails; only a failure while loading the voucher returns
    ''' 0.
    ''' </summary>
    Public Function PerformShowPreviewEnvioDocument(NumDoc As Integer, BookId As Integer, Serie As String) As Integer
        Try
            Dim comp_bal As New BusinessLayer.CLS_ComprobanteBAL
            Dim CompInfo As New CLS_ComprobanteInfo
            CompInfo.Id = NumDoc
            CompInfo.ComprobanteBookId = BookId
            CompInfo.FolioSeries = Serie

            CompInfo = comp_bal.GetComprobante(CompInfo)

            Try
                ' The print rule is looked up from the loaded voucher, so a voucher that failed to
                ' load never reaches this step.
                Dim PrintTemplate As CLS_PrintTemplateInfo = comp_bal.GetComprobantePrintRule(CompInfo)
                comp_bal.SendByMail(CompInfo, PrintTemplate)
            Catch ex As Exception
            End Try

            ' Preview runs after sending in its own block, so a mail failure does not prevent the
            ' preview.
            Try
                eFacturasWinForms.CLS_FacturaPreview.ShowPreviewSelector(CompInfo, 0)
            Catch ex As Exception
            End Try
            Return 1

        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Sub PerformAddendaConfigurationClick(ByVal Parent As Form)
        Dim myform As New xFEC700010
        If Not Parent Is Nothing Then
            myform.MdiParent = Parent
            myform.Show()
        Else
            myform.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Series must be configured; otherwise ValidaSeries reports it and nothing opens.
    ''' </summary>
    Public Sub PerformMenuCFDIsEmitidosClick(ByVal Parent As Form)
        If Not ValidaSeries() Then
            Exit Sub
        End If

        Dim myform As New xFEC580010
        If Not Parent Is Nothing Then
            myform.MdiParent = Parent
            myform.Show()
        Else
            myform.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' The client RFC is passed only when it is not Nothing or empty; otherwise the form keeps its
    ''' own default.
    ''' </summary>
    Public Sub PerformMenuComprobantesEmitidosByClientClick(ByVal Parent As Form, ByVal RFCClient As String)
        If Not ValidaSeries() Then
            Exit Sub
        End If

        Dim myform As New xFEC570010
        If Not String.IsNullOrEmpty(RFCClient) Then
            myform.RFCClient = RFCClient
        End If

        If Not Parent Is Nothing Then
            myform.MdiParent = Parent
            myform.Show()
        Else
            myform.ShowDialog()
        End If
    End Sub


    ''' <summary>
    ''' Same behaviour as PerformMenuComprobantesEmitidosByClientClick: same series check, same form
    ''' and same RFC handling.
    ''' </summary>
    Public Sub PerformMenuProdByClientClick(ByVal Parent As Form, ByVal RFCClient As String)
        If Not ValidaSeries() Then
            Exit Sub
        End If

        Dim myform As New xFEC570010
        If Not String.IsNullOrEmpty(RFCClient) Then
            myform.RFCClient = RFCClient
        End If

        If Not Parent Is Nothing Then
            myform.MdiParent = Parent
            myform.Show()
        Else
            myform.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Finds an issued voucher by folio number and previews it. The folio book must exist and
    ''' series must be configured; with an empty Serie, the first row returned for that folio is
    ''' used, otherwise the first row whose FolioSeries equals Serie.
    ''' </summary>
    Public Sub PerformMenu_ComprobantesEmitidosByFolioNumberClick(FolioNumber As Integer, Serie As String)
        Try
            Dim bookFolio As CLS_BookInfo = New CLS_Book().GetBook("eFact_Folios")

            If bookFolio Is Nothing Then
                MessageBox.Show("No tiene configurado @Dalvatix.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Checked after the folio book, so a missing book reports first and the series check
            ' is never reached.
            If ValidaSeries() = False Then
                Exit Sub
            End If

            Dim Comp_bal As New BusinessLayer.CLS_ComprobanteBAL
            Dim dt As DataTable = Comp_bal.GetComprobantesEmitidos_ByFolioNumber(FolioNumber)
            If (Not dt Is Nothing) AndAlso (dt.Rows.Count > 0) Then
                Dim drFactura As DataRow = Nothing
                If Serie = "" Then
                    ' When several series share a folio number, an empty Serie takes whichever of
                    ' them the query returned first.
                    drFactura = dt.Rows(0)
                Else
                    ' An equality filter on FolioSeries, so series A gives FolioSeries='A'; no
                    ' match leaves drFactura Nothing and the message below names both series and
                    ' folio.
                    Dim dr As DataRow() = dt.Select("FolioSeries='" + Serie + "'")
                    If Not dr Is Nothing AndAlso dr.Length > 0 Then
                        drFactura = dr(0)
                    End If
                End If

                If Not drFactura Is Nothing Then
                    ' The previewer receives the whole data row, not a voucher object.
                    Dim invoces_bal As New CLS_Invoices
                    invoces_bal.PrintPreview(drFactura)
                Else
                    MessageBox.Show("No se localizó la Factura para Visualizar: Serie=" + Serie + " Folio=" & FolioNumber, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show("No se localizó la Factura #: " & FolioNumber, "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Same form as PerformMenuComprobantesCanceladosClick, flagged with IsReciboNET before showing
    ''' and without view filters.
    ''' </summary>
    Public Sub PerformMenuRecibosCanceladosClick(ByVal Parent As Form)
        If Not ValidaSeries() Then
            Exit Sub
        End If
        Dim canceladosreciboF As xFEC550010
        canceladosreciboF = New xFEC550010
        canceladosreciboF.IsReciboNET = True

        If Not Parent Is Nothing Then
            canceladosreciboF.MdiParent = Parent
            canceladosreciboF.Show()
        Else
            canceladosreciboF.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' ViewOperation and ViewSeries reach the form on both display paths; empty strings are the
    ''' defaults.
    ''' </summary>
    Public Sub PerformMenuComprobantesCanceladosClick(ByVal Parent As Form, Optional ByVal ViewOperation As String = "", Optional ByVal ViewSeries As String = "")
        If Not ValidaSeries() Then
            Exit Sub
        End If

        Dim myForm As New xFEC550010
        If Not Parent Is Nothing Then
            myForm.MdiParent = Parent
            myForm.ViewOperation = ViewOperation
            myForm.ViewSeries = ViewSeries
            myForm.Show()
        Else
            myForm.ViewOperation = ViewOperation
            myForm.ViewSeries = ViewSeries
            myForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' PerformReceivedInvoices and PerformReceivedInvoices2 open this same form in the same way.
    ''' </summary>
    Public Sub PerformMenuFacturasRecibidasClick(ByVal Parent As Form)
        Dim myForm As New xFEC630013
        If Not Parent Is Nothing Then
            myForm.MdiParent = Parent
            myForm.Show()
        Else
            myForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Series must be configured before the SAT file form opens; otherwise ValidaSeries reports it
    ''' and the call returns.
    ''' </summary>
    Public Sub PerformMenuArchicoSatClick(ByVal Parent As Form)
        If Not ValidaSeries() Then
            Exit Sub
        End If

        If Not VerificaVersion3() Then
        End If

        Dim myForm As New xFEC560010
        If Not Parent Is Nothing Then
            myForm.MdiParent = Parent
            myForm.Show()
        Else
            myForm.ShowDialog()
        End If
    End Sub

    Public Sub PerformInterfaseAlphaClick(ByVal Parent As Form)
        ' A parent makes the form a modeless MDI child; Nothing makes it modal.
        Dim myform As New xFEC600010
        If Not Parent Is Nothing Then
            myform.MdiParent = Parent
            myform.Show()
        Else
            myform.ShowDialog()
        End If
    End Sub
    Public Sub performAsistenteValidanet(ByVal Parent As Form)

        Dim mfrm As New eFacturasWinForms.xFEC670012
        If Not Parent Is Nothing Then
            mfrm.MdiParent = Parent
            mfrm.Show()
        Else
            mfrm.ShowDialog()
        End If

    End Sub

    Public Sub PerformFoliosActivationFileClick(ByVal Parent As Form)
        Dim myForm As New xFEC400010
        If Not Parent Is Nothing Then
            myForm.MdiParent = Parent
            myForm.Show()
        Else
            myForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick the import direction from the names of eCFDDirection, then delegates to
    ''' the overload below with AutoProcess False.
    ''' </summary>
    Public Sub PerformImportCfd(ByVal Parent As Form)


        Dim oForm As New xFrmSimpleComboSelector
        With oForm
            .Text = "eFacturas"
            .InstructionsLabelControl.Text = "Seleccione bajo que esquema desea realizar la importación de documentos."
            .LabelControl.Text = "Dirección:"
            ' Enum.GetNames lists names in value order, and the chosen index is cast straight back
            ' to the enum, so the mapping holds only while the members' values run 0, 1, 2 and so
            ' on without gaps.
            Dim array As String() = [Enum].GetNames(GetType(CLS_ComprobanteInfo.eCFDDirection))
            For Each itemtext As String In array
                .ComboBoxEdit.Properties.Items.Add(itemtext)
            Next

            ' AndAlso skips the index test when the dialog was not confirmed; with OK but nothing
            ' picked the index is -1 and nothing happens.
            If .ShowDialog = Windows.Forms.DialogResult.OK AndAlso
            .ComboBoxEdit.SelectedIndex >= 0 Then

                PerformImportCfd(Parent, CType(.ComboBoxEdit.SelectedIndex, CLS_ComprobanteInfo.eCFDDirection), False)

            End If

        End With
    End Sub

    ''' <summary>
    ''' Opens the import form with the direction fixed by the caller: the direction combo is made
    ''' read-only and the ribbon category is coloured red before the form is shown.
    ''' </summary>
    Public Sub PerformImportCfd(ByVal Parent As Form, ByVal CFDDirection As CLS_ComprobanteInfo.eCFDDirection, Optional ByVal AutoProcess As Boolean = False)
        Dim myForm As New xFEC610010
        myForm.CFDDirection = CFDDirection
        myForm.ImportDirectionComboBoxEdit.Properties.ReadOnly = True
        myForm.RibbonPageGeneral.Category.Color = Drawing.Color.Red

        If Not Parent Is Nothing Then
            myForm.MdiParent = Parent
            myForm.Show()
        Else
            myForm.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Like the overload above, but also hands over AutoProcess and the branch number, which
    ''' defaults to 1 when the caller leaves it out.
    ''' </summary>
    Public Sub PerformImportCfd2(ByVal Parent As Form, ByVal CFDDirection As CLS_ComprobanteInfo.eCFDDirection, Optional ByVal AutoProcess As Boolean = False, Optional ByVal Sucursal As Integer = 1)
        Dim myForm As New xFEC610010
        myForm.CFDDirection = CFDDirection
        myForm.AutoProcess = AutoProcess
        myForm.Sucursal = Sucursal
        myForm.ImportDirectionComboBoxEdit.Properties.ReadOnly = True
        myForm.RibbonPageGeneral.Category.Color = Drawing.Color.Red

        If Not Parent Is Nothing Then
            myForm.MdiParent = Parent
            myForm.Show()
        Else
            myForm.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' AutoProcess arrives as text: exactly 1 turns it on, anything else, such as 0, true or an
    ''' empty string, leaves it off. Only in automatic mode is the direction combo locked and the
    ''' ribbon coloured.
    ''' </summary>
    Public Sub PerformImportCfdII(ByVal Parent As Form, ByVal AutoProcess As String)
        Dim AutoProcess_B As Boolean

        AutoProcess_B = IIf(AutoProcess = "1", True, False)

        Dim myForm As New xFEC610010
        myForm.AutoProcess = AutoProcess_B
        If myForm.AutoProcess Then
            myForm.ImportDirectionComboBoxEdit.Properties.ReadOnly = True
        End If

        If myForm.AutoProcess Then
            myForm.RibbonPageGeneral.Category.Color = Drawing.Color.Red
        End If

        ' Set unconditionally, so a manually run import also starts on received vouchers.
        myForm.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Recibidas

        If Not Parent Is Nothing Then
            myForm.MdiParent = Parent
            myForm.Show()
        Else
            myForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Runs the import in automatic mode for received vouchers; the path and FTP flag are handed
    ''' over as given, with an empty path and FTP off as defaults.
    ''' </summary>
    Public Sub PerformReceiveCFDsClick(Parent As Form, Optional ActivarFTP As Boolean = False, Optional ByVal path As String = "")
        Dim myForm As xFEC610010

        myForm = New xFEC610010
        myForm.AutoProcess = True
        myForm.CFDDirection = CLS_ComprobanteInfo.eCFDDirection.Recibidas
        myForm.Path = path
        myForm.ActivarFTP = ActivarFTP

        If Not Parent Is Nothing Then
            myForm.MdiParent = Parent
            myForm.Show()
        Else
            myForm.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Same form and display as PerformMenuFacturasRecibidasClick and PerformReceivedInvoices2.
    ''' </summary>
    Public Sub PerformReceivedInvoices(Parent As Form)
        Dim myform As New xFEC630013
        If Parent IsNot Nothing Then
            myform.MdiParent = Parent
            myform.Show()
        Else
            myform.ShowDialog()
        End If
    End Sub
    Public Sub PerformReceivedInvoices2(Parent As Form)
        Dim myform As New xFEC630013
        If Parent IsNot Nothing Then
            myform.MdiParent = Parent
            myform.Show()
        Else
            myform.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Checks for configured series inline, with its own message, instead of through ValidaSeries;
    ''' a Nothing list and an empty one both show the message.
    ''' </summary>
    Public Sub PerformPrefacturasFijas(Parent As Form)
        Dim seriebll As New BusinessLayer.CLS_SerieBAL
        Dim listSeries As List(Of CLS_SerieInfo) = seriebll.GetSeries
        If Not listSeries Is Nothing AndAlso listSeries.Count > 0 Then
            Dim myform As New Forms.xFEC840011
            If Parent IsNot Nothing Then
                myform.MdiParent = Parent
                myform.Show()
            Else
                myform.ShowDialog()
            End If

        Else
            MessageBox.Show("No podrá utilizar esta opción hasta que haya configurado series de folios en la configuracion básica.")
        End If


    End Sub

    ''' <summary>
    ''' A parent makes the form a modeless MDI child; Nothing makes it modal.
    ''' </summary>
    Public Sub PerformImportacionPrefacturas(Parent As Form)
        Dim myform As New xFEC640013
        If Parent IsNot Nothing Then
            myform.MdiParent = Parent
            myform.Show()
        Else
            myform.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Opens the same form as the addenda configuration entries;
    ''' PerformReordenarReglasDeImpresionClick below does exactly the same.
    ''' </summary>
    Public Sub PerformReglasDeImpresionClick(Parent As Form)
        Dim myform As New xFEC700010
        If Parent IsNot Nothing Then
            myform.MdiParent = Parent
            myform.Show()
        Else
            myform.ShowDialog()
        End If
    End Sub

    Public Sub PerformReordenarReglasDeImpresionClick(Parent As Form)
        Dim myform As New xFEC700010
        If Parent IsNot Nothing Then
            myform.MdiParent = Parent
            myform.Show()
        Else
            myform.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Same form as PerformMenuFormatoImpresionClick, without the Try around it.
    ''' </summary>
    Public Sub PerformFormatosDeImpresion(Parent As Form)
        Dim myform As New xFEC710011
        If Parent IsNot Nothing Then
            myform.MdiParent = Parent
            myform.Show()
        Else
            myform.ShowDialog()
        End If
    End Sub

    Public Sub PerformSendCFD2Customer(ByVal Parent As Form)
        Try
            Dim myform As New xFEP110010
            If Not Parent Is Nothing Then
                myform.MdiParent = Parent
                myform.Show()
            Else
                myform.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("PerformSendCFD2Customer: {0}", ex.Message))
        End Try
    End Sub

    Public Sub PerformMenuProcesoFacturasRecibidas(ByVal Parent As Form)
        Dim myform As New xFEC720010
        If Not Parent Is Nothing Then
            myform.MdiParent = Parent
            myform.Show()
        Else
            myform.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick one or more series from the series and voucher-type tables, and for each
    ''' picked series verifies its operation book against the per-line tax structure. No selection
    ''' ends silently; the completion message appears only when at least one row came back.
    ''' </summary>
    Public Sub PerformDetailTaxConfiguration(ByVal Parent As Form)
        ' Shared by every pass of the loop and handed to each VerifyBookStruct call; it is not
        ' read afterwards.
        Dim result As Boolean
        Try
            Dim sbalI As New CLS_SerieBAL
            Dim seriestable = sbalI.GetSeriesTable

            Dim tipoBll As New CLS_TipoComprobanteBAL
            Dim tipooperTable As DataTable = tipoBll.GetTiposComprobanteTable
            Dim SeriesResult As DataTable = CLS_Series.SelectOneOrMoreSeries(seriestable, tipooperTable)
            If (Not SeriesResult Is Nothing) AndAlso (SeriesResult.Rows.Count > 0) Then

                For Each dr As DataRow In SeriesResult.Rows
                    ' A DBNull or non-numeric BookId throws here and stops the loop, leaving the
                    ' series already processed as they are.
                    Dim BookId As Integer = CType(dr("BookId"), Integer)

                    Dim ope_Bal As New CLS_OperacionBAL
                    ' The structure is built per book id, so each selected series is checked
                    ' against its own operation book.
                    Dim olddef As CLS_BookStructure = ope_Bal.GetConfigurationIvaEnDetalle(BookId)
                    Dim bp As CLS_Book = New CLS_Book
                    bp.VerifyBookStruct(olddef, result)
                Next

                MessageBox.Show("Proceso terminado correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("PerformSendCFD2Customer: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Confirms with the user, then has VerifyBookStruct create or verify this addenda's book from
    ''' the structure built for the assembly name in the resources. The success message follows
    ''' whenever VerifyBookStruct returns without throwing, since the result flag it fills is not
    ''' read; declining shows an aborted message.
    ''' </summary>
    Public Sub PerformSorianaAddendaConfiguration(ByVal Parent As Form)
        Try
            If MessageBox.Show("¿Crear/verificar el book para generar la addenda de soriana?", _
                              "", _
                              MessageBoxButtons.YesNo, _
                              MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Dim myBookStruct As CLS_BookStructure = _
                    CLS_AddendaSorianaBAL.GetBookStructure(My.Resources.AssemblyName)
                Dim result As Boolean = False
                Dim _bp As New CLS_Book
                _bp.VerifyBookStruct(myBookStruct, result)

                MessageBox.Show("Book addenda de soriana creado/verificado correctamente.",
                                "Información",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            Else
                MessageBox.Show("Proceso fué abortado.")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformSorianaAddendaConfiguration: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same confirm-then-verify sequence as PerformSorianaAddendaConfiguration, with this addenda's
    ''' structure and its own messages.
    ''' </summary>
    Public Sub PerformWalmartAddendaConfiguration(ByVal Parent As Form)
        Try
            If MessageBox.Show("¿Crear/verificar el book para generar la addenda de walmart?", _
                              "", _
                              MessageBoxButtons.YesNo, _
                              MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Dim myBookStruct As CLS_BookStructure = _
                    CLS_AddendaWalmartBAL.GetBookStructure(My.Resources.AssemblyName)
                Dim result As Boolean = False
                Dim _bp As New CLS_Book
                _bp.VerifyBookStruct(myBookStruct, result)

                MessageBox.Show("Book addenda de walmart creado/verificado correctamente.",
                                "Información",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            Else
                MessageBox.Show("Proceso fué abortado.")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformWalmartAddendaConfiguration: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same confirm-then-verify sequence as the addenda methods above; declining shows a cancelled
    ''' message.
    ''' </summary>
    Public Sub PerformOxxoAddendaConfiguration()
        Try
            If MessageBox.Show("¿Crear/verificar el book para generar la addenda de Oxxo?",
                             "",
                             MessageBoxButtons.YesNo,
                             MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Dim myBookStruct As CLS_BookStructure =
                    CLS_AddendaOxxoBAL.GetBookStructure(My.Resources.AssemblyName)
                Dim result As Boolean = False
                Dim _bp As New CLS_Book
                _bp.VerifyBookStruct(myBookStruct, result)

                MessageBox.Show("Book addenda de Oxxo creado/verificado correctamente.",
                                "Información",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            Else
                MessageBox.Show("Proceso fué cancelado.")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformOxxoAddendaConfiguration: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same confirm-then-verify sequence as the addenda methods above, with this addenda's
    ''' structure.
    ''' </summary>
    Public Sub PerformComexAddendaConfiguration()
        Try
            If MessageBox.Show("¿Crear/verificar el book para generar la addenda de Comex?",
                             "",
                             MessageBoxButtons.YesNo,
                             MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Dim myBookStruct As CLS_BookStructure =
                    CLS_AddendaComexBAL.GetBookStructure(My.Resources.AssemblyName)
                Dim result As Boolean = False
                Dim _bp As New CLS_Book
                _bp.VerifyBookStruct(myBookStruct, result)

                MessageBox.Show("Book addenda de Comex creado/verificado correctamente.",
                                "Información",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            Else
                MessageBox.Show("Proceso fué cancelado.")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformComexAddendaConfiguration: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same confirm-then-verify sequence as the addenda methods above, with this addenda's
    ''' structure.
    ''' </summary>
    Public Sub PerformVolkswagenAddendaConfiguration()
        Try
            If MessageBox.Show("¿Crear/verificar el book para generar la addenda de Volkswagen?",
                             "",
                             MessageBoxButtons.YesNo,
                             MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Dim myBookStruct As CLS_BookStructure =
                    CLS_AddendaVolkswagenBAL.GetBookStructure(My.Resources.AssemblyName)
                Dim result As Boolean = False
                Dim _bp As New CLS_Book
                _bp.VerifyBookStruct(myBookStruct, result)

                MessageBox.Show("Book addenda de Volkswagen creado/verificado correctamente.",
                                "Información",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            Else
                MessageBox.Show("Proceso fué cancelado.")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformVolkswagenAddendaConfiguration: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same confirm-then-verify sequence as the addenda methods above; the confirmation uses named
    ''' arguments, with the same effect as the positional form.
    ''' </summary>
    Public Sub PerformSuperNetoAddendaConfiguration()
        Try
            If MessageBox.Show("¿Crear/verificar el book para generar la addenda de Superneto?",
                caption:="",
                Buttons:=MessageBoxButtons.YesNo,
                Icon:=MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Dim myBookStruct As CLS_BookStructure =
                    CLS_AddendaSupernetoBAL.GetBookStructure(My.Resources.AssemblyName)
                Dim result As Boolean = False
                Dim _bp As New CLS_Book
                _bp.VerifyBookStruct(myBookStruct, result)

                MessageBox.Show("Book addenda de Comercios Superneto creado/verificado correctamente.",
                                "Información",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            Else
                MessageBox.Show("Proceso fué cancelado.")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformSuperNetoAddendaConfiguration: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same confirm-then-verify sequence as the addenda methods above, with this addenda's
    ''' structure.
    ''' </summary>
    Public Sub PerformArcelorMittalAddendaConfiguration()
        Try
            If MessageBox.Show("¿Crear/verificar el book para generar la addenda de ArcelorMittal?",
                caption:="",
                Buttons:=MessageBoxButtons.YesNo,
                Icon:=MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Dim myBookStruct As CLS_BookStructure =
                    CLS_AddendaArcelorMittalBAL.GetBookStructure(My.Resources.AssemblyName)
                Dim result As Boolean = False
                Dim _bp As New CLS_Book
                _bp.VerifyBookStruct(myBookStruct, result)

                MessageBox.Show("Book addenda Arcelor Mittal creado/verificado correctamente.",
                                "Información",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            Else
                MessageBox.Show("Proceso fué cancelado.")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformArcelorMittalAddendaConfiguration: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same confirm-then-verify sequence as the addenda methods above, with this addenda's
    ''' structure.
    ''' </summary>
    Public Sub PerformQualitasAddendaConfiguration()
        Try
            If MessageBox.Show("¿Crear/verificar el book para generar la addenda de Qualitas?",
                caption:="",
                Buttons:=MessageBoxButtons.YesNo,
                Icon:=MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Dim myBookStruct As CLS_BookStructure =
                    CLS_AddendaQualitasBAL.GetBookStructure(My.Resources.AssemblyName)
                Dim result As Boolean = False
                Dim _bp As New CLS_Book
                _bp.VerifyBookStruct(myBookStruct, result)

                MessageBox.Show("Book addenda de Qualitas creado/verificado correctamente.",
                                "Información",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            Else
                MessageBox.Show("Proceso fué cancelado.")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformQualitasAddendaConfiguration: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same confirm-then-verify sequence as the addenda methods above, with this addenda's
    ''' structure.
    ''' </summary>
    Public Sub PerformLiverpoolAddendaConfiguration()
        Try
            If MessageBox.Show("¿Crear/verificar el book para generar la addenda de Liverpool?",
                caption:="",
                Buttons:=MessageBoxButtons.YesNo,
                Icon:=MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Dim myBookStruct As CLS_BookStructure =
                    CLS_AddendaLiverpoolBAL.GetBookStructure(My.Resources.AssemblyName)
                Dim result As Boolean = False
                Dim _bp As New CLS_Book
                _bp.VerifyBookStruct(myBookStruct, result)

                MessageBox.Show("Book addenda de Liverpool creado/verificado correctamente.",
                                "Información",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            Else
                MessageBox.Show("Proceso fué cancelado.")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformLiverpoolAddendaConfiguration: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same confirm-then-verify sequence as the addenda methods above, with this addenda's
    ''' structure.
    ''' </summary>
    Public Sub PerformAHMSAAddendaConfiguration()
        Try
            If MessageBox.Show("¿Crear/verificar el book para generar la addenda de AHMSA?",
                caption:="",
                Buttons:=MessageBoxButtons.YesNo,
                Icon:=MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Dim myBookStruct As CLS_BookStructure =
                    CLS_AddendaAHMSABAL.GetBookStructure(My.Resources.AssemblyName)
                Dim result As Boolean = False
                Dim _bp As New CLS_Book
                _bp.VerifyBookStruct(myBookStruct, result)

                MessageBox.Show("Book addenda de Altos Hornos de México creado/verificado correctamente.",
                                "Información",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            Else
                MessageBox.Show("Proceso fué cancelado.")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformAHMSAAddendaConfiguration: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same confirm-then-verify sequence as the addenda methods above, with this addenda's
    ''' structure.
    ''' </summary>
    Public Sub PerformCoppelAddendaConfiguration()
        Try
            If MessageBox.Show("¿Crear/verificar el book para generar la addenda de Coppel?",
                caption:="",
                Buttons:=MessageBoxButtons.YesNo,
                Icon:=MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Dim myBookStruct As CLS_BookStructure =
                    CLS_AddendaCoppelBAL.GetBookStructure(My.Resources.AssemblyName)
                Dim result As Boolean = False
                Dim _bp As New CLS_Book
                _bp.VerifyBookStruct(myBookStruct, result)

                MessageBox.Show("Book addenda de Coppel creado/verificado correctamente.",
                                "Información",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Information)
            Else
                MessageBox.Show("Proceso fué cancelado.")
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformCoppelAddendaConfiguration: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Offers every eAddenda name in a mandatory combo, preselects the first, and routes the
    ''' confirmed choice to the matching confirm-and-verify method above, which asks its own Yes/No
    ''' question in turn.
    ''' </summary>
    Public Sub PerformAddendaConfiguration(ByVal ParentForm As Form)
        Try
            Using myForm As New xFrmSimpleComboSelector
                With myForm
                    .InstructionsLabelControl.Text = "Seleccione la addenda que quiere configurar o verificar"
                    .LabelControl.Text = "Addenda"
                    .IsMandatory = True
                    Dim array As String() = [Enum].GetNames(GetType(CLS_AddendaInfo.eAddenda))
                    Dim strElement As String

                    ' An enum with no members would leave the combo empty, so the dialog is not
                    ' shown at all in that case.
                    If Not array Is Nothing AndAlso array.Length > 0 Then
                        For Each strElement In array
                            .ComboBoxEdit.Properties.Items.Add(strElement)
                        Next
                        ' item por defecto
                        .ComboBoxEdit.SelectedIndex = 0
                        If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                            ' The index is cast straight to eAddenda, so this relies on the
                            ' members' values matching their position in the GetNames list, that
                            ' is 0, 1, 2 and so on.
                            Dim selected As CLS_AddendaInfo.eAddenda = CType(.ComboBoxEdit.SelectedIndex, CLS_AddendaInfo.eAddenda)
                            Select Case selected
                                ' Three members share one method, so choosing any of them verifies
                                ' the same book.
                                Case CLS_AddendaInfo.eAddenda.SorianaCbB, CLS_AddendaInfo.eAddenda.SorianaDeptoCompras, CLS_AddendaInfo.eAddenda.SorianaReceptor
                                    PerformSorianaAddendaConfiguration(ParentForm)

                                Case CLS_AddendaInfo.eAddenda.WalmartStandar
                                    PerformWalmartAddendaConfiguration(ParentForm)

                                Case CLS_AddendaInfo.eAddenda.Oxxo
                                    PerformOxxoAddendaConfiguration()

                                Case CLS_AddendaInfo.eAddenda.Comex
                                    PerformComexAddendaConfiguration()

                                Case CLS_AddendaInfo.eAddenda.Volkswagen
                                    PerformVolkswagenAddendaConfiguration()

                                Case CLS_AddendaInfo.eAddenda.Superneto
                                    PerformSuperNetoAddendaConfiguration()

                                Case CLS_AddendaInfo.eAddenda.Qualitas
                                    PerformQualitasAddendaConfiguration()

                                Case CLS_AddendaInfo.eAddenda.ArcelorMittall
                                    PerformArcelorMittalAddendaConfiguration()

                                Case CLS_AddendaInfo.eAddenda.Coppel
                                    PerformCoppelAddendaConfiguration()

                                Case CLS_AddendaInfo.eAddenda.Liverpool
                                    PerformLiverpoolAddendaConfiguration()

                                Case CLS_AddendaInfo.eAddenda.AHMSA
                                    PerformAHMSAAddendaConfiguration()

                                Case Else
                                    ' A member with no Case of its own shows an empty message box
                                    ' and changes nothing.
                                    MessageBox.Show("")
                            End Select

                        End If
                    End If
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format("PerformAddendaConfiguration: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Runs the maintenance action chosen in the help form by exact match on SelectedFunction; one
    ''' of the keys includes its argument text in parentheses. Unknown keys, and any close other
    ''' than OK, do nothing.
    ''' </summary>
    Public Sub PerformHELP()
        Dim myForm As New xFEC740010
        myForm.ShowDialog()
        If myForm.DialogResult = Windows.Forms.DialogResult.OK Then
            Select Case myForm.SelectedFunction
                Case "ExecuteDalvatixChk"
                    ExecuteDalvatixChk()

                Case "PerformResignCFDsClick(Nothing)"
                    PerformResignCFDsClick(Nothing)

                Case "RestartDalvatixProject"
                    RestartDalvatixProject()

                Case "CleanQRCodes"
                    CleanQRCodes()
                Case Else
            End Select
        End If
    End Sub

    ' -------------------------------------------------------- '
    ' Obtiene un renglon de la tabla como ejemplo o foot print '
    ' -------------------------------------------------------- '
    Private Function GetDemoRow(ByVal Table As DataTable) As DataRow
        Dim dr As DataRow = Nothing
        If Not Table Is Nothing Then
            ' Integer and Decimal columns get the current row count plus one, so a table holding 3
            ' rows fills them with 4.
            Dim NextRow As Integer = Table.Rows.Count + 1
            ' NewRow only builds a row with the table's schema; it is not added to Rows, so the
            ' table itself is unchanged. A Nothing table returns Nothing.
            dr = Table.NewRow
            For Each dc As DataColumn In Table.Columns
                If dc.ColumnName = "FolioNumber" Then MessageBox.Show("Folio")
                ' String columns get their own column name, Boolean columns False and DateTime
                ' columns the current time; columns of any other type keep the column's default
                ' value from NewRow.
                If dc.DataType Is GetType(String) Then dr(dc.ColumnName) = dc.ColumnName
                If dc.DataType Is GetType(Integer) Then dr(dc.ColumnName) = NextRow
                If dc.DataType Is GetType(Decimal) Then dr(dc.ColumnName) = NextRow
                If dc.DataType Is GetType(Boolean) Then dr(dc.ColumnName) = False
                If dc.DataType Is GetType(DateTime) Then dr(dc.ColumnName) = Now
            Next
        End If
        Return dr
    End Function

    Private Sub SerieliazarCompania(ByVal CompaniaInfo As DefaultBooks.CLS_CompaniaInfo)
        Dim sw As New StringWriter
        Dim xmlserial As New Xml.Serialization.XmlSerializer(GetType(DefaultBooks.CLS_CompaniaInfo))
        xmlserial.Serialize(sw, CompaniaInfo)
    End Sub

    ''' <summary>
    ''' Looks up the certificate active on the given date and returns True while its ValidTo date is
    ''' today or later. Missing or expired certificates show a warning and return False; an
    ''' exception shows its message and the function falls through to the Boolean default, False.
    ''' </summary>
    Private Function ValidaCertificado(ByVal InvoiceDate As Date) As Boolean
        Try
            Dim CertificadoBll As New CLS_CertificadoBAL
            Dim CertificadoInfoI = CertificadoBll.GetCertificadoActivo(InvoiceDate)
            If Not CertificadoInfoI Is Nothing Then
                ' Only the date parts are compared, so a certificate that expires today still
                ' passes.
                If CertificadoInfoI.ValidTo.Date >= Now.Date Then

                    ' DateDiff by month counts month boundaries crossed, not elapsed time: from
                    ' the last day of a month to the first day two months later gives 2 and warns
                    ' after about one month, while from the first day of a month to the last day
                    ' two months later also gives 2, close to three months.
                    If DateDiff(DateInterval.Month, Now.Date, CertificadoInfoI.ValidTo) <= 2 Then
                        MessageBox.Show("Le quedan menos de 2 meses de vigencia a su certificado. Considere solicitar y configurar un nuevo certificado.", "Importante", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return True
                    Else
                        Return True
                    End If
                Else
                    MessageBox.Show("Su certificado ha expirado. Favor de configurar nuevo certficado.", "Importnate", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            Else
                MessageBox.Show("No cuenta con ningun certificado activo. Favor de configurar certficado.", "Importante", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show("" + ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' True when at least one series exists; otherwise warns and returns False. On an exception the
    ''' message is shown and the function returns the Boolean default, False, so callers stop in
    ''' that case too.
    ''' </summary>
    Private Function ValidaSeries() As Boolean
        Try
            Dim seriebll As New CLS_SerieBAL
            Dim Listseries As List(Of CLS_SerieInfo) = seriebll.GetSeries
            If Not Listseries Is Nothing AndAlso Listseries.Count > 0 Then
                ValidaSeries = True
            Else
                MessageBox.Show("No cuenta con SERIE/FOLIOS configurados. Configure nueva serie y folios.", "Importante", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ValidaSeries = False
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' False with a message when the general configuration's CFD version is Standar; a missing
    ''' configuration or any other version gives True. An exception shows its message and returns
    ''' the default, False.
    ''' </summary>
    Private Function VerificaVersion3() As Boolean
        Try
            Dim genebal As New CLS_GeneralConfigBAL
            Dim geneInfo As CLS_GeneralConfigInfo = genebal.LoadGeneralConfiguracion
            If Not geneInfo Is Nothing AndAlso geneInfo.CFDVersion = CLS_GeneralConfigInfo.eCFDVersion.Standar Then
                MessageBox.Show("Esta opción no puede ser utilizada para CFDIs", "Importante", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("ValidaVersion3: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Brings five books up to date in a fixed order: voucher types, mail templates, vouchers,
    ''' certificates and operations. A missing book is created and an existing one has its fields
    ''' checked; the vouchers book goes through its own verify call. The first exception stops the
    ''' remaining steps and is shown whatever InteractiveMode is, since that flag governs only the
    ''' success message.
    ''' </summary>
    Public Sub ValidateDataBase(ByVal InteractiveMode As Boolean)

        Try

            Dim TipoCompBll As New CLS_TipoComprobanteBAL
            If Not TipoCompBll.CheckIfBookExists Then
                TipoCompBll.CreateBook()
            Else
                TipoCompBll.CheckFields()
            End If

            Dim mailBll As New CLS_MailTemplateBAL
            If Not mailBll.CheckIfBookExists Then
                mailBll.CreateBook()
            Else
                mailBll.CheckFields()
            End If

            Dim comprobantebookBll As New CLS_ComprobanteBAL
            comprobantebookBll.VerifyComprobanteBook()

            Dim certificadobookBll As New CLS_CertificadoBAL
            If Not certificadobookBll.CheckIfBookExists Then
                certificadobookBll.CreateBook()
            Else
                certificadobookBll.CheckFields()
            End If

            Dim OperationBll As New CLS_OperacionBAL


            If Not OperationBll.CheckIfBookExists Then
                OperationBll.CreateOperacionBook()
            Else
                OperationBll.CheckFields()
                ' Runs after CheckFields and only on an existing operations book; a freshly
                ' created one skips it.
                OperationBll.AlterTableFieldsOperacion()
            End If


            If InteractiveMode Then
                MessageBox.Show("Proceso de verificación terminado correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("ValidateDataBase: {0}", ex.Message))
        End Try

    End Sub

    Public Sub ExecuteNotaRemision()

    End Sub

    ''' <summary>
    ''' After confirmation, verifies the project databases with the global configuration while a
    ''' progress form bound to the project's progress table is on screen, then closes it and reports
    ''' completion.
    ''' </summary>
    Public Sub ExecuteDalvatixChk()
        Dim form As xFrmProgress
        form = Nothing
        Try
            If MessageBox.Show(String.Format("Con este proceso verificará la estructura de las tablas que usa dalvatix. El proceso puede tardar un par de minutos. ¿Confirma que desea ejecutar el proceso de verificación de tablas de Dalvatix?"), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim project As New Chk_Net.BusinessLayer.CLS_Project
                Using myform As New xFrmProgress(project.ProgressTable)
                    ' The bar's maximum is fixed at 11 rather than read from the progress table.
                    myform.ProgressBarControl1.Properties.Maximum = 11
                    myform.Show()
                    ' DoEvents lets the progress form paint before VerifyProjectDatabases blocks
                    ' the UI thread; without it the form could stay blank until the check
                    ' finishes.
                    Application.DoEvents()
                    project.VerifyProjectDatabases([GLOBAL].CONFIG)
                    myform.Close()
                End Using

                ' Reached only when the verification returned without throwing; an exception goes
                ' to the Catch and this message is skipped.
                MessageBox.Show("Proceso de verificación terminado correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("ExecuteDalvatixChk: {0}", ex.Message))
        Finally
            If Not form Is Nothing Then form.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Same sequence as ExecuteDalvatixChk, with the ValidaNET assembly structure object supplying
    ''' the progress table and the work.
    ''' </summary>
    Public Sub ExecuteValidaNETChk()
        Dim form As xFrmProgress
        form = Nothing
        Try
            If MessageBox.Show(String.Format("Con este proceso verificará la estructura de las tablas que usa ValidaNET. El proceso puede tardar un par de minutos. ¿Confirma que desea ejecutar el proceso de verificación de tablas de ValidaNET?"), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim assemblystructure As New BusinessLayer.AssemblyStructures.CLS_ChkValidaNet
                ' Same 11-step progress setup as ExecuteDalvatixChk.
                Using myform As New xFrmProgress(assemblystructure.ProgressTable)
                    myform.ProgressBarControl1.Properties.Maximum = 11
                    myform.Show()
                    ' DoEvents serves the same purpose as in ExecuteDalvatixChk: the form paints
                    ' before the long call starts.
                    Application.DoEvents()
                    assemblystructure.ExecuteAssemblyBookStructure()
                    myform.Close()
                End Using

                MessageBox.Show("Proceso de verificación terminado correctamente.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("ExecuteDalvatixChk: {0}", ex.Message))
        Finally
            If Not form Is Nothing Then form.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Delegates to the CFDI master business class, passing the caller's form along; failures are
    ''' shown with this routine's name.
    ''' </summary>
    Public Sub DescargarCatalogosCfdi33(form As Form)
        Try
            Dim _business As New Business.CLS_CFDIMaster
            _business.DescargarCatalogosCfdi33(form)

        Catch ex As Exception
            MessageBox.Show(String.Format("DescargarCatalogosCfdi33: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Reads a manifest resource of this assembly into a byte array. The name must be the full
    ''' manifest name as embedded; GetManifestResourceStream returns Nothing for an unknown name,
    ''' and what happens then is up to GetStreamAsByteArray. Any exception is written to the console
    ''' and rethrown as a new Exception carrying only the prefixed message, not the original as
    ''' inner exception.
    ''' </summary>
    Public Function LoadEmbeddedFileResource(ByVal ResourceName As String) As Byte()
        Dim _documentbinary As Byte() = Nothing
        Dim msg As String
        Try

            Dim _DocumentStream As IO.Stream = _
                Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(ResourceName)
            _documentbinary = PROCNASA.BusinessLayer.CLS_FileAccess.GetStreamAsByteArray(_DocumentStream)

        Catch ex As Exception
            msg = String.Format("Mod_General.LoadEmbeddedFileResource: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try

        Return _documentbinary
    End Function

    ''' <summary>
    ''' Chains three dialogs: the operation selector with its operation-book part hidden, the
    ''' invoice import form for the chosen series, and the book editor on the imported operation.
    ''' Returns the editor's result; a cancel or zero id at either earlier step, or a caught
    ''' exception, returns DialogResult.None.
    ''' </summary>
    Public Function PerformOpenLantaRelImportForm(ParentForm As Object) As DialogResult
        Try
            Dim BalOper As New CLS_OperacionBAL
            Dim SerieDao As New CLS_SerieDAO


            Using OpForm As New eFacturasWinForms.FC210010
                With OpForm
                    .ShowOperationBook = False

                    ' The If(...) reduces to OperationBook > 0, and AndAlso skips it when the
                    ' selector was not confirmed.
                    If .ShowDialog() = Windows.Forms.DialogResult.OK AndAlso
                        If(.OperationBook > 0, _
                           True, _
                           False) Then

                        Using FacturasForm As New eFacturasWinForms.xFEC130110


                            ' Copied from the closed selector before the import form opens, so the
                            ' import works on the series just chosen.
                            FacturasForm.Serie = .Serie

                            If FacturasForm.ShowDialog() = Windows.Forms.DialogResult.OK _
                            AndAlso FacturasForm.OperationId > 0 Then
                                Using MyOperationForm As New eBook.xEBC110014
                                    With MyOperationForm
                                        .BookId = OpForm.OperationBook
                                        .OnlyOneDocument = True
                                        ' The editor opens on the operation the import form
                                        ' reports, inside the operation book picked in the first
                                        ' dialog.
                                        .DocumentNumber = FacturasForm.OperationId

                                        Return .ShowDialog
                                    End With
                                End Using
                            End If
                        End Using
                    End If

                End With
            End Using

        Catch ex As Exception
            MessageBox.Show(String.Format("PerformOpenLantaRelImportForm: {0}", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Two separate Yes answers are needed before RestartSeries runs; per the warning text, it
    ''' deletes pre-invoices and issued invoices and restarts folios at 1. Any other answer to
    ''' either question leaves everything as it was.
    ''' </summary>
    Public Sub RestartDalvatixProject()
        Try

            If MessageBox.Show(String.Format("CON ESTE PROCESO SUS PREFACTURAS Y FACTURAS EMITIDAS SE ELIMINAN; ADEMÁS SUS FOLIOS COMIENZAN DESDE 1. ¿DESEA CONTINUAR CON EL PROCESO DE REINICIO? {0}{0}ADVERTENCIA: LAS FACTURAS SE ELIMINARÁN POR COMPLETO Y NO PODRÁN RECUPERARSE.", vbCrLf), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                If MessageBox.Show(String.Format("ADVERTENCIA: LAS FACTURAS SE ELIMINARÁN POR COMPLETO Y NO PODRÁN RECUPERARSE.", vbCrLf), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                    Dim sbll As New BusinessLayer.CLS_SerieBAL
                    sbll.RestartSeries()
                    MessageBox.Show("Proyecto de Facturación Electrónica Reiniciado.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("RestartDalvatixProject: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Copies one sales note, found by NUM_DOC, into a new voucher with series NV and the note's
    ''' number as folio, then saves it. Values are read as strings and converted implicitly to each
    ''' property's type, so an unparseable date or amount throws into the Catch.
    ''' </summary>
    Public Sub InsertaNotaComoComprobante(Num_Doc As Integer)

        Try
            If MessageBox.Show(String.Format("CON ESTE PROCESO SU PREFACTURA PASA A SER FACTURA EMITIDA SIN TIMBRAR. ¿DESEA CONTINUAR?", vbCrLf), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                Dim _bll As New CLS_ComprobanteBAL
                Dim _dao As New CLS_ComprobanteDAO
                Dim _dt As New DataTable
                Dim _cfdi As New CLS_ComprobanteInfo

                ' The filter is built by concatenation, so 15 gives NUM_DOC=15; only the first
                ' returned row is used.
                _dt = _bll.GetNotaVenta("NUM_DOC=" & Num_Doc)
                If Not _dt Is Nothing AndAlso _dt.Rows.Count > 0 Then
                    _cfdi.InvoiceDate = _dt.Rows(0)("FECHAVENTA").ToString
                    _cfdi.ReceptorRfc = _dt.Rows(0)("RFC").ToString
                    _cfdi.ReceptorName = _dt.Rows(0)("RAZONSOCIAL").ToString
                    _cfdi.SubTotal = _dt.Rows(0)("SUBTOTAL").ToString
                    _cfdi.Descuento = _dt.Rows(0)("DESCUENTO").ToString
                    _cfdi.Total = _dt.Rows(0)("TOTAL").ToString
                    _cfdi.FolioSeries = "NV"
                    _cfdi.FolioNumber = _dt.Rows(0)("num_doc").ToString

                    _bll.Save(_cfdi)
                End If
                MessageBox.Show("Operación Exitosa", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            MessageBox.Show(String.Format("RestartDalvatixProject: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Loads a voucher by UUID and hands it to PrintAndSendByMail with the print and send flags,
    ''' both on by default. Any exception ends silently, with no message and nothing returned to the
    ''' caller.
    ''' </summary>
    Public Sub VERPDFYEXPORTARFACTURA(ByVal UUID As String, Optional ByRef Print As Boolean = True, Optional ByRef Send As Boolean = True)
        Dim _bll As New CLS_ComprobanteBAL
        Dim _cfdi As New CLS_ComprobanteInfo

        Try
            _cfdi = _bll.GetComprobante(UUID)
            Dim intPrintAndSendByMail = _bll.PrintAndSendByMail(_cfdi, Print, Send)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The Using block disposes the form once its modal session ends.
    ''' </summary>
    Public Sub PerfomInvoicesManagerFrm()
        Using myForm As New xFEC800010
            myForm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Modal with no parent option; disposed when the Using block ends.
    ''' </summary>
    Public Sub PerfomFacturacionFija()
        Using myform As New xFEC640010
            myform.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' After confirmation, empties the QR-code header table and resets its folio counter to 1 in a
    ''' single batch; answering No changes nothing.
    ''' </summary>
    Public Sub CleanQRCodes()
        If MessageBox.Show("Confirma que desea eliminar todos los QRcodes de la tabla?",
                            "Pregunta",
                           MessageBoxButtons.YesNo,
                           MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

            Dim BookBal As New CLS_MAESTRA
            BookBal.ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
            ' The physical table name is resolved from the book key through the system connection
            ' string set just above, not written into the SQL directly.
            Dim tableName As String = BookBal.GetHeaderTableName("eFact_QRCode")

            Dim sttm As New Text.StringBuilder
            'prepara el comando para borrar la tabla
            sttm.AppendFormat("Truncate Table {0} {1};", tableName, vbCrLf)
            'actualiza el contador de la tabla
            sttm.AppendFormat("Update dbConf_Bloq set Fol_Act = 1 where Des_Bloq = '{0}';", "eFact_QRCode")

            ' Both statements run as one batch on the system connection; the success message
            ' appears only when the count the batch reports is above zero, and nothing is shown
            ' otherwise.
            Dim rowsAffected As Integer = SqlHelper.ExecuteNonQuery(sttm.ToString, [GLOBAL].CONFIG.SystemConnectionString)
            If rowsAffected > 0 Then
                MessageBox.Show("se borraron correctamente todos los registros de la tabla de QRcode.")
            End If

        End If
    End Sub

    Public Sub perfromMailTemplateRulers()
        Using form = New xFEC840010
            form.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Opens the withholding follow-up form for the integrator configuration stored under
    ''' eIntegradorRetenciones; an id of 0 means that configuration is missing and only a message is
    ''' shown.
    ''' </summary>
    Public Sub performRetencion()
        Dim intBLL As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_IntegradorConfigBAL
        Dim idConfig As Integer = 0
        Try
            idConfig = intBLL.GetId("eIntegradorRetenciones")
            If idConfig > 0 Then
                Dim form As New eBook.Forms.xEBC860010
                ' Handed to the embedded control before ShowDialog, so the control has the id when
                ' the form loads.
                form.CtrL_SeguimientoEmpresas1.idConfigIntegrador = idConfig
                form.ShowDialog()
            Else
                MessageBox.Show("No ha seleccionado ningún registro.", "", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("ExecuteBarLargeButtonItem_ItemClick: {0}", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Opens a subset view with layout editing turned off. The process list is loaded only when the
    ''' configuration arrived without one. Every failure, including a missing configuration, is
    ''' swallowed and nothing opens.
    ''' </summary>
    Public Sub ShowPagos()
        Dim bll As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
        Try
            Dim subset As CLS_SubsetInfo = bll.GetSubSetConfiguration("RecepcionPagoSubset")
            If subset.Processes Is Nothing Then subset.Processes = bll.GetSubsetProcessList(subset.Id)

            Dim subsetForm As New eBook.Forms.xEBC560012_old(subset.Id)
            subsetForm.AllowEditLayout = False
            subsetForm.Show()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Same as ShowPagos, for the RecepcionPagoRecibidosSubset configuration.
    ''' </summary>
    Public Sub ShowPagosRecibidos()
        Dim bll As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
        Try
            Dim subset As CLS_SubsetInfo = bll.GetSubSetConfiguration("RecepcionPagoRecibidosSubset")
            If subset.Processes Is Nothing Then subset.Processes = bll.GetSubsetProcessList(subset.Id)

            Dim subsetForm As New eBook.Forms.xEBC560012_old(subset.Id)
            subsetForm.AllowEditLayout = False
            subsetForm.Show()
        Catch ex As Exception
        End Try
    End Sub
    ' Vistas de Retenciones
    Public Sub ShowRetencion()
        ' Same pattern as ShowPagos, for the generated withholding view configuration.
        Dim bll As New CoreFoundation.eBook.BusinessLayer.InternalBooks.CLS_SubSet
        Try
            Dim subset As CLS_SubsetInfo = bll.GetSubSetConfiguration("SubSet-RetencionGeneradaView")
            If subset.Processes Is Nothing Then subset.Processes = bll.GetSubsetProcessList(subset.Id)

            Dim subsetForm As New eBook.Forms.xEBC560012_old(subset.Id)
            subsetForm.AllowEditLayout = False
            subsetForm.Show()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' An empty or Nothing id does nothing; any other text must parse as Int32, otherwise
    ''' Int32.Parse throws and, with no handler here, the caller gets the FormatException. The
    ''' parsed id goes to Commit.
    ''' </summary>
    Public Sub timbrarRetencion(ByVal idRet As String)
        Dim idRetInt As Integer = 0
        If Not String.IsNullOrEmpty(idRet) Then
            idRetInt = Int32.Parse(idRet)
            Dim inv As New CLS_InvoicesRetencion()
            inv.Commit(idRetInt)
        End If
    End Sub

    ''' <summary>
    ''' For a positive numeric id, loads the withholding, builds its QR code and saves it as an
    ''' issued-direction QR record, then shows the report. The report is also shown when no
    ''' withholding was found, and no QR record is written then.
    ''' </summary>
    Public Sub VisualizarRetencion(ByVal idRet As String)
        Dim idRetInt As Integer
        If Not String.IsNullOrEmpty(idRet) Then

            idRetInt = Int32.Parse(idRet)
            If idRetInt > 0 Then
                Dim bal As New BusinessLayer.CLS_RetencionesBAL
                Dim retData = bal.GetRetencion(idRetInt)
                If Not retData Is Nothing Then

                    Dim QRbal = New CLS_QRCodeBAL

                    Dim QRInfo = New CLS_QRCodeInfo
                    With QRInfo
                        .ComprobanteBookId = retData.Retenciones.BookId
                        .ComprobanteId = retData.Retenciones.Id
                        .Direction = CLS_ComprobanteInfo.eCFDDirection.Emitidas
                        ' BuildQRCode may give Nothing; the check below then skips the save, and
                        ' the report is still shown.
                        .QRCode = QRbal.BuildQRCode(retData)
                    End With

                    If Not QRInfo.QRCode Is Nothing Then
                        QRbal.Save(QRInfo)
                    End If

                End If

                Dim inv As New CLS_InvoicesRetencion()
                inv.ViewReport(idRetInt)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The id text is passed unchanged; unlike VisualizarRetencion, no numeric parse happens here.
    ''' </summary>
    Public Sub VisualizarXMLRetencion(ByVal idRet As String)
        Dim idRetInt As Integer = 0
        If Not String.IsNullOrEmpty(idRet) Then
            Dim inv As New CLS_InvoicesRetencion()
            inv.ViewXML(idRet)
        End If
    End Sub

    ''' <summary>
    ''' Only an empty or Nothing id is rejected; the text is passed to CancelarRetencion as it is.
    ''' </summary>
    Public Sub CancelarRetencion(ByVal idRet As String)
        Dim idRetInt As Integer = 0
        If Not String.IsNullOrEmpty(idRet) Then
            Dim inv As New CLS_InvoicesRetencion()
            inv.CancelarRetencion(idRet)
        End If
    End Sub

    ''' <summary>
    ''' Only an empty or Nothing id is rejected; the text goes to Export2PDF unchanged.
    ''' </summary>
    Public Sub ExportarPDFRetencion(ByVal idRet As String)
        If Not String.IsNullOrEmpty(idRet) Then
            Dim inv As New CLS_InvoicesRetencion()
            inv.Export2PDF(idRet)
        End If
    End Sub

    ''' <summary>
    ''' Only an empty or Nothing id is rejected; the text goes to Export2XML unchanged.
    ''' </summary>
    Public Sub ExportarXMLRetencion(ByVal idRet As String)
        If Not String.IsNullOrEmpty(idRet) Then
            Dim inv As New CLS_InvoicesRetencion()
            inv.Export2XML(idRet)
        End If
    End Sub

#Region "PAGOS"
    ''' <summary>
    ''' A UUID of * marks a payment that has not been stamped, and viewing its XML is refused with a
    ''' message; otherwise a non-empty id is passed to ViewXML as text.
    ''' </summary>
    Public Sub VisualizarXMLPagos(ByVal idPAG As String, ByVal UUID As String)
        Dim idRetInt As Integer = 0

        If UUID = "*" Then
            MessageBox.Show(String.Format("El Pago Seleccionado no esta Timbrado.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            If Not String.IsNullOrEmpty(idPAG) Then
                Dim inv As New CLS_InvoicesPagos()
                inv.ViewXML(idPAG)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same stamp check as VisualizarXMLPagos; only stamped payments with a non-empty id reach
    ''' Export2XML.
    ''' </summary>
    Public Sub ExportarXMLPagos(ByVal idPAG As String, ByVal UUID As String)
        If UUID = "*" Then
            MessageBox.Show(String.Format("El Pago Seleccionado no esta Timbrado.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            If Not String.IsNullOrEmpty(idPAG) Then
                Dim inv As New CLS_InvoicesPagos()
                inv.Export2XML(idPAG)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refuses unstamped payments and comma-separated lists, since only one payment can be viewed
    ''' at a time; a single id must parse as Int32 and be above zero. 12 opens report 12, 12,13
    ''' shows the warning, and abc throws a FormatException to the caller.
    ''' </summary>
    Public Sub VisualizarPago(ByVal idPAG As String, ByVal UUID As String)
        Dim idint As Integer = 0

        If UUID = "*" Then
            MessageBox.Show(String.Format("El Pago Seleccionado no esta Timbrado.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            If Not String.IsNullOrEmpty(idPAG) Then
                If idPAG.Contains(",") Then
                    MessageBox.Show(String.Format("Se ha seleccionado más de un Pago para visualizar,{0}Debe seleccionar únicamente una factura a visualizar.{0}No se realizará ninguna acción.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    idint = Int32.Parse(idPAG)
                    If idint > 0 Then
                        Dim inv As New CLS_InvoicesPagos()
                        inv.ViewReport(idint)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same stamp check as the other payment actions; the id text goes to Export2PDF unchanged.
    ''' </summary>
    Public Sub ExportarPDFPagos(ByVal idPAG As String, ByVal UUID As String)
        If UUID = "*" Then
            MessageBox.Show(String.Format("El Pago Seleccionado no esta Timbrado.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            If Not String.IsNullOrEmpty(idPAG) Then
                Dim inv As New CLS_InvoicesPagos()
                inv.Export2PDF(idPAG)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stamped payments only; the id text goes to EvioPagoF unchanged.
    ''' </summary>
    Public Sub EnviarPago(ByVal idPAG As String, ByVal UUID As String, ByVal RFC As String)
        If UUID = "*" Then
            MessageBox.Show(String.Format("El Pago Seleccionado no esta Timbrado.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            If Not String.IsNullOrEmpty(idPAG) Then
                Dim inv As New CLS_InvoicesPagos()
                inv.EvioPagoF(idPAG)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The reverse of the other payment actions: only an unstamped payment, UUID *, may be
    ''' suppressed, and a stamped one gets a message instead.
    ''' </summary>
    Public Sub SuprimirPago(ByVal idPAG As String, ByVal UUID As String)
        If Not UUID = "*" Then
            MessageBox.Show(String.Format("Solo se pueden suprimir los pagos que no estan timbrados.", vbCrLf), "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            If Not String.IsNullOrEmpty(idPAG) Then
                Dim inv As New CLS_InvoicesPagos()
                inv.SuprimirPago(idPAG, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' No stamp check here; any non-empty document number goes to CancelarPago with True as the
    ''' second argument.
    ''' </summary>
    Public Sub CancelarPago(ByVal Num_Doc As String, ByVal UUID As String)
        If Not String.IsNullOrEmpty(Num_Doc) Then
            Dim inv As New CLS_InvoicesPagos()
            inv.CancelarPago(Num_Doc, True)
        End If
    End Sub

    ''' <summary>
    ''' Runs when either the document number or the UUID is non-empty; VB's Or evaluates both tests,
    ''' which is harmless here since neither test can throw.
    ''' </summary>
    Public Sub Import2Guartada(ByVal NUM_DOC As String, ByVal UUID As String, Optional ByVal RFC As String = "")
        If Not String.IsNullOrEmpty(NUM_DOC) Or Not String.IsNullOrEmpty(UUID) Then
            Dim inv As New CLS_InvoicesPagos()
            inv.Export2Guardata(NUM_DOC, UUID, RFC)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Exports the PDFs of received vouchers given as a comma-separated list of document numbers.
    ''' The list is validated, matching header rows are copied into a detached table, that table is
    ''' bound to an off-screen grid with every row checked, and the grid's selection goes to
    ''' CLS_Invoices.ExportPDF.
    ''' </summary>
    Public Sub ExportPDF(ByVal NumDocList As String)

        Try

            ' The literal text &NUM_DOC counts as no selection, as do Nothing and an empty string.
            If NumDocList Is Nothing OrElse String.IsNullOrEmpty(NumDocList) OrElse NumDocList = "&NUM_DOC" Then
                MessageBox.Show("No hay factura seleccionada", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Every element must parse as an integer before anything is looked up: 12,15 passes,
            ' while 12,,15 fails on the empty element and nothing is exported. Integer.TryParse
            ' accepts surrounding spaces, so 12, 15 passes too.
            Dim nl() As String = NumDocList.Split(",")
            For Each ele As String In nl
                Dim iNumero As Integer = 0
                If Not Integer.TryParse(ele, iNumero) Then
                    MessageBox.Show("Parametros incorrectos, deben ser números enteros")
                    Exit Sub
                End If
            Next


            If Not nl Is Nothing AndAlso nl.Length > 0 Then

                Dim bkCFDIBll As New CLS_Book
                Dim BookId As Integer = bkCFDIBll.GetId("eFact_ReceivedCFD")
                ' Only an id of exactly 0 is treated as a missing book here.
                If BookId = 0 Then
                    MessageBox.Show(String.Format("No existe el book {0}", "eFact_ReceivedCFD"), _
                                    "Información", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Information)
                    Exit Sub
                End If

                'Crear el datatable, no puede estar relacionado a la tabla de PHSmall
                Dim tableDT As New System.Data.DataTable  ' NO PUEDE SER DATASET
                tableDT.Columns.Add("num_doc")
                tableDT.Columns.Add("BookId")
                tableDT.Columns.Add("FolioSeries")

                ' The original list text goes into an IN filter, so 12,15 becomes num_doc in
                ' (12,15) and only those headers are loaded.
                Dim phBook As New CLS_BookDataset("eFact_ReceivedCFD", _
                                                  String.Format("num_doc in ({0})", NumDocList))

                For indx As Integer = 0 To nl.Length - 1
                    'Determina si el numdoc existe en la tabla de encabezados de la primaria
                    If Not String.IsNullOrEmpty(nl(indx).Trim) Then

                        ' A number with no header row is skipped without a message, so the export
                        ' can cover fewer documents than were requested.
                        Dim HD() As DataRow =
                            phBook.HeaderTable.Select(String.Format("NUM_DOC = {0}", nl(indx).Trim))

                        If Not HD Is Nothing AndAlso HD.Length > 0 Then

                            'crear el renglon para agregar al DataTable
                            Dim drVirtual As DataRow = tableDT.NewRow
                            drVirtual("num_doc") = HD(0)("num_doc")
                            ' The CVE_BLOQ column supplies BookId; num_doc and FolioSeries are
                            ' copied as they are.
                            drVirtual("BookId") = HD(0)("CVE_BLOQ")
                            drVirtual("FolioSeries") = HD(0)("FolioSeries")
                            tableDT.Rows.Add(drVirtual)

                        End If

                    End If
                Next

                'Crea el DS que será asignado a la forma para selección
                Dim grd1 As New GridControl
                Dim grdv1GridView As New GridView
                grd1.ViewCollection.Add(grdv1GridView)

                grd1.MainView = grdv1GridView

                ' The grid never sits on a form, so it has no BindingContext of its own; giving it
                ' one lets the DataSource binding fill the view.
                grd1.BindingContext = New BindingContext

                grd1.DataSource = tableDT

                grdv1GridView.PopulateColumns()
                ' ForceInitialize makes the grid build its view and rows now rather than on first
                ' paint, which an off-screen grid never gets.
                grd1.ForceInitialize()


                Dim GridSelector As New Common.GridCheckMarksSelection(grdv1GridView)
                ' Every row is checked, so every matched document is exported, in the received
                ' direction.
                GridSelector.SelectAll()

                Dim invoices_bal As New eFacturasWinForms.CLS_Invoices
                invoices_bal.ExportPDF(GridSelector, CLS_ComprobanteInfo.eCFDDirection.Recibidas)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Refreshes each supplier's observation with the lists that ListaNegra returns for its RFC. A
    ''' failure for one supplier is skipped so the loop goes on; a failure loading the supplier list
    ''' ends the routine silently.
    ''' </summary>
    Public Sub provlistas()

        Try

            Dim proveedores As New DefaultBooks.CLS_SupplierBAL
            Dim provlista As List(Of DefaultBooks.CLS_SupplierInfo) = proveedores.GetSuppliers
            For Each prov As CLS_SupplierInfo In provlista
                Try
                    proveedores.UpdateObservacion(prov.Id, ListaNegra(prov.RFC))
                Catch ex As Exception

                End Try
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same as provlistas, for clients.
    ''' </summary>
    Public Sub clienlistas()

        Try

            Dim clientes As New DefaultBooks.Client
            Dim clienlista As List(Of DefaultBooks.CLS_ClientInfo) = clientes.GetClients
            For Each clie As CLS_ClientInfo In clienlista
                Try
                    clientes.UpdateObservacion(clie.Id, ListaNegra(clie.RFC))
                Catch ex As Exception

                End Try
            Next

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Activates the license service proxy and joins the list names it returns for the RFC with
    ''' commas; a Nothing or empty result gives an empty string.
    ''' </summary>
    Public Function ListaNegra(ByVal RFC As String) As String
        ListaNegra = ""
        Dim CLS_LicenseServiceProxy As New CoreFoundation.Chk_Net.BusinessLayer.CLS_LicenseServiceProxy
        CLS_LicenseServiceProxy.LicenseServiceActive()
        Dim Listado = CLS_LicenseServiceProxy.ListasRFC(RFC)
        If Not Listado Is Nothing AndAlso Listado.Count > 0 Then
            For Each item As String In Listado
                ' The separator is added before the emptiness check, so empty entries after the
                ' first text still take a slot: A, empty, B gives A,,B. Leading empty entries add
                ' nothing, since the separator depends only on the text built so far: empty, B
                ' gives B.
                ListaNegra += IIf(ListaNegra.Length = 0, "", ",")
                If Not String.IsNullOrEmpty(item) Then
                    ListaNegra += item
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Asks the web-service proxy to reload the blacklist, then writes an information entry to the
    ''' Application event log. The log entry is written only when LoadBlacklist returns without
    ''' throwing, and no handler here catches either call.
    ''' </summary>
    Sub UpdateListaNegra()
        Dim servicio As New mx.com.minetra.www.Service
        servicio.LoadBlacklist()
        PROCNASA.BusinessLayer.CLS_EventLog.WriteToEventLog("Se actualizan listas negras del SAT", "Minetra", EventLogEntryType.Information, "Application")
    End Sub

    ''' <summary>
    ''' Opens the same form as the end of PerformProcesoDeCierreDiario, without the date picker
    ''' before it.
    ''' </summary>
    Public Sub PerfomReconsPref()
        Using myform As New xFEP140010
            myform.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Same checks, in the same order, and same form as PerformMenuPendientesEmitirClick.
    ''' </summary>
    Public Sub PerformMenuAnticiposPendientesEmitirClick(ByVal Parent As Form, Optional ByVal ViewOperation As String = "", Optional ByVal ViewSeries As String = "")
        If ValidaCertificado(Now) = False Then
            Exit Sub
        End If

        If ValidaSeries() = False Then
            Exit Sub
        End If

        Dim myForm As New xFEC500110
        If Not Parent Is Nothing Then
            myForm.MdiParent = Parent
            myForm.ViewOperation = ViewOperation
            myForm.ViewSeries = ViewSeries
            myForm.Show()
        Else
            myForm.ViewOperation = ViewOperation
            myForm.ViewSeries = ViewSeries
            myForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Rethrows any failure wrapped with this routine's name, so the caller has to handle it; the
    ''' original exception is not kept as inner exception.
    ''' </summary>
    Public Sub PerformBitacoraCFDI()
        Try
            Dim myForm As New frmBitacoraCFDI
            myForm.ShowDialog()
        Catch ex As Exception
            Throw New Exception(String.Format("{0}{1}", "PerformBitacoraCFDI: ", ex.Message))
        End Try
    End Sub


    ''' <summary>
    ''' Generates one payment covering several invoices. Folio and Serie are parallel comma lists
    ''' paired by position, so 101,102 with A,B gives A-101 and B-102. Every invoice must resolve to
    ''' a voucher, an operation and a client with an accounting account; the first failure throws
    ''' before any payment is generated, and all errors leave wrapped with this routine's name.
    ''' </summary>
    Public Sub PerformPagarFactura(ByVal Folio As String, ByVal Serie As String)
        Try
            Dim myCliente As New DefaultBooks.Client
            Dim comp_bal As New BusinessLayer.CLS_ComprobanteBAL
            Dim compInfo As New CLS_ComprobanteInfo
            Dim clientInfo As DefaultBooks.CLS_ClientInfo
            Dim filaLista() As String = Folio.Split(",")
            ' Serie needs at least as many entries as Folio; a shorter list throws
            ' IndexOutOfRangeException when the loop reaches the missing position, and that is
            ' wrapped like the other errors.
            Dim filaListaSerie() As String = Serie.Split(",")
            Dim operacionBal As CLS_OperacionBAL
            Dim opeinfo As New CLS_OperacionInfo()
            Dim listaOperaciones As List(Of CLS_OperacionInfo)

            Dim _serieBal As New BusinessLayer.CLS_SerieBAL
            Dim _serieInfo As New CLS_SerieInfo

            Dim myopeinfo As CLS_OperacionInfo = Nothing

            Dim myRecepcionPagosForm As New FC210030

            listaOperaciones = New List(Of CLS_OperacionInfo)

            For indx As Integer = 0 To filaLista.Count - 1
                operacionBal = New CLS_OperacionBAL
                compInfo = comp_bal.GetComprobanteBySerieFolio(filaListaSerie(indx), filaLista(indx))

                If Not compInfo Is Nothing Then

                    _serieInfo = _serieBal.GetSeriesBySerie(filaListaSerie(indx))

                    ' The operation is found through the series looked up by name plus the
                    ' voucher's operation book and id.
                    opeinfo = operacionBal.GetOperacionByComprobante(_serieInfo, compInfo.OperationBookId, compInfo.OperationId)

                    If Not opeinfo Is Nothing Then

                        clientInfo = myCliente.GetClient(opeinfo.Receptor.Rfc)

                        ' A client that cannot be found and one without an accounting account code
                        ' are both rejected with the same message naming the RFC.
                        If clientInfo Is Nothing OrElse String.IsNullOrEmpty(clientInfo.CveCtaContable) Then
                            Throw New Exception(String.Format("El cliente con rfc [{0}] no tiene configurada una cuenta contable.", opeinfo.Receptor.Rfc))
                        Else
                            listaOperaciones.Add(opeinfo)
                        End If

                    Else
                        Throw New Exception(String.Format("No existe la operacion"))
                    End If
                Else
                    Throw New Exception(String.Format("No existe el comprobante"))
                End If

            Next

            ' myopeinfo is passed as Nothing; the Boolean from GenerarPago decides whether the
            ' success message appears, and False shows nothing.
            If myRecepcionPagosForm.GenerarPago(listaOperaciones, myopeinfo) Then
                MessageBox.Show("Pago generado correctamente", _
                                "Mensaje", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            Throw New Exception(String.Format("PerformPagarFactura: {0}", ex.Message))
        End Try
    End Sub


    ''' <summary>
    ''' Shows the parameter table in a form; any error is swallowed, and the Exist flag from the
    ''' lookup is not used here.
    ''' </summary>
    Public Sub PerformParamDalvatix(ByVal Param As String)
        Try
            Using myForm As New xFEC790010
                myForm.SetDataSource(GetParametrosDalvatix(Param, False))
                myForm.ShowDialog()
            End Using

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Rewrites ParametrosDalvatix.xml in the startup folder from the embedded resource on every
    ''' call, reads it into a DataSet and returns its first table. Exist becomes True only when a
    ''' row's trimmed Parameter equals Param exactly, case included, and that row's Description is
    ''' not blank. No return type is declared, so the result is an Object holding the DataTable; any
    ''' failure returns an empty table.
    ''' </summary>
    Public Function GetParametrosDalvatix(ByVal Param As String, ByRef Exist As Boolean)
        Dim Datos_dt As New DataTable
        Exist = False
        Dim pathFile As String = String.Empty

        Try

            ' The file lives next to the executable, so the process needs write access there; a
            ' write failure ends in the empty Catch with an empty table.
            pathFile = String.Format("{0}\{1}", System.Windows.Forms.Application.StartupPath, "ParametrosDalvatix.xml")

            'verificar la existencia del archivo ParametrosDalvatix.xml
            If Not File.Exists(pathFile) Then
                ' Both branches end with the same file written from the resource, so local edits
                ' to it never survive a call.
                Dim sw As New StreamWriter(pathFile)
                sw.Write(My.Resources.ParametrosDalvatix)
                sw.Close()
            Else
                'eliminar el viejo archivo xml
                File.Delete(pathFile)

                'Clona el archivo ParametrosDalvatix.xml para insertar nuevas config
                Dim sw As New StreamWriter(pathFile)
                sw.Write(My.Resources.ParametrosDalvatix)
                sw.Close()
            End If


            Dim dsParam As New DataSet
            dsParam.ReadXml(pathFile)

            If Not dsParam Is Nothing AndAlso dsParam.Tables.Count > 0 Then
                Datos_dt = dsParam.Tables(0)

                For Each drParam As DataRow In Datos_dt.Rows
                    ' Only the row side is trimmed; Param is compared as given, so a Param with a
                    ' trailing space never matches.
                    If Param.Equals((drParam("Parameter").ToString.Trim)) Then
                        If Not String.IsNullOrEmpty((drParam("Description").ToString.Trim)) Then
                            Exist = True
                            Exit For
                        End If

                    End If
                Next

                'Existe el parametro solicitado
                If Datos_dt.Rows.Count > 0 Then
                    ' The whole table is returned, not just the matching row, whether Exist was
                    ' set or not.
                    Return Datos_dt
                End If
            Else
                ' Caught by the Catch just below, so a file with no tables also ends in an empty
                ' table and no message.
                Throw New Exception("El archivo ParametrosGuardata.xml no tiene registros.")
            End If
        Catch ex As Exception

        End Try
        Return Datos_dt
    End Function

    ''' <summary>
    ''' Gives the grid of a form back the layout (columns' order, visibility, width and grouping)
    ''' that SaveDevexpressLayout kept for that form and view; nothing when none was kept.
    ''' </summary>
    Public Sub RestoreDevexpressLayout(ByVal Form As Form, ByVal View As GridView)
        Dim LayoutFile As String = GetDevexpressLayoutFile(Form, View)
        ' Without a saved file the view keeps its current layout.
        If File.Exists(LayoutFile) Then View.RestoreLayoutFromXml(LayoutFile)
    End Sub

    ''' <summary>
    ''' Keeps the layout of a form's grid, one file per form and view in the user's data folder.
    ''' </summary>
    Public Sub SaveDevexpressLayout(ByVal Form As Form, ByVal View As GridView)
        View.SaveLayoutToXml(GetDevexpressLayoutFile(Form, View))
    End Sub

    ''' <summary>
    ''' Builds the path from the form's Name and the view's Name, so a form named frmA with view
    ''' gridView1 gives frmA.gridView1.xml in Application.UserAppDataPath. That folder includes the
    ''' product version, so a new version starts without saved layouts, and same-named views on
    ''' same-named forms share one file.
    ''' </summary>
    Private Function GetDevexpressLayoutFile(ByVal Form As Form, ByVal View As GridView) As String
        Return Path.Combine(Application.UserAppDataPath, String.Format("{0}.{1}.xml", Form.Name, View.Name))
    End Function

    Public Sub PerformPagosMultiples()
        Try

        Catch ex As Exception
            Throw New Exception(String.Format("PerformPagosMultiples: {0}", ex.Message))
        End Try
    End Sub

End Module
