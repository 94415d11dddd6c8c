' Gathers XML voucher files into an in-memory table, checks each one against an XSD schema, and
' imports the checked rows through CLS_ComprobanteBAL. On load the form builds dtCFDin, binds it
' to GridControl1 and, when the file is missing, writes the embedded Amece.xsd to the temp
' directory as the default schema. The file and folder buttons add rows by full path and skip
' paths already in the table. Validation sets each row's IsValid and result, keeps the validator's
' notes as a column error that the hyperlink shows, enables Save and sets up the check-mark
' selector; Save then imports the selected rows with the chosen direction and the caller's
' Sucursal.
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.Funciones
Imports System.IO
Imports System.Reflection

Public Class xFEC610010

    ''' <summary>
    ''' Backing table of the grid, one row per distinct file path; it stays Nothing if CrateTableTmp
    ''' fails.
    ''' </summary>
    Private dtCFDin As DataTable
    ''' <summary>
    ''' Created on the first successful validation and reused after that; Save does nothing while it
    ''' is Nothing.
    ''' </summary>
    Private TempGridCheckMarksSelection As MINETRA.WinForms.Common.GridCheckMarksSelection

#Region "Caller settings"

    ''' <summary>
    ''' Set by the callers before Show: the import direction (index of the "Importar En" item that
    ''' the screen selects), whether it processes on its own, the folder to read and whether through
    ''' FTP, and the branch the vouchers are imported for (none when 0).
    ''' </summary>
    Public Property CFDDirection As CLS_ComprobanteInfo.eCFDDirection
    Public Property Sucursal As Integer
    Public Property AutoProcess As Boolean
    Public Property Path As String = ""
    Public Property ActivarFTP As Boolean

    ''' <summary>
    ''' The direction editor and the general page as the callers reach them: the editor's
    ''' Properties are the "Importar En" combo's (ReadOnly locks it); this screen has bars, not a
    ''' ribbon, so the page only keeps the colour of its category.
    ''' </summary>
    Public ReadOnly Property ImportDirectionComboBoxEdit As New DirectionEdit
    Public ReadOnly Property RibbonPageGeneral As New DevExpress.XtraBars.Ribbon.RibbonPage

    Public Class DirectionEdit
        Public Property Properties As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    End Class

    Public Sub New()
        InitializeComponent()
        ' Points the public wrapper at the form's own repository item, so callers who change its
        ' Properties act on the same Items that InitData and Save use to map text to a direction.
        ImportDirectionComboBoxEdit.Properties = ImportInRepositoryItemComboBox
        ' The category is created inline and not stored; its only job here is to take
        ' RibbonPageGeneral into its Pages.
        Call New DevExpress.XtraBars.Ribbon.RibbonPageCategory().Pages.AddRange({RibbonPageGeneral})
    End Sub

#End Region

#Region "Form Events"

    ''' <summary>
    ''' The order matters: the table must exist before InitData binds it, and Save stays disabled
    ''' until a validation pass has run.
    ''' </summary>
    Private Sub xFEC610010_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            sbpForm.Caption = Me.Name.ToUpper
            sbpVersion.Caption = String.Format("v{0}", My.Application.Info.Version.ToString)
            bbtnSave.Enabled = False
            sbpMessages.Caption = ""
            sbpProgress.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            CrateTableTmp()
            CreateImageColumn()
            InitData()
        Catch ex As Exception
            MessageBox.Show(String.Format("xFEC610010_Load : {0}", ex.Message))
        End Try
    End Sub
#End Region


#Region "Bar Events"

    Private Sub bbtnFile_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnFile.ItemClick
        Try
            Dim ofd As New OpenFileDialog
            ofd.Filter = "*.xml|*.xml"
            If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim cfdfilename As String = ofd.FileName
                ' Single quotes are doubled for the DataTable filter syntax, e.g. C:\x\O'Brien.xml
                ' becomes CfdFileName='C:\x\O''Brien.xml'; an existing match means the file is
                ' already listed.
                Dim filterExpression As String = String.Format("{0}='{1}'", "CfdFileName", cfdfilename.Replace("'", "''"))
                Dim cfdFiles() As DataRow = dtCFDin.Select(filterExpression)
                If (Not cfdFiles Is Nothing AndAlso cfdFiles.Length = 0) Then
                    Dim dr As DataRow = dtCFDin.NewRow
                    dr("CfdFileName") = cfdfilename
                    dtCFDin.Rows.Add(dr)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("bbtnFile_ItemClick : {0}", ex.Message))
        End Try
    End Sub

    Private Sub bbtnFolder_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnFolder.ItemClick
        Try
            Dim fbd As New FolderBrowserDialog
            fbd.ShowNewFolderButton = False
            If fbd.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Only the chosen folder itself is searched, not its subfolders; each path goes
                ' through the same duplicate check as a single file.
                Dim files() As String = IO.Directory.GetFiles(fbd.SelectedPath, "*.xml")
                For Each cfdfilename As String In files
                    Dim filterExpression As String = String.Format("{0}='{1}'", "CfdFileName", cfdfilename.Replace("'", "''"))
                    Dim cfdFiles() As DataRow = dtCFDin.Select(filterExpression)
                    If (Not cfdFiles Is Nothing AndAlso cfdFiles.Length = 0) Then
                        Dim dr As DataRow = dtCFDin.NewRow
                        dr("CfdFileName") = cfdfilename
                        dtCFDin.Rows.Add(dr)
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("bbtnFolder_ItemClick : " & ex.Message)
        End Try
    End Sub

    Private Sub bbtnValidate_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnValidate.ItemClick
        Try
            Dim dt As DataTable = Me.GridControl1.DataSource
            If (Not dt Is Nothing AndAlso dt.Rows.Count > 0) Then
                Dim objCFD As New CLS_ComprobanteBAL
                If Not String.IsNullOrEmpty(XSDFilenameBarEditItem.EditValue) AndAlso _
                    IO.File.Exists(XSDFilenameBarEditItem.EditValue) Then
                    Dim observaciones As String
                    Dim IsValid As Boolean
                    Dim CfdFileName As String
                    ' Row handles 0 to RowCount-1 follow the view's current order, so the results
                    ' land on the rows the user sees.
                    For I As Integer = 0 To GridView1.RowCount - 1
                        observaciones = String.Empty
                        CfdFileName = GridView1.GetRowCellValue(I, GridColumnFileName).ToString
                        IsValid = objCFD.IsCFDXmlValid(XSDFilenameBarEditItem.EditValue, CfdFileName, observaciones)
                        If (IsValid) Then
                            GridView1.SetRowCellValue(I, GridColumnIsValid, 1)
                            GridView1.SetRowCellValue(I, GridColumnResult, "")
                            ' Clearing the column error stops the hyperlink handler from showing
                            ' notes left by an earlier failed run.
                            GridView1.GetDataRow(I).SetColumnError(Me.GridColumnResult.FieldName, "")
                        Else
                            GridView1.SetRowCellValue(I, GridColumnIsValid, 0)
                            GridView1.SetRowCellValue(I, GridColumnResult, "Error")
                            ' The validator's notes go into the row's column error;
                            ' RepositoryItemHyperLinkEdit1_OpenLink reads them back when the user
                            ' clicks the result.
                            GridView1.GetDataRow(I).SetColumnError(Me.GridColumnResult.FieldName, observaciones)
                        End If
                        ' Lets the grid repaint between files, since validation runs on the UI
                        ' thread.
                        Application.DoEvents()
                    Next
                    ' Save is enabled even when some files failed; which rows get imported depends
                    ' only on the check marks.
                    bbtnSave.Enabled = True
                    'inicializa selector de checks            
                    If TempGridCheckMarksSelection Is Nothing Then
                        TempGridCheckMarksSelection = New MINETRA.WinForms.Common.GridCheckMarksSelection(GridView1)
                    End If
                    Application.DoEvents()
                Else
                    MessageBox.Show("Debe indicar un archivo xsd válido para poder ealizar la validación de los comprobantes.")
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("bbtnValidate_ItemClick: {0}", ex.Message))
        End Try
    End Sub

    Private Sub bbtnSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnSave.ItemClick
        Try
            If Not TempGridCheckMarksSelection Is Nothing AndAlso TempGridCheckMarksSelection.SelectedCount > 0 Then
                If MessageBox.Show(String.Format("¿Confirma que desea importar los {0} CFDs seleccionados?", TempGridCheckMarksSelection.SelectedCount), "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                    Dim CfdFileName As String, xmlstring As String
                    For i As Integer = 0 To TempGridCheckMarksSelection.SelectedCount - 1
                        ' The selector returns the bound row as a DataRowView; the path is read
                        ' from its CfdFileName column.
                        CfdFileName = TryCast(TempGridCheckMarksSelection.GetSelectedRow(i), DataRowView)("CfdFileName").ToString.Trim
                        xmlstring = CLS_Xml.GetXMLString(CfdFileName, "")
                        Dim objCfd As New CLS_ComprobanteBAL
                        ' The direction is the index of the chosen text within the combo's Items,
                        ' cast to the enum; for example, choosing the first item gives direction
                        ' 0. IsValid is not checked here.
                        objCfd.ImportCFD(xmlstring, CType(ImportInRepositoryItemComboBox.Items.IndexOf(ImportInBarEditItem.EditValue), CLS_ComprobanteInfo.eCFDDirection), Sucursal)
                    Next
                    MessageBox.Show("Certificados importados correctamente.")

                End If

            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("bbtnSave_ItemClick: {0}", ex.Message))
        End Try
    End Sub

    Private Sub bbtnSalir_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnSalir.ItemClick
        Me.Close()
    End Sub
