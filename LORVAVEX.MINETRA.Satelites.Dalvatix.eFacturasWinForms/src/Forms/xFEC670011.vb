''' <summary>
''' "Configuracion General" (menus M. Configuracion General [AAK] and D. Configuración Gral ValidaNet [AAK1] with
''' IsValidaNet: the invoicing module's settings, book eFact_GeneralConfig, which ValidaNET reads too; T.
''' Configuración ReciboNet [AAK2] with IsRecibonet: ReciboNET's, book RECIBOGENERALCONFIG, which its
''' installation makes) in the book editor, on the settings' one document.
''' </summary>
Public Class xFEC670011
    Inherits BookEditorForm

    Public Property IsRecibonet As Boolean
    Public Property IsValidaNet As Boolean

    Public Sub New()
        OnlyOneDocument = True
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        If IsRecibonet Then
            BookKey = "RECIBOGENERALCONFIG"
        Else
            BookStructure = New BusinessLayer.CLS_GeneralConfigBAL().GetBookStructure(ModuleName)
        End If
        MyBase.OnLoad(e)
    End Sub

End Class
