Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' Lets the user pick series.
    ''' </summary>
    Public Class CLS_Series

        ''' <summary>
        ''' Shows the series (with the description of their voucher type, from Tipos) to check one or
        ''' more; returns the rows of Series checked, Nothing when the user cancels.
        ''' </summary>
        Public Shared Function SelectOneOrMoreSeries(ByVal Series As DataTable, ByVal Tipos As DataTable) As DataTable
            Using form As New Form With {.Text = "Seleccione las series", .Width = 420, .Height = 360, .StartPosition = FormStartPosition.CenterParent,
                                         .FormBorderStyle = FormBorderStyle.FixedDialog, .MinimizeBox = False, .MaximizeBox = False}
                Dim list As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
                For Each row As DataRow In Series.Rows
                    Dim tipo As DataRow = If(Tipos Is Nothing, Nothing, Tipos.Rows.Cast(Of DataRow)().FirstOrDefault(Function(t) t("NUM_DOC").ToString() = row("OperationType").ToString()))
                    list.Items.Add(String.Format("{0} {1}", row("Serie"), If(tipo Is Nothing, "", "- " & tipo("TypeDescription").ToString())))
                Next
                Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
                Dim cancel As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel}
                Dim ok As New Button With {.Text = "Aceptar", .DialogResult = DialogResult.OK}
                buttons.Controls.AddRange({cancel, ok})
                form.Controls.AddRange({list, buttons})
                form.AcceptButton = ok
                form.CancelButton = cancel
                If form.ShowDialog() <> DialogResult.OK Then Return Nothing
                Dim result As DataTable = Series.Clone()
                For Each index As Integer In list.CheckedIndices
                    result.ImportRow(Series.Rows(index))
                Next
                Return result
            End Using
        End Function

    End Class

End Namespace

Namespace BusinessLayer.Interfaces

    ''' <summary>
    ''' The control of the invoices made from interfaces (book eFact_InvoiceControl): each control
    ''' number with the voucher it became.
    ''' </summary>
    Public Class CLS_InvoiceControlBAL

        ''' <summary>
        ''' Creates the control book (and its table) when missing, else adds the fields it lacks.
        ''' </summary>
        Public Shared Sub CreateInvoiceControlTable()
            Call New CLS_DalvatixBook("eFact_InvoiceControl", "Control de facturas de interfases", "NoControl", "FolioSeries", "FolioNumber:NUMERO", "UUID", "Estatus").Verify()
        End Sub

    End Class

End Namespace

Namespace BusinessLayer.Interfase

    ''' <summary>
    ''' The interfaces that turn other systems' documents into pre-invoices (named by the interface
    ''' screen).
    ''' </summary>
    Public Class CLS_InterfaseBAL
    End Class

End Namespace

Namespace DataLayer

    ''' <summary>
    ''' The series' data (named by MOD_General; the series are read through CLS_SerieBAL's book).
    ''' </summary>
    Public Class CLS_SerieDAO
    End Class

    ''' <summary>
    ''' The vouchers' data (named by MOD_General; the vouchers are read through CLS_ComprobanteBAL's books).
    ''' </summary>
    Public Class CLS_ComprobanteDAO
    End Class

End Namespace
