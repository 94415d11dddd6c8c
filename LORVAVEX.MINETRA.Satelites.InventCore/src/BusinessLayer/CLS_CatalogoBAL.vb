Imports LORVAVEX.MINETRA.Satelites.InventCore.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' A catalogue of the inventory satellite: a book of keys and descriptions (Clave, Descripcion)
    ''' with its help ("AYUDA-&lt;book&gt;"), its bindings, its default subset and its seed rows. The
    ''' purchasing module declares these books as its own and points its fields at them.
    ''' </summary>
    Public MustInherit Class CLS_CatalogoBAL

        Private ReadOnly m_Book As String
        Private ReadOnly m_SubSet As String
        Private ReadOnly m_Title As String
        Private ReadOnly m_Seeds As String()

        ''' <summary>
        ''' The fields of the book ("Name[:TYPE]"); the first two are the ones the help shows.
        ''' </summary>
        Protected Fields As String() = {"Clave", "Descripcion"}

        ''' <summary>
        ''' Seeds are "clave:descripcion"; they are written only into an empty book.
        ''' </summary>
        Protected Sub New(ByVal Book As String, ByVal SubSet As String, ByVal Title As String, ByVal ParamArray Seeds() As String)
            m_Book = Book
            m_SubSet = SubSet
            m_Title = Title
            m_Seeds = Seeds
        End Sub

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return CatalogStructure(AssemblyName, m_Book, m_Title, Fields)
        End Function

        ''' <summary>
        ''' A book of header fields ("Name[:TYPE]", TEXTO when no type is given), its tables named
        ''' &lt;book&gt;ENC and &lt;book&gt;DET.
        ''' </summary>
        Friend Shared Function CatalogStructure(ByVal AssemblyName As String, ByVal Book As String, ByVal Title As String, ByVal ParamArray Fields() As String) As CLS_BookStructure
            Dim template As New CLS_Template With {.Description = Title}
            For i As Integer = 0 To Fields.Length - 1
                Dim parts As String() = Fields(i).Split(":"c)
                template.Fields.Add(New CLS_Template_Fields With {.FieldName = parts(0), .Description = parts(0), .FieldType = If(parts.Length > 1, parts(1), "TEXTO"), .Length = 250,
                    .isMandatory = (i = 0), .SectionType = "E"c, .Coord_X = 5, .Coord_Y = 5 + 21 * i, .Width = 300, .TabIndex = 5 * (i + 1)})
            Next
            Return New CLS_BookStructure(AssemblyName, New CLS_BookInfo With {.Name = Book, .Description = Title, .HeaderTableName = Book & "ENC", .DetailTableName = Book & "DET"},
                                         "Book para la captura de " & Title & ".", template)
        End Function

        ''' <summary>
        ''' Writes the seed rows when the book has no document yet.
        ''' </summary>
        Public Sub InsertaRegistrosDefault()
            If m_Seeds.Length = 0 Then Exit Sub
            Dim ds As New CLS_BookDataset(m_Book, "num_doc > 0")
            If ds.HeaderTable Is Nothing OrElse ds.HeaderTable.Rows.Count > 0 Then Exit Sub
            For Each seed As String In m_Seeds
                Dim dr As DataRow = ds.HeaderTable.NewRow
                dr("Clave") = seed.Split(":"c)(0)
                dr("Descripcion") = seed.Split(":"c)(1)
                ds.HeaderTable.Rows.Add(dr)
            Next
            ds.Update()
        End Sub

        ''' <summary>
        ''' The rows of the catalogue (documents with num_doc &gt; 0); Nothing when the book is not registered.
        ''' </summary>
        Protected Function GetRows() As DataTable
            Return New CLS_BookDataset(m_Book, "num_doc > 0").HeaderTable
        End Function

        ''' <summary>
        ''' The help of the catalogue (its first two fields), "AYUDA-&lt;book&gt;&lt;suffix&gt;", created when
        ''' missing; 0 when the book is not registered.
        ''' </summary>
        Protected Function GetHelp(Optional ByVal Suffix As String = "") As Integer
            Dim bookInfo As CLS_BookInfo = New CLS_Book().GetBook(m_Book)
            If bookInfo Is Nothing OrElse bookInfo.Id <= 0 Then Return 0
            Dim helpBAL As New CLS_HELP
            Dim info As New CLS_TabEstInfo With {.Description = "AYUDA-" & m_Book & Suffix}
            Dim found As List(Of CLS_TabEstInfo) = helpBAL.FindBy(info)
            If found IsNot Nothing AndAlso found.Count > 0 Then Return found(0).Id
            With info
                .Field1 = Fields(0).Split(":"c)(0) : .Header1 = .Field1 : .Field2 = Fields(1).Split(":"c)(0) : .Header2 = .Field2
                .TableName = bookInfo.HeaderTableName
                .Code = "AF4-" & bookInfo.Id.ToString & Suffix
                .Status = CLS_TabEstInfo.eStatus.Activo
            End With
            Return helpBAL.Save(info)
        End Function

        ''' <summary>
        ''' The binding of one field of the catalogue ("&lt;bookId&gt;-&lt;field&gt;", "Binding-&lt;book&gt;"),
        ''' created when missing; 0 when the book is not registered.
        ''' </summary>
        Public Function GetBinding(ByVal FieldName As String, ByVal FieldDescription As String) As Integer
            Dim bookId As Integer = New CLS_Conf_Bloq().GetBookId(m_Book)
            If bookId <= 0 Then Return 0
            Dim tabEst As New CLS_TAB_EST
            Dim info As New CLS_TabEstInfo With {.Code = String.Format("{0}-{1}", bookId, FieldName), .Description = "Binding-" & m_Book,
                .TableName = New CLS_MAESTRA().GetHeaderTableName(m_Book), .Field1 = FieldName, .Header1 = FieldDescription}
            Dim found As List(Of CLS_TabEstInfo) = tabEst.FindBy(info)
            If found IsNot Nothing AndAlso found.Count > 0 Then Return found(0).Id
            Return tabEst.Insert(info)
        End Function

        ''' <summary>
        ''' The subset of all the rows, created when missing; Nothing when the book is not registered.
        ''' </summary>
        Public Function GetOrCreateDefaultSubset() As CLS_SubsetInfo
            Dim subsetBLL As New CLS_SubSet
            Dim info As CLS_SubsetInfo = subsetBLL.GetSubSetConfiguration(m_SubSet)
            If info IsNot Nothing Then Return info
            Dim bookId As Integer = New CLS_Book().GetId(m_Book)
            If bookId <= 0 Then Return Nothing
            info = New CLS_SubsetInfo With {.Code = m_SubSet, .Title = m_Title, .SourceType = CLS_SubsetInfo.eSubSetSourceType.Book, .SourceId = bookId,
                .AllowNew = True, .AllowEdit = True, .DisplayExcelButton = True, .DisplayPreviewButton = True}
            info.Id = subsetBLL.Save(info)
            Return info
        End Function

    End Class

    Partial Public Class CLS_DepartamentoBAL
        Inherits CLS_CatalogoBAL

        Public Sub New()
            MyBase.New(BookName, "SubSet-INV_Departamentos", "Departamentos", "99:Departamento para Ajustes")
        End Sub

        Public Function GetHelp_Departamento() As Integer
            Return GetHelp()
        End Function

        ''' <summary>
        ''' The departments of the system database; an empty list when there are none.
        ''' </summary>
        Public Function GetEntityObjects() As List(Of CLS_DepartamentoInfo)
            Dim rows As DataTable = GetRows()
            If rows Is Nothing Then Return New List(Of CLS_DepartamentoInfo)
            Return (From r As DataRow In rows.Rows Select New CLS_DepartamentoInfo With {.Clave = r("Clave").ToString(), .Descripcion = r("Descripcion").ToString()}).ToList()
        End Function

    End Class

    Public Class CLS_TipoIVABAL
        Inherits CLS_CatalogoBAL

        Public Sub New()
            MyBase.New("INV_TipoIVA", "SubSet-INV_TipoIVA", "Tipos de IVA")
        End Sub

        Public Function GetHelp_TipoIVA() As Integer
            Return GetHelp()
        End Function

    End Class

    Public Class CLS_TipoOrdenacionBAL
        Inherits CLS_CatalogoBAL

        Public Sub New()
            MyBase.New("INV_TipoOrdenacion", "SubSet-INV_TipoOrdenacion", "Tipos de Ordenación")
        End Sub

        Public Function GetHelp_TipoOrdenacion() As Integer
            Return GetHelp()
        End Function

    End Class

    Public Class CLS_SiNoBAL
        Inherits CLS_CatalogoBAL

        Public Sub New()
            MyBase.New("INV_SiNo", "SubSet-INV_SiNo", "Si o No", "S:SI", "N:NO")
        End Sub

        Public Function GetHelp_SiNo() As Integer
            Return GetHelp()
        End Function

    End Class

    Public Class CLS_UnidadEmpaqueBAL
        Inherits CLS_CatalogoBAL

        Public Sub New()
            MyBase.New("INV_UnidadEmpaque", "SubSet-INV_UnidadEmpaque", "Unidades y Empaques")
        End Sub

        Public Function GetHelp_UnidadEmpaque() As Integer
            Return GetHelp()
        End Function

    End Class

    Public Class CLS_TipoDescuentoBAL
        Inherits CLS_CatalogoBAL

        Public Sub New()
            MyBase.New("INV_TipoDescuento", "SubSet-INV_TipoDescuento", "Tipos de Descuento")
        End Sub

    End Class

    Public Class CLS_DiasCreditoBAL
        Inherits CLS_CatalogoBAL

        Public Sub New()
            MyBase.New("INV_DiasCredito", "SubSet-INV_DiasCredito", "Días de Crédito")
        End Sub

    End Class

    Public Class CLS_ControlPrecioBAL
        Inherits CLS_CatalogoBAL

        Public Sub New()
            MyBase.New("INV_ControlPrecio", "SubSet-INV_ControlPrecio", "Control de Precios")
        End Sub

        Public Function GetHelp_ControlPrecio() As Integer
            Return GetHelp()
        End Function

    End Class

    Public Class CLS_GrupoArticuloBAL
        Inherits CLS_CatalogoBAL

        Public Sub New()
            MyBase.New("INV_Grupos", "SubSet-INV_Grupos", "Grupos de Artículos")
        End Sub

        Public Function GetHelp_GrupoArticulo() As Integer
            Return GetHelp()
        End Function

        ''' <summary>
        ''' The help of the groups (that the articles' Agrupacion1 offers).
        ''' </summary>
        Public Sub AyudaGrupoArticulo()
            GetHelp()
        End Sub

        ''' <summary>
        ''' The bindings of the group's key and description.
        ''' </summary>
        Public Sub ImportGrupoArticulo()
            GetBinding("Clave", "Clave")
            GetBinding("Descripcion", "Descripcion")
        End Sub

    End Class

End Namespace
