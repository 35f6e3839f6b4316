' Keeps financial totals for providers and, per provider, for months. Each drProvider and each
' drMonth holds drFin records, and the Sum methods clear a target drFin and add matching fields
' from every element into it. arProviders is a BindingList so it can be bound to a UI, with
' sorting and add-new hooked through the BindingList core overrides, while drProvider snapshots
' its key properties for edit and cancel. The drFin fields on arProviders and drProvider are not
' created here and must be assigned before the sums run or are read.
Imports System.ComponentModel

''' <summary>
''' Holds drMonth entries in the untyped CollectionBase list; entries enter only through AddMonth or
''' the Item setter, so the cast in Item holds for them.
''' </summary>
Public Class arMonths
    Inherits CollectionBase

    ''' <summary>
    ''' Total across all months, filled by SumAllMonths and created with the collection, so it is
    ''' never Nothing.
    ''' </summary>
    Public FinSum As New RalmeVio.drFin

    ''' <summary>
    ''' Clears FinSum and then adds eight fields from each month's Fin, so calling it twice gives
    ''' the same result rather than doubling. Fields outside those eight stay at their ClearValues
    ''' value, and fields ClearValues does not touch keep whatever they held. On an empty list
    ''' FinSum ends all zero.
    ''' </summary>
    Public Sub SumAllMonths()
        FinSum.ClearValues()
        For n As Integer = 0 To List.Count - 1
            FinSum.Adjustment += Me.Item(n).Fin.Adjustment
            FinSum.Balance += Me.Item(n).Fin.Balance
            FinSum.Paid += Me.Item(n).Fin.Paid
            FinSum.PaidCredit += Me.Item(n).Fin.PaidCredit
            FinSum.PaidDeductible += Me.Item(n).Fin.PaidDeductible
            FinSum.PaidRefund += Me.Item(n).Fin.PaidRefund
            FinSum.Refund += Me.Item(n).Fin.Refund
            FinSum.TotalCharge += Me.Item(n).Fin.TotalCharge
        Next
    End Sub

    ''' <summary>
    ''' Appends a new month with its own empty drFin. Month numbers are not checked, so duplicates
    ''' or any integer are accepted.
    ''' </summary>
    Public Sub AddMonth(ByVal nMonthNum As Integer)
        List.Add(New drMonth(nMonthNum))
    End Sub

    Class drMonth
        Public MonthNum As Integer
        Public Fin As New drFin()

        Public Sub New(ByVal nMonthNum As Integer)
            MonthNum = nMonthNum
        End Sub

    End Class

    ''' <summary>
    ''' Casts the stored object back to drMonth. An index outside 0 to Count - 1 throws from the
    ''' underlying list.
    ''' </summary>
    Default Public Property Item(ByVal Index As Integer) As drMonth
        Get
            Return CType(MyBase.List(Index), drMonth)
        End Get
        Set(ByVal Value As drMonth)
            MyBase.List(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the most recently appended month, or Nothing when the list is empty, so callers must
    ''' check for Nothing.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drMonth
        Get
            If MyBase.List.Count > 0 Then
                Return CType(MyBase.List(MyBase.List.Count - 1), drMonth)
            Else
                Return Nothing
            End If
        End Get
    End Property

End Class


Public Class arProviders
    Inherits BindingList(Of arProviders.drProvider)
    ''' <summary>
    ''' Both totals are declared without New, so they must be assigned before SumAllProviders or
    ''' SumClaimsFin runs, or the ClearValues call throws.
    ''' </summary>
    Public SumFin As RalmeVio.drFin
    Public SumFinYTD As RalmeVio.drFin

    ''' <summary>
    ''' Called by BindingList.AddNew. Adding through Me.Add raises ListChanged, and returning the
    ''' same object lets AddNew track it for CancelNew.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim newDatarows As New drProvider()
        Me.Add(newDatarows)
        Return newDatarows
    End Function

    ''' <summary>
    ''' Declared with Overloads, so it hides the base property only for code that holds an
    ''' arProviders reference. Access through IBindingList still reaches the base implementation.
    ''' </summary>
    Public Overloads ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    Dim m_Sorted As Boolean = False
    Dim m_SortDirection As ListSortDirection
    Dim m_SortProperty As PropertyDescriptor

    ''' <summary>
    ''' Sorts the underlying storage in place. The TryCast succeeds when the list was built with the
    ''' default constructor, which wraps a List(Of T). If the cast fails, the list is left unsorted
    ''' and marked as such. Either way, a Reset with index -1 tells bound views to reread every row,
    ''' because no per-item move events are raised.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)

        Dim items As List(Of drProvider) = TryCast(Me.Items, List(Of drProvider))

        If items IsNot Nothing Then
            m_SortDirection = direction
            m_SortProperty = prop
            ' Passes the requested property and direction to drComparer, which is handed to
            ' List.Sort.
            Dim pc As New ExtAPI.drComparer(Of drProvider)(prop, direction)
            items.Sort(pc)
            m_Sorted = True
        Else
            m_Sorted = False
        End If

        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub

    Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides ReadOnly Property IsSortedCore() As Boolean
        Get
            Return m_Sorted
        End Get
    End Property

    ''' <summary>
    ''' Clears only the flag. Items keep their sorted order, because no original order is stored.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        m_Sorted = False
    End Sub

    Protected Overrides ReadOnly Property SortDirectionCore() As ListSortDirection
        Get
            Return m_SortDirection
        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() As PropertyDescriptor
        Get
            Return m_SortProperty
        End Get
    End Property


    Enum SortFields
        CODE
        FULLNAME
    End Enum

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Orders providers by FullName with the &gt; string operator. After each swap it leaves the
    ''' For and restarts from index 0, so the loop ends only on a full pass with no swap. Example:
    ''' Brown, Adams, Clark swaps at index 0 to give Adams, Brown, Clark, and the next pass finds no
    ''' swap. Each swap goes through the Item setter, so bound views get change events, and the sort
    ''' state read by IsSortedCore is not updated.
    ''' </summary>
    Public Sub Sort()
        Dim bReSort As Boolean
        Dim o As drProvider
        If Me.Count >= 2 Then
            bReSort = True
            Do While bReSort
                bReSort = False
                For n As Integer = 0 To Me.Count - 2
                    ' VB string comparison treats Nothing as an empty string, so providers built
                    ' with the default constructor sort first.
                    If Me.Item(n).FullName > Me.Item(n + 1).FullName Then
                        o = Me.Item(n)
                        Me.Item(n) = Me.Item(n + 1)
                        Me.Item(n + 1) = o
                        o = Nothing
                        bReSort = True
                        Exit For
                    End If
                Next
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Stops at the first selected provider, and returns False for an empty list.
    ''' </summary>
    Public Function IsSomeSelected() As Boolean
        For n As Integer = 0 To Me.Count - 1
            If Me.Item(n).IsSelected Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Rebuilds SumFin from each provider's Fin and SumFinYTD from each provider's FinYTD, clearing
    ''' each target before its loop so repeated calls do not accumulate. Example: two providers with
    ''' Fin.Paid 100 and 50 give SumFin.Paid 150. Every provider must have both Fin and FinYTD
    ''' assigned, or the loop throws at that provider.
    ''' </summary>
    Public Sub SumAllProviders()
        SumFin.ClearValues()
        For n As Integer = 0 To Me.Count - 1
            SumFin.Adjustment += Me.Item(n).Fin.Adjustment
            SumFin.Balance += Me.Item(n).Fin.Balance
            SumFin.ClaimsCount += Me.Item(n).Fin.ClaimsCount
            SumFin.Paid += Me.Item(n).Fin.Paid

            SumFin.PaidCredit += Me.Item(n).Fin.PaidCredit
            SumFin.CreditReceived += Me.Item(n).Fin.CreditReceived

            SumFin.PaidDeductible += Me.Item(n).Fin.PaidDeductible

            SumFin.PaidRefund += Me.Item(n).Fin.PaidRefund
            SumFin.Refund += Me.Item(n).Fin.Refund
            SumFin.TotalAR += Me.Item(n).Fin.TotalAR
            SumFin.TotalCharge += Me.Item(n).Fin.TotalCharge

            SumFin.TimeUnits += Me.Item(n).Fin.TimeUnits
            SumFin.ModUnits += Me.Item(n).Fin.ModUnits
            SumFin.TotalUnits += Me.Item(n).Fin.TotalUnits
            SumFin.Units += Me.Item(n).Fin.Units

            SumFin.PaidPMCash += Me.Item(n).Fin.PaidPMCash
            SumFin.PaidPMCheck += Me.Item(n).Fin.PaidPMCheck
            SumFin.PaidPMCreditCard += Me.Item(n).Fin.PaidPMCreditCard
            SumFin.PaidPMEFT += Me.Item(n).Fin.PaidPMEFT

            SumFin.SalesTax += Me.Item(n).Fin.SalesTax

            ' InterestRate is added like the amounts, so the total is the sum of the providers'
            ' rates, not an average.
            SumFin.InterestRate += Me.Item(n).Fin.InterestRate
            SumFin.FilingFee += Me.Item(n).Fin.FilingFee
            SumFin.CreditAppliedPayments += Me.Item(n).Fin.CreditAppliedPayments
            SumFin.CreditAppliedCoPay += Me.Item(n).Fin.CreditAppliedCoPay
        Next

        SumFinYTD.ClearValues()
        For n As Integer = 0 To Me.Count - 1
            SumFinYTD.Adjustment += Me.Item(n).FinYTD.Adjustment
            SumFinYTD.Balance += Me.Item(n).FinYTD.Balance
            SumFinYTD.ClaimsCount += Me.Item(n).FinYTD.ClaimsCount
            SumFinYTD.Paid += Me.Item(n).FinYTD.Paid

            SumFinYTD.PaidCredit += Me.Item(n).FinYTD.PaidCredit
            SumFinYTD.CreditReceived += Me.Item(n).FinYTD.CreditReceived

            SumFinYTD.PaidDeductible += Me.Item(n).FinYTD.PaidDeductible

            SumFinYTD.PaidRefund += Me.Item(n).FinYTD.PaidRefund
            SumFinYTD.Refund += Me.Item(n).FinYTD.Refund
            SumFinYTD.TotalAR += Me.Item(n).FinYTD.TotalAR
            SumFinYTD.TotalCharge += Me.Item(n).FinYTD.TotalCharge

            SumFinYTD.TimeUnits += Me.Item(n).FinYTD.TimeUnits
            SumFinYTD.ModUnits += Me.Item(n).FinYTD.ModUnits
            SumFinYTD.TotalUnits += Me.Item(n).FinYTD.TotalUnits
            SumFinYTD.Units += Me.Item(n).FinYTD.Units

            SumFinYTD.PaidPMCash += Me.Item(n).FinYTD.PaidPMCash
            SumFinYTD.PaidPMCheck += Me.Item(n).FinYTD.PaidPMCheck
            SumFinYTD.PaidPMCreditCard += Me.Item(n).FinYTD.PaidPMCreditCard
            SumFinYTD.PaidPMEFT += Me.Item(n).FinYTD.PaidPMEFT

            SumFinYTD.SalesTax += Me.Item(n).FinYTD.SalesTax

            SumFinYTD.InterestRate += Me.Item(n).FinYTD.InterestRate
            SumFinYTD.FilingFee += Me.Item(n).FinYTD.FilingFee
            SumFinYTD.CreditAppliedPayments += Me.Item(n).FinYTD.CreditAppliedPayments
            SumFinYTD.CreditAppliedCoPay += Me.Item(n).FinYTD.CreditAppliedCoPay
        Next
    End Sub

    ''' <summary>
    ''' Writes into the same SumFin that SumAllProviders fills, so whichever runs last decides its
    ''' contents. Each provider's Claims, and the SumFin it exposes, must be set. Unlike
    ''' SumAllProviders, CreditReceived is not added here and stays zero after the clear.
    ''' </summary>
    Public Sub SumClaimsFin()
        SumFin.ClearValues()
        For n As Integer = 0 To Me.Count - 1

            SumFin.Adjustment += Me.Item(n).Claims.SumFin.Adjustment
            SumFin.Balance += Me.Item(n).Claims.SumFin.Balance
            SumFin.ClaimsCount += Me.Item(n).Claims.SumFin.ClaimsCount
            SumFin.Paid += Me.Item(n).Claims.SumFin.Paid
            SumFin.PaidCredit += Me.Item(n).Claims.SumFin.PaidCredit
            SumFin.PaidDeductible += Me.Item(n).Claims.SumFin.PaidDeductible
            SumFin.PaidRefund += Me.Item(n).Claims.SumFin.PaidRefund
            SumFin.Refund += Me.Item(n).Claims.SumFin.Refund
            SumFin.TotalAR += Me.Item(n).Claims.SumFin.TotalAR
            SumFin.TotalCharge += Me.Item(n).Claims.SumFin.TotalCharge

            SumFin.TimeUnits += Me.Item(n).Claims.SumFin.TimeUnits
            SumFin.ModUnits += Me.Item(n).Claims.SumFin.ModUnits
            SumFin.TotalUnits += Me.Item(n).Claims.SumFin.TotalUnits
            SumFin.Units += Me.Item(n).Claims.SumFin.Units

            SumFin.PaidPMCash += Me.Item(n).Claims.SumFin.PaidPMCash
            SumFin.PaidPMCheck += Me.Item(n).Claims.SumFin.PaidPMCheck
            SumFin.PaidPMCreditCard += Me.Item(n).Claims.SumFin.PaidPMCreditCard
            SumFin.PaidPMEFT += Me.Item(n).Claims.SumFin.PaidPMEFT

            SumFin.SalesTax += Me.Item(n).Claims.SumFin.SalesTax


            SumFin.InterestRate += Me.Item(n).Claims.SumFin.InterestRate
            SumFin.FilingFee += Me.Item(n).Claims.SumFin.FilingFee

            SumFin.CreditAppliedCoPay += Me.Item(n).Claims.SumFin.CreditAppliedCoPay
            SumFin.CreditAppliedPayments += Me.Item(n).Claims.SumFin.CreditAppliedPayments
        Next
    End Sub


    ''' <summary>
    ''' Adds straight to Items, which bypasses BindingList notification, so no ListChanged event is
    ''' raised for the new row. Arguments must not be Nothing, because the constructor trims them.
    ''' </summary>
    Public Sub AddProvider(ByVal nId As Integer, ByVal sLastName As String, ByVal sFirstName As String)
        Me.Items.Add(New drProvider(nId, sLastName, sFirstName))
    End Sub

    Public Sub AddProvider(ByVal nId As Integer, ByVal sCode As String, ByVal sLastName As String, ByVal sFirstName As String)
        Me.Items.Add(New drProvider(nId, sCode, sLastName, sFirstName))
    End Sub

    ''' <summary>
    ''' Adds a provider with no Id, names or drFin objects, also without a ListChanged event.
    ''' </summary>
    Public Sub AddProvider()
        Me.Items.Add(New drProvider())
    End Sub

    ''' <summary>
    ''' Returns the last provider, or Nothing when the list is empty.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drProvider
        Get
            If Me.Items.Count > 0 Then
                Return Me.Items(Me.Items.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' One provider row. The five properties backed by private fields take part in IEditableObject
    ''' edit and cancel. The public fields, such as FullName, the address strings and the drFin
    ''' references, are not snapshotted.
    ''' </summary>
    Public Class drProvider
        Implements IEditableObject

        Public FullName As String
        Public MiddleName As String = ""
        Public Title As String
        ''' <summary>
        ''' Fin, FinYTD, Months and Claims are left as Nothing by every constructor shown, so the
        ''' owner must assign them before any Sum method reads them.
        ''' </summary>
        Public Fin As drFin
        Public FinYTD As drFin
        Public Months As arMonths
        Public Claims As arClaims

        Public Address1 As String = ""
        Public Address2 As String = ""
        Public City As String = ""
        Public Zip As String = ""
        Public ZipExt As String = ""
        Public State As String = ""

        Public Phone As String = ""
        Public InsuranceType As String = ""

        Public License As String = ""
        Public NPI As String = ""
        Public Fax As String = ""
        Public Cell As String = ""
        Public TaxID As String = ""
        Public Taxonomy As String = ""
        Public UPIN As String = ""

        Public InsuranceIDType As New ArrayList()
        Public CODE24K As New ArrayList()
        Public CODE33 As New ArrayList()
        Public CODEEREF As New ArrayList()

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Trims both names before storing them and builds FullName as Last, First when both are
        ''' present. Example: " Smith " and "John" give "Smith, John", "Smith" and "" give "Smith",
        ''' and two blank names give "". Neither argument may be Nothing, because Trim is called on
        ''' it.
        ''' </summary>
        Public Sub New(ByVal nId As Integer, ByVal sLastName As String, ByVal sFirstName As String)
            MyBase.New()
            sLastName = sLastName.Trim()
            sFirstName = sFirstName.Trim()
            Id = nId
            LastName = sLastName
            FirstName = sFirstName
            If sLastName.Length > 0 Then
                If sFirstName.Length > 0 Then
                    FullName = sLastName + ", " + sFirstName
                Else
                    FullName = sLastName
                End If
            Else
                If sFirstName.Length > 0 Then
                    FullName = sFirstName
                Else
                    FullName = ""
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same name handling as the three-argument constructor, and it also trims and stores the
        ''' code. All three strings must be non-Nothing.
        ''' </summary>
        Public Sub New(ByVal nId As Integer, ByVal sCode As String, ByVal sLastName As String, ByVal sFirstName As String)
            MyBase.New()
            sCode = sCode.Trim()
            sLastName = sLastName.Trim()
            sFirstName = sFirstName.Trim()
            Id = nId
            Code = sCode
            LastName = sLastName
            FirstName = sFirstName
            If sLastName.Length > 0 Then
                If sFirstName.Length > 0 Then
                    FullName = sLastName + ", " + sFirstName
                Else
                    FullName = sLastName
                End If
            Else
                If sFirstName.Length > 0 Then
                    FullName = sFirstName
                Else
                    FullName = ""
                End If
            End If
        End Sub

        Public Function GetPatientCount() As Integer
            ' Builds the query text by appending Id. Because Id is an Integer, only digits and a
            ' possible minus sign are inserted. The count returned by Main.DM.GetDataFieldInt is
            ' passed through unchanged.
            Return Main.DM.GetDataFieldInt("select count(IDPHYSPROV) from patient2 where idphysprov = " + Id.ToString)
        End Function

        Private _Id As Integer
        Private _IsSelected As Boolean = False
        Private _Code As String
        Private _LastName As String
        Private _FirstName As String

        ''' <summary>
        ''' Joins names as First Middle Last Title, adding the middle name only when it is non-blank
        ''' after trimming. Example: John, Q, Smith and MD give "John Q Smith MD". FirstName,
        ''' LastName and Title must all be non-Nothing, and the default constructor leaves them
        ''' unset.
        ''' </summary>
        Public Function GetFullTitle() As String
            If MiddleName.Trim().Length > 0 Then
                Return FirstName.Trim() + " " + MiddleName.Trim + " " + LastName.Trim + " " + Title.Trim()
            Else
                Return FirstName.Trim() + " " + LastName.Trim + " " + Title.Trim()
            End If
        End Function

        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal value As Integer)
                _Id = value
            End Set
        End Property

        Public Property IsSelected() As Boolean
            Get
                Return _IsSelected
            End Get
            Set(ByVal value As Boolean)
                _IsSelected = value
            End Set
        End Property

        Public Property Code() As String
            Get
                Return _Code
            End Get
            Set(ByVal value As String)
                _Code = value
            End Set
        End Property

        Public Property FirstName() As String
            Get
                Return _FirstName
            End Get
            Set(ByVal value As String)
                _FirstName = value
            End Set
        End Property

        Public Property LastName() As String
            Get
                Return _LastName
            End Get
            Set(ByVal value As String)
                _LastName = value
            End Set
        End Property

