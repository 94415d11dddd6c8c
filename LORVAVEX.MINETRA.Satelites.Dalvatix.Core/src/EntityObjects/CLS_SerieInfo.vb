''' <summary>
''' A folio series (book eFact_Folios): its folios, the SAT approval of them, the book of its
''' pre-invoices (BookId) and the voucher type it issues (OperationType).
''' </summary>
Public Class CLS_SerieInfo
    Public Property Id As Integer
    Public Property Rfc As String = ""
    Public Property Serie As String = ""
    Public Property ApprovalNumber As Integer
    Public Property ApprovalYear As Integer
    Public Property FirstFolio As Long
    Public Property LastFolio As Long
    Public Property NextFolio As Long
    Public Property SerialKey As String = ""
    Public Property BookId As Integer
    Public Property OperationType As Integer
End Class
