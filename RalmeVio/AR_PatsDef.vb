''' <summary>
''' Holds three patient collections: a CollectionBase list of per-patient default records, and two
''' BindingLists, one of patient groups and one of patients, that bound controls can sort. Both
''' BindingLists sort in place through ApplySortCore with ExtAPI.drComparer and then raise a Reset
''' ListChanged. Each also has its own Sort that bubble-swaps by code or by name. Group totals flow
''' one way, from each group's Fin, FinYTD or Claims.SumFin into the list's SumFin and SumFinYTD,
''' which must be assigned first. Patients are added with an Id and filled afterwards by the Fill
''' methods, which look up rows by that Id.
''' </summary>
Public Class arPatDefaults
  Inherits CollectionBase
  ''' <summary>
  ''' Appends a record with only Id set; every other field keeps its declared initial value until
  ''' the caller fills it, and ItemLast reaches the record just added.
  ''' </summary>
  Public Sub AddPatient(ByVal Id As Integer)
    List.Add(New drPatDefault(Id))
  End Sub
  ''' <summary>
  ''' Index is zero-based; an index outside 0 to Count-1 throws ArgumentOutOfRangeException from the
  ''' underlying CollectionBase list.
  ''' </summary>
  Default Public Property Item(ByVal Index As Integer) As drPatDefault
    Get
      Return CType(List(Index), drPatDefault)
    End Get
    Set(ByVal Value As drPatDefault)
      List(Index) = Value
    End Set
  End Property

  ''' <summary>
  ''' Returns the most recently appended record, or Nothing when the list is empty, so callers must
  ''' check before use.
  ''' </summary>
  Public ReadOnly Property ItemLast() As drPatDefault
    Get
      Dim Result As drPatDefault
      If List.Count > 0 Then
        Result = CType(List(List.Count - 1), drPatDefault)
      Else
        Result = Nothing
      End If
      Return Result
    End Get
  End Property
  ''' <summary>
  ''' Plain field record, one per patient Id. Strings start empty and dates start at a fixed initial
  ''' value instead of Nothing, so fields that were never set can still be read without null checks.
  ''' Integer ids default to 0 and booleans to False.
  ''' </summary>
  Class drPatDefault
    Public Id As Integer
    Public IdDiagnos1 As Integer
    Public IdDiagnos2 As Integer
    Public IdDiagnos3 As Integer
    Public IdDiagnos4 As Integer
    Public IdDiagnos5 As Integer
    Public IdDiagnos6 As Integer
    Public IdDiagnosA As Integer
    Public IdDiagnosB As Integer
    Public IdDiagnosC As Integer
    Public IdDiagnosD As Integer
    Public IdDiagnosE As Integer
    Public IdDiagnosF As Integer
    Public IdDiagnosG As Integer
    Public IdDiagnosH As Integer
    Public IdDiagnosI As Integer
    Public IdDiagnosJ As Integer
    Public IdDiagnosK As Integer
    Public IdDiagnosL As Integer
    Public LastSeen As DateTime = New DateTime(1900, 1, 1)
    Public CurIllness As DateTime = New DateTime(1900, 1, 1)
    Public AcuteMan As DateTime = New DateTime(1900, 1, 1)
    Public IdCondRel As Integer
    Public IdState As Integer
    Public NotBill As Boolean
    Public IdPriorAut As Integer
    Public IdQualifier As Integer
    Public Box19 As String = ""
    Public IdOtherProvider As Integer
    Public LocDate As DateTime = New DateTime(1900, 1, 1)
    Public Recall As DateTime = New DateTime(1900, 1, 1)
    Public RecallNote As String = ""
    Public MedicalRecordNo As String = ""
    Public IsNotChargeIntRate As Boolean = False
    Public IsNotChargeFilingFee As Boolean = False
    Public CasualityNumber As String = ""
    Public Sub New(ByVal nId As Integer)
      Id = nId
    End Sub
  End Class
End Class

Public Class arPatGroups
  Inherits System.ComponentModel.BindingList(Of drPatGroup)

  ''' <summary>
  ''' Both are Nothing until assigned from outside the class. Both must hold drFin instances before
  ''' SumAllPatGroups runs, and SumFin must be set before SumClaimsFin runs.
  ''' </summary>
  Public SumFin As drFin
  Public SumFinYTD As drFin

  ''' <summary>
  ''' Called by BindingList.AddNew, for example when a grid adds a row; the new group comes from the
  ''' parameterless constructor, so Code, Name and FullName are Nothing until edited.
  ''' </summary>
  Protected Overrides Function AddNewCore() As Object
    Dim newprovider As New drPatGroup
    Add(newprovider)
    Return newprovider
  End Function

