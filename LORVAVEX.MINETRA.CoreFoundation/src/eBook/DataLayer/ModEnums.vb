Namespace eBOOK.DataLayer

    Public Module ModEnums

        ''' <summary>
        ''' The kind of a value given to a book (CLS_FieldValues). The parts name each kind by several
        ''' synonyms; the value is written as the column's own type.
        ''' </summary>
        Public Enum FieldType
            Texto = 0
            tText = 0
            [String] = 0
            AsText = 0
            FieldTypeChar = 0
            dtString = 0
            Text = 0
            Varchar = 0
            Alfanumerico = 0
            AlfanumericoKey = 0
            tNumeric = 1
            Int = 1
            AsNumber = 1
            FieldTypeNumber = 1
            TypeNumeric = 1
            dtNumeric = 1
            Numeric = 1
            NumericoKey = 1
            tDate = 2
            AsDate = 2
            FieldTypeDate = 2
            TypeDate = 2
            dtFecha = 2
            [Date] = 2
            tBoolean = 3
            [Boolean] = 3
            AsBoolean = 3
            TypeBoolean = 3
            PK = 4
            ftIdentity = 4
        End Enum

    End Module

End Namespace
