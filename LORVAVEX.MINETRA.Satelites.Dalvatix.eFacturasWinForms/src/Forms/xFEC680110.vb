''' <summary>
''' "Configuracion Interfase Recepcion" (menu N. Configuracion Interfase Recepcion): the settings of the interface
''' that receives vouchers (book eFact_ConfiguracionInterfaseRecepcion) in the book editor, on their one document.
''' </summary>
Public Class xFEC680110
    Inherits BookEditorForm

    Public Sub New()
        OnlyOneDocument = True
        BookStructure = New BusinessLayer.CLS_ConfiguracionBAL(Recepcion:=True).GetBookStructure(ModuleName)
    End Sub

End Class
