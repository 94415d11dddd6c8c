''' <summary>
''' "Restricciones de Usuarios" (menu R. Restricciones de Usuarios [XFER130010]): what each user may do on the
''' invoicing screens (book eFact_Permisos: user, permission number, allowed) in the book editor.
''' </summary>
Public Class xFER130010
    Inherits BookEditorForm

    Public Sub New()
        BookStructure = New BusinessLayer.CLS_PermissionBAL().GetBookStructure(ModuleName)
    End Sub

End Class
