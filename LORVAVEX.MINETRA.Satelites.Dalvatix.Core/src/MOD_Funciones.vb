Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer

''' <summary>
''' Functions of the Dalvatix layers for the modules that build on them.
''' </summary>
Public Module MOD_Funciones

    ''' <summary>
    ''' The module name Dalvatix's books are registered under (CLS_eFacturacion.GetAssemblyName).
    ''' </summary>
    Friend Const AssemblyName As String = "eFacturas"

    ''' <summary>
    ''' Creates each Dalvatix book that is missing, else adds to it the fields it lacks, in this
    ''' order: voucher types, mail templates, vouchers, certificates, operations (whose existing
    ''' series books also get the newer fields).
    ''' </summary>
    Public Sub VerifyDataBase()
        Try
            Dim tipos As New CLS_TipoComprobanteBAL
            If Not tipos.CheckIfBookExists Then tipos.CreateBook() Else tipos.CheckFields()
            Dim mail As New CLS_MailTemplateBAL
            If Not mail.CheckIfBookExists Then mail.CreateBook() Else mail.CheckFields()
            Call New CLS_ComprobanteBAL().VerifyComprobanteBook()
            Dim certificados As New CLS_CertificadoBAL
            If Not certificados.CheckIfBookExists Then certificados.CreateBook() Else certificados.CheckFields()
            Dim operaciones As New CLS_OperacionBAL
            If Not operaciones.CheckIfBookExists Then
                operaciones.CreateOperacionBook()
            Else
                operaciones.CheckFields()
                operaciones.AlterTableFieldsOperacion()
            End If
        Catch ex As Exception
            Throw New Exception("MOD_Funciones.VerifyDataBase: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A setting of the program's settings file (&lt;CONFIG.Name&gt;.config.xml in the settings
    ''' folder, one element per setting), "" when it is not there.
    ''' </summary>
    Friend Function Setting(ByVal Name As String) As String
        Dim config As LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99 = LORVAVEX.PROCNASA.GLOBAL.CONFIG
        Dim fileName As String = IO.Path.Combine(LORVAVEX.PROCNASA.BusinessLayer.CLS_Config99.SettingsDirectory(),
                                                 If(config Is Nothing OrElse config.Name = "", "Lorvavex", config.Name) & ".config.xml")
        If Not IO.File.Exists(fileName) Then Return ""
        Dim element As XElement = XDocument.Load(fileName).Root.Element(Name)
        Return If(element Is Nothing, "", element.Value.Trim())
    End Function

    ''' <summary>
    ''' A setting that must be there (the address of a host), or an error naming it.
    ''' </summary>
    Friend Function RequiredSetting(ByVal Name As String) As String
        Dim value As String = Setting(Name)
        If value = "" Then Throw New Exception(String.Format("Falta el parámetro {0} en el archivo de configuración.", Name))
        Return value
    End Function

End Module
