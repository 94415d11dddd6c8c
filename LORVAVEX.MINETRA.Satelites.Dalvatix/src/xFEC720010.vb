' Backs a status-bar form that shows the version, form name, user and a live clock, and lets the
' user set a verification hour through an edit/accept cycle that unlocks and relocks the time
' editor. One timer refreshes the clock label while another compares the current time with the
' edited hour. Two private routines download text lists over FTP into an eFactTMP folder beside
' the executable, then pass the saved file to business-layer classes that build database tables
' from it. Both routines run only on the database server and show a wait cursor that their Finally
' blocks restore.
Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer

Public Class xFEC720010
    Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Reads and writes the status-bar caption directly, with no backing field, so Load later
    ''' replaces any earlier value with the control's Name.
    ''' </summary>
    Public Property FormName() As String
        Get
            Return FormNameBarStaticItem.Caption
        End Get
        Set(ByVal value As String)
            FormNameBarStaticItem.Caption = value
        End Set
    End Property
    Private Sub MinetraGeneralBarXtraForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Inicialización de la ventana
        VersionBarStaticItem.Caption = Application.ProductVersion
        FormNameBarStaticItem.Caption = Me.Name
        ' The editor and accept button start locked, and only the edit button's handler unlocks
        ' them.
        hourTimeEdit.Enabled = False
        acceptBarLargeButtonItem.Enabled = False
        ' AndAlso checks the user for Nothing before reading Nombre; with no user or an empty name
        ' the caption keeps its designer value.
        If Not [GLOBAL].gUsuario Is Nothing AndAlso Not String.IsNullOrEmpty([GLOBAL].gUsuario.Nombre) Then
            UserNameBarStaticItem.Caption = [GLOBAL].gUsuario.Nombre
        End If

    End Sub
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        horaActualLabelControl.Text = System.DateTime.Now.ToLongTimeString
        ' Processes pending messages so the label repaints even while the UI thread is busy.
        Application.DoEvents()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Only the time of day is compared. For example, an edited 14:30:05 matches only during
        ' the single second 14:30:05, on any date.
        If hourTimeEdit.Time.Hour = Now.Hour AndAlso _
           hourTimeEdit.Time.Minute = Now.Minute AndAlso _
           hourTimeEdit.Time.Second = Now.Second Then
            MessageBox.Show("Entro")
        End If
    End Sub

    Private Sub exitBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles exitBarLargeButtonItem.ItemClick
        ' Releases the form and its controls directly, not through Close.
        Me.Dispose(True)
    End Sub

    Private Sub editBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles editBarLargeButtonItem.ItemClick
        ' Edit and accept toggle each other, so after either click exactly one of them is enabled.
        acceptBarLargeButtonItem.Enabled = True
        hourTimeEdit.Enabled = True
        editBarLargeButtonItem.Enabled = False
    End Sub

    Private Sub acceptBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles acceptBarLargeButtonItem.ItemClick
        ' The edited time stays in hourTimeEdit, which is where Timer1 reads it.
        MessageBox.Show("Hora de verificación grabada.", "Información")
        hourTimeEdit.Enabled = False
        acceptBarLargeButtonItem.Enabled = False
        editBarLargeButtonItem.Enabled = True
    End Sub

    ''' <summary>
    ''' Muestra un Texto de progreso en la barra de estado de la ventana
    ''' </summary>
    ''' <param name="Message">String.-Mensaje a mostrar en la barra de estado.</param>
    Public Sub SetProgramMessage(ByVal Message As String)
        ProgramMessageBarStaticItem.Caption = Message
        ' Repaints the status bar at once, so the message shows during long work on the UI thread.
        Application.DoEvents()
    End Sub
    Private Sub VerificarFolios()
        Try
            Dim FolderTMP As String
            Dim TransportSource As String
            Dim TransportDestination As String
            Dim TEMPFolder As String
            Dim FileName As String
            ' The configured connection settings decide whether this machine is the database
            ' server. On any other machine nothing is downloaded.
            If CLS_SQL.MachineIsDatabaseServer([GLOBAL].CONFIG.Server, [GLOBAL].CONFIG.Username, [GLOBAL].CONFIG.Password, [GLOBAL].CONFIG.DbSystem) Then
                Me.Cursor = Cursors.WaitCursor
                FolderTMP = Application.StartupPath & "\"
                FileName = "eFactTMP\"
                ' Gives the path startup folder plus eFactTMP\. Trim removes only surrounding
                ' spaces.
                TEMPFolder = FolderTMP.Trim & FileName.Trim
                ' The folder is created first so the download has an existing target path.
                If Not IO.Directory.Exists(TEMPFolder) Then
                    IO.Directory.CreateDirectory(TEMPFolder)
                End If
                TransportSource = "ftp://ftp2.sat.gob.mx/agti_servicio_ftp/verifica_comprobante_ftp/foliosCFD.txt"
                TransportDestination = TEMPFolder & "FoliosFCD.txt"

                ' Empty strings are passed as the FTP user name and password.
                CLS_FTP.DownLoadFile(TransportSource, TransportDestination, "", "")

                ' Load failures get their own message here. Exit Sub still runs the outer Finally,
                ' so the cursor is restored.
                Try
                    Dim SerieBAL = New CLS_SerieBAL
                    SerieBAL.CreateFoliosSATDatabaseTables(TransportDestination)
                Catch ex As Exception
                    MessageBox.Show(String.Format("No fue posible cargar la informacion a SQL. El servidor regresó el siguient error: {0}", ex.Message))
                    Exit Sub
                End Try

                MessageBox.Show("Consulta de Folios del FTP SAT descargados correctamente.")
            Else
                MessageBox.Show("Esta opción solo puede ejecutarse en el servidor de base de datos.", "Importante", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ' Catches failures in the server check, folder creation or download, prefixed with the
            ' routine's name.
            MessageBox.Show(String.Format("xFEC720010.VerificarFolios: {0}", ex.Message))
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub VerificarSellos()
        Try
            Dim TransportSource As String
            Dim TransportDestination As String
            Dim TEMPFolder As String
            Dim FileName As String


            ' Follows the same steps as VerificarFolios, but downloads the certificate list and
            ' loads it through the certificate business class.
            If CLS_SQL.MachineIsDatabaseServer([GLOBAL].CONFIG.Server, [GLOBAL].CONFIG.Username, [GLOBAL].CONFIG.Password, [GLOBAL].CONFIG.DbSystem) Then
                Me.Cursor = Cursors.WaitCursor
                FileName = "eFactTMP\"
                TEMPFolder = Application.StartupPath & "\"
                TEMPFolder = TEMPFolder.Trim & FileName.Trim
                If Not IO.Directory.Exists(TEMPFolder) Then
                    IO.Directory.CreateDirectory(TEMPFolder)
                End If
                TransportSource = "ftp://ftp2.sat.gob.mx/agti_servicio_ftp/verifica_comprobante_ftp/CSD.txt"
                TransportDestination = TEMPFolder & "CSD.txt"

                CLS_FTP.DownLoadFile(TransportSource, TransportDestination, "", "")

                Try
                    Dim Cert = New CLS_CertificadoBAL
                    Cert.CreateCertfSATDatabaseTables(TransportDestination)
                Catch ex As Exception
                    MessageBox.Show(String.Format("No fue posible cargar la informacion a SQL. El servidor regresó el siguient error: {0}", ex.Message))
                    Exit Sub
                End Try
                MessageBox.Show("Consulta de Sellos del FTP SAT descargados correctamente.", "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Esta opción solo puede ser ejecutada desde la misma computadora donde se encuentra el servidor de base de datos.")
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("xFEC72001.VerificarSellos: {0}", ex.Message))
        Finally
            ' Runs on every exit path, including the early Exit Sub, so the wait cursor never
            ' stays.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
