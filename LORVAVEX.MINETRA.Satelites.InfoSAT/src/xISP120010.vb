' Partial ribbon form class that holds two nested enumerations.
Imports DevExpress.XtraBars.Ribbon
Imports Minetra
Imports Minetra.Core
Imports LORVAVEX.MINETRA.Satelites.InfoSAT.Core
Imports eFacturasCore
Imports Procnasa.Datos.Seguridades

Partial Public Class xISP120010
    Inherits WinForms.eBookGeneralRibbonForm

#Region " ENUMERACIONES "

    ''' <summary>
    ''' Members get implicit values 0, 1 and 2 in declared order.
    ''' </summary>
    Enum Notificaciones
        Catalogo
        Balanza
        Polizas
    End Enum


    ''' <summary>
    ''' Bajo=0, Medio=1 and Alto=2, so levels compare numerically.
    ''' </summary>
    Enum NivelRiesgo
        Bajo
        Medio
        Alto
    End Enum

#End Region

End Class