#Region "Sortable"

  Public ReadOnly Property SupportsChangeNotification() As Boolean
    Get
      Return True
    End Get
  End Property

  ''' <summary>
  ''' Sort state reported back through IsSortedCore, SortDirectionCore and SortPropertyCore;
  ''' direction and property keep the last applied values even after RemoveSortCore.
  ''' </summary>
  Private m_Sorted As Boolean = False
  Private m_SortDirection As System.ComponentModel.ListSortDirection
  Private m_SortProperty As System.ComponentModel.PropertyDescriptor

  Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
    'This will change the order of the items in the List
    'To ensure compatibility with other data-bound
    'controls such as grids just be sure to raise a 
    'ListChanged event rather than using the Sort method

    'Once sorted, the direction and property need to be stored in 
    'member variables for subsequent use
    'Note : The Items List object needs to be cast to List(Of T)

    'We need to cast the List to a List(Of T)
    Dim listRef As List(Of drPatGroup) = TryCast(Items, List(Of drPatGroup))
    ' The parameterless BindingList constructor backs Items with a List(Of T), so this cast
    ' succeeds for lists built by New below.
    If listRef IsNot Nothing Then
      'Save the sort direction and sorting property
      m_SortDirection = direction
      m_SortProperty = prop

      ' List.Sort reorders the backing list in place and raises no ListChanged events by itself,
      ' which is why the Reset event follows.
      Dim listComparer = New ExtAPI.drComparer(Of drPatGroup)(prop, direction)
      listRef.Sort(listComparer)

      m_Sorted = True
    Else
      ' The item cannot be sorted
      m_Sorted = False
    End If

    ' Reset with index -1 tells bound controls the whole list may have changed, so they reread
    ' every row; it is raised even when no sort took place.
    OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, -1))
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
  ''' Only clears the flag; the items stay in their sorted order and no ListChanged event is raised.
  ''' </summary>
  Protected Overrides Sub RemoveSortCore()
    m_Sorted = False
  End Sub

  Protected Overrides ReadOnly Property SortDirectionCore() As System.ComponentModel.ListSortDirection
    Get
      Return m_SortDirection
    End Get
  End Property

  Protected Overrides ReadOnly Property SortPropertyCore() As System.ComponentModel.PropertyDescriptor
    Get
      Return m_SortProperty
    End Get
  End Property

