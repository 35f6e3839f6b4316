' Keeps a bindable, sortable list of claim rows and defines the row type. blClaims extends
' BindingList: bound grids add rows through AddNewCore and sort in place through ApplySortCore
' with a drComparer, and callers find rows by Id to redraw or remove them. Each drClaim pairs
' plain properties with comma-separated list properties whose setters split the string into fixed,
' read-only numbered slots, so a list and its slots stay in step only through those setters. As an
' IEditableObject, drClaim copies its backing fields into Old_ fields on the first BeginEdit of an
' edit, writes them back on CancelEdit, and EndEdit just closes the edit.
Imports System.ComponentModel

''' <summary>
''' The claims themselves live in BindingList's own storage. This class adds only the sort state
''' below and helpers that look claims up by Id. Each lookup is a linear scan from index 0, so it
''' costs one pass over the list, and nothing here stops two claims from sharing an Id.
''' </summary>
Public Class blClaims
    Inherits BindingList(Of drClaim)

    ''' <summary>
    ''' True only after ApplySortCore has finished sorting the storage. A failed cast or
    ''' RemoveSortCore sets it back to False. Adding or removing claims later does not touch it, so
    ''' it can stay True while appended rows sit unsorted at the end of the list.
    ''' </summary>
    Private m_Sorted As Boolean = False
    ''' <summary>
    ''' Written only by ApplySortCore, only when the storage cast succeeds, and just before sorting
    ''' starts. RemoveSortCore leaves it as it was, so the last direction survives a removed sort.
    ''' </summary>
    Private m_SortDirection As ListSortDirection
    ''' <summary>
    ''' Holds Nothing until the first sort whose storage cast succeeds. From then on it always names
    ''' a property that was passed to ApplySortCore.
    ''' </summary>
    Private m_SortProperty As PropertyDescriptor

    ''' <summary>
    ''' BindingList.AddNew calls this override and then looks up the returned item to remember its
    ''' position. That is how CancelNew can remove an unfinished new row. Returning something other
    ''' than the item just added would break that tracking.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        ' A new claim starts from its field initializers: empty strings in the text fields, the
        ' unset date in every date field, ClaimFrequencyCode "1", CoPay and Id 0, InsurType
        ' Primary and its own empty ProcedureLines collection.
        Dim newItem As New drClaim
        ' Add new item to the underlying list.
        Me.Add(newItem)
        ' Return the new item.
        Return newItem
    End Function

    ''' <summary>
    ''' Always True. This is a separate public member. The IBindingList member of the same name is
    ''' answered by BindingList through SupportsChangeNotificationCore.
    ''' </summary>
    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

