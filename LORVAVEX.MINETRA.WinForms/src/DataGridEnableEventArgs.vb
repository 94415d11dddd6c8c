''' <summary>
''' Carries a grid cell position and a flag as event data: the constructor takes row before column,
''' stores both as plain integers with no range check, and every value stays writable afterwards
''' through its property, so any handler holding the same instance can alter them.
''' </summary>
Public Class DataGridEnableEventArgs
    Inherits EventArgs
    Private _column As Integer
    Private _row As Integer
    Private _enablevalue As Boolean
    Public Sub new(ByVal row As Integer, ByVal col As Integer, ByVal val As Boolean)
        _row = row
        _column = col
        _enablevalue = val
    End Sub

    Public Property Column() As Integer
        Get
            Return _column
        End Get
        Set(ByVal value As Integer)
            _column = value
        End Set
    End Property
    Public Property Row() As Integer
        Get
            Return _row
        End Get
        Set(ByVal value As Integer)
            _row = value
        End Set
    End Property
    Public Property EnableValue() As Boolean
        Get
            Return _enablevalue
        End Get
        Set(ByVal value As Boolean)
            _enablevalue = value
        End Set
    End Property
End Class
