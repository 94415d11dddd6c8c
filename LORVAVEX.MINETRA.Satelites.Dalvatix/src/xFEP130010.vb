' Shows XML text in a dialog, copying it into a memo editor and a rich editor, and tells the
' caller through DialogResult whether the user accepted it.
Imports LORVAVEX.PROCNASA.BusinessLayer.CLS_EventLog
Imports LORVAVEX.MINETRA.WinForms

Public Class xFEP130010

    ''' <summary>
    ''' Get reads only the memo editor, so edits made in the rich editor are not returned.
    ''' </summary>
    Public Property XMLData() As String
        Get
            Return XMLMemoEdit.Text
        End Get
        Set(ByVal value As String)
            XMLMemoEdit.Text = value
            RichEditControl1.Text = value
        End Set
    End Property

    Private Sub xFEP130010_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' Setup runs once, since bStart is cleared before the work; bEnableEvents stays off
        ' meanwhile and Finally restores it even after an exception.
        If bStart Then
            bStart = False
            If bEnableEvents Then
                bEnableEvents = False
                Text = My.Resources.AssemblyName
                StatusMinetraXtraStatusBar.FormName = Name
                Cursor = Cursors.WaitCursor
                Try

                Catch ex As Exception
                    ' Failures go to the Application event log under the assembly name and are
                    ' also shown to the user.
                    Dim msgerr As String = String.Format("xFEP130010_Activated: {0}", ex.Message)
                    WriteToEventLog(msgerr, My.Resources.AssemblyName, EventLogEntryType.Error, "Application")
                    MessageBox.Show(ex.Message)
                Finally
                    SetProgramMessage("")
                    Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End If
    End Sub


    Private Sub ExitBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExitBarLargeButtonItem.ItemClick
        Me.Close()
    End Sub

    Private Sub AcceptBarLargeButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles AcceptBarLargeButtonItem.ItemClick
        ' A ShowDialog caller sees OK only here; the exit button closes without setting a result.
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