#Region " SORTING "

    ''' <summary>
    ''' Sorting reorders the underlying List(Of drClaim) in place. The comparison is delegated to
    ''' drComparer, built from the bound property and the direction. Only the first sort needs
    ''' m_SortProperty to be Nothing. After that it always holds the last property sorted on.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)
        ' Items is exposed as IList(Of drClaim). The in-place Sort needs the concrete List(Of T),
        ' so the cast is required. If the storage is not a List(Of T), nothing is sorted and
        ' IsSortedCore reports False.
        Dim itemList As List(Of drClaim) = _
            TryCast(Me.Items, List(Of drClaim))

        ' Only this branch updates the sort fields. When the cast fails, the list order, the
        ' stored direction and the stored property all stay exactly as the previous sort left
        ' them.
        If itemList IsNot Nothing Then

            ' Both fields are stored before Sort runs. If building the comparer or the comparison
            ' itself throws, SortDirectionCore and SortPropertyCore already report the new sort
            ' while m_Sorted keeps its old value and no Reset is raised.
            m_SortDirection = direction
            m_SortProperty = prop

            ' A new comparer is built on every call from the bound property and the direction.
            ' Nothing is cached between sorts, so sorting the same column twice repeats the full
            ' comparison work.
            Dim listComparer As New drComparer(Of drClaim)(prop, direction)
            ' List.Sort is not stable, so claims that compare equal may change their relative
            ' order between sorts.
            itemList.Sort(listComparer)
            ' Set only after Sort returns without an exception, so IsSortedCore turns True only
            ' for a sort that completed.
            m_Sorted = True
        Else
            ' Clearing the flag here makes IsSortedCore report False even when an earlier sort had
            ' succeeded and its order is still in place.
            m_Sorted = False
        End If
        ' Sorting through the raw list raises no per-item notifications. This single Reset, with
        ' index -1, makes bound controls re-read the whole list. It is raised even when the cast
        ' failed, so views refresh either way.
        OnListChanged(New ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub

    ''' <summary>
    ''' Returning True lets BindingList hand IBindingList.ApplySort and RemoveSort on to the Core
    ''' overrides in this region, and tells bound grids they may offer sorting by column.
    ''' </summary>
    Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Reports m_Sorted, so it reflects the last ApplySortCore or RemoveSortCore call, not whether
    ''' the current order still matches that sort after later adds.
    ''' </summary>
    Protected Overrides ReadOnly Property IsSortedCore() As Boolean
        Get
            Return m_Sorted
        End Get
    End Property

    ''' <summary>
    ''' Only the flag is cleared. No unsorted copy is kept, so the items stay in their last sorted
    ''' order. SortPropertyCore and SortDirectionCore keep returning the last sort's values.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        ' No ListChanged event is raised here, so bound views are not told that the sort was
        ' removed; the rows keep their order either way.
        m_Sorted = False
    End Sub

    ''' <summary>
    ''' Before the first sort this is the default ListSortDirection value, which is Ascending.
    ''' </summary>
    Protected Overrides ReadOnly Property SortDirectionCore() As ListSortDirection
        Get
            ' Holds whatever the last successful ApplySortCore stored, and keeps it after
            ' RemoveSortCore.
            Return m_SortDirection
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing until the first successful sort, and afterwards the last sorted property,
    ''' even while IsSortedCore is False.
    ''' </summary>
    Protected Overrides ReadOnly Property SortPropertyCore() As PropertyDescriptor
        Get
            Return m_SortProperty
        End Get
    End Property

#End Region 'SORTING

    ''' <summary>
    ''' All four flags are set explicitly so bound grids allow adding, editing and deleting rows,
    ''' and receive ListChanged events.
    ''' </summary>
    Public Sub New()
        ' The constructor runs before any handler can be attached, so setting these flags here
        ' notifies no bound control; it only fixes the starting permissions.
        AllowEdit = True
        ' AllowNew tells bound controls they may start a new row. BindingList.AddNew then calls
        ' AddNewCore above to create it.
        AllowNew = True
        ' RemoveById depends on this staying True, because BindingList refuses RemoveAt with a
        ' NotSupportedException while AllowRemove is False.
        AllowRemove = True
        ' Add, RemoveAt and ResetItem raise their events only while this is True. ApplySortCore
        ' calls OnListChanged directly, so its Reset is raised even if this is later set to False.
        RaiseListChangedEvents = True
    End Sub

    ''' <summary>
    ''' Appends a claim with all field defaults. Unlike AddNew, this path raises no AddingNew event
    ''' and is not undone by CancelNew.
    ''' </summary>
    Public Sub AddClaim()
        ' Goes straight to BindingList.Add, which appends the row and raises ItemAdded. The row
        ' lands at the end even while IsSortedCore is True; nothing re-sorts it.
        Me.Add(New drClaim)
    End Sub

    ''' <summary>
    ''' Stores the given claim as it is, with no Id check, so two claims with the same Id, or the
    ''' same object twice, can sit in the list together.
    ''' </summary>
    Public Sub AddClaim(ByVal oClaim As drClaim)
        ' RefreshItem and RemoveById read Id from each entry they visit, so an entry added here
        ' must not be Nothing for those calls to work.
        Me.Add(oClaim)
    End Sub

    ''' <summary>
    ''' Gives the item at the last position, or Nothing when the list is empty. After a sort this is
    ''' the last claim in sort order, not the most recently added one.
    ''' </summary>
    Public ReadOnly Property ItemLast() As drClaim
        Get
            ' Count is checked first because Item(-1) on an empty list throws instead of returning
            ' Nothing.
            If (Me.Count > 0) Then
                ' Read through BindingList's storage, so this is the claim at the highest index in
                ' the current order.
                Return Item(Me.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' Raises ItemChanged for the first claim whose Id equals nId, so bound controls redraw it.
    ''' drClaim raises no change events of its own, so after a property is changed in code this call
    ''' is how a view learns of it. If no claim matches, nothing happens.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)
        ' The index runs from 0 to Count - 1. On an empty list the body never runs and no event is
        ' raised.
        Dim index As Integer
        For index = 0 To Me.Count - 1
            ' Matching uses the Id property alone. The first match wins, so with duplicate Ids
            ' only the claim at the lowest index is redrawn.
            If (Me.Item(index).Id = nId) Then
                ' ResetItem raises ItemChanged for this index only while RaiseListChangedEvents is
                ' True. It does not change the claim itself.
                Me.ResetItem(index)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True when at least one claim was removed, and False when none matched or the list
    ''' was empty. Each removal goes through RemoveAt, so each raises its own ItemDeleted event
    ''' rather than one Reset.
    ''' </summary>
    Public Function RemoveById(ByVal nId As Integer) As Boolean
        Dim index As Integer
        Dim removed As Boolean = False
        ' The loop runs backwards so that RemoveAt does not shift items that are still to be
        ' visited. Every claim with a matching Id is removed, not just the first. For example,
        ' with Ids 5, 7, 5 and nId = 5, indexes 2 and then 0 are removed, leaving 7.
        For index = Me.Count - 1 To 0 Step -1
            ' Item(index) is read after any removals at higher indexes. Those removals only move
            ' entries above them, so index still points at a claim not yet visited.
            If (Me.Item(index).Id = nId) Then
                Me.RemoveAt(index)
                removed = True
            End If
        Next
        ' On an empty list the loop runs from -1 down to 0 with Step -1, which makes no pass, so
        ' False is returned.
        Return removed
    End Function

#Region "INSTANCE CODE"
    ''' <summary>
    ''' One claim row. It implements IEditableObject so that bound grids can open, commit or roll
    ''' back an edit. Every comma-separated list property feeds a fixed set of read-only numbered
    ''' properties. Those numbered values change only through the list setters or through
    ''' CancelEdit.
    ''' </summary>
    Public Class drClaim
        Implements IEditableObject

#Region "General"

        ''' <summary>
        ''' _Id is the value blClaims.RefreshItem and RemoveById match on. It starts at 0, so
        ''' freshly added claims all share Id 0 until one is assigned.
        ''' </summary>
        Private _Id As Integer
        ''' <summary>
        ''' _IdPatient starts at 0 and is saved and restored by the edit methods. No lookup in
        ''' blClaims uses it.
        ''' </summary>
        Private _IdPatient As Integer
        ''' <summary>
        ''' _PAN starts as an empty string. Its snapshot Old_PAN has no initializer, so the snapshot
        ''' is Nothing until the first BeginEdit.
        ''' </summary>
        Private _PAN As String = ""
        ''' <summary>
        ''' #12/30/1899# marks an unset date throughout this class. The date list setters write it
        ''' for every position the list does not supply.
        ''' </summary>
        Private _DOS As Date = #12/30/1899#

        ''' <summary>
        ''' Dim at class level declares a Private field. _Units starts at 0 because Decimal fields
        ''' default to zero.
        ''' </summary>
        Dim _Units As Decimal
        ''' <summary>
        ''' Each claim starts with its own empty collection. AddProcedureLine relies on
        ''' ProcedureLines not being Nothing, so assigning Nothing to the property makes later
        ''' AddProcedureLine calls throw.
        ''' </summary>
        Private _ProcedureLines As blProcedureLines = New blProcedureLines 'ok
        ''' <summary>
        ''' The plain text codes here are stored exactly as assigned, with no trimming or
        ''' validation. Only the comma-separated list properties further down transform their input.
        ''' </summary>
        Private _FacilityCode As String = ""
        Private _PriorAutorizationCode As String = ""
        Private _InsurCode As String = ""

        ''' <summary>
        ''' The members take the values 0 to 3 in declaration order. A new claim's InsurType is
        ''' therefore Primary, because _InsurType is never initialised.
        ''' </summary>
        Public Enum InsurTypeNum
            Primary
            Secondary
            Tertiary
            Independent
        End Enum

        ''' <summary>
        ''' The five provider codes are independent strings. None is derived from another, and no
        ''' other member here reads them.
        ''' </summary>
        Private _RenderingProviderCode As String = ""
        Private _ReferringProviderCode As String = ""
        Private _OperatingProviderCode As String = ""
        Private _SupervisingProviderCode As String = ""
        Private _OtherProviderCode As String = ""
        ''' <summary>
        ''' _IdDiagnosis is a plain integer with no link to the diagnosis code slots. Setting it
        ''' changes no code, and assigning the code lists leaves it alone.
        ''' </summary>
        Private _IdDiagnosis As Integer

        ''' <summary>
        ''' Admission and discharge dates both start at the unset date. They are not compared with
        ''' each other here, so a discharge before admission is stored as given.
        ''' </summary>
        Private _AdmissionDate As Date = #12/30/1899#
        Private _DischargeDate As Date = #12/30/1899#

        ''' <summary>
        ''' The hour codes are strings kept apart from the Date fields above. Nothing here combines
        ''' an hour code with its date.
        ''' </summary>
        Private _AdmissionHourCode As String = ""
        Private _DischargeHourCode As String = ""
        Private _StateCode As String = ""
        Private _Remarks As String = ""
        ''' <summary>
        ''' Bill type, admission type and patient status codes are free strings. No lookup or check
        ''' against allowed values happens in this class.
        ''' </summary>
        Private _BillTypeCode As String = ""
        Private _AdmissionTypeCode As String = ""
        Private _PatientStatusCode As String = ""


        ''' <summary>
        ''' The three E codes and the principal and admit codes are single values set directly,
        ''' unlike the numbered slot groups that follow.
        ''' </summary>
        Private _ECodeA As String = ""
        Private _ECodeB As String = ""
        Private _ECodeC As String = ""
        Private _PrincipalDiagnosCode As String = ""
        Private _AdmitDXDiagnosCode As String = ""
        Private _AdmitCode As String = ""

        ''' <summary>
        ''' These three slots are filled only by the PatientReasonDiagnosCodesList setter or
        ''' restored by CancelEdit. They have no setters of their own.
        ''' </summary>
        Private _PatientReasonDiagnos1Code As String = ""
        Private _PatientReasonDiagnos2Code As String = ""
        Private _PatientReasonDiagnos3Code As String = ""
        ''' <summary>
        ''' A list string and its numbered fields must change together. Assign the list through its
        ''' property so that the numbered fields are re-split from it.
        ''' </summary>
        Private _PatientReasonDiagnosCodesList As String = ""

        ''' <summary>
        ''' The principal procedure has its own code and date, set directly. It is not part of the
        ''' OtherProcedure lists, so entry one of those lists fills OtherProcedure1, not the
        ''' principal procedure.
        ''' </summary>
        Private _PrincipalProcedureCode As String = ""
        Private _PrincipalProcedureDate As Date = #12/30/1899#

        ''' <summary>
        ''' Five code slots fed by _OtherProcedureCodesList. The list string keeps the raw input
        ''' while the slots hold its split entries.
        ''' </summary>
        Private _OtherProcedure1Code As String = ""
        Private _OtherProcedure2Code As String = ""
        Private _OtherProcedure3Code As String = ""
        Private _OtherProcedure4Code As String = ""
        Private _OtherProcedure5Code As String = ""
        Private _OtherProcedureCodesList As String = ""

        ''' <summary>
        ''' Five date slots fed by a separate dates list. Each starts at the unset date and is
        ''' refilled whenever that list is assigned.
        ''' </summary>
        Private _OtherProcedure1Date As Date = #12/30/1899#
        Private _OtherProcedure2Date As Date = #12/30/1899#
        Private _OtherProcedure3Date As Date = #12/30/1899#
        Private _OtherProcedure4Date As Date = #12/30/1899#
        Private _OtherProcedure5Date As Date = #12/30/1899#
        Private _OtherProcedureDatesList As String = ""


        ''' <summary>
        ''' Eight code slots with their own list string. The slot count caps how many entries reach
        ''' a property; later entries stay only in the string.
        ''' </summary>
        Private _OccurrenceCode1 As String = ""
        Private _OccurrenceCode2 As String = ""
        Private _OccurrenceCode3 As String = ""
        Private _OccurrenceCode4 As String = ""
        Private _OccurrenceCode5 As String = ""
        Private _OccurrenceCode6 As String = ""
        Private _OccurrenceCode7 As String = ""
        Private _OccurrenceCode8 As String = ""
        Private _OccurrenceCodesList As String = ""

        ''' <summary>
        ''' Eight date slots parsed from their own list, independently of the code list above.
        ''' </summary>
        Private _OccurrenceDate1 As Date = #12/30/1899#
        Private _OccurrenceDate2 As Date = #12/30/1899#
        Private _OccurrenceDate3 As Date = #12/30/1899#
        Private _OccurrenceDate4 As Date = #12/30/1899#
        Private _OccurrenceDate5 As Date = #12/30/1899#
        Private _OccurrenceDate6 As Date = #12/30/1899#
        Private _OccurrenceDate7 As Date = #12/30/1899#
        Private _OccurrenceDate8 As Date = #12/30/1899#
        Private _OccurrenceDatesList As String = ""

        ''' <summary>
        ''' Four span codes come from one list. The From and To dates for spans come from two
        ''' further lists of four each.
        ''' </summary>
        Private _OccurrenceSpanCode1 As String = ""
        Private _OccurrenceSpanCode2 As String = ""
        Private _OccurrenceSpanCode3 As String = ""
        Private _OccurrenceSpanCode4 As String = ""
        Private _OccurrenceSpanCodeList As String = ""


        ''' <summary>
        ''' Four From dates. Slot n here and slot n of the To group come from different strings, so
        ''' their counts can differ.
        ''' </summary>
        Private _OccurrenceSpanDateFrom1 As Date = #12/30/1899#
        Private _OccurrenceSpanDateFrom2 As Date = #12/30/1899#
        Private _OccurrenceSpanDateFrom3 As Date = #12/30/1899#
        Private _OccurrenceSpanDateFrom4 As Date = #12/30/1899#
        Private _OccurrenceSpanDatesFromList As String = ""

        ''' <summary>
        ''' Four To dates, refilled only from _OccurrenceSpanDatesToList or restored by CancelEdit.
        ''' </summary>
        Private _OccurrenceSpanDateTo1 As Date = #12/30/1899#
        Private _OccurrenceSpanDateTo2 As Date = #12/30/1899#
        Private _OccurrenceSpanDateTo3 As Date = #12/30/1899#
        Private _OccurrenceSpanDateTo4 As Date = #12/30/1899#

        Private _OccurrenceSpanDatesToList As String = ""


        ''' <summary>
        ''' The condition slots are numbered 18 to 28, eleven in all, and are filled in that order
        ''' from one list.
        ''' </summary>
        Private _PatientConditionCode18 As String = ""
        Private _PatientConditionCode19 As String = ""
        Private _PatientConditionCode20 As String = ""
        Private _PatientConditionCode21 As String = ""
        Private _PatientConditionCode22 As String = ""
        Private _PatientConditionCode23 As String = ""
        Private _PatientConditionCode24 As String = ""
        Private _PatientConditionCode25 As String = ""
        Private _PatientConditionCode26 As String = ""
        Private _PatientConditionCode27 As String = ""
        Private _PatientConditionCode28 As String = ""
        Private _PatientConditionCodesList As String = ""

        ''' <summary>
        ''' Diagnosis code slots run 1 to 6 and then G to Q, seventeen in all, and
        ''' _DianosisCodesList fills them in that order.
        ''' </summary>
        Private _Diagnos1Code As String = ""
        Private _Diagnos2Code As String = ""
        Private _Diagnos3Code As String = ""
        Private _Diagnos4Code As String = ""
        Private _Diagnos5Code As String = ""
        Private _Diagnos6Code As String = ""

        Private _DiagnosGCode As String = ""
        Private _DiagnosHCode As String = ""
        Private _DiagnosICode As String = ""
        Private _DiagnosJCode As String = ""
        Private _DiagnosKCode As String = ""
        Private _DiagnosLCode As String = ""
        Private _DiagnosMCode As String = ""
        Private _DiagnosNCode As String = ""
        Private _DiagnosOCode As String = ""
        Private _DiagnosPCode As String = ""
        Private _DiagnosQCode As String = ""
        ''' <summary>
        ''' Holds the last assigned string verbatim. Its getter returns this text, not a string
        ''' rebuilt from the slots.
        ''' </summary>
        Private _DianosisCodesList As String = ""

        ''' <summary>
        ''' The release and assignment codes are plain strings set directly, with no list behind
        ''' them.
        ''' </summary>
        Private _ReleaseOfInformationCode As String = ""
        Private _AssignmentOfBenefitsCode As String = ""
        ''' <summary>
        ''' CoPay starts at 0. No sign or range check is made when it is assigned.
        ''' </summary>
        Private _CoPay As Decimal = 0
        ''' <summary>
        ''' Old_ClaimFrequencyCode has the same "1" initializer, so CancelEdit before any BeginEdit
        ''' also leaves this at "1".
        ''' </summary>
        Private _ClaimFrequencyCode As String = "1"


        ''' <summary>
        ''' These free-form Diagnosis fields are separate from the Diagnos…Code slots. Setting
        ''' DianosisCodesList never changes them, and they never change the slots.
        ''' </summary>
        Private _Diagnosis1 As String = ""
        Private _Diagnosis2 As String = ""
        Private _Diagnosis3 As String = ""
        Private _Diagnosis4 As String = ""
        Private _Diagnosis5 As String = ""
        Private _Diagnosis6 As String = ""
        Private _DiagnosisG As String = ""
        Private _DiagnosisH As String = ""
        Private _DiagnosisI As String = ""
        Private _DiagnosisJ As String = ""
        Private _DiagnosisK As String = ""
        Private _DiagnosisL As String = ""
        ''' <summary>
        ''' IsICD10Claim is stored and snapshotted, but nothing in this class reads it. The code
        ''' lists are split the same way whatever its value.
        ''' </summary>
        Private _IsICD10Claim As Boolean = False


        ''' <summary>
        ''' Appends an empty procedure line to this claim's own ProcedureLines collection.
        ''' </summary>
        Public Sub AddProcedureLine()
            ' Reads ProcedureLines at call time, so if the property has been replaced, the new
            ' line goes into the replacement collection.
            ProcedureLines.AddProcedureLine(New blProcedureLines.drProcedureLine)
        End Sub

        ''' <summary>
        ''' The caller's line object is handed to blProcedureLines.AddProcedureLine without being
        ''' inspected here.
        ''' </summary>
        Public Sub AddProcedureLine(ByVal oProcedureLine As blProcedureLines.drProcedureLine)
            ProcedureLines.AddProcedureLine(oProcedureLine)
        End Sub

        ''' <summary>
        ''' Starts at "1". Any string, including Nothing, is stored as given.
        ''' </summary>
        Public Property ClaimFrequencyCode() As String
            Get
                Return _ClaimFrequencyCode
            End Get
            Set(ByVal value As String)
                _ClaimFrequencyCode = value
            End Set
        End Property

        ''' <summary>
        ''' The free-form Diagnosis properties each store their value as given and are snapshotted
        ''' by BeginEdit. There are twelve of them: 1 to 6 and G to L.
        ''' </summary>
        Public Property Diagnosis1() As String
            Get
                Return _Diagnosis1
            End Get
            Set(ByVal value As String)
                _Diagnosis1 = value
            End Set
        End Property

        Public Property Diagnosis2() As String
            Get
                Return _Diagnosis2
            End Get
            Set(ByVal value As String)
                _Diagnosis2 = value
            End Set
        End Property

        Public Property Diagnosis3() As String
            Get
                Return _Diagnosis3
            End Get
            Set(ByVal value As String)
                _Diagnosis3 = value
            End Set
        End Property

        Public Property Diagnosis4() As String
            Get
                Return _Diagnosis4
            End Get
            Set(ByVal value As String)
                _Diagnosis4 = value
            End Set
        End Property

        Public Property Diagnosis5() As String
            Get
                Return _Diagnosis5
            End Get
            Set(ByVal value As String)
                _Diagnosis5 = value
            End Set
        End Property

        Public Property Diagnosis6() As String
            Get
                Return _Diagnosis6
            End Get
            Set(ByVal value As String)
                _Diagnosis6 = value
            End Set
        End Property

        ''' <summary>
        ''' The lettered free-form properties stop at L while the code slots go on to Q, so the M to
        ''' Q code slots have no free-form counterpart.
        ''' </summary>
        Public Property DiagnosisG() As String
            Get
                Return _DiagnosisG
            End Get
            Set(ByVal value As String)
                _DiagnosisG = value
            End Set
        End Property

        Public Property DiagnosisH() As String
            Get
                Return _DiagnosisH
            End Get
            Set(ByVal value As String)
                _DiagnosisH = value
            End Set
        End Property

        Public Property DiagnosisI() As String
            Get
                Return _DiagnosisI
            End Get
            Set(ByVal value As String)
                _DiagnosisI = value
            End Set
        End Property

        Public Property DiagnosisJ() As String
            Get
                Return _DiagnosisJ
            End Get
            Set(ByVal value As String)
                _DiagnosisJ = value
            End Set
        End Property

        Public Property DiagnosisK() As String
            Get
                Return _DiagnosisK
            End Get
            Set(ByVal value As String)
                _DiagnosisK = value
            End Set
        End Property

        Public Property DiagnosisL() As String
            Get
                Return _DiagnosisL
            End Get
            Set(ByVal value As String)
                _DiagnosisL = value
            End Set
        End Property

        Public Property IsICD10Claim() As Boolean
            Get
                Return _IsICD10Claim
            End Get
            Set(ByVal value As Boolean)
                _IsICD10Claim = value
            End Set
        End Property


        ''' <summary>
        ''' CoPay is a Decimal, so amounts keep their exact decimal digits. CancelEdit restores it
        ''' from Old_CoPay.
        ''' </summary>
        Public Property CoPay() As Decimal
            Get
                Return _CoPay
            End Get
            Set(ByVal value As Decimal)
                _CoPay = value
            End Set
        End Property


        ''' <summary>
        ''' Id is what blClaims matches on. After changing it in code, call RefreshItem with the new
        ''' value, because a search by the old Id no longer finds this claim.
        ''' </summary>
        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal value As Integer)
                _Id = value
            End Set
        End Property


        ''' <summary>
        ''' IdPatient is only stored and snapshotted. Neither RefreshItem nor RemoveById looks at
        ''' it, so claims cannot be found by patient through blClaims.
        ''' </summary>
        Public Property IdPatient() As Integer
            Get
                Return _IdPatient
            End Get
            Set(ByVal value As Integer)
                _IdPatient = value
            End Set
        End Property

        ''' <summary>
        ''' PAN is stored as given, and assigning Nothing is not blocked.
        ''' </summary>
        Public Property PAN() As String
            Get
                Return _PAN
            End Get
            Set(ByVal value As String)
                _PAN = value
            End Set
        End Property

        ''' <summary>
        ''' DOS starts at the unset date, not at Date's default value, so a test for an unfilled DOS
        ''' must compare with the unset date.
        ''' </summary>
        Public Property DOS() As Date
            Get
                Return _DOS
            End Get
            Set(ByVal value As Date)
                _DOS = value
            End Set
        End Property

        ''' <summary>
        ''' Units is a Decimal with no range check, so fractional and negative units are kept.
        ''' </summary>
        Public Property Units() As Decimal
            Get
                Return _Units
            End Get
            Set(ByVal value As Decimal)
                _Units = value
            End Set
        End Property

        ''' <summary>
        ''' Replacing ProcedureLines swaps the whole collection. AddProcedureLine works on whatever
        ''' collection is held here at the moment it is called.
        ''' </summary>
        Public Property ProcedureLines() As blProcedureLines
            Get
                Return _ProcedureLines
            End Get
            Set(ByVal value As blProcedureLines)
                _ProcedureLines = value
            End Set
        End Property

        ''' <summary>
        ''' FacilityCode starts as an empty string rather than Nothing, so a new claim can be
        ''' compared as a string without a Nothing check.
        ''' </summary>
        Public Property FacilityCode() As String
            Get
                Return _FacilityCode
            End Get
            Set(ByVal value As String)
                _FacilityCode = value
            End Set
        End Property

        Public Property PriorAutorizationCode() As String
            Get
                Return _PriorAutorizationCode
            End Get
            Set(ByVal value As String)
                _PriorAutorizationCode = value
            End Set
        End Property

        ''' <summary>
        ''' InsurCode is a code string kept apart from InsurType. Neither updates the other.
        ''' </summary>
        Public Property InsurCode() As String
            Get
                Return _InsurCode
            End Get
            Set(ByVal value As String)
                _InsurCode = value
            End Set
        End Property

        Public Property RenderingProviderCode() As String
            Get
                Return _RenderingProviderCode
            End Get
            Set(ByVal value As String)
                _RenderingProviderCode = value
            End Set
        End Property

        Public Property ReferringProviderCode() As String
            Get
                Return _ReferringProviderCode
            End Get
            Set(ByVal value As String)
                _ReferringProviderCode = value
            End Set
        End Property

        Public Property OperatingProviderCode() As String
            Get
                Return _OperatingProviderCode
            End Get
            Set(ByVal value As String)
                _OperatingProviderCode = value
            End Set
        End Property

        Public Property SupervisingProviderCode() As String
            Get
                Return _SupervisingProviderCode
            End Get
            Set(ByVal value As String)
                _SupervisingProviderCode = value
            End Set
        End Property

        Public Property OtherProviderCode() As String
            Get
                Return _OtherProviderCode
            End Get
            Set(ByVal value As String)
                _OtherProviderCode = value
            End Set
        End Property

        Public Property IdDiagnosis() As Integer
            Get
                Return _IdDiagnosis
            End Get
            Set(ByVal value As Integer)
                _IdDiagnosis = value
            End Set
        End Property

        Public Property AdmissionDate() As Date
            Get
                Return _AdmissionDate
            End Get
            Set(ByVal value As Date)
                _AdmissionDate = value
            End Set
        End Property

        ''' <summary>
        ''' DischargeDate starts at the unset date, like AdmissionDate, and both are copied to and
        ''' from their Old_ fields by the edit methods.
        ''' </summary>
        Public Property DischargeDate() As Date
            Get
                Return _DischargeDate
            End Get
            Set(ByVal value As Date)
                _DischargeDate = value
            End Set
        End Property

        ''' <summary>
        ''' Declared here rather than with the other fields, but it is snapshotted and restored by
        ''' the edit methods like the rest.
        ''' </summary>
        Dim _InsurType As InsurTypeNum
        ''' <summary>
        ''' Backed by _InsurType. Any InsurTypeNum value, including one converted from an integer
        ''' outside 0 to 3, is stored as given.
        ''' </summary>
        Public Property InsurType() As InsurTypeNum
            Get
                Return _InsurType
            End Get
            Set(ByVal value As InsurTypeNum)
                _InsurType = value
            End Set
        End Property

        Public Property AdmissionHourCode() As String
            Get
                Return _AdmissionHourCode
            End Get
            Set(ByVal value As String)
                _AdmissionHourCode = value
            End Set
        End Property

        Public Property DischargeHourCode() As String
            Get
                Return _DischargeHourCode
            End Get
            Set(ByVal value As String)
                _DischargeHourCode = value
            End Set
        End Property

        ''' <summary>
        ''' StateCode is a free string, with no list of allowed values in this class.
        ''' </summary>
        Public Property StateCode() As String
            Get
                Return _StateCode
            End Get
            Set(ByVal value As String)
                _StateCode = value
            End Set
        End Property

        ''' <summary>
        ''' Remarks is free text stored as given. Commas in it have no special meaning, unlike in
        ''' the list properties.
        ''' </summary>
        Public Property Remarks() As String
            Get
                Return _Remarks
            End Get
            Set(ByVal value As String)
                _Remarks = value
            End Set
        End Property

        Public Property BillTypeCode() As String
            Get
                Return _BillTypeCode
            End Get
            Set(ByVal value As String)
                _BillTypeCode = value
            End Set
        End Property

        Public Property AdmissionTypeCode() As String
            Get
                Return _AdmissionTypeCode
            End Get
            Set(ByVal value As String)
                _AdmissionTypeCode = value
            End Set
        End Property

        Public Property PatientStatusCode() As String
            Get
                Return _PatientStatusCode
            End Get
            Set(ByVal value As String)
                _PatientStatusCode = value
            End Set
        End Property

        Public Property ECodeA() As String
            Get
                Return _ECodeA
            End Get
            Set(ByVal value As String)
                _ECodeA = value
            End Set
        End Property

        Public Property ECodeB() As String
            Get
                Return _ECodeB
            End Get
            Set(ByVal value As String)
                _ECodeB = value
            End Set
        End Property

        Public Property ECodeC() As String
            Get
                Return _ECodeC
            End Get
            Set(ByVal value As String)
                _ECodeC = value
            End Set
        End Property

        ''' <summary>
        ''' PrincipalDiagnosCode is set directly and is not slot 1 of DianosisCodesList. The two are
        ''' stored apart.
        ''' </summary>
        Public Property PrincipalDiagnosCode() As String
            Get
                Return _PrincipalDiagnosCode
            End Get
            Set(ByVal value As String)
                _PrincipalDiagnosCode = value
            End Set
        End Property


        ''' <summary>
        ''' _IsUB04 defaults to False. Nothing in this class reads it, and the lists are split the
        ''' same way whatever it holds.
        ''' </summary>
        Dim _IsUB04 As Boolean = False
        Public Property IsUB04() As Boolean
            Get
                Return _IsUB04
            End Get
            Set(ByVal value As Boolean)
                _IsUB04 = value
            End Set
        End Property

        Public Property AdmitDXDiagnosCode() As String
            Get
                Return _AdmitDXDiagnosCode
            End Get
            Set(ByVal value As String)
                _AdmitDXDiagnosCode = value
            End Set
        End Property

        ''' <summary>
        ''' AdmitCode and AdmitDXDiagnosCode are distinct fields, and setting one never touches the
        ''' other.
        ''' </summary>
        Public Property AdmitCode() As String
            Get
                Return _AdmitCode
            End Get
            Set(ByVal value As String)
                _AdmitCode = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only slot. It changes only when PatientReasonDiagnosCodesList is assigned or an
        ''' edit is cancelled.
        ''' </summary>
        Public ReadOnly Property PatientReasonDiagnos1Code() As String
            Get
                Return _PatientReasonDiagnos1Code
            End Get
        End Property

        ''' <summary>
        ''' Slot 2 holds the second comma-separated entry. It is "" when the list has only one entry
        ''' or an empty second entry.
        ''' </summary>
        Public ReadOnly Property PatientReasonDiagnos2Code() As String
            Get
                Return _PatientReasonDiagnos2Code
            End Get
        End Property

        ''' <summary>
        ''' Slot 3 holds the third entry. Entries after it are kept only in the list string.
        ''' </summary>
        Public ReadOnly Property PatientReasonDiagnos3Code() As String
            Get
                Return _PatientReasonDiagnos3Code
            End Get
        End Property

        ''' <summary>
        ''' The value must not be Nothing, because the Equals call on it throws. An empty string
        ''' clears all three slots. Otherwise the value is split on commas with no trimming, and
        ''' entries are kept in order. Entries past the third are ignored, and missing trailing
        ''' entries become "".
        ''' </summary>
        Public Property PatientReasonDiagnosCodesList() As String
            Get
                ' Returns the string as last assigned or restored, not one rebuilt from the slots.
                ' "A,B,C,D" comes back whole even though the slots keep only three entries.
                Return _PatientReasonDiagnosCodesList
            End Get
            Set(ByVal value As String)
                ' The field is written first because the split below reads the list back through
                ' the property getter.
                _PatientReasonDiagnosCodesList = value
                ' With Nothing, the field above has already been assigned when this Equals throws.
                ' The list then reads Nothing while the three slots keep their old values.
                If Not (_PatientReasonDiagnosCodesList.Equals("")) Then
                    ' Split keeps empty entries. For example, "X,,Y" gives slot 1 = "X", slot 2 =
                    ' "" and slot 3 = "Y". "X, Y" gives slot 2 = " Y" with its leading space.
                    Dim splitList As String() = PatientReasonDiagnosCodesList.Split(New Char() {","c})
                    ' For "X" the array has one entry: slot 1 = "X", and slots 2 and 3 become ""
                    ' through their Else branches.
                    If (splitList.Length >= 1) Then
                        _PatientReasonDiagnos1Code = splitList(0)
                    Else
                        _PatientReasonDiagnos1Code = ""
                    End If
                    ' For "X,Y" this test passes and slot 2 = "Y"; slot 3 is then cleared by its
                    ' Else branch.
                    If (splitList.Length >= 2) Then
                        _PatientReasonDiagnos2Code = splitList(1)
                    Else
                        _PatientReasonDiagnos2Code = ""
                    End If
                    ' A trailing comma counts as an entry. "X,Y," splits into three entries, so
                    ' slot 3 = "" through this branch rather than through the Else.
                    If (splitList.Length >= 3) Then
                        _PatientReasonDiagnos3Code = splitList(2)
                    Else
                        _PatientReasonDiagnos3Code = ""
                    End If
                Else
                    ' Assigning "" both empties the list string and resets all three slots, so the
                    ' pair still agrees afterwards.
                    _PatientReasonDiagnos1Code = ""
                    _PatientReasonDiagnos2Code = ""
                    _PatientReasonDiagnos3Code = ""
                End If
            End Set
        End Property

        Public Property PrincipalProcedureCode() As String
            Get
                Return _PrincipalProcedureCode
            End Get
            Set(ByVal value As String)
                _PrincipalProcedureCode = value
            End Set
        End Property

        ''' <summary>
        ''' PrincipalProcedureDate is assigned as a Date value, not parsed from text as the date
        ''' lists are.
        ''' </summary>
        Public Property PrincipalProcedureDate() As Date
            Get
                Return _PrincipalProcedureDate
            End Get
            Set(ByVal value As Date)
                _PrincipalProcedureDate = value
            End Set
        End Property

        ''' <summary>
        ''' OtherProcedure1Code to OtherProcedure5Code change only through OtherProcedureCodesList
        ''' or CancelEdit. Having no setter, they bind as read-only columns.
        ''' </summary>
        Public ReadOnly Property OtherProcedure1Code() As String
            Get
                Return _OtherProcedure1Code
            End Get
        End Property

        Public ReadOnly Property OtherProcedure2Code() As String
            Get
                Return _OtherProcedure2Code
            End Get
        End Property

        Public ReadOnly Property OtherProcedure3Code() As String
            Get
                Return _OtherProcedure3Code
            End Get
        End Property

        Public ReadOnly Property OtherProcedure4Code() As String
            Get
                Return _OtherProcedure4Code
            End Get
        End Property


        Public ReadOnly Property OtherProcedure5Code() As String
            Get
                Return _OtherProcedure5Code
            End Get
        End Property

        ''' <summary>
        ''' Same rules as the other code lists, with five slots. For example, "A,B" sets codes 1 and
        ''' 2 and clears codes 3 to 5. A sixth entry is dropped. Nothing is not accepted.
        ''' </summary>
        Public Property OtherProcedureCodesList() As String
            Get
                ' Returns the raw assigned string. With six or more entries it still contains the
                ' ones no slot kept.
                Return _OtherProcedureCodesList
            End Get
            Set(ByVal value As String)
                ' Assigned before the split, as in the other list setters, so the getter matches
                ' the latest input even though the slots hold only five entries.
                _OtherProcedureCodesList = value
                If Not (_OtherProcedureCodesList.Equals("")) Then
                    ' Splits on the comma character only. Semicolons, spaces or any other
                    ' separator stay inside the entry text.
                    Dim splitList As String() = _OtherProcedureCodesList.Split(New Char() {","c})
                    If (splitList.Length >= 1) Then
                        _OtherProcedure1Code = splitList(0)
                    Else
                        _OtherProcedure1Code = ""
                    End If
                    If (splitList.Length >= 2) Then
                        _OtherProcedure2Code = splitList(1)
                    Else
                        _OtherProcedure2Code = ""
                    End If
                    If (splitList.Length >= 3) Then
                        _OtherProcedure3Code = splitList(2)
                    Else
                        _OtherProcedure3Code = ""
                    End If
                    ' For "A,B,C,D" this branch sets code 4 = "D", and the next test clears code
                    ' 5.
                    If (splitList.Length >= 4) Then
                        _OtherProcedure4Code = splitList(3)
                    Else
                        _OtherProcedure4Code = ""
                    End If
                    ' Code 5 takes the fifth entry. For "A,B,C,D,E,F" it is "E", and "F" survives
                    ' only in the list string.
                    If (splitList.Length >= 5) Then
                        _OtherProcedure5Code = splitList(4)
                    Else
                        _OtherProcedure5Code = ""
                    End If
                Else
                    _OtherProcedure1Code = ""
                    _OtherProcedure2Code = ""
                    _OtherProcedure3Code = ""
                    _OtherProcedure4Code = ""
                    _OtherProcedure5Code = ""
                End If
            End Set
        End Property

        ''' <summary>
        ''' The dates in this group change only through OtherProcedureDatesList or CancelEdit.
        ''' </summary>
        Public ReadOnly Property OtherProcedure1Date() As Date
            Get
                Return _OtherProcedure1Date
            End Get
        End Property

        Public ReadOnly Property OtherProcedure2Date() As Date
            Get
                Return _OtherProcedure2Date
            End Get
        End Property


        Public ReadOnly Property OtherProcedure3Date() As Date
            Get
                Return _OtherProcedure3Date
            End Get
        End Property

        Public ReadOnly Property OtherProcedure4Date() As Date
            Get
                Return _OtherProcedure4Date
            End Get
        End Property

        Public ReadOnly Property OtherProcedure5Date() As Date
            Get
                Return _OtherProcedure5Date
            End Get
        End Property

        ''' <summary>
        ''' The value is split the same way as the code lists, and each present entry is parsed by
        ''' ExtAPIUtil.ConvertStringToDate. Only positions the list does not reach get the unset
        ''' date here. An empty string sets all five dates to it. This list is independent of
        ''' OtherProcedureCodesList, so the counts of codes and dates are not checked against each
        ''' other.
        ''' </summary>
        Public Property OtherProcedureDatesList() As String
            Get
                ' Returns the raw string as assigned, not the parsed dates formatted back into
                ' text.
                Return _OtherProcedureDatesList
            End Get
            Set(ByVal value As String)
                _OtherProcedureDatesList = value
                ' Only the exact empty string takes the clearing branch. A lone space is split
                ' into one entry and handed to ConvertStringToDate.
                If Not (_OtherProcedureDatesList.Equals("")) Then
                    Dim splitList As String() = _OtherProcedureDatesList.Split(New Char() {","c})
                    If (splitList.Length >= 1) Then
                        ' For "d1,,d3" the empty middle entry still reaches ConvertStringToDate,
                        ' so slot 2 gets whatever that call returns for "", while slots 4 and 5
                        ' get the unset date.
                        _OtherProcedure1Date = ExtAPIUtil.ConvertStringToDate(splitList(0))
                    Else
                        _OtherProcedure1Date = #12/30/1899#
                    End If
                    If (splitList.Length >= 2) Then
                        _OtherProcedure2Date = ExtAPIUtil.ConvertStringToDate(splitList(1))
                    Else
                        _OtherProcedure2Date = #12/30/1899#
                    End If
                    If (splitList.Length >= 3) Then
                        _OtherProcedure3Date = ExtAPIUtil.ConvertStringToDate(splitList(2))
                    Else
                        _OtherProcedure3Date = #12/30/1899#
                    End If
                    If (splitList.Length >= 4) Then
                        _OtherProcedure4Date = ExtAPIUtil.ConvertStringToDate(splitList(3))
                    Else
                        _OtherProcedure4Date = #12/30/1899#
                    End If
                    If (splitList.Length >= 5) Then
                        ' If ConvertStringToDate throws on an entry, the slots before it already
                        ' hold new dates, the later slots keep their old values, and the list
                        ' string already holds the new text.
                        _OtherProcedure5Date = ExtAPIUtil.ConvertStringToDate(splitList(4))
                    Else
                        _OtherProcedure5Date = #12/30/1899#
                    End If
                Else
                    _OtherProcedure1Date = #12/30/1899#
                    _OtherProcedure2Date = #12/30/1899#
                    _OtherProcedure3Date = #12/30/1899#
                    _OtherProcedure4Date = #12/30/1899#
                    _OtherProcedure5Date = #12/30/1899#
                End If
            End Set
        End Property


        ''' <summary>
        ''' Occurrence codes 1 to 8 change only through OccurrenceCodesList or CancelEdit.
        ''' </summary>
        Public ReadOnly Property OccurrenceCode1() As String
            Get
                Return _OccurrenceCode1
            End Get
        End Property

        Public ReadOnly Property OccurrenceCode2() As String
            Get
                Return _OccurrenceCode2
            End Get
        End Property

        Public ReadOnly Property OccurrenceCode3() As String
            Get
                Return _OccurrenceCode3
            End Get
        End Property

        Public ReadOnly Property OccurrenceCode4() As String
            Get
                Return _OccurrenceCode4
            End Get
        End Property

        Public ReadOnly Property OccurrenceCode5() As String
            Get
                Return _OccurrenceCode5
            End Get
        End Property


        Public ReadOnly Property OccurrenceCode6() As String
            Get
                Return _OccurrenceCode6
            End Get
        End Property


        Public ReadOnly Property OccurrenceCode7() As String
            Get
                Return _OccurrenceCode7
            End Get
        End Property

        Public ReadOnly Property OccurrenceCode8() As String
            Get
                Return _OccurrenceCode8
            End Get
        End Property

        ''' <summary>
        ''' Eight slots. For example, "A,B,C" fills codes 1 to 3 and clears codes 4 to 8. A ninth
        ''' entry and beyond is ignored. Nothing is not accepted.
        ''' </summary>
        Public Property OccurrenceCodesList() As String
            Get
                ' Returns exactly the last assigned or restored text.
                Return _OccurrenceCodesList
            End Get
            Set(ByVal value As String)
                _OccurrenceCodesList = value
                If Not (_OccurrenceCodesList.Equals("")) Then
                    ' Split keeps empty entries, so "A,,C" sets code 1 = "A", code 2 = "" and code
                    ' 3 = "C", and clears codes 4 to 8.
                    Dim splitList As String() = _OccurrenceCodesList.Split(New Char() {","c})
                    If (splitList.Length >= 1) Then
                        _OccurrenceCode1 = splitList(0)
                    Else
                        _OccurrenceCode1 = ""
                    End If
                    If (splitList.Length >= 2) Then
                        _OccurrenceCode2 = splitList(1)
                    Else
                        _OccurrenceCode2 = ""
                    End If
                    If (splitList.Length >= 3) Then
                        _OccurrenceCode3 = splitList(2)
                    Else
                        _OccurrenceCode3 = ""
                    End If
                    If (splitList.Length >= 4) Then
                        _OccurrenceCode4 = splitList(3)
                    Else
                        _OccurrenceCode4 = ""
                    End If
                    If (splitList.Length >= 5) Then
                        _OccurrenceCode5 = splitList(4)
                    Else
                        _OccurrenceCode5 = ""
                    End If
                    If (splitList.Length >= 6) Then
                        _OccurrenceCode6 = splitList(5)
                    Else
                        _OccurrenceCode6 = ""
                    End If
                    If (splitList.Length >= 7) Then
                        _OccurrenceCode7 = splitList(6)
                    Else
                        _OccurrenceCode7 = ""
                    End If
                    ' Code 8 is the last slot. With nine entries, the ninth survives only in the
                    ' list string.
                    If (splitList.Length >= 8) Then
                        _OccurrenceCode8 = splitList(7)
                    Else
                        _OccurrenceCode8 = ""
                    End If
                Else
                    _OccurrenceCode1 = ""
                    _OccurrenceCode2 = ""
                    _OccurrenceCode3 = ""
                    _OccurrenceCode4 = ""
                    _OccurrenceCode5 = ""
                    _OccurrenceCode6 = ""
                    _OccurrenceCode7 = ""
                    _OccurrenceCode8 = ""
                End If
            End Set
        End Property

        ''' <summary>
        ''' The occurrence dates are written only by OccurrenceDatesList and CancelEdit.
        ''' </summary>
        Public ReadOnly Property OccurrenceDate1() As Date
            Get
                Return _OccurrenceDate1
            End Get
        End Property

        Public ReadOnly Property OccurrenceDate2() As Date
            Get
                Return _OccurrenceDate2
            End Get
        End Property

        Public ReadOnly Property OccurrenceDate3() As Date
            Get
                Return _OccurrenceDate3
            End Get
        End Property

        Public ReadOnly Property OccurrenceDate4() As Date
            Get
                Return _OccurrenceDate4
            End Get
        End Property

        Public ReadOnly Property OccurrenceDate5() As Date
            Get
                Return _OccurrenceDate5
            End Get
        End Property

        Public ReadOnly Property OccurrenceDate6() As Date
            Get
                Return _OccurrenceDate6
            End Get
        End Property

        Public ReadOnly Property OccurrenceDate7() As Date
            Get
                Return _OccurrenceDate7
            End Get
        End Property

        Public ReadOnly Property OccurrenceDate8() As Date
            Get
                Return _OccurrenceDate8
            End Get
        End Property

        ''' <summary>
        ''' Eight dates, parsed one by one with ExtAPIUtil.ConvertStringToDate. Positions that the
        ''' list does not reach, or every position when the string is empty, get the unset date.
        ''' This list is not checked against OccurrenceCodesList.
        ''' </summary>
        Public Property OccurrenceDatesList() As String
            Get
                Return _OccurrenceDatesList
            End Get
            Set(ByVal value As String)
                _OccurrenceDatesList = value
                ' As in OtherProcedureDatesList, only the exact "" takes the clearing branch. ","
                ' yields two empty entries, and both are passed to ConvertStringToDate.
                If Not (_OccurrenceDatesList.Equals("")) Then
                    Dim splitList As String() = _OccurrenceDatesList.Split(New Char() {","c})
                    If (splitList.Length >= 1) Then
                        _OccurrenceDate1 = ExtAPIUtil.ConvertStringToDate(splitList(0))
                    Else
                        _OccurrenceDate1 = #12/30/1899#
                    End If
                    If (splitList.Length >= 2) Then
                        _OccurrenceDate2 = ExtAPIUtil.ConvertStringToDate(splitList(1))
                    Else
                        _OccurrenceDate2 = #12/30/1899#
                    End If
                    If (splitList.Length >= 3) Then
                        _OccurrenceDate3 = ExtAPIUtil.ConvertStringToDate(splitList(2))
                    Else
                        _OccurrenceDate3 = #12/30/1899#
                    End If
                    If (splitList.Length >= 4) Then
                        _OccurrenceDate4 = ExtAPIUtil.ConvertStringToDate(splitList(3))
                    Else
                        _OccurrenceDate4 = #12/30/1899#
                    End If
                    If (splitList.Length >= 5) Then
                        _OccurrenceDate5 = ExtAPIUtil.ConvertStringToDate(splitList(4))
                    Else
                        _OccurrenceDate5 = #12/30/1899#
                    End If
                    If (splitList.Length >= 6) Then
                        _OccurrenceDate6 = ExtAPIUtil.ConvertStringToDate(splitList(5))
                    Else
                        _OccurrenceDate6 = #12/30/1899#
                    End If
                    If (splitList.Length >= 7) Then
                        _OccurrenceDate7 = ExtAPIUtil.ConvertStringToDate(splitList(6))
                    Else
                        _OccurrenceDate7 = #12/30/1899#
                    End If
                    If (splitList.Length >= 8) Then
                        ' Slot 8 takes the eighth entry. Further entries are neither parsed nor
                        ' stored anywhere except the list string.
                        _OccurrenceDate8 = ExtAPIUtil.ConvertStringToDate(splitList(7))
                    Else
                        _OccurrenceDate8 = #12/30/1899#
                    End If
                Else
                    _OccurrenceDate1 = #12/30/1899#
                    _OccurrenceDate2 = #12/30/1899#
                    _OccurrenceDate3 = #12/30/1899#
                    _OccurrenceDate4 = #12/30/1899#
                    _OccurrenceDate5 = #12/30/1899#
                    _OccurrenceDate6 = #12/30/1899#
                    _OccurrenceDate7 = #12/30/1899#
                    _OccurrenceDate8 = #12/30/1899#
                End If
            End Set
        End Property


        ''' <summary>
        ''' Span codes 1 to 4 change only through OccurrenceSpanCodeList or CancelEdit.
        ''' </summary>
        Public ReadOnly Property OccurrenceSpanCode1() As String
            Get
                Return _OccurrenceSpanCode1
            End Get
        End Property

        Public ReadOnly Property OccurrenceSpanCode2() As String
            Get
                Return _OccurrenceSpanCode2
            End Get
        End Property

        Public ReadOnly Property OccurrenceSpanCode3() As String
            Get
                Return _OccurrenceSpanCode3
            End Get
        End Property


        Public ReadOnly Property OccurrenceSpanCode4() As String
            Get
                Return _OccurrenceSpanCode4
            End Get
        End Property

        ''' <summary>
        ''' Four slots, split on commas with no trimming. Entries past the fourth are ignored, and
        ''' an empty string clears all four.
        ''' </summary>
        Public Property OccurrenceSpanCodeList() As String
            Get
                ' Returns the raw string as last assigned or restored.
                Return _OccurrenceSpanCodeList
            End Get
            Set(ByVal value As String)
                _OccurrenceSpanCodeList = value
                If Not (_OccurrenceSpanCodeList.Equals("")) Then
                    ' For "S1,S2" codes 1 and 2 are set and codes 3 and 4 are cleared. No check is
                    ' made against how many span dates were supplied.
                    Dim splitList As String() = _OccurrenceSpanCodeList.Split(New Char() {","c})
                    If (splitList.Length >= 1) Then
                        _OccurrenceSpanCode1 = splitList(0)
                    Else
                        _OccurrenceSpanCode1 = ""
                    End If
                    If (splitList.Length >= 2) Then
                        _OccurrenceSpanCode2 = splitList(1)
                    Else
                        _OccurrenceSpanCode2 = ""
                    End If
                    If (splitList.Length >= 3) Then
                        _OccurrenceSpanCode3 = splitList(2)
                    Else
                        _OccurrenceSpanCode3 = ""
                    End If
                    If (splitList.Length >= 4) Then
                        _OccurrenceSpanCode4 = splitList(3)
                    Else
                        _OccurrenceSpanCode4 = ""
                    End If
                Else
                    _OccurrenceSpanCode1 = ""
                    _OccurrenceSpanCode2 = ""
                    _OccurrenceSpanCode3 = ""
                    _OccurrenceSpanCode4 = ""
                End If
            End Set
        End Property

        ''' <summary>
        ''' The From dates are read-only here and are written only by OccurrenceSpanDatesFromList or
        ''' CancelEdit.
        ''' </summary>
        Public ReadOnly Property OccurrenceSpanDateFrom1() As Date
            Get
                Return _OccurrenceSpanDateFrom1
            End Get
        End Property

        Public ReadOnly Property OccurrenceSpanDateFrom2() As Date
            Get
                Return _OccurrenceSpanDateFrom2
            End Get
        End Property

        Public ReadOnly Property OccurrenceSpanDateFrom3() As Date
            Get
                Return _OccurrenceSpanDateFrom3
            End Get
        End Property

        Public ReadOnly Property OccurrenceSpanDateFrom4() As Date
            Get
                Return _OccurrenceSpanDateFrom4
            End Get
        End Property


        ''' <summary>
        ''' The From and To date lists are set separately and are not paired or compared here. A
        ''' From date without a matching To date stays as given.
        ''' </summary>
        Public Property OccurrenceSpanDatesFromList() As String
            Get
                Return _OccurrenceSpanDatesFromList
            End Get
            Set(ByVal value As String)
                ' The field is set first, as in the other list setters, so the getter returns the
                ' new text even if a later parse step throws.
                _OccurrenceSpanDatesFromList = value
                If Not (_OccurrenceSpanDatesFromList.Equals("")) Then
                    Dim splitList As String() = _OccurrenceSpanDatesFromList.Split(New Char() {","c})
                    If (splitList.Length >= 1) Then
                        ' For "d1,d2" two From dates are parsed, and From 3 and From 4 are set to
                        ' the unset date.
                        _OccurrenceSpanDateFrom1 = ExtAPIUtil.ConvertStringToDate(splitList(0))
                    Else
                        _OccurrenceSpanDateFrom1 = #12/30/1899#
                    End If
                    If (splitList.Length >= 2) Then
                        _OccurrenceSpanDateFrom2 = ExtAPIUtil.ConvertStringToDate(splitList(1))
                    Else
                        _OccurrenceSpanDateFrom2 = #12/30/1899#
                    End If
                    If (splitList.Length >= 3) Then
                        _OccurrenceSpanDateFrom3 = ExtAPIUtil.ConvertStringToDate(splitList(2))
                    Else
                        _OccurrenceSpanDateFrom3 = #12/30/1899#
                    End If
                    If (splitList.Length >= 4) Then
                        _OccurrenceSpanDateFrom4 = ExtAPIUtil.ConvertStringToDate(splitList(3))
                    Else
                        _OccurrenceSpanDateFrom4 = #12/30/1899#
                    End If
                Else
                    _OccurrenceSpanDateFrom1 = #12/30/1899#
                    _OccurrenceSpanDateFrom2 = #12/30/1899#
                    _OccurrenceSpanDateFrom3 = #12/30/1899#
                    _OccurrenceSpanDateFrom4 = #12/30/1899#
                End If
            End Set
        End Property

        ''' <summary>
        ''' The To dates are written only by OccurrenceSpanDatesToList or CancelEdit.
        ''' </summary>
        Public ReadOnly Property OccurrenceSpanDateTo1() As Date
            Get
                Return _OccurrenceSpanDateTo1
            End Get
        End Property


        Public ReadOnly Property OccurrenceSpanDateTo2() As Date
            Get
                Return _OccurrenceSpanDateTo2
            End Get
        End Property


        Public ReadOnly Property OccurrenceSpanDateTo3() As Date
            Get
                Return _OccurrenceSpanDateTo3
            End Get
        End Property


        Public ReadOnly Property OccurrenceSpanDateTo4() As Date
            Get
                Return _OccurrenceSpanDateTo4
            End Get
        End Property


        ''' <summary>
        ''' Four To dates, parsed with ExtAPIUtil.ConvertStringToDate. Missing positions, or all of
        ''' them for an empty string, get the unset date.
        ''' </summary>
        Public Property OccurrenceSpanDatesToList() As String
            Get
                Return _OccurrenceSpanDatesToList
            End Get
            Set(ByVal value As String)
                _OccurrenceSpanDatesToList = value
                If Not (_OccurrenceSpanDatesToList.Equals("")) Then
                    Dim splitList As String() = _OccurrenceSpanDatesToList.Split(New Char() {","c})
                    If (splitList.Length >= 1) Then
                        ' A To list shorter than the From list leaves the extra To slots at the
                        ' unset date while their From slots hold parsed dates.
                        _OccurrenceSpanDateTo1 = ExtAPIUtil.ConvertStringToDate(splitList(0))
                    Else
                        _OccurrenceSpanDateTo1 = #12/30/1899#
                    End If
                    If (splitList.Length >= 2) Then
                        _OccurrenceSpanDateTo2 = ExtAPIUtil.ConvertStringToDate(splitList(1))
                    Else
                        _OccurrenceSpanDateTo2 = #12/30/1899#
                    End If
                    If (splitList.Length >= 3) Then
                        _OccurrenceSpanDateTo3 = ExtAPIUtil.ConvertStringToDate(splitList(2))
                    Else
                        _OccurrenceSpanDateTo3 = #12/30/1899#
                    End If
                    If (splitList.Length >= 4) Then
                        _OccurrenceSpanDateTo4 = ExtAPIUtil.ConvertStringToDate(splitList(3))
                    Else
                        _OccurrenceSpanDateTo4 = #12/30/1899#
                    End If
                Else
                    _OccurrenceSpanDateTo1 = #12/30/1899#
                    _OccurrenceSpanDateTo2 = #12/30/1899#
                    _OccurrenceSpanDateTo3 = #12/30/1899#
                    _OccurrenceSpanDateTo4 = #12/30/1899#
                End If
            End Set
        End Property


        ''' <summary>
        ''' Condition slots 18 to 28 are filled only from PatientConditionCodesList or restored by
        ''' CancelEdit.
        ''' </summary>
        Public ReadOnly Property PatientConditionCode18() As String
            Get
                Return _PatientConditionCode18
            End Get
        End Property

        Public ReadOnly Property PatientConditionCode19() As String
            Get
                Return _PatientConditionCode19
            End Get
        End Property


        Public ReadOnly Property PatientConditionCode20() As String
            Get
                Return _PatientConditionCode20
            End Get
        End Property


        Public ReadOnly Property PatientConditionCode21() As String
            Get
                Return _PatientConditionCode21
            End Get
        End Property

        Public ReadOnly Property PatientConditionCode22() As String
            Get
                Return _PatientConditionCode22
            End Get
        End Property

        Public ReadOnly Property PatientConditionCode23() As String
            Get
                Return _PatientConditionCode23
            End Get
        End Property

        Public ReadOnly Property PatientConditionCode24() As String
            Get
                Return _PatientConditionCode24
            End Get
        End Property

        Public ReadOnly Property PatientConditionCode25() As String
            Get
                Return _PatientConditionCode25
            End Get
        End Property

        Public ReadOnly Property PatientConditionCode26() As String
            Get
                Return _PatientConditionCode26
            End Get
        End Property

        Public ReadOnly Property PatientConditionCode27() As String
            Get
                Return _PatientConditionCode27
            End Get
        End Property

        Public ReadOnly Property PatientConditionCode28() As String
            Get
                Return _PatientConditionCode28
            End Get
        End Property

        ''' <summary>
        ''' Slots are numbered 18 to 28, so entry k (counting from 0) goes to code 18 + k. For
        ''' example, "A,B" sets code 18 = "A" and code 19 = "B", and clears 20 to 28. Only the first
        ''' 11 entries are used. Nothing is not accepted.
        ''' </summary>
        Public Property PatientConditionCodesList() As String
            Get
                ' Returns the raw string. With more than 11 entries, the extra ones appear here
                ' but in no slot.
                Return _PatientConditionCodesList
            End Get
            Set(ByVal value As String)
                _PatientConditionCodesList = value
                If Not (_PatientConditionCodesList.Equals("")) Then
                    Dim splitList As String() = _PatientConditionCodesList.Split(New Char() {","c})
                    If (splitList.Length >= 1) Then
                        ' For "A,,C" slot 18 = "A", slot 19 = "" and slot 20 = "C", and slots 21
                        ' to 28 are cleared by their Else branches.
                        _PatientConditionCode18 = splitList(0)
                    Else
                        _PatientConditionCode18 = ""
                    End If
                    If (splitList.Length >= 2) Then
                        _PatientConditionCode19 = splitList(1)
                    Else
                        _PatientConditionCode19 = ""
                    End If
                    If (splitList.Length >= 3) Then
                        _PatientConditionCode20 = splitList(2)
                    Else
                        _PatientConditionCode20 = ""
                    End If
                    If (splitList.Length >= 4) Then
                        _PatientConditionCode21 = splitList(3)
                    Else
                        _PatientConditionCode21 = ""
                    End If
                    If (splitList.Length >= 5) Then
                        _PatientConditionCode22 = splitList(4)
                    Else
                        _PatientConditionCode22 = ""
                    End If
                    If (splitList.Length >= 6) Then
                        _PatientConditionCode23 = splitList(5)
                    Else
                        _PatientConditionCode23 = ""
                    End If
                    If (splitList.Length >= 7) Then
                        _PatientConditionCode24 = splitList(6)
                    Else
                        _PatientConditionCode24 = ""
                    End If
                    If (splitList.Length >= 8) Then
                        _PatientConditionCode25 = splitList(7)
                    Else
                        _PatientConditionCode25 = ""
                    End If
                    If (splitList.Length >= 9) Then
                        _PatientConditionCode26 = splitList(8)
                    Else
                        _PatientConditionCode26 = ""
                    End If
                    If (splitList.Length >= 10) Then
                        _PatientConditionCode27 = splitList(9)
                    Else
                        _PatientConditionCode27 = ""
                    End If
                    If (splitList.Length >= 11) Then
                        ' Slot 28 is filled by the eleventh entry, at index 10, which is the last
                        ' one this list can reach.
                        _PatientConditionCode28 = splitList(10)
                    Else
                        _PatientConditionCode28 = ""
                    End If
                Else
                    _PatientConditionCode18 = ""
                    _PatientConditionCode19 = ""
                    _PatientConditionCode20 = ""
                    _PatientConditionCode21 = ""
                    _PatientConditionCode22 = ""
                    _PatientConditionCode23 = ""
                    _PatientConditionCode24 = ""
                    _PatientConditionCode25 = ""
                    _PatientConditionCode26 = ""
                    _PatientConditionCode27 = ""
                    _PatientConditionCode28 = ""

                End If
            End Set
        End Property

        ''' <summary>
        ''' The numbered diagnosis slots 1 to 6 take the first six list entries.
        ''' </summary>
        Public ReadOnly Property Diagnos1Code() As String
            Get
                Return _Diagnos1Code
            End Get
        End Property


        Public ReadOnly Property Diagnos2Code() As String
            Get
                Return _Diagnos2Code
            End Get
        End Property

        Public ReadOnly Property Diagnos3Code() As String
            Get
                Return _Diagnos3Code
            End Get
        End Property

        Public ReadOnly Property Diagnos4Code() As String
            Get
                Return _Diagnos4Code
            End Get
        End Property

        Public ReadOnly Property Diagnos5Code() As String
            Get
                Return _Diagnos5Code
            End Get
        End Property

        Public ReadOnly Property Diagnos6Code() As String
            Get
                Return _Diagnos6Code
            End Get
        End Property

        ''' <summary>
        ''' The lettered slots G to Q take entries 7 to 17 in order.
        ''' </summary>
        Public ReadOnly Property DiagnosGCode() As String
            Get
                Return _DiagnosGCode
            End Get
        End Property

        Public ReadOnly Property DiagnosHCode() As String
            Get
                Return _DiagnosHCode
            End Get
        End Property

        Public ReadOnly Property DiagnosICode() As String
            Get
                Return _DiagnosICode
            End Get
        End Property

        Public ReadOnly Property DiagnosJCode() As String
            Get
                Return _DiagnosJCode
            End Get
        End Property

        Public ReadOnly Property DiagnosKCode() As String
            Get
                Return _DiagnosKCode
            End Get
        End Property

        Public ReadOnly Property DiagnosLCode() As String
            Get
                Return _DiagnosLCode
            End Get
        End Property

        Public ReadOnly Property DiagnosMCode() As String
            Get
                Return _DiagnosMCode
            End Get
        End Property

        Public ReadOnly Property DiagnosNCode() As String
            Get
                Return _DiagnosNCode
            End Get
        End Property

        Public ReadOnly Property DiagnosOCode() As String
            Get
                Return _DiagnosOCode
            End Get
        End Property

        Public ReadOnly Property DiagnosPCode() As String
            Get
                Return _DiagnosPCode
            End Get
        End Property

        Public ReadOnly Property DiagnosQCode() As String
            Get
                Return _DiagnosQCode
            End Get
        End Property

        Public Property DianosisCodesList() As String
            Get
                Return _DianosisCodesList
            End Get
            Set(ByVal value As String)
                _DianosisCodesList = value
                If Not (_DianosisCodesList.Equals("")) Then
                    ' Entries are neither trimmed nor checked, so a code typed with a trailing
                    ' space is stored with that space.
                    Dim splitList As String() = _DianosisCodesList.Split(New Char() {","c})
                    If (splitList.Length >= 1) Then
                        _Diagnos1Code = splitList(0)
                    Else
                        _Diagnos1Code = ""
                    End If
                    If (splitList.Length >= 2) Then
                        _Diagnos2Code = splitList(1)
                    Else
                        _Diagnos2Code = ""
                    End If
                    If (splitList.Length >= 3) Then
                        _Diagnos3Code = splitList(2)
                    Else
                        _Diagnos3Code = ""
                    End If
                    If (splitList.Length >= 4) Then
                        _Diagnos4Code = splitList(3)
                    Else
                        _Diagnos4Code = ""
                    End If
                    If (splitList.Length >= 5) Then
                        _Diagnos5Code = splitList(4)
                    Else
                        _Diagnos5Code = ""
                    End If
                    If (splitList.Length >= 6) Then
                        _Diagnos6Code = splitList(5)
                    Else
                        _Diagnos6Code = ""
                    End If
                    If (splitList.Length >= 7) Then
                        ' The seventh entry is the first lettered slot. There is no slot lettered
                        ' A to F between code 6 and G.
                        _DiagnosGCode = splitList(6)
                    Else
                        _DiagnosGCode = ""
                    End If
                    If (splitList.Length >= 8) Then
                        _DiagnosHCode = splitList(7)
                    Else
                        _DiagnosHCode = ""
                    End If
                    If (splitList.Length >= 9) Then
                        _DiagnosICode = splitList(8)
                    Else
                        _DiagnosICode = ""
                    End If
                    If (splitList.Length >= 10) Then
                        _DiagnosJCode = splitList(9)
                    Else
                        _DiagnosJCode = ""
                    End If
                    If (splitList.Length >= 11) Then
                        _DiagnosKCode = splitList(10)
                    Else
                        _DiagnosKCode = ""
                    End If
                    If (splitList.Length >= 12) Then
                        _DiagnosLCode = splitList(11)
                    Else
                        _DiagnosLCode = ""
                    End If
                    If (splitList.Length >= 13) Then
                        _DiagnosMCode = splitList(12)
                    Else
                        _DiagnosMCode = ""
                    End If
                    If (splitList.Length >= 14) Then
                        _DiagnosNCode = splitList(13)
                    Else
                        _DiagnosNCode = ""
                    End If
                    If (splitList.Length >= 15) Then
                        _DiagnosOCode = splitList(14)
                    Else
                        _DiagnosOCode = ""
                    End If
                    If (splitList.Length >= 16) Then
                        _DiagnosPCode = splitList(15)
                    Else
                        _DiagnosPCode = ""
                    End If
                    If (splitList.Length >= 17) Then
                        ' Q takes the seventeenth entry, at index 16, and is the last slot this
                        ' list can reach.
                        _DiagnosQCode = splitList(16)
                    Else
                        _DiagnosQCode = ""
                    End If
                Else
                    _Diagnos1Code = ""
                    _Diagnos2Code = ""
                    _Diagnos3Code = ""
                    _Diagnos4Code = ""
                    _Diagnos5Code = ""
                    _Diagnos6Code = ""
                    _DiagnosGCode = ""
                    _DiagnosHCode = ""
                    _DiagnosICode = ""
                    _DiagnosJCode = ""
                    _DiagnosKCode = ""
                    _DiagnosLCode = ""
                    _DiagnosMCode = ""
                    _DiagnosNCode = ""
                    _DiagnosOCode = ""
                    _DiagnosPCode = ""
                    _DiagnosQCode = ""

                End If
            End Set
        End Property

        ''' <summary>
        ''' ReleaseOfInformationCode and AssignmentOfBenefitsCode are pass-through strings that the
        ''' edit methods save and restore.
        ''' </summary>
        Public Property ReleaseOfInformationCode() As String
            Get
                Return _ReleaseOfInformationCode
            End Get
            Set(ByVal value As String)
                _ReleaseOfInformationCode = value
            End Set
        End Property

        Public Property AssignmentOfBenefitsCode() As String
            Get
                Return _AssignmentOfBenefitsCode
            End Get
            Set(ByVal value As String)
                _AssignmentOfBenefitsCode = value
            End Set
        End Property

#End Region 'General

#Region "Edit"
        ''' <summary>
        ''' Snapshot fields are written only by BeginEdit and read only by CancelEdit. Their
        ''' initializers matter only when CancelEdit runs before any BeginEdit.
        ''' </summary>
        Private Old_DOS As Date = #12/30/1899#

        ''' <summary>
        ''' Old_Id, Old_IdPatient, Old_Units and Old_IdDiagnosis have no initializer and start at
        ''' zero, which matches the defaults of the live fields.
        ''' </summary>
        Private Old_Id As Integer
        Private Old_IdPatient As Integer
        ''' <summary>
        ''' Old_PAN has no initializer, so it is Nothing until the first BeginEdit, whereas _PAN
        ''' starts as an empty string.
        ''' </summary>
        Private Old_PAN As String
        Private Old_Units As Decimal
        ''' <summary>
        ''' Holds Nothing until the first BeginEdit assigns it from _ProcedureLines.
        ''' </summary>
        Private Old_ProcedureLines As blProcedureLines 'ok
        Private Old_FacilityCode As String = ""
        Private Old_PriorAutorizationCode As String = ""
        Private Old_InsurCode As String = ""
        ''' <summary>
        ''' Old_InsurType starts at Primary, the enum's zero value, which matches the default of
        ''' _InsurType.
        ''' </summary>
        Private Old_InsurType As InsurTypeNum

        Private Old_RenderingProviderCode As String = ""
        Private Old_ReferringProviderCode As String = ""
        Private Old_OperatingProviderCode As String = ""
        Private Old_SupervisingProviderCode As String = ""
        Private Old_OtherProviderCode As String = ""

        Private Old_IdDiagnosis As Integer

        Private Old_AdmissionDate As Date = #12/30/1899#
        Private Old_DischargeDate As Date = #12/30/1899#

        Private Old_AdmissionHourCode As String = ""
        Private Old_DischargeHourCode As String = ""
        Private Old_StateCode As String = ""
        Private Old_Remarks As String = ""
        Private Old_BillTypeCode As String = ""
        Private Old_AdmissionTypeCode As String = ""
        Private Old_PatientStatusCode As String = ""


        Private Old_ECodeA As String = ""
        Private Old_ECodeB As String = ""
        Private Old_ECodeC As String = ""
        Private Old_PrincipalDiagnosCode As String = ""
        Private Old_AdmitDXDiagnosCode As String = ""
        Private Old_AdmitCode As String = ""

        Private Old_PatientReasonDiagnos1Code As String = ""
        Private Old_PatientReasonDiagnos2Code As String = ""
        Private Old_PatientReasonDiagnos3Code As String = ""
        Private Old_PatientReasonDiagnosCodesList As String = ""

        Private Old_PrincipalProcedureCode As String = ""
        Private Old_PrincipalProcedureDate As Date = #12/30/1899#


        Private Old_OtherProcedure1Code As String = ""
        Private Old_OtherProcedure2Code As String = ""
        Private Old_OtherProcedure3Code As String = ""
        Private Old_OtherProcedure4Code As String = ""
        Private Old_OtherProcedure5Code As String = ""
        Private Old_OtherProcedureCodesList As String = ""

        Private Old_OtherProcedure1Date As Date = #12/30/1899#
        Private Old_OtherProcedure2Date As Date = #12/30/1899#
        Private Old_OtherProcedure3Date As Date = #12/30/1899#
        Private Old_OtherProcedure4Date As Date = #12/30/1899#
        Private Old_OtherProcedure5Date As Date = #12/30/1899#

        Private Old_OtherProcedureDatesList As String = ""


        Private Old_OccurrenceCode1 As String = ""
        Private Old_OccurrenceCode2 As String = ""
        Private Old_OccurrenceCode3 As String = ""
        Private Old_OccurrenceCode4 As String = ""
        Private Old_OccurrenceCode5 As String = ""
        Private Old_OccurrenceCode6 As String = ""
        Private Old_OccurrenceCode7 As String = ""
        Private Old_OccurrenceCode8 As String = ""

        Private Old_OccurrenceCodesList As String = ""

        Private Old_OccurrenceDate1 As Date = #12/30/1899#
        Private Old_OccurrenceDate2 As Date = #12/30/1899#
        Private Old_OccurrenceDate3 As Date = #12/30/1899#
        Private Old_OccurrenceDate4 As Date = #12/30/1899#
        Private Old_OccurrenceDate5 As Date = #12/30/1899#
        Private Old_OccurrenceDate6 As Date = #12/30/1899#
        Private Old_OccurrenceDate7 As Date = #12/30/1899#
        Private Old_OccurrenceDate8 As Date = #12/30/1899#

        Private Old_OccurrenceDatesList As String = ""

        Private Old_OccurrenceSpanCode1 As String = ""
        Private Old_OccurrenceSpanCode2 As String = ""
        Private Old_OccurrenceSpanCode3 As String = ""
        Private Old_OccurrenceSpanCode4 As String = ""
        Private Old_OccurrenceSpanCodeList As String = ""


        Private Old_OccurrenceSpanDateFrom1 As Date = #12/30/1899#
        Private Old_OccurrenceSpanDateFrom2 As Date = #12/30/1899#
        Private Old_OccurrenceSpanDateFrom3 As Date = #12/30/1899#
        Private Old_OccurrenceSpanDateFrom4 As Date = #12/30/1899#
        Private Old_OccurrenceSpanDatesFromList As String = ""


        Private Old_OccurrenceSpanDateTo1 As Date = #12/30/1899#
        Private Old_OccurrenceSpanDateTo2 As Date = #12/30/1899#
        Private Old_OccurrenceSpanDateTo3 As Date = #12/30/1899#
        Private Old_OccurrenceSpanDateTo4 As Date = #12/30/1899#

        Private Old_OccurrenceSpanDatesToList As String = ""

        Private Old_PatientConditionCode18 As String = ""
        Private Old_PatientConditionCode19 As String = ""
        Private Old_PatientConditionCode20 As String = ""
        Private Old_PatientConditionCode21 As String = ""
        Private Old_PatientConditionCode22 As String = ""
        Private Old_PatientConditionCode23 As String = ""
        Private Old_PatientConditionCode24 As String = ""
        Private Old_PatientConditionCode25 As String = ""
        Private Old_PatientConditionCode26 As String = ""
        Private Old_PatientConditionCode27 As String = ""
        Private Old_PatientConditionCode28 As String = ""

        Private Old_PatientConditionCodesList As String = ""

        Private Old_Diagnos1Code As String = ""
        Private Old_Diagnos2Code As String = ""
        Private Old_Diagnos3Code As String = ""
        Private Old_Diagnos4Code As String = ""
        Private Old_Diagnos5Code As String = ""
        Private Old_Diagnos6Code As String = ""

        Private Old_DiagnosGCode As String = ""
        Private Old_DiagnosHCode As String = ""
        Private Old_DiagnosICode As String = ""
        Private Old_DiagnosJCode As String = ""
        Private Old_DiagnosKCode As String = ""
        Private Old_DiagnosLCode As String = ""
        Private Old_DiagnosMCode As String = ""
        Private Old_DiagnosNCode As String = ""
        Private Old_DiagnosOCode As String = ""
        Private Old_DiagnosPCode As String = ""
        Private Old_DiagnosQCode As String = ""
        Private Old_DianosisCodesList As String = ""

        Private Old_ReleaseOfInformationCode As String = ""
        Private Old_AssignmentOfBenefitsCode As String = ""
        Private Old_CoPay As Decimal = 0
        Private Old_IsUB04 As Boolean = False

        Private Old_Diagnosis1 As String = ""
        Private Old_Diagnosis2 As String = ""
        Private Old_Diagnosis3 As String = ""
        Private Old_Diagnosis4 As String = ""
        Private Old_Diagnosis5 As String = ""
        Private Old_Diagnosis6 As String = ""
        Private Old_DiagnosisG As String = ""
        Private Old_DiagnosisH As String = ""
        Private Old_DiagnosisI As String = ""
        Private Old_DiagnosisJ As String = ""
        Private Old_DiagnosisK As String = ""
        Private Old_DiagnosisL As String = ""
        Private Old_IsICD10Claim As Boolean = False

        Private Old_ClaimFrequencyCode As String = "1"

        ''' <summary>
        ''' True between BeginEdit and the next EndEdit or CancelEdit. It is the only guard against
        ''' retaking the snapshot, and code outside the class cannot read it.
        ''' </summary>
        Private IsEditing As Boolean = False

        ''' <summary>
        ''' BeginEdit only takes a snapshot when no edit is open. Data grids call BeginEdit again
        ''' and again on the same row while cells change. A second call inside an open edit must not
        ''' overwrite the snapshot, or CancelEdit would return to a half-edited state instead of the
        ''' values held before the first BeginEdit.
        ''' </summary>
        Public Sub BeginEdit() Implements IEditableObject.BeginEdit
            ' The IsEditing guard makes repeated calls no-ops until EndEdit or CancelEdit clears the
            ' flag. The next BeginEdit after either then snapshots the current values afresh.
            If Not IsEditing Then
                ' The flag is raised before the copies. Each copy is a plain field assignment that
                ' calls no property, so no list is split again here.
                Me.IsEditing = True
                Me.Old_DOS = _DOS
                Me.Old_Id = _Id
                Me.Old_IdPatient = _IdPatient
                Me.Old_PAN = _PAN
                Me.Old_Units = _Units
                Me.Old_ProcedureLines = _ProcedureLines
                Me.Old_FacilityCode = _FacilityCode
                Me.Old_PriorAutorizationCode = _PriorAutorizationCode
                Me.Old_InsurCode = _InsurCode
                Me.Old_InsurType = _InsurType
                Me.Old_RenderingProviderCode = _RenderingProviderCode
                Me.Old_ReferringProviderCode = _ReferringProviderCode
                Me.Old_OperatingProviderCode = _OperatingProviderCode
                Me.Old_SupervisingProviderCode = _SupervisingProviderCode
                Me.Old_OtherProviderCode = _OtherProviderCode
                Me.Old_AdmissionDate = _AdmissionDate
                Me.Old_DischargeDate = _DischargeDate

                Me.Old_AdmissionHourCode = _AdmissionHourCode
                Me.Old_DischargeHourCode = _DischargeHourCode

                Me.Old_StateCode = _StateCode
                Me.Old_Remarks = _Remarks
                Me.Old_BillTypeCode = _BillTypeCode
                Me.Old_AdmissionTypeCode = _AdmissionTypeCode
                Me.Old_PatientStatusCode = _PatientStatusCode
                Me.Old_ECodeA = _ECodeA
                Me.Old_ECodeB = _ECodeB
                Me.Old_ECodeC = _ECodeC
                Me.Old_PrincipalDiagnosCode = _PrincipalDiagnosCode
                Me.Old_AdmitDXDiagnosCode = _AdmitDXDiagnosCode
                Me.Old_AdmitCode = _AdmitCode
                ' Slots are saved alongside their list strings, here and in every group below, so
                ' a cancel does not depend on the list setters' parsing.
                Me.Old_PatientReasonDiagnos1Code = _PatientReasonDiagnos1Code
                Me.Old_PatientReasonDiagnos2Code = _PatientReasonDiagnos2Code
                Me.Old_PatientReasonDiagnos3Code = _PatientReasonDiagnos3Code
                Me.Old_PrincipalProcedureCode = _PrincipalProcedureCode
                Me.Old_PrincipalProcedureDate = _PrincipalProcedureDate
                Me.Old_PatientReasonDiagnosCodesList = _PatientReasonDiagnosCodesList
                Me.Old_OtherProcedure1Code = _OtherProcedure1Code
                Me.Old_OtherProcedure2Code = _OtherProcedure2Code
                Me.Old_OtherProcedure3Code = _OtherProcedure3Code
                Me.Old_OtherProcedure4Code = _OtherProcedure4Code
                Me.Old_OtherProcedure5Code = _OtherProcedure5Code
                Me.Old_OtherProcedureCodesList = _OtherProcedureCodesList
                ' Parsed dates are saved as Date values, so cancelling needs no call to
                ' ExtAPIUtil.ConvertStringToDate.
                Me.Old_OtherProcedure1Date = _OtherProcedure1Date
                Me.Old_OtherProcedure2Date = _OtherProcedure2Date
                Me.Old_OtherProcedure3Date = _OtherProcedure3Date
                Me.Old_OtherProcedure4Date = _OtherProcedure4Date
                Me.Old_OtherProcedure5Date = _OtherProcedure5Date
                Me.Old_OtherProcedureDatesList = _OtherProcedureDatesList
                Me.Old_OccurrenceCode1 = _OccurrenceCode1
                Me.Old_OccurrenceCode2 = _OccurrenceCode2
                Me.Old_OccurrenceCode3 = _OccurrenceCode3
                Me.Old_OccurrenceCode4 = _OccurrenceCode4
                Me.Old_OccurrenceCode5 = _OccurrenceCode5
                Me.Old_OccurrenceCode6 = _OccurrenceCode6
                Me.Old_OccurrenceCode7 = _OccurrenceCode7
                Me.Old_OccurrenceCode8 = _OccurrenceCode8
                Me.Old_OccurrenceCodesList = _OccurrenceCodesList
                Me.Old_OccurrenceDate1 = _OccurrenceDate1
                Me.Old_OccurrenceDate2 = _OccurrenceDate2
                Me.Old_OccurrenceDate3 = _OccurrenceDate3
                Me.Old_OccurrenceDate4 = _OccurrenceDate4
                Me.Old_OccurrenceDate5 = _OccurrenceDate5
                Me.Old_OccurrenceDate6 = _OccurrenceDate6
                Me.Old_OccurrenceDate7 = _OccurrenceDate7
                Me.Old_OccurrenceDate8 = _OccurrenceDate8
                Me.Old_OccurrenceDatesList = _OccurrenceDatesList
                Me.Old_OccurrenceSpanCode1 = _OccurrenceSpanCode1
                Me.Old_OccurrenceSpanCode2 = _OccurrenceSpanCode2
                Me.Old_OccurrenceSpanCode3 = _OccurrenceSpanCode3
                Me.Old_OccurrenceSpanCode4 = _OccurrenceSpanCode4
                Me.Old_OccurrenceSpanCodeList = _OccurrenceSpanCodeList
                Me.Old_OccurrenceSpanDateFrom1 = _OccurrenceSpanDateFrom1
                Me.Old_OccurrenceSpanDateFrom2 = _OccurrenceSpanDateFrom2
                Me.Old_OccurrenceSpanDateFrom3 = _OccurrenceSpanDateFrom3
                Me.Old_OccurrenceSpanDateFrom4 = _OccurrenceSpanDateFrom4
                Me.Old_OccurrenceSpanDatesFromList = _OccurrenceSpanDatesFromList
                Me.Old_OccurrenceSpanDateTo1 = _OccurrenceSpanDateTo1
                Me.Old_OccurrenceSpanDateTo2 = _OccurrenceSpanDateTo2
                Me.Old_OccurrenceSpanDateTo3 = _OccurrenceSpanDateTo3
                Me.Old_OccurrenceSpanDateTo4 = _OccurrenceSpanDateTo4
                Me.Old_OccurrenceSpanDatesToList = _OccurrenceSpanDatesToList
                Me.Old_PatientConditionCode18 = _PatientConditionCode18
                Me.Old_PatientConditionCode19 = _PatientConditionCode19
                Me.Old_PatientConditionCode20 = _PatientConditionCode20
                Me.Old_PatientConditionCode21 = _PatientConditionCode21
                Me.Old_PatientConditionCode22 = _PatientConditionCode22
                Me.Old_PatientConditionCode23 = _PatientConditionCode23
                Me.Old_PatientConditionCode24 = _PatientConditionCode24
                Me.Old_PatientConditionCode25 = _PatientConditionCode25
                Me.Old_PatientConditionCode26 = _PatientConditionCode26
                Me.Old_PatientConditionCode27 = _PatientConditionCode27
                Me.Old_PatientConditionCode28 = _PatientConditionCode28
                Me.Old_PatientConditionCodesList = _PatientConditionCodesList
                Me.Old_Diagnos1Code = _Diagnos1Code
                Me.Old_Diagnos2Code = _Diagnos2Code
                Me.Old_Diagnos3Code = _Diagnos3Code
                Me.Old_Diagnos4Code = _Diagnos4Code
                Me.Old_Diagnos5Code = _Diagnos5Code
                Me.Old_Diagnos6Code = _Diagnos6Code
                Me.Old_DiagnosGCode = _DiagnosGCode
                Me.Old_DiagnosHCode = _DiagnosHCode
                Me.Old_DiagnosICode = _DiagnosICode
                Me.Old_DiagnosJCode = _DiagnosJCode
                Me.Old_DiagnosKCode = _DiagnosKCode
                Me.Old_DiagnosLCode = _DiagnosLCode
                Me.Old_DiagnosMCode = _DiagnosMCode
                Me.Old_DiagnosNCode = _DiagnosNCode
                Me.Old_DiagnosOCode = _DiagnosOCode
                Me.Old_DiagnosPCode = _DiagnosPCode
                Me.Old_DiagnosQCode = _DiagnosQCode
                Me.Old_DianosisCodesList = _DianosisCodesList
                Me.Old_ReleaseOfInformationCode = _ReleaseOfInformationCode
                ' None of these remaining assignments depends on another, so their order within
                ' the block does not affect the snapshot.
                Me.Old_CoPay = _CoPay
                Me.Old_IdDiagnosis = _IdDiagnosis
                Me.Old_AssignmentOfBenefitsCode = _AssignmentOfBenefitsCode
                Me.Old_IsUB04 = _IsUB04
                Me.Old_Diagnosis1 = _Diagnosis1
                Me.Old_Diagnosis2 = _Diagnosis2
                Me.Old_Diagnosis3 = _Diagnosis3
                Me.Old_Diagnosis4 = _Diagnosis4
                Me.Old_Diagnosis5 = _Diagnosis5
                Me.Old_Diagnosis6 = _Diagnosis6
                Me.Old_DiagnosisG = _DiagnosisG
                Me.Old_DiagnosisH = _DiagnosisH
                Me.Old_DiagnosisI = _DiagnosisI
                Me.Old_DiagnosisJ = _DiagnosisJ
                Me.Old_DiagnosisK = _DiagnosisK
                Me.Old_DiagnosisL = _DiagnosisL
                Me.Old_IsICD10Claim = _IsICD10Claim
                ' This is the last copy. From here until EndEdit or CancelEdit, further BeginEdit
                ' calls leave all the Old_ values untouched.
                Me.Old_ClaimFrequencyCode = _ClaimFrequencyCode
            End If
        End Sub

        ''' <summary>
        ''' CancelEdit writes the saved values straight into the backing fields. It does not go
        ''' through the list property setters. Because of that the comma-separated list strings and
        ''' their numbered slots come back exactly as snapshotted, without being split again. If the
        ''' list properties were assigned here instead, each setter would rebuild its slots from the
        ''' string, which gives the same slots only if they were never set any other way.
        ''' </summary>
        Public Sub CancelEdit() Implements IEditableObject.CancelEdit
            ' No IsEditing check is made, so calling this outside an open edit still writes the
            ' saved values back over the current ones.
            Me._DOS = Me.Old_DOS
            Me._Id = Me.Old_Id
            Me._IdPatient = Me.Old_IdPatient
            Me._PAN = Me.Old_PAN
            Me._Units = Me.Old_Units
            ' After this assignment, AddProcedureLine works on whichever collection ProcedureLines
            ' held at BeginEdit.
            Me._ProcedureLines = Me.Old_ProcedureLines
            Me._FacilityCode = Me.Old_FacilityCode
            Me._PriorAutorizationCode = Me.Old_PriorAutorizationCode
            Me._InsurCode = Me.Old_InsurCode
            Me._InsurType = Me.Old_InsurType
            Me._RenderingProviderCode = Me.Old_RenderingProviderCode
            Me._ReferringProviderCode = Me.Old_ReferringProviderCode
            Me._OperatingProviderCode = Me.Old_OperatingProviderCode
            Me._SupervisingProviderCode = Me.Old_SupervisingProviderCode
            Me._OtherProviderCode = Me.Old_OtherProviderCode
            Me._AdmissionDate = Me.Old_AdmissionDate
            Me._DischargeDate = Me.Old_DischargeDate

            Me._AdmissionHourCode = Me.Old_AdmissionHourCode
            Me._DischargeHourCode = Me.Old_DischargeHourCode

            Me._StateCode = Me.Old_StateCode
            Me._Remarks = Me.Old_Remarks
            Me._BillTypeCode = Me.Old_BillTypeCode
            Me._AdmissionTypeCode = Me.Old_AdmissionTypeCode
            Me._PatientStatusCode = Me.Old_PatientStatusCode
            Me._ECodeA = Me.Old_ECodeA
            Me._ECodeB = Me.Old_ECodeB
            Me._ECodeC = Me.Old_ECodeC
            Me._PrincipalDiagnosCode = Me.Old_PrincipalDiagnosCode
            Me._AdmitDXDiagnosCode = Me.Old_AdmitDXDiagnosCode
            Me._AdmitCode = Me.Old_AdmitCode
            ' The numbered slots and the list string they were split from are both restored. This
            ' keeps each slot matching its list as it was at BeginEdit.
            Me._PatientReasonDiagnos1Code = Me.Old_PatientReasonDiagnos1Code
            Me._PatientReasonDiagnos2Code = Me.Old_PatientReasonDiagnos2Code
            Me._PatientReasonDiagnos3Code = Me.Old_PatientReasonDiagnos3Code
            Me._PatientReasonDiagnosCodesList = Me.Old_PatientReasonDiagnosCodesList
            Me._PrincipalProcedureCode = Me.Old_PrincipalProcedureCode
            Me._PrincipalProcedureDate = Me.Old_PrincipalProcedureDate
            Me._OtherProcedure1Code = Me.Old_OtherProcedure1Code
            Me._OtherProcedure2Code = Me.Old_OtherProcedure2Code
            Me._OtherProcedure3Code = Me.Old_OtherProcedure3Code
            Me._OtherProcedure4Code = Me.Old_OtherProcedure4Code
            Me._OtherProcedure5Code = Me.Old_OtherProcedure5Code
            Me._OtherProcedureCodesList = Me.Old_OtherProcedureCodesList
            ' The Date fields are restored directly, which skips ConvertStringToDate, so a cancel
            ' cannot fail on date text.
            Me._OtherProcedure1Date = Me.Old_OtherProcedure1Date
            Me._OtherProcedure2Date = Me.Old_OtherProcedure2Date
            Me._OtherProcedure3Date = Me.Old_OtherProcedure3Date
            Me._OtherProcedure4Date = Me.Old_OtherProcedure4Date
            Me._OtherProcedure5Date = Me.Old_OtherProcedure5Date
            Me._OtherProcedureDatesList = Me.Old_OtherProcedureDatesList
            Me._OccurrenceCode1 = Me.Old_OccurrenceCode1
            Me._OccurrenceCode2 = Me.Old_OccurrenceCode2
            Me._OccurrenceCode3 = Me.Old_OccurrenceCode3
            Me._OccurrenceCode4 = Me.Old_OccurrenceCode4
            Me._OccurrenceCode5 = Me.Old_OccurrenceCode5
            Me._OccurrenceCode6 = Me.Old_OccurrenceCode6
            Me._OccurrenceCode7 = Me.Old_OccurrenceCode7
            Me._OccurrenceCode8 = Me.Old_OccurrenceCode8
            Me._OccurrenceCodesList = Me.Old_OccurrenceCodesList
            Me._OccurrenceDate1 = Me.Old_OccurrenceDate1
            Me._OccurrenceDate2 = Me.Old_OccurrenceDate2
            Me._OccurrenceDate3 = Me.Old_OccurrenceDate3
            Me._OccurrenceDate4 = Me.Old_OccurrenceDate4
            Me._OccurrenceDate5 = Me.Old_OccurrenceDate5
            Me._OccurrenceDate6 = Me.Old_OccurrenceDate6
            Me._OccurrenceDate7 = Me.Old_OccurrenceDate7
            Me._OccurrenceDate8 = Me.Old_OccurrenceDate8
            Me._OccurrenceDatesList = Me.Old_OccurrenceDatesList
            Me._OccurrenceSpanCode1 = Me.Old_OccurrenceSpanCode1
            Me._OccurrenceSpanCode2 = Me.Old_OccurrenceSpanCode2
            Me._OccurrenceSpanCode3 = Me.Old_OccurrenceSpanCode3
            Me._OccurrenceSpanCode4 = Me.Old_OccurrenceSpanCode4
            Me._OccurrenceSpanCodeList = Me.Old_OccurrenceSpanCodeList
            Me._OccurrenceSpanDateFrom1 = Me.Old_OccurrenceSpanDateFrom1
            Me._OccurrenceSpanDateFrom2 = Me.Old_OccurrenceSpanDateFrom2
            Me._OccurrenceSpanDateFrom3 = Me.Old_OccurrenceSpanDateFrom3
            Me._OccurrenceSpanDateFrom4 = Me.Old_OccurrenceSpanDateFrom4
            Me._OccurrenceSpanDatesFromList = Me.Old_OccurrenceSpanDatesFromList
            Me._OccurrenceSpanDateTo1 = Me.Old_OccurrenceSpanDateTo1
            Me._OccurrenceSpanDateTo2 = Me.Old_OccurrenceSpanDateTo2
            Me._OccurrenceSpanDateTo3 = Me.Old_OccurrenceSpanDateTo3
            Me._OccurrenceSpanDateTo4 = Me.Old_OccurrenceSpanDateTo4
            Me._OccurrenceSpanDatesToList = Me.Old_OccurrenceSpanDatesToList
            Me._PatientConditionCode18 = Me.Old_PatientConditionCode18
            Me._PatientConditionCode19 = Me.Old_PatientConditionCode19
            Me._PatientConditionCode20 = Me.Old_PatientConditionCode20
            Me._PatientConditionCode21 = Me.Old_PatientConditionCode21
            Me._PatientConditionCode22 = Me.Old_PatientConditionCode22
            Me._PatientConditionCode23 = Me.Old_PatientConditionCode23
            Me._PatientConditionCode24 = Me.Old_PatientConditionCode24
            Me._PatientConditionCode25 = Me.Old_PatientConditionCode25
            Me._PatientConditionCode26 = Me.Old_PatientConditionCode26
            Me._PatientConditionCode27 = Me.Old_PatientConditionCode27
            Me._PatientConditionCode28 = Me.Old_PatientConditionCode28
            Me._PatientConditionCodesList = Me.Old_PatientConditionCodesList
            Me._Diagnos1Code = Me.Old_Diagnos1Code
            Me._Diagnos2Code = Me.Old_Diagnos2Code
            Me._Diagnos3Code = Me.Old_Diagnos3Code
            Me._Diagnos4Code = Me.Old_Diagnos4Code
            Me._Diagnos5Code = Me.Old_Diagnos5Code
            Me._Diagnos6Code = Me.Old_Diagnos6Code
            Me._DiagnosGCode = Me.Old_DiagnosGCode
            Me._DiagnosHCode = Me.Old_DiagnosHCode
            Me._DiagnosICode = Me.Old_DiagnosICode
            Me._DiagnosJCode = Me.Old_DiagnosJCode
            Me._DiagnosKCode = Me.Old_DiagnosKCode
            Me._DiagnosLCode = Me.Old_DiagnosLCode
            Me._DiagnosMCode = Me.Old_DiagnosMCode
            Me._DiagnosNCode = Me.Old_DiagnosNCode
            Me._DiagnosOCode = Me.Old_DiagnosOCode
            Me._DiagnosPCode = Me.Old_DiagnosPCode
            Me._DiagnosQCode = Me.Old_DiagnosQCode
            Me._DianosisCodesList = Me.Old_DianosisCodesList
            Me._ReleaseOfInformationCode = Me.Old_ReleaseOfInformationCode
            Me._AssignmentOfBenefitsCode = Me.Old_AssignmentOfBenefitsCode
            ' Restored through the IsUB04 property rather than its field. The setter only assigns
            ' _IsUB04, so the effect is the same as for the other lines.
            Me.IsUB04 = Me.Old_IsUB04
            Me._Diagnosis1 = Me.Old_Diagnosis1
            Me._Diagnosis2 = Me.Old_Diagnosis2
            Me._Diagnosis3 = Me.Old_Diagnosis3
            Me._Diagnosis4 = Me.Old_Diagnosis4
            Me._Diagnosis5 = Me.Old_Diagnosis5
            Me._Diagnosis6 = Me.Old_Diagnosis6
            Me._DiagnosisG = Me.Old_DiagnosisG
            Me._DiagnosisH = Me.Old_DiagnosisH
            Me._DiagnosisI = Me.Old_DiagnosisI
            Me._DiagnosisJ = Me.Old_DiagnosisJ
            Me._DiagnosisK = Me.Old_DiagnosisK
            Me._DiagnosisL = Me.Old_DiagnosisL
            Me._IsICD10Claim = Me.Old_IsICD10Claim
            Me._CoPay = Me.Old_CoPay
            Me._IdDiagnosis = Me.Old_IdDiagnosis
            Me._ClaimFrequencyCode = Me.Old_ClaimFrequencyCode
            ' Cleared last, so a BeginEdit that follows takes a fresh snapshot of the values just
            ' restored.
            Me.IsEditing = False
        End Sub

        ''' <summary>
        ''' EndEdit keeps the current values and only closes the edit. The Old_ fields still hold
        ''' the snapshot until the next BeginEdit replaces it.
        ''' </summary>
        Public Sub EndEdit() Implements IEditableObject.EndEdit
            ' Changes made since BeginEdit stay in place, and the next BeginEdit overwrites the
            ' Old_ fields with them.
            Me.IsEditing = False
        End Sub

#End Region 'Edit

        ''' <summary>
        ''' These are public fields, not properties. Property-based data binding and sorting through
        ''' a PropertyDescriptor do not see them, and BeginEdit and CancelEdit do not save or
        ''' restore them.
        ''' </summary>
        Public IdDiagnosisConv As Integer
        ''' <summary>
        ''' Nothing in this class writes TotalCharge or IdDiagnosisConv. They hold only what callers
        ''' assign, starting from 0.
        ''' </summary>
        Public TotalCharge As Decimal


        ''' <summary>
        ''' Parameterless constructor used by AddNewCore and AddClaim(). All initial state comes
        ''' from the field initializers.
        ''' </summary>
        Sub New()

        End Sub

    End Class
#End Region 'INSTANCE CODE
End Class
