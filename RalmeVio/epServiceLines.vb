''' <summary>
''' Holds a bindable, ordered list of service-line records, and each record holds its own nested
''' list of adjustment entries. Each record carries charge, paid, adjusted and
''' patient-responsibility amounts, a procedure code, and its service dates. Because the class
''' inherits BindingList, adding a line through AddServiceLine raises list-change notifications for
''' any bound consumer. A caller can append an empty line and then reach it through ItemLast to fill
''' it in. Adjustments are attached to a line in the same way, through AddAdjLine.
''' </summary>
Public Class epServiceLines
    Inherits System.ComponentModel.BindingList(Of drServiceLines)
    ''' <summary>
    ''' Appends a line with all fields at their defaults; ItemLast then returns this new line so the
    ''' caller can populate it.
    ''' </summary>
    Public Sub AddServiceLine()
        Me.Add(New drServiceLines)
    End Sub
    Public Sub AddServiceLine(oSVC As drServiceLines)
        Me.Add(oSVC)
    End Sub
    Public ReadOnly Property ItemLast As drServiceLines
        Get
            ' On an empty list this returns Nothing instead of throwing. With three lines added,
            ' Count is 3 and the item at index 2 is returned.
            If Me.Count > 0 Then
                Return Me.Item(Me.Count - 1)
            End If
            Return Nothing
        End Get
    End Property
    Public Class drServiceLines
        Private _IdTransact As Integer
        Private _ProcCode As String
        Private _TotChrg As Decimal
        Private _AmtPaid As Decimal
        Private _AmtAdj As Decimal = 0
        Private _DOS As Date
        ''' <summary>
        ''' Each line starts with its own empty adjustment collection, so AddAdjLine needs no setup;
        ''' both overloads dereference AdjLine and need it to be set.
        ''' </summary>
        Private _AdjLine As epAdjustment = New epAdjustment
        Private _PatientResp As Decimal = 0
        ''' <summary>
        ''' Both service dates default to 30 Dec 1899 rather than Date's zero value, 1 Jan 0001,
        ''' which DOS keeps when it is never assigned.
        ''' </summary>
        Private _ServiceFrom As Date = New Date(1899, 12, 30)
        Private _ServiceTo As Date = New Date(1899, 12, 30)
        Public Sub AddAdjLine()
            ' Appends a default adjustment entry, which the caller can then populate through
            ' AdjLine.
            Me.AdjLine.AddAdjustment(New epAdjustment.drAdjustment)
        End Sub
        Public Sub AddAdjLine(oAdjLine As epAdjustment.drAdjustment)
            Me.AdjLine.AddAdjustment(oAdjLine)
        End Sub

        Public Property ServiceFrom As Date
            Get
                Return _ServiceFrom
            End Get
            Set(value As Date)
                _ServiceFrom = value
            End Set
        End Property
        Public Property ServiceTo As Date
            Get
                Return _ServiceTo
            End Get
            Set(value As Date)
                _ServiceTo = value
            End Set
        End Property
        Public Property PatientResp As Decimal
            Get
                Return _PatientResp
            End Get
            Set(value As Decimal)
                _PatientResp = value
            End Set
        End Property
        Public Property IdTransact As Integer
            Get
                Return _IdTransact
            End Get
            Set(value As Integer)
                _IdTransact = value
            End Set
        End Property
        Public Property TotChrg As Decimal
            Get
                Return _TotChrg
            End Get
            Set(value As Decimal)
                _TotChrg = value
            End Set
        End Property
        Public Property AmtPaid As Decimal
            Get
                Return _AmtPaid
            End Get
            Set(value As Decimal)
                _AmtPaid = value
            End Set
        End Property
        Public Property AmtAdj As Decimal
            Get
                Return _AmtAdj
            End Get
            Set(value As Decimal)
                _AmtAdj = value
            End Set
        End Property
        Public Property AdjLine As epAdjustment
            Get
                Return _AdjLine
            End Get
            Set(value As epAdjustment)
                _AdjLine = value
            End Set
        End Property
        Public Property ProcCode As String
            Get
                Return _ProcCode
            End Get
            Set(value As String)
                _ProcCode = value
            End Set
        End Property
        Public Property DOS As DateTime
            Get
                Return _DOS
            End Get
            Set(value As DateTime)
                _DOS = value
            End Set
        End Property
    End Class
End Class
