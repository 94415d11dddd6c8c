Imports System.Threading
Imports System.Globalization
Imports System

Imports LORVAVEX
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.BusinessLayer.AssemblyStructures

Namespace My
    Partial Class MyApplication
        ''' <summary>
        ''' Third command-line argument, the code CheckAndPerformAppParams looks up; it is set only
        ''' when no user was logged in and three or more arguments came.
        ''' </summary>
        Public AppParams As String = ""
        ''' <summary>
        ''' Set by GetParametrosDalvatix; while it is False, CheckAndPerformAppParams runs nothing.
        ''' </summary>
        Public ExistParam As Boolean = False
        ''' <summary>
        ''' Nothing unless four or more arguments came; then it holds the fourth onward, each
        ''' trimmed. For "usr pwd AA x y", AppParams is AA and this holds x and y.
        ''' </summary>
        Public OptionParameters As Specialized.StringCollection

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                Thread.CurrentThread.CurrentCulture = New CultureInfo("es-MX")
                ' A configuration that already holds a non-blank system connection string is kept.
                ' Otherwise Read must load it before its connection strings are copied into the
                ' CONN_STRING fields.
                If PROCNASA.GLOBAL.CONFIG Is Nothing OrElse PROCNASA.GLOBAL.CONFIG.SystemConnectionString.Trim = "" Then
                    PROCNASA.GLOBAL.CONFIG = New PROCNASA.BusinessLayer.CLS_Config99("Lorvavex")
                    With PROCNASA.GLOBAL.CONFIG
                        .Read()
                        .CONN_STRING_SIST = .EstuderConnectionString
                        .CONN_STRING_PASS = .PassConnectionString
                        .CONN_STRING_BOOK = .SystemConnectionString
                        .CLAVE_SISTEMA = "eFact"
                    End With
                End If


                ' Registers the service factory and the module before any user or licence check
                ' runs.
                Call SetInitialParamters()

                ' The first two arguments must name an existing user. A single argument fails the
                ' check and End stops the program; with no arguments, everything below is skipped.
                If PROCNASA.GLOBAL.gUsuario Is Nothing OrElse PROCNASA.GLOBAL.gUsuario.Login.Trim = "" Then
                    If e.CommandLine.Count > 0 Then
                        If e.CommandLine.Count > 1 AndAlso PROCNASA.Classes.CLS_USUARIO.ExistUsuario_(e.CommandLine.Item(0), e.CommandLine.Item(1)) Then
                            PROCNASA.GLOBAL.gUsuario = PROCNASA.Classes.CLS_USUARIO.GetUsuaurioByLogin_(e.CommandLine.Item(0))
                        Else
                            MessageBox.Show("No existe el usuario", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            End
                        End If

                        Dim xSatelliteBAL As New CLS_SatelliteBAL
                        Dim xCLS_eFacturacion As New CLS_eFacturacion
                        ' An expired licence of this module's assembly stops the program with End
                        ' before any parameter code runs.
                        If Not xSatelliteBAL.VerifyProductExpiration(xCLS_eFacturacion.GetAssemblyName()) Then
                            MessageBox.Show(String.Format("La licencia de {0} expiró favor de contactar a su distribuidor de minetra.", xCLS_eFacturacion.GetAssemblyName()))
                            End
                        End If

                        If e.CommandLine.Count > 2 Then
                            AppParams = e.CommandLine.Item(2)
                            If e.CommandLine.Count > 3 Then
                                OptionParameters = New Specialized.StringCollection
                                For i As Integer = 3 To e.CommandLine.Count - 1
                                    OptionParameters.Add(e.CommandLine.Item(i).ToString.Trim)
                                Next
                            End If
                            CheckAndPerformAppParams(e)
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any failure shows the failing method's name and its message, and start-up then
                ' carries on.
                MessageBox.Show(ex.TargetSite.Name + " : " + ex.Message)
            End Try
        End Sub

    End Class


End Namespace
