Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace BusinessLayer

    Partial Public Class CLS_DocumentoGeneralBAL

        ''' <summary>
        ''' The book of the general documents as a warehouse's database holds it: the header fields
        ''' and the lines (D) that Save writes, for CLS_Book.VerifyBookStruct.
        ''' </summary>
        Public Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            ' The description set here also becomes the book's description and the structure's
            ' title in the Return below.
            Dim template As New CLS_Template With {.Description = "Documentos generales"}
            ' Each entry is "Name[:Type[:D]]". A missing or empty type means TEXTO, and a third
            ' part puts the field in the line section. For example, "Factura" is a TEXTO header
            ' field, "Codigo::D" is a TEXTO line field and "Cantidad:NUMERO:D" is a NUMERO line
            ' field. The first 24 entries are the header.
            Dim fields As String() = {"TipodeDocumento:NUMERO", "ClaveDepartamen", "NombreDepartame", "Estatus", "Factura", "FechaDocumento:FECHA", "Observaciones2",
                "TipodeIVA", "RFCCliente", "RSCliente", "TotalSubTotal:NUMERO", "TotalImpuestos:NUMERO", "IEPS:NUMERO", "TotalGeneral:NUMERO", "GranTotal:NUMERO",
                "Descuento:NUMERO", "Observaciones1", "RetFlete:NUMERO", "RetISR:NUMERO", "RetISRxArren:NUMERO", "RetIVA:NUMERO", "RetIVAxArren:NUMERO",
                "TipoDescuento", "TotalDescuentos:NUMERO",
                "Codigo::D", "Descripcion::D", "Cantidad:NUMERO:D", "PrecioUnitario:NUMERO:D", "SubTotal:NUMERO:D", "PorcIVA:NUMERO:D", "ValorIVA:NUMERO:D",
                "PorcIEPS:NUMERO:D", "ValorIEPS:NUMERO:D"}
            ' The index i sets both TabIndex and the vertical position, so reordering the array
            ' reorders and moves the fields on the form.
            For i As Integer = 0 To fields.Length - 1
                ' "Codigo::D" splits into {"Codigo", "", "D"}, which is why the type test also
                ' rejects an empty second part.
                Dim parts As String() = fields(i).Split(":"c)
                ' Only the count of parts is checked, not the letter, so any third part yields
                ' section D. Coord_Y is 5 + 21 * i: i = 0 gives 5, and Codigo, the first line
                ' field at i = 24, gives 509.
                template.Fields.Add(New CLS_Template_Fields With {.FieldName = parts(0), .Description = parts(0), .FieldType = If(parts.Length > 1 AndAlso parts(1) <> "", parts(1), "TEXTO"),
                    .Length = 250, .SectionType = If(parts.Length > 2, "D"c, "E"c), .Coord_X = 5, .Coord_Y = 5 + 21 * i, .Width = 300, .TabIndex = i})
            Next
            ' The structure is named by BookName and reuses the template's description.
            Return New CLS_BookStructure(AssemblyName, New CLS_BookInfo With {.Name = BookName, .Description = template.Description}, template.Description, template)
        End Function

    End Class

End Namespace
