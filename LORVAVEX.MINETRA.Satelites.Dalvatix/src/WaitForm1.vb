''' <summary>
''' The wait form the program shows while a long task runs (the SAT certificate download, the
''' rebuilding of pre-invoices): the DevExpress wait form with its caption and description.
''' </summary>
Public Class WaitForm1
    Inherits DevExpress.XtraWaitForm.WaitForm
End Class
