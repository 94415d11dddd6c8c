''' <summary>
''' "Configuracion General" (menus M. Configuracion General [AAK], T. Configuración ReciboNet [AAK2] with IsRecibonet,
''' D. Configuración Gral ValidaNet [AAK1] with IsValidaNet).
''' </summary>
Public Class xFEC670011
    Inherits DevExpress.XtraEditors.XtraForm

    Public Property IsRecibonet As Boolean
    Public Property IsValidaNet As Boolean

    Public Sub New()
        Text = "Configuracion General"
    End Sub

End Class
