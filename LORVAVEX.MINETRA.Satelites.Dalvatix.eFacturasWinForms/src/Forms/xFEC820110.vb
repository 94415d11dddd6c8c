Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

''' <summary>
''' The connectors of ValidaNet, Dalvatix and ReciboNet to another system (menus A./B./C. Conector
''' …-Albedor [82.01-82.03]; xFEC820010 and xFEC820210 for SAP(Evneren) and Dorvovik): the vouchers of
''' the period of the source SourceDataFrom (ValidaNet: the received ones; Dalvatix: the issued ones;
''' ReciboNet: the issued payroll receipts, those of the book eRecibos). The caption names the source
''' and the system; nothing says how that system takes them, so "Enviar" writes the checked vouchers'
''' XML to the folder the user picks.
''' </summary>
Public Class xFEC820110
    Inherits xFrmComprobantes

    Public Enum TypeSource
        ValidaNet
        Dalvatix
        ReciboNet
    End Enum

    Private ReadOnly m_Destino As String
    Private m_SourceDataFrom As TypeSource

    Public Sub New()
        Me.New("Albedor")
    End Sub

    Protected Sub New(ByVal Destino As String)
        MyBase.New("", CLS_ComprobanteInfo.eCFDDirection.Recibidas)
        m_Destino = Destino
        SourceDataFrom = TypeSource.ValidaNet
        AddAction(AccionesRibbonPageGroup, "EnviarBarButtonItem", "Enviar", Sub() Invoices.ExportXML(Selection))
    End Sub

    Public Property SourceDataFrom As TypeSource
        Get
            Return m_SourceDataFrom
        End Get
        Set(ByVal value As TypeSource)
            m_SourceDataFrom = value
            Direction = If(value = TypeSource.ValidaNet, CLS_ComprobanteInfo.eCFDDirection.Recibidas, CLS_ComprobanteInfo.eCFDDirection.Emitidas)
            Text = String.Format("Conector {0}-{1}", value, m_Destino)
        End Set
    End Property

    Protected Overrides Function Comprobantes(ByVal Desde As Date, ByVal Hasta As Date) As DataTable
        Dim listed As DataTable = Vouchers.GetComprobantesTable(Direction, Desde, Hasta, "")
        If SourceDataFrom <> TypeSource.ReciboNet Then Return listed
        If New CLS_Book().GetId("eRecibos") <= 0 Then Throw New Exception("No existe el book de recibos (eRecibos).")
        Dim receipts As New HashSet(Of String)(From r As DataRow In New CLS_BookDataset("eRecibos", "NUM_DOC > 0").HeaderTable.Rows
                                               Select String.Format("{0}|{1}", r("ComprobanteBookId"), r("ComprobanteId")))
        For Each row As DataRow In listed.Select().Where(Function(v) Not receipts.Contains(String.Format("{0}|{1}", v("BookId"), v("NUM_DOC"))))
            listed.Rows.Remove(row)
        Next
        Return listed
    End Function

End Class
