' Handles construction of the subset form, its public settings and the checks made when it closes.
' Both constructors create m_SubsetBAL, and the SubSetId setter relies on it to reload m_Subset
' from the configuration. On closing, the grid layout may be saved first, under a key built from
' the form name and subset id. Then, if the subset allows grid editing, pending DataTable changes
' trigger a warning. Status messages track each step and are cleared at the end.
Imports System.Windows
Imports Minetra.BI.Dominio
Imports Minetra.Contabilidad.Dominio
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Security
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports SpreadsheetGear

Imports DevExpress.XtraReports
Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraBars
Imports DevExpress.XtraReports.UI
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Reports
Imports DevExpress.XtraPrintingLinks
Imports LORVAVEX.MINETRA.WinForms.Common.Classes
Imports LORVAVEX.MINETRA.WinForms.eBook.Models
Imports DevExpress.Dashboard
Imports System.Runtime.InteropServices
Imports LORVAVEX.MINETRA.WinForms.eBook.Views.BookControls
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Filters
Imports LORVAVEX.MINETRA.WinForms.eBook.Classes
Imports DevExpress.DataProcessing
Imports LORVAVEX.MINETRA.WinForms.eBook.Services
Imports DevExpress.XtraEditors.Mask
Imports LORVAVEX.MINETRA.WinForms.eBook.Exceptions
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.Enumeraciones

Namespace eBook.Forms
Partial Public Class xEBC560012_old
    Inherits eBookGeneralRibbonForm

    Public WithEvents GeneralBarManager As DevExpress.XtraBars.BarManager
    Public WithEvents LargeImageCollection As DevExpress.Utils.ImageCollection

    Public Property SubSetId As Integer
        Get
            Return m_SubSetId
        End Get
        Set(value As Integer)
            m_SubSetId = value

            ' Assigning an id replaces m_Subset with the configuration fetched for it, discarding
            ' any SubSet set earlier; unlike the constructor, no check for an id above zero is
            ' made here.
            m_Subset = m_SubsetBAL.GetSubSetConfiguration(m_SubSetId)
        End Set
    End Property

    Public Property SubSet As CLS_SubsetInfo
        Get
            Return m_Subset
        End Get
        Set(value As CLS_SubsetInfo)
            ' Only m_Subset changes here; m_SubSetId keeps its old value, so the two can disagree.
            m_Subset = value
        End Set
    End Property

    Public Property FilterParameters() As Hashtable
        Get
            Return m_FilterParameters
        End Get
        Set(value As Hashtable)
            m_FilterParameters = value
        End Set
    End Property

    Public Property AllowEditLayout As Boolean
        Get
            Return m_AllowEditLayout
        End Get
        Set(value As Boolean)
            m_AllowEditLayout = value
        End Set
    End Property

    Public Property SessionId As Integer

    Public Property TipoFirma As Integer
        Get
            Return m_TipoFirma
        End Get
        Set(value As Integer)
            m_TipoFirma = value
        End Set
    End Property

    Public Property CicloFirmasInfo As CLS_CicloDeFirmasInfo
        Get
            Return m_CicloFirmasInfo
        End Get
        Set(value As CLS_CicloDeFirmasInfo)
            m_CicloFirmasInfo = value
        End Set
    End Property

    Public Property GrupoFirmanteId As Integer
        Get
            Return m_GrupoFirmanteId
        End Get
        Set(value As Integer)
            m_GrupoFirmanteId = value
        End Set
    End Property

    Public Sub New(ByVal SubSetId As Integer)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        m_SubSetId = SubSetId
        m_SubsetBAL = New CLS_SubSet

        ' An id of zero or below skips loading and leaves m_Subset Nothing until SubSet or
        ' SubSetId is assigned, yet the closing handler reads SubSet.Id and
        ' m_Subset.AllowEditOnGrid.
        If m_SubSetId > 0 Then
            m_Subset = m_SubsetBAL.GetSubSetConfiguration(m_SubSetId)
        End If

    End Sub

    Public Sub New(ByVal SubSet As CLS_SubsetInfo)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        m_SubsetBAL = New CLS_SubSet
        ' This constructor leaves m_SubSetId at its default of zero.
        m_Subset = SubSet

    End Sub

    Private Sub EC560012_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim dtDataSource As DataTable
        Dim dtDataSourceChanges As DataTable

        If m_AllowEditLayout Then
            SetProgramMessage("Guardando los cambios en el layout...")
            Dim xtraGridControl As New CLS_xtraGridControl
            ' The key joins the form's Name and the subset Id, so a form named xEBC560012_old
            ' showing subset 7 stores its layout under xEBC560012_old_7.
            xtraGridControl.SaveDevexpressLayout(String.Format("{0}_{1}", Name, SubSet.Id), SubSetGridView)
        End If

        'validamos si hay cambios en el grid y no se hizo click sobre el botón de actualizar para guardar los cambios
        SetProgramMessage("Validamos que no haya cambios por guardar...")
        dtDataSource = SubsetGridControl.DataSource
        ' A missing or empty data source skips the unsaved-changes check entirely.
        If Not dtDataSource Is Nothing AndAlso dtDataSource.Rows.Count > 0 Then
            If m_Subset.AllowEditOnGrid Then
                ' GetChanges returns Nothing when no row was added, modified or deleted since
                ' changes were last accepted.
                dtDataSourceChanges = dtDataSource.GetChanges()
                If dtDataSourceChanges IsNot Nothing AndAlso dtDataSourceChanges.Rows.Count > 0 Then
                    If MessageBox.Show("Existen cambios sin guardar, ¿Desea abandonar la pantalla sin guardar los cambios?",
                                  "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                        ' Answering No cancels the close so the user can still save; Yes lets the
                        ' form close without saving the edits.
                        e.Cancel = True
                    End If
                End If
            End If
        End If
        ' The status line is cleared whether or not the close was cancelled.
        SetProgramMessage("")

    End Sub

End Class
End Namespace