#Region "MEMBERS"

        ''' <summary>
        ''' Guards BeginEdit, so a nested BeginEdit keeps the first snapshot instead of overwriting
        ''' it with edited values.
        ''' </summary>
        Private IsEditing As Boolean = False

        Dim Old_Id As Integer
        Dim Old_IsSelected As Boolean = False
        Dim Old_Code As String
        Dim Old_LastName As String
        Dim Old_FirstName As String

        ''' <summary>
        ''' Copies the five backing fields into the Old_ fields only when no edit is in progress.
        ''' </summary>
        Public Sub BeginEdit() Implements IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True
                Old_Id = _Id
                Old_IsSelected = _IsSelected
                Old_Code = _Code
                Old_FirstName = _FirstName
                Old_LastName = _LastName
            End If
        End Sub

        ''' <summary>
        ''' Restores from the Old_ fields without checking IsEditing. Called with no prior
        ''' BeginEdit, it sets the properties to whatever the Old_ fields hold, which at first is 0,
        ''' False and Nothing.
        ''' </summary>
        Public Sub CancelEdit() Implements IEditableObject.CancelEdit
            _Id = Old_Id
            _IsSelected = Old_IsSelected
            _Code = Old_Code
            _FirstName = Old_FirstName
            _LastName = Old_LastName
            IsEditing = False
        End Sub

        ''' <summary>
        ''' Commits by dropping the flag. The edited values already live in the backing fields, so
        ''' nothing needs copying.
        ''' </summary>
        Public Sub EndEdit() Implements IEditableObject.EndEdit
            IsEditing = False
        End Sub
