Namespace BusinessLayer

    ''' <summary>
    ''' The program's settings: connection strings of the system ("book"), Estuder (users) and
    ''' password databases, the parts of the system connection, the project name and the licence
    ''' serial key. Read loads them from the plain settings file "&lt;name&gt;.config.xml": one
    ''' element per property under the root, e.g. &lt;SystemConnectionString&gt;. The file lies in
    ''' the folder named by the environment variable LORVAVEX_SETTINGS_DIR, else in the program's
    ''' folder. A missing element leaves its property empty.
    ''' </summary>
    Public Class CLS_Config99

#Region "Properties"
        Public Property Name As String = ""
        Public Property SystemConnectionString As String = ""
        Public Property EstuderConnectionString As String = ""
        Public Property PassConnectionString As String = ""
        Public Property CONN_STRING_SIST As String = ""
        Public Property CONN_STRING_PASS As String = ""
        Public Property CONN_STRING_BOOK As String = ""
        Public Property CONN_STRING_CFD As String = ""
        Public Property CLAVE_SISTEMA As String = ""
        Public Property ProjectName As String = ""
        Public Property Server As String = ""
        Public Property Username As String = ""
        Public Property Password As String = ""
        Public Property DbSystem As String = ""
        Public Property SerialKey As String = ""
#End Region

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        ''' <summary>
        ''' Folder of the settings files: LORVAVEX_SETTINGS_DIR when set, else the program's folder.
        ''' </summary>
        Public Shared Function SettingsDirectory() As String
            Dim folder As String = Environment.GetEnvironmentVariable("LORVAVEX_SETTINGS_DIR")
            If String.IsNullOrEmpty(folder) Then folder = AppDomain.CurrentDomain.BaseDirectory
            Return folder
        End Function

        ''' <summary>
        ''' Loads the settings from SettingsDirectory()\&lt;Name&gt;.config.xml. Throws when the file
        ''' is missing or is not XML.
        ''' </summary>
        Public Sub Read()
            Dim fileName As String = IO.Path.Combine(SettingsDirectory(), Name & ".config.xml")
            Try
                Dim root As XElement = XDocument.Load(fileName).Root
                SystemConnectionString = Value(root, "SystemConnectionString")
                EstuderConnectionString = Value(root, "EstuderConnectionString")
                PassConnectionString = Value(root, "PassConnectionString")
                CONN_STRING_CFD = Value(root, "CONN_STRING_CFD")
                ProjectName = Value(root, "ProjectName")
                Server = Value(root, "Server")
                Username = Value(root, "Username")
                Password = Value(root, "Password")
                DbSystem = Value(root, "DbSystem")
                SerialKey = Value(root, "SerialKey")
            Catch ex As Exception
                Throw New Exception(String.Format("CLS_Config99.Read: {0} ({1})", ex.Message, fileName))
            End Try
        End Sub

        Private Shared Function Value(ByVal root As XElement, ByVal elementName As String) As String
            Dim element As XElement = root.Element(elementName)
            If element Is Nothing Then Return ""
            Return element.Value.Trim()
        End Function

    End Class

End Namespace
