' Keeps per-login scheduler view settings in an XML file beside the executable, and reads
' appointment rows from database tables whose names come from CLS_MAESTRA.GetHeaderTableName.
' LoadConfiguration and SaveConfiguration share one file layout: a ScheduleUserConfig root with
' one element per login, each holding five children in a fixed order. CreateDefaultUserConfig
' seeds that element whenever the file or the login's element is missing. GetAppointments unions
' the rows of every book listed in the schedule configuration table, while GetAppointment and
' GetAppointmentStartDate each read one document of one book. All methods except
' CreateReprogrammedAppointment catch any failure and throw a new Exception whose message is a
' label followed by the inner message.
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Commands
Imports DevExpress.XtraScheduler.iCalendar
Imports DevExpress.XtraScheduler.Reporting
Imports DevExpress.Utils.Frames
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraScheduler.UI
Imports DevExpress.XtraLayout
Imports DevExpress.XtraScheduler.Drawing
Imports DevExpress.XtraScheduler.Outlook.UI
Imports DevExpress.XtraScheduler.Services
Imports DevExpress.Data.Filtering

Imports DevExpress.XtraEditors

Imports LORVAVEX.PROCNASA.[GLOBAL]
Imports LORVAVEX.PROCNASA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports System.Xml
Imports System.IO
Partial Public Class xSCC130011
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