#End Region

  Public Sub New()
    MyBase.New()
  End Sub
  Public Enum SortFields
    CODE
    NAME
  End Enum
  ''' <summary>
  ''' One group row for binding; Id, Code, Name, FullName and IsSelected are properties covered by
  ''' the edit snapshot, while Fin, FinYTD, Months and Claims are public fields outside it.
  ''' </summary>
  Public Class drPatGroup
    Implements System.ComponentModel.IEditableObject
    Private _Id As Integer
    Private _Code As String
    Private _Name As String
    Private _FullName As String
    Private _IsSelected As Boolean = False
    Private IsEditing As Boolean = False
    Private Old_Id As Integer
    Private Old_Code As String
    Private Old_Name As String
    Private Old_FullName As String
    Private Old_IsSelected As Boolean = False

    Public Fin As drFin
    Public FinYTD As drFin
    Public Months As arMonths
    Public Claims As arClaims

    Public Sub New()
    End Sub
    ''' <summary>
    ''' Trims both inputs before storing them and builds FullName as "Code, Name", dropping the
    ''' comma when one part is empty: " A1 " and "Ortho " give Code "A1" and FullName "A1, Ortho",
    ''' while "" and "Ortho" give "Ortho". Neither argument may be Nothing, since Trim is called on
    ''' both.
    ''' </summary>
    Public Sub New(ByVal nId As Integer, sCode As String, ByVal sName As String)
      sCode = sCode.Trim
      sName = sName.Trim
      Id = nId
      Code = sCode
      Name = sName
      If sName.Length > 0 Then
        If sCode.Length > 0 Then
          FullName = sCode & ", " & sName
        Else
          FullName = sName
        End If
      Else
        If sCode.Length > 0 Then
          FullName = sCode
        Else
          FullName = ""
        End If
      End If
    End Sub

    Public Property Id() As Integer
      Get
        Return _Id
      End Get
      Set(ByVal Value As Integer)
        _Id = Value
      End Set
    End Property
    Public Property Code() As String
      Get
        Return _Code
      End Get
      Set(ByVal Value As String)
        _Code = Value
      End Set
    End Property
    Public Property Name() As String
      Get
        Return _Name
      End Get
      Set(ByVal Value As String)
        _Name = Value
      End Set
    End Property

    Public Property FullName() As String
      Get
        Return _FullName
      End Get
      Set(ByVal Value As String)
        _FullName = Value
      End Set
    End Property
    Public Property IsSelected() As Boolean
      Get
        Return _IsSelected
      End Get
      Set(ByVal Value As Boolean)
        _IsSelected = Value
      End Set
    End Property

    ''' <summary>
    ''' Joins with a plain space and no comma, unlike FullName; Code "A1" and Name "Ortho" give "A1
    ''' Ortho". Code and Name must be set, because after the parameterless constructor they are
    ''' Nothing and Trim throws.
    ''' </summary>
    Public Function GetFullTitle() As String
      Return Code.Trim & " " & Name.Trim
    End Function
    Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
      ' The guard keeps the first snapshot when BeginEdit is called again during the same edit, so
      ' CancelEdit returns to the values from before editing began.
      If Not IsEditing Then
        IsEditing = True
        Old_Id = _Id
        Old_IsSelected = _IsSelected
        Old_Code = _Code
        Old_Name = _Name
        Old_FullName = _FullName
      End If
    End Sub

    ''' <summary>
    ''' Restores the five snapshotted properties and ends the edit; without a prior BeginEdit it
    ''' writes the initial snapshot values (0, Nothing, False).
    ''' </summary>
    Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
      _Id = Old_Id
      _IsSelected = Old_IsSelected
      _Code = Old_Code
      _Name = Old_Name
      _FullName = Old_FullName
      IsEditing = False
    End Sub

    ''' <summary>
    ''' Commits by only dropping the flag; the snapshot stays until the next BeginEdit overwrites
    ''' it.
    ''' </summary>
    Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
      IsEditing = False
    End Sub
  End Class

  ''' <summary>
  ''' Bubble sort by Code under the file's Option Compare rules. After each swap the scan restarts
  ''' from index 0, and the loop ends on a pass with no swap: codes "B","A","C" swap once at index 0
  ''' to give "A","B","C", then one clean pass ends it. Lists of fewer than two items are left
  ''' alone. Swaps assign through the indexer, which raises ListChanged for each position, and the
  ''' sort state fields are not updated.
  ''' </summary>
  Public Sub Sort()
    If Me.Count >= 2 Then
      Dim Sorted As Boolean = True
      While Sorted
        Sorted = False
        For i As Integer = 0 To Me.Count - 2
          If Me(i).Code > Me(i + 1).Code Then
            Dim tempRow As drPatGroup = Me(i)
            Me(i) = Me(i + 1)
            Me(i + 1) = tempRow
            tempRow = Nothing
            Sorted = True
            Exit For
          End If
        Next
      End While
    End If
  End Sub
  ''' <summary>
  ''' Rebuilds both totals from scratch: ClearValues first, then each group's Fin is added field by
  ''' field into SumFin, and a second pass adds each FinYTD into SumFinYTD. Every group must have
  ''' Fin and FinYTD assigned; with an empty list the totals stay as ClearValues left them.
  ''' </summary>
  Public Sub SumAllPatGroups()
    SumFin.ClearValues()
    For i As Integer = 0 To Me.Count - 1
      SumFin.Adjustment += Me.Item(i).Fin.Adjustment
      SumFin.Balance += Me.Item(i).Fin.Balance
      SumFin.ClaimsCount += Me.Item(i).Fin.ClaimsCount
      SumFin.Paid += Me.Item(i).Fin.Paid
      SumFin.PaidCredit += Me.Item(i).Fin.PaidCredit
      SumFin.CreditReceived += Me.Item(i).Fin.CreditReceived
      SumFin.PaidDeductible += Me.Item(i).Fin.PaidDeductible
      SumFin.PaidRefund += Me.Item(i).Fin.PaidRefund
      SumFin.Refund += Me.Item(i).Fin.Refund
      SumFin.TotalAR += Me.Item(i).Fin.TotalAR
      SumFin.TotalCharge += Me.Item(i).Fin.TotalCharge
      SumFin.TimeUnits += Me.Item(i).Fin.TimeUnits
      SumFin.ModUnits += Me.Item(i).Fin.ModUnits
      SumFin.TotalUnits += Me.Item(i).Fin.TotalUnits
      SumFin.Units += Me.Item(i).Fin.Units
      SumFin.PaidPMCash += Me.Item(i).Fin.PaidPMCash
      SumFin.PaidPMCheck += Me.Item(i).Fin.PaidPMCheck
      SumFin.PaidPMCreditCard += Me.Item(i).Fin.PaidPMCreditCard
      SumFin.PaidPMEFT += Me.Item(i).Fin.PaidPMEFT
      SumFin.SalesTax += Me.Item(i).Fin.SalesTax
      SumFin.CreditAppliedPayments += Me.Item(i).Fin.CreditAppliedPayments
      SumFin.CreditAppliedCoPay += Me.Item(i).Fin.CreditAppliedCoPay
    Next
    SumFinYTD.ClearValues()
    For i As Integer = 0 To Me.Count - 1
      SumFinYTD.Adjustment += Me.Item(i).FinYTD.Adjustment
      SumFinYTD.Balance += Me.Item(i).FinYTD.Balance
      SumFinYTD.ClaimsCount += Me.Item(i).FinYTD.ClaimsCount
      SumFinYTD.Paid += Me.Item(i).FinYTD.Paid
      SumFinYTD.PaidCredit += Me.Item(i).FinYTD.PaidCredit
      SumFinYTD.CreditReceived += Me.Item(i).FinYTD.CreditReceived
      SumFinYTD.PaidDeductible += Me.Item(i).FinYTD.PaidDeductible
      SumFinYTD.PaidRefund += Me.Item(i).FinYTD.PaidRefund
      SumFinYTD.Refund += Me.Item(i).FinYTD.Refund
      SumFinYTD.TotalAR += Me.Item(i).FinYTD.TotalAR
      SumFinYTD.TotalCharge += Me.Item(i).FinYTD.TotalCharge
      SumFinYTD.TimeUnits += Me.Item(i).FinYTD.TimeUnits
      SumFinYTD.ModUnits += Me.Item(i).FinYTD.ModUnits
      SumFinYTD.TotalUnits += Me.Item(i).FinYTD.TotalUnits
      SumFinYTD.Units += Me.Item(i).FinYTD.Units
      SumFinYTD.PaidPMCash += Me.Item(i).FinYTD.PaidPMCash
      SumFinYTD.PaidPMCheck += Me.Item(i).FinYTD.PaidPMCheck
      SumFinYTD.PaidPMCreditCard += Me.Item(i).FinYTD.PaidPMCreditCard
      SumFinYTD.PaidPMEFT += Me.Item(i).FinYTD.PaidPMEFT
      SumFinYTD.SalesTax += Me.Item(i).FinYTD.SalesTax
      SumFinYTD.CreditAppliedPayments += Me.Item(i).FinYTD.CreditAppliedPayments
      SumFinYTD.CreditAppliedCoPay += Me.Item(i).FinYTD.CreditAppliedCoPay
    Next
  End Sub

  ''' <summary>
  ''' Overwrites SumFin, including whatever SumAllPatGroups put there, with the sum of each group's
  ''' Claims.SumFin, as it stands at the time of the call; SumFinYTD is not touched. Each group's
  ''' Claims and its SumFin must be set.
  ''' </summary>
  Public Sub SumClaimsFin()
    Me.SumFin.ClearValues()
    For i As Integer = 0 To Me.Count - 1
      Me.SumFin.Adjustment += Me.Item(i).Claims.SumFin.Adjustment
      Me.SumFin.Balance += Me.Item(i).Claims.SumFin.Balance
      Me.SumFin.ClaimsCount += Me.Item(i).Claims.SumFin.ClaimsCount
      Me.SumFin.Paid += Me.Item(i).Claims.SumFin.Paid
      Me.SumFin.PaidCredit += Me.Item(i).Claims.SumFin.PaidCredit
      Me.SumFin.PaidDeductible += Me.Item(i).Claims.SumFin.PaidDeductible
      Me.SumFin.PaidRefund += Me.Item(i).Claims.SumFin.PaidRefund
      Me.SumFin.Refund += Me.Item(i).Claims.SumFin.Refund
      Me.SumFin.TotalAR += Me.Item(i).Claims.SumFin.TotalAR
      Me.SumFin.TotalCharge += Me.Item(i).Claims.SumFin.TotalCharge
      Me.SumFin.TimeUnits += Me.Item(i).Claims.SumFin.TimeUnits
      Me.SumFin.ModUnits += Me.Item(i).Claims.SumFin.ModUnits
      Me.SumFin.TotalUnits += Me.Item(i).Claims.SumFin.TotalUnits
      Me.SumFin.Units += Me.Item(i).Claims.SumFin.Units
      Me.SumFin.PaidPMCash += Me.Item(i).Claims.SumFin.PaidPMCash
      Me.SumFin.PaidPMCheck += Me.Item(i).Claims.SumFin.PaidPMCheck
      Me.SumFin.PaidPMCreditCard += Me.Item(i).Claims.SumFin.PaidPMCreditCard
      Me.SumFin.PaidPMEFT += Me.Item(i).Claims.SumFin.PaidPMEFT
      Me.SumFin.SalesTax += Me.Item(i).Claims.SumFin.SalesTax
    Next
  End Sub

  ''' <summary>
  ''' Adds to the underlying Items list and bypasses BindingList.Add, so no ListChanged event is
  ''' raised and bound controls see the new group only once they refresh.
  ''' </summary>
  Public Sub AddPatGroup(ByVal nId As Integer, ByVal sCode As String, ByVal sName As String)
    Items.Add(New drPatGroup(nId, sCode, sName))
  End Sub

  ''' <summary>
  ''' Newest group, or Nothing when the list is empty.
  ''' </summary>
  Public ReadOnly Property ItemLast() As drPatGroup
    Get
      If Items.Count > 0 Then Return Items.Item(Items.Count - 1) Else Return Nothing
    End Get
  End Property

End Class

Public Class arPatients
  Inherits System.ComponentModel.BindingList(Of drPatient)

#Region " Sortable "

  ''' <summary>
  ''' Used by AddNew, for example from a bound grid; the new patient has Id 0 and Nothing names, and
  ''' Sort fails on it until LastName and FirstName are set.
  ''' </summary>
  Protected Overrides Function AddNewCore() As Object
    Dim newprovider As New drPatient
    Add(newprovider)
    Return newprovider
  End Function

  Public ReadOnly Property SupportsChangeNotification() As Boolean
    Get
      Return True
    End Get
  End Property

  Private m_Sorted As Boolean = False
  Private m_SortDirection As System.ComponentModel.ListSortDirection
  Private m_SortProperty As System.ComponentModel.PropertyDescriptor

  Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
    'This will change the order of the items in the List
    'To ensure compatibility with other data-bound
    'controls such as grids just be sure to raise a 
    'ListChanged event rather than using the Sort method

    'Once sorted, the direction and property need to be stored in 
    'member variables for subsequent use
    'Note : The Items List object needs to be cast to List(Of T)

    'We need to cast the List to a List(Of T)
    Dim listRef As List(Of drPatient) = TryCast(Items, List(Of drPatient))
    ' Succeeds because the parameterless constructor backs Items with a List(Of drPatient).
    If listRef IsNot Nothing Then
      'Save the sort direction and sorting property
      m_SortDirection = direction
      m_SortProperty = prop

      Dim listComparer = New ExtAPI.drComparer(Of drPatient)(prop, direction)
      listRef.Sort(listComparer)

      m_Sorted = True
    Else
      ' The item cannot be sorted
      m_Sorted = False
    End If

    ' Raised whether or not the sort ran, so a bound grid always reloads after a sort request.
    OnListChanged(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, -1))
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
  ''' Clears only the flag; the rows keep their sorted order.
  ''' </summary>
  Protected Overrides Sub RemoveSortCore()
    m_Sorted = False
  End Sub

  Protected Overrides ReadOnly Property SortDirectionCore() As System.ComponentModel.ListSortDirection
    Get
      Return m_SortDirection
    End Get
  End Property

  Protected Overrides ReadOnly Property SortPropertyCore() As System.ComponentModel.PropertyDescriptor
    Get
      Return m_SortProperty
    End Get
  End Property
#End Region

  Public Sub New()
    MyBase.New()
  End Sub
  ''' <summary>
  ''' Bubble sort on LastName.Trim joined directly to FirstName.Trim, restarting from index 0 after
  ''' every swap until a pass makes none. With no separator, ("B","A") gives the key "BA" and
  ''' ("A","Z") gives "AZ", so because "BA" &gt; "AZ" the two swap. Every patient needs non-Nothing
  ''' names, as set by FillPatientsInfo or by the four-argument AddPatient.
  ''' </summary>
  Public Sub Sort()
    If Me.Count >= 2 Then
      Dim Sorted As Boolean = True
      While Sorted
        Sorted = False
        For i As Integer = 0 To Me.Count - 2
          If Me(i).LastName.Trim & Me(i).FirstName.Trim > Me(i + 1).LastName.Trim & Me(i + 1).FirstName.Trim Then
            Dim tempRow As drPatient = Me(i)
            Me(i) = Me(i + 1)
            Me(i + 1) = tempRow
            tempRow = Nothing
            Sorted = True
            Exit For
          End If
        Next
      End While
    End If
  End Sub
  ''' <summary>
  ''' Linear scan that returns True at the first patient with that Id; an empty list gives False.
  ''' AddPatient does not call this check, so duplicate Ids are possible.
  ''' </summary>
  Public Function FindId(ByVal nId As Integer) As Boolean
    For i As Integer = 0 To Me.Count - 1
      If Me(i).Id = nId Then
        Return True
      End If
    Next
    Return False
  End Function

  ''' <summary>
  ''' Goes through Me.Add, unlike AddPatGroup, so a ListChanged event fires for each new patient.
  ''' </summary>
  Public Sub AddPatient(ByVal nId As Integer)
    Me.Add(New drPatient(nId))
  End Sub
  Public Sub AddPatient(ByVal nId As Integer, ByVal sLastName As String, ByVal sFirstName As String, ByVal sPAN As String)
    Me.Add(New drPatient(nId, sLastName, sFirstName, sPAN))
  End Sub

  ''' <summary>
  ''' For each patient, fetches the two patient rows, the defaults row and the primary and secondary
  ''' coverage rows by Id, then copies their columns into the patient. PatRow and PatRow2 are used
  ''' without a Nothing check, so every Id must resolve to both; the defaults and coverage rows may
  ''' be missing and then give empty strings.
  ''' </summary>
  Public Sub FillPatientsInfo()
    ' Count is the loop index here and hides the list's Count property inside the loop.
    For Count As Integer = 0 To Items.Count - 1
      Dim Id As Integer = Items.Item(Count).Id
      Dim PatRow As DataRow = DM.Patient.GetRowById1(Id)
      Dim PatRow2 As DataRow = DM.Patient.GetRowById2(Id)
      Dim PatDefRow As DataRow = DM.PatDef.GetRowById(Id)
      Dim InsDetPriRow As DataRow = DM.GetInsDetRowByType(Id, PRIMARY)
      Dim InsDetSecRow As DataRow = DM.GetInsDetRowByType(Id, SECONDARY)
      ' CType to String or Date throws on DBNull, so these columns must hold values for every
      ' patient.
      Items(Count).LastName = CType(PatRow.Item("LASTNAME"), String)
      Items(Count).FirstName = CType(PatRow.Item("FIRSTNAME"), String)
      Items(Count).FullName = DM.Patient.GetFullName(PatRow)
      Items(Count).HomePhone = CType(PatRow2.Item("HOMEPHONE"), String)
      Items(Count).WorkPhone = CType(PatRow2.Item("WORKPHONE"), String)
      Items(Count).CellPhone = CType(PatRow2.Item("CONPHONE"), String)
      Items(Count).PAN = CType(PatRow.Item("PAN"), String)
      Items(Count).DOB = CType(PatRow2.Item("DOB"), Date)
      Items(Count).Address1 = CType(PatRow2.Item("ADDRESS1"), String)
      Items(Count).Address2 = CType(PatRow2.Item("ADDRESS2"), String)
      Items(Count).City = CType(PatRow2.Item("CITY"), String)
      Items(Count).Zip = CType(PatRow2.Item("ZIPCODE"), String)
      Items(Count).ZipExt = CType(PatRow2.Item("ZIPEXT"), String)
      ' The state code comes from a second lookup keyed by the patient's IDSTATE and is read
      ' through rwStr instead of a direct cast.
      Items(Count).State = rwStr(DM.States.GetRowById2(CType(PatRow2.Item("IDSTATE"), Integer)), "CODE")
      Items(Count).Balance = CType(PatRow2.Item("BALANCE"), Decimal)
      Items(Count).SSN = CType(PatRow2.Item("SSN"), String)
      Items(Count).Sex = CType(PatRow2.Item("SEX"), String)
      If PatDefRow IsNot Nothing Then
        Items(Count).RecallNote = CType(PatDefRow.Item("RECALLNOTE"), String)
      Else
        Items(Count).RecallNote = ""
      End If
      If InsDetPriRow Is Nothing Then
        Items(Count).InsuranceIdPri = ""
        Items(Count).GroupPri = ""
      Else
        Items(Count).InsuranceIdPri = CType(InsDetPriRow.Item("IDNO"), String)
        Items(Count).GroupPri = CType(InsDetPriRow.Item("GROUPNO"), String)
      End If
      If InsDetSecRow Is Nothing Then
        Items(Count).InsuranceIdSec = ""
        Items(Count).GroupSec = ""
      Else
        Items(Count).InsuranceIdSec = CType(InsDetSecRow.Item("IDNO"), String)
        Items(Count).GroupSec = CType(InsDetSecRow.Item("GROUPNO"), String)
      End If
    Next
  End Sub
  ''' <summary>
  ''' Builds a fresh drProvider for each patient from the physician row found through the patient's
  ''' IDPHYSPROV, replacing any Provider already set, then copies the address fields and the state
  ''' code. The patient row must exist for each Id.
  ''' </summary>
  Public Sub FillProvidersInfo()
    For Count As Integer = 0 To Me.Count - 1
      Dim IdPat As Integer = Me(Count).Id
      Dim PatRow2 As DataRow = DM.Patient.GetRowById2(IdPat)
      Dim PhysRow2 As DataRow = DM.Phys.GetRowById2(CType(PatRow2.Item("IDPHYSPROV"), Integer))
      Me(Count).Provider = New arProviders.drProvider(rwInt(PhysRow2, "ID"), rwStr(PhysRow2, "LASTNAME"), rwStr(PhysRow2, "FIRSTNAME"))
      Me(Count).Provider.Address1 = rwStr(PhysRow2, "ADDRESS1")
      Me(Count).Provider.Address2 = rwStr(PhysRow2, "ADDRESS2")
      Me(Count).Provider.City = rwStr(PhysRow2, "CITY")
      Me(Count).Provider.Zip = rwStr(PhysRow2, "ZIP")
      Me(Count).Provider.ZipExt = rwStr(PhysRow2, "ZIPEXT")
      Me(Count).Provider.State = rwStr(DM.States.GetRowById2(rwInt(PhysRow2, "IDSTATE")), "CODE")
    Next
  End Sub
  ''' <summary>
  ''' Looks up the four coverage types for each patient and stores the matching insurer from
  ''' GetInsur; when a coverage row is missing it asks GetInsur for Id 0 instead of leaving the
  ''' field Nothing.
  ''' </summary>
  Public Sub FillInsursInfo()
    For Count As Integer = 0 To Me.Count - 1
      Dim IdPat As Integer = Me(Count).Id
      Dim InsDetPriRow As DataRow = DM.GetInsDetRowByType(IdPat, PRIMARY)
      Dim InsDetSecRow As DataRow = DM.GetInsDetRowByType(IdPat, SECONDARY)
      Dim InsDetTerRow As DataRow = DM.GetInsDetRowByType(IdPat, TERTIARY)
      Dim InsDetIndRow As DataRow = DM.GetInsDetRowByType(IdPat, INDEPENDENT)
      If InsDetPriRow Is Nothing Then
        Me(Count).InsurPri = DM.Insurs.GetInsur(0)
      Else
        Me(Count).InsurPri = DM.Insurs.GetInsur(CType(InsDetPriRow.Item("IDINSUR"), Integer))
      End If
      If InsDetSecRow Is Nothing Then
        Me(Count).InsurSec = DM.Insurs.GetInsur(0)
      Else
        Me(Count).InsurSec = DM.Insurs.GetInsur(CType(InsDetSecRow.Item("IDINSUR"), Integer))
      End If
      If InsDetTerRow Is Nothing Then
        Me(Count).InsurTer = DM.Insurs.GetInsur(0)
      Else
        Me(Count).InsurTer = DM.Insurs.GetInsur(CType(InsDetTerRow.Item("IDINSUR"), Integer))
      End If
      If InsDetIndRow Is Nothing Then
        Me(Count).InsurInd = DM.Insurs.GetInsur(0)
      Else
        Me(Count).InsurInd = DM.Insurs.GetInsur(CType(InsDetIndRow.Item("IDINSUR"), Integer))
      End If
    Next
  End Sub


  ''' <summary>
  ''' Last patient, or Nothing when empty; Count here is the list's own property.
  ''' </summary>
  Public ReadOnly Property ItemLast() As drPatient
    Get
      If Count > 0 Then
        Return Me(Count - 1)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' <summary>
  ''' One patient row; the properties take part in the edit snapshot, while the public fields
  ''' (contact, balances, insurers, provider) are filled by the Fill methods or callers and are not
  ''' restored by CancelEdit.
  ''' </summary>
  Class drPatient
    Implements System.ComponentModel.IEditableObject
    Private _Id As Integer
    Private _FullName As String
    Private _LastName As String
    Private _FirstName As String
    Private _MiddleName As String
    Private _PAN As String
    Private _Amount As Decimal
    Private _DOSPayAdj As Date
    Private _DOSClaim As Date
    Private Old_Id As Integer
    Private Old_FullName As String
    Private Old_LastName As String
    Private Old_FirstName As String
    Private Old_MiddleName As String
    Private Old_PAN As String
    Private Old_Amount As Decimal

    Public IdPatGroup As Integer
    Public DOB As Date
    Public SSN As String
    Public Balance As Decimal
    Public InsuranceBalance As Decimal
    Public HomePhone As String
    Public WorkPhone As String
    Public CellPhone As String
    Public LastVisit As Date
    Public ReCallDate As Date
    Public RecallNote As String
    Public Address1 As String = ""
    Public Address2 As String = ""
    Public City As String = ""
    Public Zip As String = ""
    Public ZipExt As String = ""
    Public Sex As String = ""
    Public Marital As String = ""
    Public State As String = ""
    Public IdState As Integer
    Public PriInsurId As String = ""
    Public SecInsurId As String = ""
    Public TerInsurId As String = ""
    Public IndInsurId As String = ""
    Public Provider As arProviders.drProvider
    Public InsurPri As arInsurs.drInsur
    Public InsurSec As arInsurs.drInsur
    Public InsurTer As arInsurs.drInsur
    Public InsurInd As arInsurs.drInsur

    Public TotBalance As Decimal
    Public Bal1Days As Decimal
    Public Bal30Days As Decimal
    Public Bal60Days As Decimal
    Public Bal90Days As Decimal

    Public ClaimDOS As Date
    Public InsuranceIdPri As String
    Public InsuranceIdSec As String
    Public GroupPri As String
    Public GroupSec As String
    Public Contact As String
    Public [Date] As Date
    Public IdProvider As Integer
    Public IdPriorAut As Integer
    Public InsurIdNo As String
    Public Ownes As Integer = CN_PRIMARY_1
    Private IsEditing As Boolean = False
    ''' <summary>
    ''' The parameterless form is the one AddNewCore uses; names, PAN and dates keep their defaults.
    ''' </summary>
    Public Sub New()
      Id = 0
    End Sub
    Public Sub New(ByVal nId As Integer)
      Id = nId
    End Sub
    Public Sub New(ByVal nId As Integer, ByVal sLastName As String, ByVal sFirstName As String, sPAN As String)
      Id = nId
      LastName = sLastName
      FirstName = sFirstName
      PAN = sPAN
    End Sub

    Public Property Id() As Integer
      Get
        Return _Id
      End Get
      Set(ByVal Value As Integer)
        _Id = Value
      End Set
    End Property
    Public Property LastName() As String
      Get
        Return _LastName
      End Get
      Set(ByVal Value As String)
        _LastName = Value
      End Set
    End Property
    Public Property FirstName() As String
      Get
        Return _FirstName
      End Get
      Set(ByVal Value As String)
        _FirstName = Value
      End Set
    End Property
    Public Property MiddleName() As String
      Get
        Return _MiddleName
      End Get
      Set(ByVal Value As String)
        _MiddleName = Value
      End Set
    End Property
    Public Property FullName() As String
      Get
        Return _FullName
      End Get
      Set(ByVal Value As String)
        _FullName = Value
      End Set
    End Property
    Public Property PAN() As String
      Get
        Return _PAN
      End Get
      Set(ByVal Value As String)
        _PAN = Value
      End Set
    End Property
    Public Property Amount() As Decimal
      Get
        Return _Amount
      End Get
      Set(ByVal Value As Decimal)
        _Amount = Value
      End Set
    End Property
    Public Property DOSPayAdj() As Date
      Get
        Return _DOSPayAdj
      End Get
      Set(ByVal Value As Date)
        _DOSPayAdj = Value
      End Set
    End Property
    Public Property DOSClaim() As Date
      Get
        Return _DOSClaim
      End Get
      Set(ByVal Value As Date)
        _DOSClaim = Value
      End Set
    End Property

    ''' <summary>
    ''' Snapshots Id, the three name parts, FullName, PAN and Amount once per edit; DOSPayAdj and
    ''' DOSClaim are not saved, so CancelEdit leaves their edited values in place.
    ''' </summary>
    Public Sub BeginEdit() Implements System.ComponentModel.IEditableObject.BeginEdit
      If Not IsEditing Then
        IsEditing = True
        Old_Id = _Id
        Old_LastName = _LastName
        Old_FirstName = _FirstName
        Old_MiddleName = _MiddleName
        Old_FullName = _FullName
        Old_PAN = _PAN
        Old_Amount = _Amount
      End If
    End Sub
    ''' <summary>
    ''' Puts back the snapshotted values; without an earlier BeginEdit it resets them to the initial
    ''' snapshot values (0, Nothing).
    ''' </summary>
    Public Sub CancelEdit() Implements System.ComponentModel.IEditableObject.CancelEdit
      _Id = Old_Id
      _LastName = Old_LastName
      _FirstName = Old_FirstName
      _MiddleName = Old_MiddleName
      _FullName = Old_FullName
      _PAN = Old_PAN
      _Amount = Old_Amount
      IsEditing = False
    End Sub
    ''' <summary>
    ''' Keeps the edited values and only clears the flag, so the next BeginEdit takes a new
    ''' snapshot.
    ''' </summary>
    Public Sub EndEdit() Implements System.ComponentModel.IEditableObject.EndEdit
      IsEditing = False
    End Sub
  End Class
End Class
