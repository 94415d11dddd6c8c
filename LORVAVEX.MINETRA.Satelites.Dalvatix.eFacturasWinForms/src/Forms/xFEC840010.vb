''' <summary>
''' "Reglas de plantilla de correo" (menu P. Reglas de plantilla de correo [DIJ]): the addresses each customer's
''' vouchers of a type are also mailed to (book eFact_EmailRuler: RFC, mail, voucher type) in the book editor.
''' </summary>
Public Class xFEC840010
    Inherits BookEditorForm

    Public Sub New()
        BookStructure = New BusinessLayer.CLS_EmailRulerBAL().GetBookStructure(ModuleName)
    End Sub

End Class