#End Region

#Region "Edit Events"

    Private Sub XsdFilenameRepositoryItemButtonEdit_ButtonClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles XsdFilenameRepositoryItemButtonEdit.ButtonClick
        Try
            OpenFileDialog(XSDFilenameBarEditItem, "*.xsd")
        Catch ex As Exception
            MessageBox.Show(String.Format("XsdFilenameRepositoryItemButtonEdit_ButtonClick: {0}", ex.Message))
        End Try

    End Sub

#End Region

#Region "Methods"


    ''' <summary>
    ''' Binds the grid, then sets up the default schema and the import direction; it expects
    ''' CrateTableTmp to have run first.
    ''' </summary>
    Private Sub InitData()

        Try
            GridControl1.DataSource = dtCFDin
            Dim filename As String = "Amece.xsd"
            Dim xsdFilepath As String = String.Format("{0}{1}", mod_path_(MOD_General.gSystemConfig.TempDirectory), filename)

            ' The schema is extracted only once; later loads reuse whatever file already sits at
            ' that path.
            If (Not File.Exists(xsdFilepath)) Then
                '1. Crear directorio de archivos temporales

                If (Not Directory.Exists(MOD_General.gSystemConfig.TempDirectory)) Then
                    Directory.CreateDirectory(MOD_General.gSystemConfig.TempDirectory)
                End If

                '2. Importar archivo a directorio Temp
                Dim ResourceNamespace As String = Me.GetType().Namespace
                ' The schema is an embedded resource named after this form's namespace, e.g.
                ' "LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms.Amece.xsd".
                Dim content As Byte() = ModGlobal.LoadEmbeddedFileResource(String.Format("{0}.{1}", ResourceNamespace, filename))

                CLS_FileAccess.WriteFile(xsdFilepath, content)

            End If

            ' This is only the default; the button on the XSD editor can replace it with any file
            ' the user picks.
            XSDFilenameBarEditItem.EditValue = xsdFilepath

            ' The item of the caller's direction is the import target; the first one, "Facturas
            ' Emitidas", by default.
            ImportInBarEditItem.EditValue = ImportInRepositoryItemComboBox.Items(CFDDirection).ToString

        Catch ex As Exception
            MessageBox.Show(String.Format("InitData : {0}", ex.Message))
        End Try
    End Sub


    ''' <summary>
    ''' NUM_DOC numbers rows automatically from the default seed; IsValid and ResultMessage stay
    ''' empty until validation fills them.
    ''' </summary>
    Private Sub CrateTableTmp()
        Try
            Dim dt As New DataTable("CFDs")
            Dim dc As DataColumn

            dc = New DataColumn("NUM_DOC", GetType(Integer))
            dc.AutoIncrement = True
            dt.Columns.Add(dc)

            dc = New DataColumn("CfdFileName", GetType(String))
            dt.Columns.Add(dc)

            dc = New DataColumn("RptFileName", GetType(String))
            dt.Columns.Add(dc)

            dc = New DataColumn("IsValid", GetType(Boolean))
            dt.Columns.Add(dc)

            dc = New DataColumn("ResultMessage", GetType(String))
            dt.Columns.Add(dc)

            ' The field is assigned only after every column is added, so a failure leaves it
            ' Nothing rather than half-built.
            dtCFDin = dt

        Catch ex As Exception
            MessageBox.Show(String.Format("CrateTableTmp : {0}", ex.Message))
        End Try
    End Sub

    Private Sub CreateImageColumn()

        ' UserDefined check style makes the editor draw the three pictures below instead of a
        ' standard check box, so IsValid shows as a mark or an error icon.
        Dim CheckEdit = TryCast(GridControl1.RepositoryItems.Add("CheckEdit"), DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)

        CheckEdit.PictureChecked = My.Resources.Check
        CheckEdit.PictureUnchecked = My.Resources.Error1
        CheckEdit.PictureGrayed = My.Resources.Disable
        CheckEdit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
        With GridView1.Columns("IsValid")
            .ColumnEdit = CheckEdit
            .Caption &= ""
        End With

    End Sub


    ''' <summary>
    ''' Sender is late-bound, so any object with a writable EditValue can be passed; if the dialog
    ''' is cancelled, FileName stays empty and the current value is kept.
    ''' </summary>
    Private Sub OpenFileDialog(ByVal Sender As Object, ByVal Extension As String)
        Dim fileDialog As New OpenFileDialog
        With fileDialog
            .DefaultExt = Extension
            .Filter = String.Format("({0})|{0}", Extension)
            .Title = "Selecciona un archivo"
            .ShowDialog()
            If Not String.IsNullOrEmpty(.FileName) Then
                Sender.EditValue = .FileName
            End If
        End With
    End Sub


#End Region

    Private Sub RepositoryItemHyperLinkEdit1_OpenLink(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles RepositoryItemHyperLinkEdit1.OpenLink
        ' The focused data source index is turned back into a row handle so GetDataRow reads the
        ' row the user clicked.
        Dim rowHandle As Integer = GridView1.GetRowHandle(GridView1.GetFocusedDataSourceRowIndex())
        Dim mensaje As String = GridView1.GetDataRow(rowHandle).GetColumnError(GridColumnResult.FieldName)
        ' Rows that passed validation carry an empty error, so clicking them shows nothing.
        If Not String.IsNullOrEmpty(mensaje) Then
            MessageBox.Show(mensaje)
        End If
    End Sub


End Class
