Namespace Forms

    ''' <summary>
    ''' "Prefacturas Fijas" (menu E. Prefacturas Fijas [XFEC8400]).
    ''' </summary>
    Public Class xFEC840011
        Inherits DevExpress.XtraEditors.XtraForm

        Public Sub New()
            Text = "Prefacturas Fijas"
        End Sub

    End Class

End Namespace
