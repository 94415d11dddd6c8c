''' <summary>
''' The report designer: XrDesignPanel1 holds the report being designed.
''' </summary>
Public Class xFERV00010
    Inherits DevExpress.XtraEditors.XtraForm

    Public XrDesignPanel1 As New DevExpress.XtraReports.UserDesigner.XRDesignPanel With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Diseñador de reportes"
        Controls.Add(XrDesignPanel1)
    End Sub

End Class
