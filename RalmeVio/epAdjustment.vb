' Holds a bindable list of adjustment rows, each with a group, a reason and a decimal amount. Rows
' are appended either blank or prebuilt, and ItemLast gives the most recent one.
Imports RalmeVio.X12_837P

Public Class epAdjustment
    Inherits System.ComponentModel.BindingList(Of epAdjustment.drAdjustment)

    Public Sub AddAdjustment()
        Me.Add(New drAdjustment)
    End Sub
    Public Sub AddAdjustment(ByVal oAdj As drAdjustment)
        Me.Add(oAdj)
    End Sub
    ''' <summary>
    ''' Returns the last row, for example Item(2) when there are three rows, or Nothing when the
    ''' list is empty, so callers must check the result before using it.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drAdjustment
        Get
            If Me.Count > 0 Then
                Return Item(Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Class drAdjustment

        Private _Group As String
        Private _Reason As String
        Private _AMT As Decimal


        Public Property AMT() As Decimal
            Get
                Return _AMT
            End Get
            Set(ByVal value As Decimal)
                _AMT = value
            End Set
        End Property
        Public Property Group() As String
            Get
                Return _Group
            End Get
            Set(ByVal value As String)
                _Group = value
            End Set
        End Property
        Public Property Reason() As String
            Get
                Return _Reason
            End Get
            Set(ByVal value As String)
                _Reason = value
            End Set
        End Property

    End Class
End Class
