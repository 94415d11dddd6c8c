''' <summary>
''' A progress bar with the percentage done beside it (ShowPorcentage).
''' </summary>
Public Class XtraProgressControl
    Inherits UserControl

    Private ReadOnly m_Bar As New ProgressBar With {.Dock = DockStyle.Fill}
    Private ReadOnly m_Percentage As New Label With {.Dock = DockStyle.Right, .Width = 45, .TextAlign = ContentAlignment.MiddleRight}

    Public Sub New()
        Controls.Add(m_Bar)
        ' The label is added after the bar, so its right dock is laid out first and the bar fills
        ' the rest.
        Controls.Add(m_Percentage)
        Height = 22
    End Sub

    Public Property MinValue As Integer
        Get
            Return m_Bar.Minimum
        End Get
        Set(ByVal value As Integer)
            m_Bar.Minimum = value
            Show_()
        End Set
    End Property

    Public Property MaxValue As Integer
        Get
            Return m_Bar.Maximum
        End Get
        Set(ByVal value As Integer)
            m_Bar.Maximum = value
            Show_()
        End Set
    End Property

    Public Property Value As Integer
        Get
            Return m_Bar.Value
        End Get
        Set(ByVal value As Integer)
            ' Clamped into range so the bar never throws for out-of-range input. With 0..100,
            ' setting 130 stores 100.
            m_Bar.Value = Math.Max(m_Bar.Minimum, Math.Min(m_Bar.Maximum, value))
            Show_()
        End Set
    End Property

    Public Property [Step] As Integer
        Get
            Return m_Bar.Step
        End Get
        Set(ByVal value As Integer)
            m_Bar.Step = value
        End Set
    End Property

    Public Property ShowPorcentage As Boolean
        Get
            Return m_Percentage.Visible
        End Get
        Set(ByVal value As Boolean)
            m_Percentage.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Back to the minimum.
    ''' </summary>
    Public Sub Reset()
        Value = MinValue
    End Sub

    Public Sub PerformStep()
        ' Goes through the Value setter, so overshooting the maximum stops at it. Refresh repaints
        ' immediately rather than waiting for the next paint message.
        Value += [Step]
        Refresh()
    End Sub

    Private Sub Show_()
        Dim range As Integer = m_Bar.Maximum - m_Bar.Minimum
        ' Share of the range covered: with 0..200 and value 50, 100*50/200 gives "25 %". An empty
        ' range shows "0 %" instead of dividing by zero.
        m_Percentage.Text = If(range > 0, CInt(100 * (m_Bar.Value - m_Bar.Minimum) / range), 0) & " %"
    End Sub

End Class
