Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.Satelites.Dalvatix.DataLayer

Namespace BusinessLayer

    ''' <summary>
    ''' The folio series (book eFact_Folios). Each series numbers the vouchers of one type
    ''' (OperationType) and keeps its pre-invoices in its own operation book (BookId).
    ''' </summary>
    Public Class CLS_SerieBAL

        Friend Const BookKey As String = "eFact_Folios"
        Private ReadOnly m_Book As CLS_DalvatixBook = SeriesBook()

        Friend Shared Function SeriesBook() As CLS_DalvatixBook
            Return New CLS_DalvatixBook(BookKey, "Series y folios", "Rfc", "Serie", "ApprovalNumber:NUMERO", "ApprovalYear:NUMERO", "FirstFolio:NUMERO",
                                        "LastFolio:NUMERO", "NextFolio:NUMERO", "SerialKey", "BookId:NUMERO", "OperationType:NUMERO")
        End Function

        Public Property ConnectionString As String
            Get
                Return m_Book.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Book.ConnectionString = value
            End Set
        End Property

        Public Function GetSeriesBookStructure(ByVal AssemblyName As String) As CLS_BookStructure
            Return m_Book.GetBookStructure(AssemblyName)
        End Function

        ''' <summary>
        ''' The series with this id (NUM_DOC); Nothing when there is none.
        ''' </summary>
        Public Function GetSerie(ByVal Id As Object) As CLS_SerieInfo
            If Id Is Nothing OrElse IsDBNull(Id) Then Return Nothing
            Return m_Book.Find(Of CLS_SerieInfo)("NUM_DOC = @Id", "@Id", CInt(Id)).FirstOrDefault()
        End Function

        ''' <summary>
        ''' The series with this name; Nothing when there is none.
        ''' </summary>
        Public Function GetSeriesBySerie(ByVal Serie As String) As CLS_SerieInfo
            Return m_Book.Find(Of CLS_SerieInfo)("Serie = @Serie", "@Serie", If(Serie, "")).FirstOrDefault()
        End Function

        Public Function GetSeries() As List(Of CLS_SerieInfo)
            Return m_Book.Find(Of CLS_SerieInfo)("")
        End Function

        ''' <summary>
        ''' The series: NUM_DOC, Rfc, Serie, ApprovalNumber, ApprovalYear, FirstFolio, LastFolio,
        ''' NextFolio, SerialKey, BookId (its operation book), OperationType.
        ''' </summary>
        Public Function GetSeriesTable() As DataTable
            Return m_Book.Rows("")
        End Function

        ''' <summary>
        ''' Sets the next folio the series will issue.
        ''' </summary>
        Public Sub SetNextFolioTo(ByVal Serie As CLS_SerieInfo, ByVal NextFolio As Long)
            Serie.NextFolio = NextFolio
            m_Book.Save(New List(Of CoreFoundation.Common.DataLayer.CLS_FieldValues) From {New CoreFoundation.Common.DataLayer.CLS_FieldValues("NextFolio", NextFolio)}, Serie.Id)
        End Sub

        ''' <summary>
        ''' Starts the project again: the pre-invoices of every series' operation book and the issued
        ''' vouchers are deleted (those books number from 1 again) and every series issues again
        ''' from folio 1.
        ''' </summary>
        Public Sub RestartSeries()
            Try
                Dim books As New CLS_Book With {.ConnectionString = CLS_Sql.Connection(ConnectionString)}
                Dim cleared As New HashSet(Of Integer)
                For Each serie As CLS_SerieInfo In GetSeries()
                    Dim operations As CLS_BookInfo = If(serie.BookId > 0, books.GetBook(serie.BookId), Nothing)
                    If operations IsNot Nothing AndAlso cleared.Add(operations.Id) Then CLS_DalvatixBook.Clear(operations, ConnectionString)
                    SetNextFolioTo(serie, 1)
                Next
                For Each issued As CLS_BookInfo In CLS_ComprobanteBAL.IssuedBooks(ConnectionString)
                    CLS_DalvatixBook.Clear(issued, ConnectionString)
                Next
            Catch ex As Exception
                Throw New Exception("CLS_SerieBAL.RestartSeries: " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Writes the series' activation answer: the same Folios XML the SAT's folio file carries
        ''' (RFC, series, approval number and year, first folio, next folio, last folio) with the
        ''' given project, licence and serial key. Returns 1 once written.
        ''' </summary>
        Public Shared Function CreateResponseSerieFile(ByVal OutputPath As String, ByVal Serie As CLS_SerieInfo, ByVal ProjectId As Integer,
                                                       ByVal LicenseId As Integer, ByVal SerialKey As String) As Integer
            Try
                Dim document As New XDocument(New XElement("Folios",
                    New XElement("Rfc", Serie.Rfc), New XElement("Serie", Serie.Serie), New XElement("NoAprobacion", Serie.ApprovalNumber),
                    New XElement("AnoAprobacion", Serie.ApprovalYear), New XElement("FolioInicial", Serie.FirstFolio),
                    New XElement("FolioSiguiente", If(Serie.NextFolio > 0, Serie.NextFolio, Serie.FirstFolio)), New XElement("FolioFinal", Serie.LastFolio),
                    New XElement("Proyecto", ProjectId), New XElement("Licencia", LicenseId), New XElement("SerialKey", If(SerialKey, ""))))
                document.Save(OutputPath)
                Return 1
            Catch ex As Exception
                Throw New Exception("CLS_SerieBAL.CreateResponseSerieFile: " & ex.Message)
            End Try
        End Function

        ''' <summary>
        ''' Downloads the SAT's list of approved folios (setting SatFoliosUrl) and loads it
        ''' (CreateFoliosSATDatabaseTables).
        ''' </summary>
        Public Sub DownloadFoliosFromSAT()
            Try
                Dim file As String = IO.Path.GetTempFileName()
                LORVAVEX.EVRERA.BusinessLayer.CLS_FTP.DownLoadFile(MOD_Funciones.RequiredSetting("SatFoliosUrl"), file, "", "")
                CreateFoliosSATDatabaseTables(file)
                IO.File.Delete(file)
            Catch ex As Exception
                Throw New Exception("CLS_SerieBAL.DownloadFoliosFromSAT: " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' The SAT's list of approved folios (table SAT_Folios) of that RFC and series (all when
        ''' empty); Nothing while the list was never downloaded.
        ''' </summary>
        Public Function GetSatFoliosTable(ByVal Rfc As String, ByVal Serie As String) As DataTable
            Return CLS_SatList.Find(ConnectionString, "SAT_Folios", "RFC", Rfc, "Serie", Serie)
        End Function

        ''' <summary>
        ''' Loads the SAT's folio file (lines RFC|NoAprobacion|AnoAprobacion|Serie|FolioInicial|FolioFinal)
        ''' into table SAT_Folios, which it replaces.
        ''' </summary>
        Public Sub CreateFoliosSATDatabaseTables(ByVal Path As String)
            CLS_SatList.Load(ConnectionString, "SAT_Folios", "[RFC] nvarchar(13) NULL, [NoAprobacion] int NULL, [AnoAprobacion] int NULL, [Serie] nvarchar(10) NULL, [FolioInicial] bigint NULL, [FolioFinal] bigint NULL",
                             {"RFC", "NoAprobacion", "AnoAprobacion", "Serie", "FolioInicial", "FolioFinal"}, Path,
                             Function(f) If(f.Length >= 6 AndAlso IsNumeric(f(1)) AndAlso IsNumeric(f(4)),
                                            New Object() {f(0).Trim(), CInt(f(1)), CInt(Val(f(2))), f(3).Trim(), CLng(f(4)), CLng(Val(f(5)))}, Nothing))
        End Sub

    End Class

End Namespace
