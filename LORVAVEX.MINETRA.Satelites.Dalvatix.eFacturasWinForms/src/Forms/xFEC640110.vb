''' <summary>
''' "Configuracion Interfase" (menu K. Configuracion Interfase [AI]): how the interface files are read (book
''' eFact_ConfiguracionInterfase: one company or several) in the book editor, on the settings' one document.
''' </summary>
Public Class xFEC640110
    Inherits BookEditorForm

    Public Sub New()
        OnlyOneDocument = True
        BookStructure = New BusinessLayer.CLS_ConfiguracionBAL().GetBookStructure(ModuleName)
    End Sub

End Class
