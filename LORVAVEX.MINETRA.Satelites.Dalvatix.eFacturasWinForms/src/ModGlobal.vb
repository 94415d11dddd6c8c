Imports LORVAVEX.PROCNASA.BusinessLayer

''' <summary>
''' The invoicing entries that the main screen calls from this library, and its embedded files.
''' </summary>
Public Module ModGlobal

    ''' <summary>
    ''' The book of the folio series (CLS_SerieBAL's book).
    ''' </summary>
    Private Const SeriesBookKey As String = "eFact_Folios"

    ''' <summary>
    ''' The folios: the series' folio book (eFact_Folios) in the book editor.
    ''' </summary>
    Public Sub PerformMenuFoliosClick(ByVal Parent As Form, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
        PerformBookClick(SeriesBookKey, e)
    End Sub

    ''' <summary>
    ''' The series: the series book (eFact_Folios, each document a series) in the book editor.
    ''' </summary>
    Public Sub PerformMenuSeriesClick(ByVal Parent As Form, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
        PerformBookClick(SeriesBookKey, e)
    End Sub

    ''' <summary>
    ''' Opens the book BookKey in the book editor, with the help address of the URLDOC argument
    ''' when the program was started with one.
    ''' </summary>
    Private Sub PerformBookClick(ByVal BookKey As String, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs)
        Try
            Using myForm As New BookEditorForm(BookKey)
                With myForm
                    If Not e Is Nothing Then
                        Dim strDocumentation As String = CLS_ExecutableArguments.ArgumentRequest(e.CommandLine, "URLDOC")
                        If Not String.IsNullOrEmpty(strDocumentation) Then .UrlDocumentation = strDocumentation
                    End If
                    .WindowState = FormWindowState.Normal
                    .ShowDialog()
                End With
            End Using
        Catch ex As Exception
            MessageBox.Show(String.Format("{0}{1}", "ModGlobal.PerformBookClick: ", ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' The bytes of a file embedded in this library; ResourceName is its full manifest name
    ''' (e.g. "LORVAVEX.MINETRA.Satelites.Dalvatix.eFacturasWinForms.Amece.xsd").
    ''' </summary>
    Public Function LoadEmbeddedFileResource(ByVal ResourceName As String) As Byte()
        Try
            Using stream As IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(ResourceName)
                If stream Is Nothing Then Throw New Exception(String.Format("No existe el recurso {0}.", ResourceName))
                Return CLS_FileAccess.GetStreamAsByteArray(stream)
            End Using
        Catch ex As Exception
            Throw New Exception(String.Format("ModGlobal.LoadEmbeddedFileResource: {0}", ex.Message))
        End Try
    End Function

End Module
