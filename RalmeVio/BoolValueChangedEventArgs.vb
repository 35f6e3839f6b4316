' Event data holding a row number, a column number and a Boolean value, all given to the
' constructor and afterwards readable and writable through the three properties.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Design

Public Class BoolValueChangedEventArgs
Inherits System.EventArgs

    Private _column As Integer
    Private _row As Integer
    Private _value As Boolean

    ''' <summary>
    ''' Takes the row before the column, so callers must pass the arguments in that order.
    ''' </summary>
    Public Sub New(ByVal row As Integer, ByVal col As Integer, ByVal val As Boolean)
        _row = row
        _column = col
        _value = val
    End Sub

    Public Property Column() As Integer
        Get
            Return _column
        End Get
        Set(ByVal Value As Integer)
            _column = Value
        End Set
    End Property

    Public Property Row() As Integer
        Get
            Return _row
        End Get
        Set(ByVal Value As Integer)
            _row = Value
        End Set
    End Property

    Public Property BoolValue() As Boolean
        Get
            Return _value
        End Get
        Set(ByVal Value As Boolean)
            _value = Value
        End Set
    End Property

End Class