#End Region

    End Class

End Class

''' <summary>
''' Plain container of totals and counters. Amount fields start at 0, and date fields start at
''' 1/1/1900.
''' </summary>
Public Class drFin

    Public Adjustment As Decimal = 0D
    Public Balance As Decimal = 0D
    Public ClaimsCount As Integer = 0
    Public Paid As Decimal = 0D
    Public PaidCredit As Decimal = 0D
    Public CreditReceived As Decimal = 0D
    Public PaidCreditCopay As Decimal = 0D
    Public PaidDeductible As Decimal = 0D
    Public PaidRefund As Decimal = 0D
    Public Refund As Decimal = 0D
    Public TotalAR As Decimal = 0D
    Public TotalCharge As Decimal = 0D
    Public TotalActualCost As Decimal = 0D

    Public TimeUnits As Decimal = 0D
    Public ModUnits As Decimal = 0D
    Public TotalUnits As Decimal = 0D
    Public Units As Decimal = 0D

    Public InterestRate As Decimal = 0D
    Public FilingFee As Decimal = 0D

    Public PaidPMCash As Decimal = 0D
    Public PaidPMCheck As Decimal = 0D
    Public PaidPMCreditCard As Decimal = 0D
    Public PaidPMEFT As Decimal = 0D

    Public SalesTax As Decimal = 0D
    Public BilledPatient As Decimal = 0D
    Public Charge As Decimal = 0D


    Public DuePrimary As Decimal = 0D
    Public DueSecondary As Decimal = 0D
    Public DueTeriary As Decimal = 0D
    Public DueIndependent As Decimal = 0D
    Public DuePatient As Decimal = 0D
    Public DueCredit As Decimal = 0D

    Public Visits As Integer = 0
    Public FirstVisit As DateTime = #1/1/1900#
    Public LastVisit As DateTime = #1/1/1900#

    Public LastPayerAmount As Decimal = 0D
    Public LastPayerName As String = ""
    Public LastPaidDate As DateTime = #1/1/1900#
    Public LastBilledAmount As Decimal = 0D
    Public LastBilledName As String = ""
    Public LastBilledDate As DateTime = #1/1/1900#

    Public FloatingCredit As Decimal = 0D
    Public CanceledCodes As Integer = 0

    Public PatientCredit As Decimal = 0D
    Public IsZeroAmount As Boolean = False
    Public GrandTotal As Decimal = 0D

    Public CreditAppliedPayments As Decimal = 0D
    Public CreditAppliedCoPay As Decimal = 0D

    ''' <summary>
    ''' Resets most fields to their initial values. TotalActualCost, the LastPayer and LastBilled
    ''' fields, IsZeroAmount and GrandTotal are not reset, so they keep earlier values across a
    ''' clear.
    ''' </summary>
    Public Sub ClearValues()
        Adjustment = 0D
        Balance = 0D
        ClaimsCount = 0
        Paid = 0D
        PaidCredit = 0D
        CreditReceived = 0D
        PaidCreditCopay = 0D
        PaidDeductible = 0D
        PaidRefund = 0D
        Refund = 0D
        TotalAR = 0D
        TotalCharge = 0D
        TimeUnits = 0D
        ModUnits = 0D
        TotalUnits = 0D
        Units = 0D
        InterestRate = 0D
        FilingFee = 0D
        PaidPMCash = 0D
        PaidPMCheck = 0D
        PaidPMCreditCard = 0D
        PaidPMEFT = 0D
        SalesTax = 0D
        BilledPatient = 0D
        Charge = 0D
        DuePrimary = 0D
        DueSecondary = 0D
        DueTeriary = 0D
        DueIndependent = 0D
        DuePatient = 0D
        DueCredit = 0D
        Visits = 0
        FirstVisit = #1/1/1900#
        LastVisit = #1/1/1900#
        FloatingCredit = 0D
        CanceledCodes = 0
        PatientCredit = 0D
        CreditAppliedPayments = 0D
        CreditAppliedCoPay = 0D
    End Sub

    ''' <summary>
    ''' Adds another record's additive fields into this one, and oFin must not be Nothing.
    ''' CreditReceived, Charge, TotalActualCost, the CreditApplied fields, the dates and the Last
    ''' fields are not added, so they keep this record's own values.
    ''' </summary>
    Public Sub SumValues(ByVal oFin As drFin)
        Adjustment += oFin.Adjustment
        Balance += oFin.Balance
        ClaimsCount += oFin.ClaimsCount
        Paid += oFin.Paid
        PaidCredit += oFin.PaidCredit
        PaidCreditCopay += oFin.PaidCreditCopay
        PaidDeductible += oFin.PaidDeductible
        PaidRefund += oFin.PaidRefund
        Refund += oFin.Refund
        TotalAR += oFin.TotalAR
        TotalCharge += oFin.TotalCharge
        TimeUnits += oFin.TimeUnits
        ModUnits += oFin.ModUnits
        TotalUnits += oFin.TotalUnits
        Units += oFin.Units

        PaidPMCash += oFin.PaidPMCash
        PaidPMCheck += oFin.PaidPMCheck
        PaidPMEFT += oFin.PaidPMEFT
        PaidPMCreditCard += oFin.PaidPMCreditCard
        SalesTax += oFin.SalesTax
        BilledPatient += oFin.BilledPatient

        DueCredit += oFin.DueCredit
        DuePatient += oFin.DuePatient
        DuePrimary += oFin.DuePrimary
        DueSecondary += oFin.DueSecondary
        DueTeriary += oFin.DueTeriary
        DueIndependent += oFin.DueIndependent

        ' Visits and CanceledCodes are integer counters and are summed like the amounts.
        Visits += oFin.Visits
        FloatingCredit += oFin.FloatingCredit
        CanceledCodes += oFin.CanceledCodes
        PatientCredit += oFin.PatientCredit

        InterestRate += oFin.InterestRate
        FilingFee += oFin.FilingFee
    End Sub

End Class
