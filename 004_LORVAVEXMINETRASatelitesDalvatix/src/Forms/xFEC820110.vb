''' <summary>
''' "Conector ValidaNet-Albedor" and its Dalvatix and ReciboNet twins (menus A./B./C. Conector
''' …-Albedor [82.01-82.03]): the caption names the source of the data.
''' </summary>
Public Class xFEC820110
    Inherits DevExpress.XtraEditors.XtraForm

    Public Enum TypeSource
        ValidaNet
        Dalvatix
        ReciboNet
    End Enum

    Private m_SourceDataFrom As TypeSource

    Public Sub New()
        SourceDataFrom = TypeSource.ValidaNet
    End Sub

    Public Property SourceDataFrom As TypeSource
        Get
            Return m_SourceDataFrom
        End Get
        Set(ByVal value As TypeSource)
            m_SourceDataFrom = value
            Text = String.Format("Conector {0}-Albedor", value)
        End Set
    End Property

End Class