#Region "Methods"
    ''' <summary>
    ''' Copies a stored activity row into a new normal appointment, marked with status 3,
    ''' CustomField11 = True and the current login in CustomField3, then adds it to the control's
    ''' storage. The row must hold non-null values in every column read here, or the implicit
    ''' conversions throw.
    ''' </summary>
    Private Sub CreateReprogrammedAppointment(ByVal AppointmentRow As DataRow)
        Dim apt As Appointment = SchedulerStorage1.CreateAppointment(AppointmentType.Normal)
        With apt
            .AllDay = AppointmentRow.Item("AllDay")
            ' The start date is converted to a string under the current culture and cut to its
            ' first ten characters. It is then appended on a new line after the row's comment.
            .Description = String.Format("{0}{1}Actividad reprogramada para el día: {2}", AppointmentRow.Item("Comentario"), vbCrLf, Mid(CDate(AppointmentRow.Item("FechaInicio")).Date, 1, 10))

            .LabelId = AppointmentRow.Item("SubTipoAct")
            .Location = AppointmentRow.Item("Location")
            .PercentComplete = AppointmentRow.Item("PercentComplete")
            .Start = AppointmentRow.Item("FechaInicio")
            .StatusId = 3 'Reprogramada
            .Subject = AppointmentRow.Item("TipoActividad")
            .ResourceId = AppointmentRow.Item("ResourceId")
            ' The duration is the span from FechaInicio to FechaEstimada, so the appointment ends
            ' at the estimated time. For example, a start of 09:00 and an estimate of 10:30 give 1
            ' hour 30 minutes.
            .Duration = CDate(AppointmentRow.Item("FechaEstimada")) - CDate(AppointmentRow.Item("FechaInicio"))
            .CustomFields("CustomField11") = True
            .CustomFields("CustomField3") = gUsuario.Login
        End With

        ScheduleSchedulerControl.Storage.Appointments.Add(apt)
    End Sub
    ''' <summary>
    ''' Writes the five settings into the current login's element and saves the whole file. When the
    ''' file does not exist, a new document holding only this login's defaults is built first and
    ''' then overwritten with UserConfigInfo.
    ''' </summary>
    Private Sub SaveConfiguration(ByVal UserConfigInfo As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ScheduleUserConfigurationInfo)
        Try

            Dim CurrentUser, ConfigFile As String
            Dim XmlNode As XmlNode
            Dim XmlDocument As XmlDocument

            CurrentUser = gUsuario.Login
            ConfigFile = Path.Combine(Application.StartupPath, "ScheduleUserConfig.xml")

            XmlDocument = New XmlDocument

            If Not File.Exists(ConfigFile) Then
                XmlNode = XmlDocument.CreateElement("ScheduleUserConfig")
                XmlDocument.AppendChild(XmlNode)
                ' The login is used directly as an element name, so it must be a valid XML name;
                ' otherwise CreateElement throws and the catch below rethrows the error.
                XmlNode = XmlDocument.CreateElement(CurrentUser)
                XmlNode.InnerXml = CreateDefaultUserConfig()
                XmlDocument.DocumentElement.AppendChild(XmlNode)
            Else
                XmlDocument.Load(ConfigFile)
                ' The login is also inserted directly into the XPath, so it finds only the element
                ' created under that exact name.
                XmlNode = XmlDocument.SelectSingleNode(String.Format("/ScheduleUserConfig/{0}", CurrentUser))
                ' The first save for a login creates the node from the defaults; UserConfigInfo is
                ' then written to it below, as to an existing node.
                If XmlNode Is Nothing Then
                    XmlNode = XmlDocument.CreateElement(CurrentUser)
                    XmlNode.InnerXml = CreateDefaultUserConfig()
                    XmlDocument.DocumentElement.AppendChild(XmlNode)
                End If

            End If

            ' Children are addressed by position, not by name, so this order must match
            ' CreateDefaultUserConfig and LoadConfiguration: start time, end time, time scale,
            ' view type, group type.
            XmlNode.ChildNodes(0).InnerText = UserConfigInfo.InitialHour
            XmlNode.ChildNodes(1).InnerText = UserConfigInfo.FinalHour
            ' Interval is stored in minutes as TimeSpan text; for example, 15 becomes "00:15:00",
            ' which LoadConfiguration turns back into 15.
            XmlNode.ChildNodes(2).InnerText = TimeSpan.FromMinutes(UserConfigInfo.Interval).ToString
            XmlNode.ChildNodes(3).InnerText = UserConfigInfo.ActiveViewType
            XmlNode.ChildNodes(4).InnerText = UserConfigInfo.GroupType

            XmlDocument.Save(ConfigFile)

        Catch ex As Exception
            Throw New Exception(String.Format("LoadConfiguration: {0}", ex.Message))
        End Try


    End Sub
    ''' <summary>
    ''' Returns the current login's settings. A missing file or login element is first created from
    ''' the defaults and saved at once, so later loads and saves find it.
    ''' </summary>
    Private Function LoadConfiguration() As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ScheduleUserConfigurationInfo
        Dim UserConfigInfo As CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ScheduleUserConfigurationInfo = Nothing
        Try

            Dim CurrentUser, ConfigFile As String, XmlNode As XmlNode
            Dim XmlDocument As XmlDocument

            CurrentUser = gUsuario.Login
            UserConfigInfo = New CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ScheduleUserConfigurationInfo
            ConfigFile = Path.Combine(Application.StartupPath, "ScheduleUserConfig.xml")

            XmlDocument = New XmlDocument

            If Not File.Exists(ConfigFile) Then
                XmlNode = XmlDocument.CreateElement("ScheduleUserConfig")
                XmlDocument.AppendChild(XmlNode)
                XmlNode = XmlDocument.CreateElement(CurrentUser)
                XmlNode.InnerXml = CreateDefaultUserConfig()
                XmlDocument.DocumentElement.AppendChild(XmlNode)
                XmlDocument.Save(ConfigFile)
            Else
                XmlDocument.Load(ConfigFile)
                XmlNode = XmlDocument.SelectSingleNode(String.Format("/ScheduleUserConfig/{0}", CurrentUser))
                If XmlNode Is Nothing Then
                    XmlNode = XmlDocument.CreateElement(CurrentUser)
                    XmlNode.InnerXml = CreateDefaultUserConfig()
                    XmlDocument.DocumentElement.AppendChild(XmlNode)
                    XmlDocument.Save(ConfigFile)
                End If
            End If

            ' The start and end hours are assigned from the element text through implicit
            ' conversion, so the property types decide how text such as "00:00:00" is interpreted.
            UserConfigInfo.InitialHour = XmlNode.ChildNodes(0).InnerText
            UserConfigInfo.FinalHour = XmlNode.ChildNodes(1).InnerText
            ' The time scale text is parsed back to minutes; for example, the default "00:30:00"
            ' gives 30.
            UserConfigInfo.Interval = TimeSpan.Parse(XmlNode.ChildNodes(2).InnerText).TotalMinutes
            UserConfigInfo.ActiveViewType = XmlNode.ChildNodes(3).InnerText
            UserConfigInfo.GroupType = XmlNode.ChildNodes(4).InnerText


            Return UserConfigInfo

        Catch ex As Exception
            Throw New Exception(String.Format("LoadConfiguration: {0}", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Returns only the inner XML of a temporary DefaultConfig root, that is, its five children
    ''' without a wrapper, so callers can assign it as the InnerXml of a login element.
    ''' </summary>
    Private Function CreateDefaultUserConfig() As String
        Try

            Dim XmlDocument As New XmlDocument
            Dim XmlNode As XmlNode

            XmlNode = XmlDocument.CreateElement("DefaultConfig")
            XmlDocument.AppendChild(XmlNode)

            XmlNode = XmlDocument.CreateElement("ViewStartTime")
            XmlNode.InnerText = TimeSpan.FromHours(0).ToString
            XmlDocument.DocumentElement.AppendChild(XmlNode)

            XmlNode = XmlDocument.CreateElement("ViewEndTime")
            ' TimeSpan.FromHours(24).ToString produces "1.00:00:00", and the start time is
            ' "00:00:00".
            XmlNode.InnerText = TimeSpan.FromHours(24).ToString
            XmlDocument.DocumentElement.AppendChild(XmlNode)

            XmlNode = XmlDocument.CreateElement("TimeScale")
            XmlNode.InnerText = TimeSpan.FromMinutes(30).ToString
            XmlDocument.DocumentElement.AppendChild(XmlNode)

            XmlNode = XmlDocument.CreateElement("ActiveViewType")
            ' The view type and group type both default to the text "0".
            XmlNode.InnerText = "0"
            XmlDocument.DocumentElement.AppendChild(XmlNode)

            XmlNode = XmlDocument.CreateElement("GroupType")
            XmlNode.InnerText = "0"
            XmlDocument.DocumentElement.AppendChild(XmlNode)

            Return XmlDocument.SelectSingleNode("/DefaultConfig").InnerXml

        Catch ex As Exception
            Throw New Exception(String.Format("CreateUserConfig: {0}", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Builds one UNION ALL query over the header tables of all books referenced by the schedule
    ''' configuration. It keeps rows owned by the current login or tied to a public configuration,
    ''' and returns Nothing when no configuration row has Num_doc greater than 0.
    ''' </summary>
    Private Function GetAppointments() As DataTable
        Dim Result As DataTable = Nothing
        Try

            Dim SQL, ConnectionString As String, Maestra As New CLS_MAESTRA, HeaderTableName, SysScheduleTableName As String
            Dim DTResult As DataTable
            Dim DTSysScheduleConfig As DataTable
            Dim DRSysScheduleConfig As DataRow
            Dim Fileds As String
            Dim DRSchedulesConfig As DataRow

            SQL = String.Empty
            HeaderTableName = String.Empty
            ConnectionString = CONFIG.SystemConnectionString
            SysScheduleTableName = Maestra.GetHeaderTableName("iScheduleConfig")
            ' Grouping by BookId yields each book once, so each book table appears once in the
            ' union.
            SQL = String.Format("select BookId from {0} where Num_doc>0 group by BookId", SysScheduleTableName)
            DTResult = SqlHelper.ExecuteDatatable(SQL, ConnectionString)
            'Consideraciones
            'Puede contener diferentes categorias
            'Usuarios no tendran configuracion, las configuraciones que se muestran son las del SysScheduleConfig
            HeaderTableName = Maestra.GetHeaderTableName("Agenda_Sistema")

            ' Takes the Agenda_Sistema columns after the eleventh position, skipping names that
            ' begin with NoUsado or Noseusa. This list is used for every book, so each book table
            ' must contain all these columns with types that fit a UNION ALL.
            SQL = String.Format("select COLUMN_NAME from information_schema.columns where TABLE_NAME = '{0}' and ORDINAL_POSITION>11 and COLUMN_NAME not like 'NoUsado%' and COLUMN_NAME not like 'Noseusa%' ", HeaderTableName)
            DTSysScheduleConfig = SqlHelper.ExecuteDatatable(SQL, ConnectionString)
            ' ResourceId comes from the configuration's NUM_DOC through the join on
            ' ScheduleConfigCode; the joined key columns come before the variable list.
            Fileds = "B.NUM_DOC as ResourceId, A.NUM_DOC, A.CVE_BLOQ, A.USUARIO"
            For Each DRSysScheduleConfig In DTSysScheduleConfig.Rows
                Fileds &= String.Format(", A.{0}", DRSysScheduleConfig("COLUMN_NAME"))
            Next

            If DTResult IsNot Nothing AndAlso DTResult.Rows.Count > 0 Then

                SQL = String.Empty
                For Each DRSchedulesConfig In DTResult.Rows

                    ' The separator goes before every select except the first, so the text never
                    ' starts with a dangling UNION ALL.
                    If Not String.IsNullOrEmpty(SQL) Then SQL &= String.Format("{0}Union all{0}", vbCrLf)

                    HeaderTableName = Maestra.GetHeaderTableName(CInt(DRSchedulesConfig("BookId")))
                    ' Quotes in the login are doubled before it is placed inside the SQL string
                    ' literal.
                    SQL &= String.Format("select {0} from {1} as A left outer join {2} as B on A.ScheduleConfigCode=B.Code where A.NUM_DOC>0 and {3}", _
                                         Fileds, _
                                         HeaderTableName, _
                                         SysScheduleTableName, _
                                         String.Format("(A.USUARIO = '{0}' or B.IsPublic = 1)", Replace(gUsuario.Login, "'", "''")))
                Next
                ' Returns from inside the Try as soon as the union has run; the final Return is
                ' reached only when no book was found.
                Return SqlHelper.ExecuteDatatable(SQL, ConnectionString)

            End If

        Catch ex As Exception
            Throw New Exception(String.Format("GetAppointments: {0}", ex.Message))
        End Try

        Return Result
    End Function
    ''' <summary>
    ''' Reads one document of one book, with ResourceId and all of its own columns. Returns Nothing
    ''' when the document does not exist or is neither owned by the login nor linked to a public
    ''' configuration.
    ''' </summary>
    Private Function GetAppointment(ByVal BookId As Integer, ByVal NumDoc As Integer) As DataRow
        Dim Result As DataRow = Nothing
        Try

            Dim SQL, ConnectionString As String, Maestra As New CLS_MAESTRA, HeaderTableName As String
            Dim DTResult As DataTable
            Dim SysScheduleTableName As String

            SQL = String.Empty
            HeaderTableName = String.Empty

            ConnectionString = CONFIG.SystemConnectionString
            HeaderTableName = Maestra.GetHeaderTableName(BookId)
            SysScheduleTableName = Maestra.GetHeaderTableName("iScheduleConfig")
            SQL = String.Format("select B.NUM_DOC as ResourceId, A.* from {0} as A left outer join {1} as B on A.ScheduleConfigCode=B.Code where A.Num_doc>0 and A.Num_doc={2} and {3}", _
                HeaderTableName, _
                SysScheduleTableName, _
                NumDoc, _
                String.Format("(A.USUARIO = '{0}' or B.IsPublic = 1)", Replace(gUsuario.Login, "'", "''")))

            DTResult = SqlHelper.ExecuteDatatable(SQL, ConnectionString)
            If DTResult IsNot Nothing AndAlso DTResult.Rows.Count > 0 Then
                ' If more than one row comes back, for example through several matching
                ' configuration codes, only the first is kept.
                Result = DTResult.Rows(0)
            Else
                Result = Nothing
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("GetAppointments: {0}", ex.Message))
        End Try

        Return Result
    End Function
    ''' <summary>
    ''' Returns every schedule configuration row with NUM_DOC above 0, including the help
    ''' identifiers and the follow-up and notification flags.
    ''' </summary>
    Private Function GetSchedulesConfig() As DataTable

        Try

            Dim HeaderTableName As String, SQL As String, Maestra As New CLS_MAESTRA, ConnectionString As String

            HeaderTableName = Maestra.GetHeaderTableName("iScheduleConfig")
            ConnectionString = CONFIG.SystemConnectionString
            SQL = String.Format("select NUM_DOC, BookId, Code, Name, EsAvanzada, SeguimientoAlTerminar, Notificar, Help1Id, Help2Id, Help3Id from {0} where NUM_DOC > 0", HeaderTableName)

            Return SqlHelper.ExecuteDatatable(SQL, ConnectionString)

        Catch ex As Exception
            Throw New Exception(String.Format("GetSchedulesConfig: {0}", ex.Message))
        End Try

    End Function
    ''' <summary>
    ''' Reads FechaInicio for one document by NUM_DOC. Unlike GetAppointment, it applies no owner or
    ''' public filter.
    ''' </summary>
    Private Function GetAppointmentStartDate(ByVal BookId As Integer, ByVal NumDoc As Integer) As Date

        Try

            Dim SQL As String, Maestra As New CLS_MAESTRA, ConnectionString As String, CurrentDate As Date

            ConnectionString = CONFIG.SystemConnectionString
            SQL = String.Format("select FechaInicio from {0} where NUM_DOC>0 and NUM_DOC={1}", _
                                Maestra.GetHeaderTableName(BookId), _
                                NumDoc)
            ' The scalar result is converted implicitly to Date, so a result that cannot be
            ' converted raises an error, which the catch rethrows with this method's label.
            CurrentDate = SqlHelper.ExecuteScalar(SQL, ConnectionString)

            Return CurrentDate

        Catch ex As Exception
            Throw New Exception(String.Format("GetAppointmentStartDate: {0}", ex.Message))
        End Try

    End Function
#End Region

End Class
