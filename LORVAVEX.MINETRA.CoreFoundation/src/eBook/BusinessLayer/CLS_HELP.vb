Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.BusinessLayer

    ''' <summary>
    ''' The helps (lookups) a template field can point at (HelpId): a table and the two columns shown.
    ''' </summary>
    Public Class CLS_HELP

        Public Function FindBy(ByVal Criteria As CLS_TabEstInfo) As List(Of CLS_TabEstInfo)
            Return New CLS_TAB_EST().FindBy(Criteria)
        End Function

        Public Function Save(ByVal Info As CLS_TabEstInfo) As Integer
            Return New CLS_TAB_EST().Insert(Info)
        End Function

        ''' <summary>
        ''' The help with that id; an empty one (Id 0) when there is none.
        ''' </summary>
        Public Function GetHelp(ByVal HelpId As Integer) As CLS_TabEstInfo
            Return If(New CLS_TAB_EST().Read("WHERE Id = @Id", "@Id", HelpId).FirstOrDefault(), New CLS_TabEstInfo With {.Status = CLS_TabEstInfo.eStatus.Inactive})
        End Function

        ''' <summary>
        ''' The rows of the help's table that match the filter (an SQL condition), documents with NUM_DOC > 0.
        ''' </summary>
        Public Function GetHelpTable(ByVal Help As CLS_TabEstInfo, ByVal Filter As String) As DataTable
            Dim sql As String = String.Format("SELECT * FROM [{0}] WHERE NUM_DOC > 0", Help.TableName)
            If Not String.IsNullOrWhiteSpace(Filter) Then sql &= " AND (" & Filter & ")"
            Return CLS_Db.Table(Nothing, sql)
        End Function

    End Class

End Namespace
