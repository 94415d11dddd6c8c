Namespace Global.CFDLib.Entities

    ''' <summary>
    ''' The stamp of a CFDI: its folio fiscal (UUID) and when it was stamped.
    ''' </summary>
    Public Class TimbreFiscalDigitalEntity
        ''' <summary>
        ''' Filled from the stamp's UUID attribute; XmlElement.GetAttribute gives "" when that
        ''' attribute is absent, and the initializer also keeps the property "" rather than Nothing.
        ''' </summary>
        Public Property UUID As String = ""
        ''' <summary>
        ''' Parsed by XmlConvert in Unspecified mode, so no time-zone conversion is applied to the
        ''' stamped time.
        ''' </summary>
        Public Property FechaTimbrado As Date
    End Class

    ''' <summary>
    ''' The payroll complement of a receipt: the employee, the period and its movements.
    ''' </summary>
    Public Class NominaEntity
        Public Property Antiguedad As Integer
        ''' <summary>
        ''' String properties start as "", so reading them never meets Nothing unless a caller
        ''' assigns it.
        ''' </summary>
        Public Property Banco As String = ""
        Public Property Clabe As String = ""
        Public Property Curp As String = ""
        Public Property Departamento As String = ""
        ''' <summary>
        ''' An unassigned date stays Date.MinValue, which CLS_DalvatixBook.FieldValue writes as
        ''' NULL.
        ''' </summary>
        Public Property FechaPago As Date
        Public Property FechaInicialPago As Date
        Public Property FechaFinalPago As Date
        Public Property FechaInicioRelLaboral As Date
        Public Property NumDiasPagados As Decimal
        Public Property NumEmpleado As String = ""
        Public Property NumSeguridadSocial As String = ""
        Public Property PeriodicidadPago As String = ""
        Public Property Puesto As String = ""
        Public Property RegistroPatronal As String = ""
        Public Property RiesgoPuesto As String = ""
        Public Property SalarioBaseCotApoor As Decimal
        Public Property SalarioDiarioIntegrado As Decimal
        Public Property TipoContrato As String = ""
        Public Property TipoJornada As String = ""
        Public Property TipoRegimen As Integer
        ''' <summary>
        ''' These four members have no initializer and stay Nothing until assigned, so check them
        ''' before walking their items.
        ''' </summary>
        Public Property DeduccionesEntity As DeduccionesEntity
        Public Property PercepcionesEntity As PercepcionesEntity
        Public Property HorasExtraEntity As List(Of HoraExtraEntity)
        Public Property IncapacidadEntity As List(Of IncapacidadEntity)
    End Class

    Public Class DeduccionesEntity
        Public Property TotalExento As Decimal
        Public Property TotalGravado As Decimal
        ''' <summary>
        ''' Starts as Nothing, unlike PercepcionesEntity's list; nothing here sums the items into
        ''' TotalExento or TotalGravado, so those totals are set separately.
        ''' </summary>
        Public Property DeduccionEntity As List(Of DeduccionEntity)
    End Class

    Public Class DeduccionEntity
        Public Property TipoDeduccion As String = ""
        Public Property Clave As String = ""
        Public Property Concepto As String = ""
        Public Property ImporteGravado As Decimal
        Public Property ImporteExento As Decimal
    End Class

    Public Class PercepcionesEntity
        Public Property TotalExento As Decimal
        Public Property TotalGravado As Decimal
        ''' <summary>
        ''' Created empty with the object, so perceptions can be added without first assigning a
        ''' list.
        ''' </summary>
        Public Property PersepcionEntity As New List(Of PercepcionEntity)
    End Class

    Public Class PercepcionEntity
        Public Property TipoPercepcion As String = ""
        Public Property Clave As String = ""
        Public Property Concepto As String = ""
        Public Property ImporteGravado As Decimal
        Public Property ImporteExento As Decimal
    End Class

    Public Class HoraExtraEntity
        Public Property Dias As Integer
        Public Property TipoHoras As String = ""
        Public Property HorasExtra As Integer
        Public Property ImportePagado As Decimal
    End Class

    Public Class IncapacidadEntity
        ''' <summary>
        ''' Decimal, so fractional days such as 1.5 are kept.
        ''' </summary>
        Public Property DiasIncapacidad As Decimal
        Public Property TipoIncapacidad As Integer
        Public Property Descuento As Decimal
    End Class

End Namespace
