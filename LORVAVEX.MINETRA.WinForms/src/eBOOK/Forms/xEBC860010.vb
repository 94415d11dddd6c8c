Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.Forms

    ''' <summary>
    ''' Follow-up of an integrator (for 007, the withholdings one, eIntegradorRetenciones): its
    ''' control lists the documents of the integrator's book.
    ''' </summary>
    Public Class xEBC860010
        Inherits DevExpress.XtraEditors.XtraForm

        ''' <summary>
        ''' The control is built and named in its field initializer, which runs before the
        ''' constructor body, so the constructor only has to add it; docked to fill, it takes the
        ''' whole client area.
        ''' </summary>
        Public WithEvents CtrL_SeguimientoEmpresas1 As New CtrL_SeguimientoEmpresas With {.Name = "CtrL_SeguimientoEmpresas1", .Dock = DockStyle.Fill}

        Public Sub New()
            Text = "Seguimiento"
            Size = New Size(800, 500)
            ' Controls are added here only, so the control is already sized to the 800 by 500 form
            ' when it first lays out.
            Controls.Add(CtrL_SeguimientoEmpresas1)
        End Sub

    End Class

    ''' <summary>
    ''' The documents of the book of the integrator idConfigIntegrador, in a grid.
    ''' </summary>
    Public Class CtrL_SeguimientoEmpresas
        Inherits DevExpress.XtraEditors.XtraUserControl

        Public ReadOnly SeguimientoGridControl As New DevExpress.XtraGrid.GridControl With {.Name = "SeguimientoGridControl", .Dock = DockStyle.Fill}
        Private m_idConfigIntegrador As Integer

        Public Sub New()
            ' The view is made the grid's main view and added to its view collection before any
            ' data is bound, so the setter below can cast MainView to GridView.
            Dim view As New DevExpress.XtraGrid.Views.Grid.GridView
            SeguimientoGridControl.MainView = view
            SeguimientoGridControl.ViewCollection.Add(view)
            Controls.Add(SeguimientoGridControl)
        End Sub

        Public Property idConfigIntegrador As Integer
            Get
                Return m_idConfigIntegrador
            End Get
            Set(ByVal value As Integer)
                ' The id is stored before the lookup, so the getter returns it even when no
                ' integrator matches; setting 7 with no integrator 7 leaves the id at 7 and the
                ' grid showing whatever it had before.
                m_idConfigIntegrador = value
                Dim integrador As CLS_IntegradorConfigInfo = New CLS_IntegradorConfigBAL().GetEntityObject(value)
                If integrador Is Nothing Then Exit Property
                ' The grid is bound to the header table of the integrator's book, one row per
                ' document.
                SeguimientoGridControl.DataSource = New CLS_BookDataset(integrador.BookId, "").HeaderTable
                ' PopulateColumns rebuilds the columns from the new data source, so a book with a
                ' different header layout replaces the old columns instead of keeping them.
                CType(SeguimientoGridControl.MainView, DevExpress.XtraGrid.Views.Grid.GridView).PopulateColumns()
            End Set
        End Property

    End Class

End Namespace
