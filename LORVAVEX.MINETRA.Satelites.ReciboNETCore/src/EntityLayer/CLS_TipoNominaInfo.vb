Namespace EntityLayer

    Public Class CLS_TipoNominaInfo


        Private m_Id As Integer
        Private m_Name As String
        Private m_Description As String

        ''' <summary>
        ''' Gets or sets the value "Id".
        ''' </summary>
        Public Property Id() As Integer
            Get
                Return m_Id
            End Get
            Set(ByVal Value As Integer)
                m_Id = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the value "Name".
        ''' </summary>
        Public Property Name() As String
            Get
                Return m_Name
            End Get
            Set(ByVal Value As String)
                m_Name = Value
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the value "Description".
        ''' </summary>
        Public Property Description() As String
            Get
                Return m_Description
            End Get
            Set(ByVal Value As String)
                m_Description = Value
            End Set
        End Property

        Public Class CLS_DataBaseFieldName

            Public Const Id As String = "NUM_DOC"
            Public Const Name As String = "Name"
            Public Const Description As String = "Description"

        End Class

    End Class

End Namespace
