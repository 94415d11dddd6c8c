''' <summary>
''' Progress of a long action on several documents: a bar, the current action, and the logs of what
''' was done and what failed; its buttons panel (a Close button) stays disabled until the end.
''' </summary>
Public Class frmProgress
    Inherits Form

    Public pnlButtons As New Panel With {.Dock = DockStyle.Bottom, .Height = 36}
    Public lblActionProgress As New Label With {.Dock = DockStyle.Top, .Height = 20}
    Public lblErrorLog As New Label With {.Dock = DockStyle.Top, .Height = 20}
    Private ReadOnly m_Action As New Label With {.Dock = DockStyle.Top, .Height = 20}
    Private ReadOnly m_Bar As New ProgressBar With {.Dock = DockStyle.Top, .Height = 22, .Step = 1}
    Private ReadOnly m_ActionLog As New ListBox With {.Dock = DockStyle.Top, .Height = 120}
    Private ReadOnly m_ErrorLog As New ListBox With {.Dock = DockStyle.Fill}

    Public Sub New()
        Text = "Progreso"
        ClientSize = New Size(520, 360)
        StartPosition = FormStartPosition.CenterScreen
        Dim closeButton As New Button With {.Text = "Cerrar", .Dock = DockStyle.Right, .DialogResult = DialogResult.OK}
        pnlButtons.Controls.Add(closeButton)
        Controls.AddRange({m_ErrorLog, lblErrorLog, m_ActionLog, lblActionProgress, m_Action, m_Bar, pnlButtons})
    End Sub

    Public Property MaximumProgressValue As Integer
        Get
            Return m_Bar.Maximum
        End Get
        Set(ByVal value As Integer)
            m_Bar.Maximum = value
        End Set
    End Property

    Public WriteOnly Property ActualAction As String
        Set(ByVal value As String)
            m_Action.Text = value
            Refresh()
        End Set
    End Property

    Public Sub AppendToActionLog(ByVal Text As String)
        m_ActionLog.Items.Add(Text)
    End Sub

    Public Sub AppendToErrorLog(ByVal Text As String)
        m_ErrorLog.Items.Add(Text)
    End Sub

    Public Sub PerformProgressStep()
        m_Bar.PerformStep()
        Refresh()
    End Sub

End Class

''' <summary>
''' The wait form the screens show while they work.
''' </summary>
Public Class WaitForm1
    Inherits DevExpress.XtraWaitForm.WaitForm
End Class
