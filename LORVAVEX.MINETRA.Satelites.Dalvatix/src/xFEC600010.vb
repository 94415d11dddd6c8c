' Hosts a window that starts the invoicing worker thread, logs progress messages into a grid and
' minimizes to the system tray. The start button launches the thread held in m_FACTURACION and
' then disables itself. The grid is bound to a DataView over dtMENSAJES, and its status columns
' are drawn as picture check boxes. The tray icon appears on minimize and is hidden again on
' restore or disposal.
Imports System.Threading

Imports LORVAVEX.MINETRA.Satelites.Dalvatix.MINETRA
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.Interfase

Public Class xFEC600010

#Region " Member_Variables "

    ''' <summary>
    ''' Worker thread for the invoicing run; Start is called only when it is set and not in the
    ''' Running state.
    ''' </summary>
    Private m_FACTURACION As Thread

    Private m_InterfaseBAL As CLS_InterfaseBAL

#End Region

    Public Sub New()
        InitializeComponent()
        AddHandler Me.Load, AddressOf xFEC600010_Load
    End Sub

#Region " Eventos_Corporativos "

#End Region

#Region " Interfase_Facturacion "

    Private Sub xFEC600010_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClass.Disposed
        Me.NotifyIcon1.Visible = False
    End Sub

    Private Sub bbtnIniciar_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnIniciar.ItemClick
        Try
            SetNewMensaje("Iniciando subproceso de Facturación.")

            ' Start is attempted only when a thread object exists; any exception, including one
            ' raised by Start, is shown in a message box.
            If Me.m_FACTURACION IsNot Nothing Then
                If Me.m_FACTURACION.ThreadState <> Threading.ThreadState.Running Then
                    Me.m_FACTURACION.Start()
                End If
            End If
            ' Disabling the button after the attempt keeps further clicks from reaching Start on
            ' the same thread.
            Me.bbtnIniciar.Enabled = False
        Catch ex As Exception
            MessageBox.Show("" & ex.Message)
        End Try
    End Sub

    Private Sub bbtnDetener_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnDetener.ItemClick

    End Sub

    Private Sub bbtnSalir_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbtnSalir.ItemClick
        ' Disposing the form raises Disposed, which hides the tray icon.
        Me.Dispose(True)
    End Sub

    Private Sub SetDataGridViewStyle()

        ' The message table is prepared before the grid is bound to a view over dtMENSAJES.
        InitMessageLogTable()

        CreateImageColumn()

        Dim myDV As New DataView(dtMENSAJES)

        Me.GridControl1.DataSource = myDV

    End Sub

    Private Sub CreateImageColumn()
        ' Guardado, CFD and Impreso share this one editor, so they show the same check image;
        ' Error gets its own editor with the warning image.
        Dim chkCol As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit = _
           TryCast(Me.GridControl1.RepositoryItems.Add("CheckEdit"), DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)

        Dim chkError As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit = _
            TryCast(Me.GridControl1.RepositoryItems.Add("CheckEdit"), DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit)

        chkCol.PictureChecked = My.Resources.Check
        chkCol.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        ' Columns are looked up by field name, so each must already exist in GridView1 or aCol is
        ' Nothing.
        Dim aCol As DevExpress.XtraGrid.Columns.GridColumn = GridView1.Columns.Item("Guardado")
        aCol.ColumnEdit = chkCol
        aCol.Caption &= ""

        chkCol.PictureChecked = My.Resources.Check
        chkCol.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        aCol = GridView1.Columns.Item("CFD")
        aCol.ColumnEdit = chkCol
        aCol.Caption &= ""

        chkCol.PictureChecked = My.Resources.Check
        chkCol.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        aCol = GridView1.Columns.Item("Impreso")
        aCol.ColumnEdit = chkCol
        aCol.Caption &= ""

        chkError.PictureChecked = My.Resources.Warning
        chkError.CheckStyle = CType(16, DevExpress.XtraEditors.Controls.CheckStyles)
        aCol = GridView1.Columns.Item("Error")
        aCol.ColumnEdit = chkError
        aCol.Caption &= ""
    End Sub

    Private Sub xFEC600010_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' Only a minimize shows the tray icon; other size changes leave it unchanged.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.NotifyIcon1.Visible = True
        End If
    End Sub

    Private Sub NotifyIcon1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon1.DoubleClick
        ' Restoring the window hides the icon again, reversing what the minimize handler did.
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.NotifyIcon1.Visible = False
    End Sub
#End Region

End Class
