Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

Namespace Business

    ''' <summary>
    ''' A catalogue of the SAT kept in its book SAT_&lt;sheet&gt; (Clave, Descripcion), the book
    ''' CLS_CFDIMaster.DescargarCatalogosCfdi33 fills from the sheet of that name of the SAT's
    ''' catalogue workbook (setting SatCatalogosUrl).
    ''' </summary>
    Public MustInherit Class CLS_SATCatalogoBAL

        Private ReadOnly m_Book As CLS_DalvatixBook

        Protected Sub New(ByVal Sheet As String)
            m_Book = CatalogBook(Sheet)
        End Sub

        ''' <summary>
        ''' The book of the workbook's sheet: SAT_ and the sheet's name without the characters a
        ''' table name cannot hold, its tables of that name.
        ''' </summary>
        Friend Shared Function CatalogBook(ByVal Sheet As String) As CLS_DalvatixBook
            Dim key As String = "SAT_" & New String(Sheet.Where(Function(c) Char.IsLetterOrDigit(c) OrElse c = "_"c).ToArray())
            Return New CLS_DalvatixBook(key, "Catálogo SAT " & Sheet, "Clave", "Descripcion:MEMO") With {.HeaderTableName = key, .DetailTableName = key & "DET"}
        End Function

        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return m_Book.GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' Creates the book when it is missing and, while it holds no key, downloads the SAT's
        ''' catalogue workbook into the SAT books.
        ''' </summary>
        Public Sub VerifyData()
            If m_Book.Rows("").Rows.Count = 0 Then Call New CLS_CFDIMaster().DescargarCatalogosCfdi33(Nothing)
        End Sub

        ''' <summary>
        ''' True when the catalogue holds this key (compared as text, without surrounding spaces).
        ''' </summary>
        Public Function ExisteEnCatalogo(ByVal Clave As Object) As Boolean
            If Clave Is Nothing OrElse IsDBNull(Clave) OrElse Clave.ToString().Trim() = "" Then Return False
            Return m_Book.Rows("Clave = @Clave", "@Clave", Clave.ToString().Trim()).Rows.Count > 0
        End Function

    End Class

    Public Class CLS_SATBancosBAL
        Inherits CLS_SATCatalogoBAL
        Public Sub New()
            MyBase.New("c_Banco")
        End Sub
    End Class

    Public Class CLS_SATEstadosBAL
        Inherits CLS_SATCatalogoBAL
        Public Sub New()
            MyBase.New("c_Estado")
        End Sub
    End Class

    Public Class CLS_SATOrigenRecursoBAL
        Inherits CLS_SATCatalogoBAL
        Public Sub New()
            MyBase.New("c_OrigenRecurso")
        End Sub
    End Class

    Public Class CLS_SATPeriodicidadPagoBAL
        Inherits CLS_SATCatalogoBAL
        Public Sub New()
            MyBase.New("c_PeriodicidadPago")
        End Sub
    End Class

    Public Class CLS_SATRegimenFiscalBAL
        Inherits CLS_SATCatalogoBAL
        Public Sub New()
            MyBase.New("c_RegimenFiscal")
        End Sub
    End Class

    Public Class CLS_SATTipoContratoBAL
        Inherits CLS_SATCatalogoBAL
        Public Sub New()
            MyBase.New("c_TipoContrato")
        End Sub
    End Class

    Public Class CLS_SATTipoDeduccionBAL
        Inherits CLS_SATCatalogoBAL
        Public Sub New()
            MyBase.New("c_TipoDeduccion")
        End Sub
    End Class

    Public Class CLS_SATTipoPercepcionBAL
        Inherits CLS_SATCatalogoBAL
        Public Sub New()
            MyBase.New("c_TipoPercepcion")
        End Sub
    End Class

    Public Class CLS_SATTipoHorasBAL
        Inherits CLS_SATCatalogoBAL
        Public Sub New()
            MyBase.New("c_TipoHoras")
        End Sub
    End Class

    Public Class CLS_SATTipoIncapacidadBAL
        Inherits CLS_SATCatalogoBAL
        Public Sub New()
            MyBase.New("c_TipoIncapacidad")
        End Sub
    End Class

    Public Class CLS_SATTipoJornadaBAL
        Inherits CLS_SATCatalogoBAL
        Public Sub New()
            MyBase.New("c_TipoJornada")
        End Sub
    End Class

    Public Class CLS_SATTipoNominaBAL
        Inherits CLS_SATCatalogoBAL
        Public Sub New()
            MyBase.New("c_TipoNomina")
        End Sub
    End Class

    Public Class CLS_SATTipoOtroPagoBAL
        Inherits CLS_SATCatalogoBAL
        Public Sub New()
            MyBase.New("c_TipoOtroPago")
        End Sub
    End Class

    Public Class CLS_SATTipoRegimenBAL
        Inherits CLS_SATCatalogoBAL
        Public Sub New()
            MyBase.New("c_TipoRegimen")
        End Sub
    End Class

    Public Class CLS_SATRiesgoPuestoBAL
        Inherits CLS_SATCatalogoBAL
        Public Sub New()
            MyBase.New("c_RiesgoPuesto")
        End Sub
    End Class

    ''' <summary>
    ''' Bank accounts.
    ''' </summary>
    Public Class CLS_Banco

        ''' <summary>
        ''' True when the 18 digits are a CLABE whose last digit is its control digit: the first 17
        ''' digits weighted 3, 7, 1 in turn, each product taken modulo 10 and summed; the control
        ''' digit is (10 - sum mod 10) mod 10.
        ''' </summary>
        Public Function EsDigitoVerificadorClabeCorrecto(ByVal Clabe As Char()) As Boolean
            If Clabe Is Nothing OrElse Clabe.Length <> 18 OrElse Not Clabe.All(Function(c) Char.IsDigit(c)) Then Return False
            Dim weights As Integer() = {3, 7, 1}
            Dim sum As Integer = 0
            For i As Integer = 0 To 16
                sum += ((AscW(Clabe(i)) - AscW("0"c)) * weights(i Mod 3)) Mod 10
            Next
            Return (10 - sum Mod 10) Mod 10 = AscW(Clabe(17)) - AscW("0"c)
        End Function

    End Class

End Namespace
