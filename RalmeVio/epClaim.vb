' Holds a bindable list of claim rows. Each row has patient and claim identifiers, a status, the
' next payer, the charge, paid, adjustment and patient-responsibility amounts, dates, and its own
' list of service lines. AddClaim appends a blank claim and AddServiceLine appends a prebuilt one,
' and ItemLast returns the newest claim so callers can fill it in place. Service lines are added
' to a claim through AddSVC. Errors found for a claim are recorded on its IsError flag and
' ErrorsList.
Imports RalmeVio.X12_837P

Public Class epClaim
    Inherits System.ComponentModel.BindingList(Of epClaim.drClaim)

    Public Sub AddClaim()
        Me.Add(New drClaim)
    End Sub
    ''' <summary>
    ''' Appends a prebuilt claim row to this list; service lines are added through drClaim.AddSVC
    ''' instead.
    ''' </summary>
    Public Sub AddServiceLine(ByVal oClaim As drClaim)
        Me.Add(oClaim)
    End Sub
    ''' <summary>
    ''' Returns the last claim, for example Item(1) when there are two claims, or Nothing when the
    ''' list is empty.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drClaim
        Get
            If Me.Count > 0 Then
                Return Item(Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Class drClaim

        Private _PatPAN As String
        Private _IdPat As Integer
        Private _IdClaim As Integer = 0
        Private _ClaimStatus As String
        Private _ClaimStatusCode As String
        Private _NextPayerId As Integer
        Private _NextPayerName As String
        Private _TotChrg As Decimal
        Private _AmtPaid As Decimal
        Private _AmtAdjustment As Decimal
        Private _AmtPR As Decimal
        ''' <summary>
        ''' The three dates start at 12/30/1899 instead of the Date default, so an unset date must
        ''' be tested against that value, not Date.MinValue.
        ''' </summary>
        Private _DOS As Date = #12/30/1899#
        Private _ServiceFrom As Date = #12/30/1899# 'H1
        Private _ServiceTo As Date = #12/30/1899# 'H1

        ''' <summary>
        ''' Each claim creates its own service-line list, so claims share no lines unless SVC is
        ''' assigned.
        ''' </summary>
        Private _SVC As New epServiceLines
        ''' <summary>
        ''' These are public fields, not properties: a caller sets IsError and adds entries to
        ''' ErrorsList, which as an ArrayList accepts any object type.
        ''' </summary>
        Public IsError As Boolean = False
        Public ErrorsList As New ArrayList

        ''' <summary>
        ''' Both overloads go through the SVC property, so after SVC is replaced they append to the
        ''' new list.
        ''' </summary>
        Public Sub AddSVC()
            SVC.AddServiceLine(New epServiceLines.drServiceLines)
        End Sub
        Public Sub AddSVC(ByVal oSVC As epServiceLines.drServiceLines)
            SVC.AddServiceLine(oSVC)
        End Sub


        Public Property ServiceFrom() As Date
            Get
                Return _ServiceFrom
            End Get
            Set(ByVal value As Date)
                _ServiceFrom = value
            End Set
        End Property
        Public Property ServiceTo() As Date
            Get
                Return _ServiceTo
            End Get
            Set(ByVal value As Date)
                _ServiceTo = value
            End Set
        End Property
        Public Property PatPAN() As String
            Get
                Return _PatPAN
            End Get
            Set(ByVal value As String)
                _PatPAN = value
            End Set
        End Property
        Public Property IdPat() As Integer
            Get
                Return _IdPat
            End Get
            Set(ByVal value As Integer)
                _IdPat = value
            End Set
        End Property
        Public Property IdClaim() As Integer
            Get
                Return _IdClaim
            End Get
            Set(ByVal value As Integer)
                _IdClaim = value
            End Set
        End Property
        Public Property ClaimStatus() As String
            Get
                Return _ClaimStatus
            End Get
            Set(ByVal value As String)
                _ClaimStatus = value
            End Set
        End Property
        Public Property ClaimStatusCode() As String
            Get
                Return _ClaimStatusCode
            End Get
            Set(ByVal value As String)
                _ClaimStatusCode = value
            End Set
        End Property
        Public Property NextPayerId() As Integer
            Get
                Return _NextPayerId
            End Get
            Set(ByVal value As Integer)
                _NextPayerId = value
            End Set
        End Property
        Public Property NextPayerName() As String
            Get
                Return _NextPayerName
            End Get
            Set(ByVal value As String)
                _NextPayerName = value
            End Set
        End Property
        Public Property TotChrg() As Decimal
            Get
                Return _TotChrg
            End Get
            Set(ByVal value As Decimal)
                _TotChrg = value
            End Set
        End Property
        Public Property AmtPaid() As Decimal
            Get
                Return _AmtPaid
            End Get
            Set(ByVal value As Decimal)
                _AmtPaid = value
            End Set
        End Property
        Public Property AmtAdjustment() As Decimal
            Get
                Return _AmtAdjustment
            End Get
            Set(ByVal value As Decimal)
                _AmtAdjustment = value
            End Set
        End Property
        ''' <summary>
        ''' This property reads and writes _AmtPR, whose name differs from the property's.
        ''' </summary>
        Public Property AmtPatResponsibilty() As Decimal
            Get
                Return _AmtPR
            End Get
            Set(ByVal value As Decimal)
                _AmtPR = value
            End Set
        End Property
        Public Property DOS() As Date
            Get
                Return _DOS
            End Get
            Set(ByVal value As Date)
                _DOS = value
            End Set
        End Property
        ''' <summary>
        ''' Assigning replaces the whole service-line list; lines added earlier stay with the old
        ''' list and can no longer be reached through this claim.
        ''' </summary>
        Public Property SVC() As epServiceLines
            Get
                Return _SVC
            End Get
            Set(ByVal value As epServiceLines)
                _SVC = value
            End Set
        End Property
    End Class
End Class
