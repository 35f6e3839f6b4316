' Runs an import of patient and insurance data by handing off to an XML or CSV converter, chosen
' by a radio button on the parent FrConverter form. It also provides helpers the converters can
' share: phone-number formatting, emptying three Visual FoxPro tables and writing the PAN_KEY
' value. Run passes this instance to the converter it creates, so the converter can reach the
' public fields: file paths, IdProvider and PanNew. The rest of the file holds two kinds of types.
' Some describe table structure as fields, tables and structure-change lists. The others are typed
' collections used as data sources for combos, grids and claim lists. Most of these collections
' follow one pattern: an Add method appends an item, Item reads it by position and ItemLast
' returns the most recently appended item.
Imports System.ComponentModel
Imports Telerik.Reporting
Imports MySql.Data.MySqlClient
Imports RalmeVio.ApplicationException

Public Class ZENTEVELConvert
    ''' <summary>
    ''' Both paths are copied, trimmed, from the form's text boxes when the object is built, so
    ''' later edits to those boxes are not seen.
    ''' </summary>
    Public FileImportPatients As String, FileImportInsurs As String
    ''' <summary>
    ''' Both flags default to True. Run copies them onto whichever converter it creates, so they
    ''' must be set before Run is called.
    ''' </summary>
    Public IsConvertPatients As Boolean = True, IsConvertInsurances As Boolean = True
    Public MyParent As FrConverter
    ''' <summary>
    ''' PanNew is the value that SaveNewPAN writes to PAN_KEY, and IdProvider is copied from the
    ''' parent form. These fields are public because the converters receive this instance.
    ''' </summary>
    Public IdNew As Integer, PanNew As Integer, IdProvider As Integer

#Region " Constructor "
    ''' <summary>
    ''' Run reads radio buttons through MyParent, so only an instance built with this constructor,
    ''' or one whose MyParent is assigned later, can run without a NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal oFrConverter As FrConverter)
        MyParent = oFrConverter
        FileImportPatients = oFrConverter.TxFilePatients.Text.Trim
        FileImportInsurs = oFrConverter.TxFileInsurs.Text.Trim
        IdProvider = MyParent.IdProvider
    End Sub
    ''' <summary>
    ''' Leaves every field at its default: file paths and MyParent are Nothing, ids are zero and
    ''' both convert flags are True.
    ''' </summary>
    Public Sub New()
    End Sub
#End Region

#Region " Main Convert Procedure "
    ''' <summary>
    ''' Select Case True runs the first branch whose condition is True, so XML wins if both buttons
    ''' were somehow checked. The result is True on every path, including the one where nothing is
    ''' converted, so it does not report success.
    ''' </summary>
    Public Function Run() As Boolean
        Select Case True
            Case MyParent.RbXML.Checked
                Dim ConvertXML As New ConvertXML(Me)
                ConvertXML.IsConvertInsurances = IsConvertInsurances
                ConvertXML.IsConvertPatients = IsConvertPatients
                ConvertXML.Run()
                ' Only the XML path calls WaitDelete after its converter finishes; the CSV path
                ' returns without it.
                WaitDelete()
            Case MyParent.RbCSV.Checked
                Dim oConvertCSV As New ConvertCSV(Me)
                oConvertCSV.IsConvertInsurances = IsConvertInsurances
                oConvertCSV.IsConvertPatients = IsConvertPatients
                oConvertCSV.Run()
            Case Else
                ' Neither format is selected, so ms shows a message by its code and no conversion
                ' runs.
                ms("Er315")
        End Select
        Return True
    End Function
#End Region

#Region " Common Procedures "
    ''' <summary>
    ''' Empties PATIENT1, PATIENT2 and INSUR in that order. ZapDbf discards the result of
    ''' DM.Execute, so this returns True whatever happened to each table.
    ''' </summary>
    Public Function ZapMedEffectData() As Boolean
        ZapDbf("PATIENT1")
        ZapDbf("PATIENT2")
        ZapDbf("INSUR")
        Return True
    End Function
    ''' <summary>
    ''' The statement writes the PanNew field, not the argument, to P_KEY, so PanNew must be set
    ''' before the call. The UPDATE has no WHERE clause and touches every row of PAN_KEY. The result
    ''' is False only when DM.Execute reports failure.
    ''' </summary>
    Public Function SaveNewPAN(ByVal IdNew As Integer) As Boolean
        If DM.Execute("update PAN_KEY set P_KEY=" & PanNew.ToString) = False Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Strips dashes, spaces and parentheses, then lays out the rest by length. For example,
    ''' "555-123-4567" becomes "5551234567" and then "(555) 123-4567". Any other character, such as
    ''' a dot, stays in the value and counts toward its length.
    ''' </summary>
    Public Function GetPhone(ByVal sValue As String) As String
        ' This blank template is returned unchanged for empty input: parentheses around three
        ' blanks followed by spaces.
        Dim cPhone As String = "(   )                   "
        sValue = sValue.Replace("-", "")
        sValue = sValue.Replace(" ", "")
        sValue = sValue.Replace("(", "")
        sValue = sValue.Replace(")", "").Trim
        If sValue.Length = 0 Then
            Return cPhone
        ElseIf sValue.Length = 7 Then
            cPhone = "(   ) " & Mid(sValue, 1, 3) & "-" & Mid(sValue, 4)
            Return cPhone
        ElseIf sValue.Length = 8 Then
            cPhone = "(" & Mid(sValue, 1, 3) & ") " & Mid(sValue, 4, 3) & "-" & Mid(sValue, 7)
            Return cPhone
        ElseIf sValue.Length = 9 Then
            cPhone = "(" & Mid(sValue, 1, 3) & ") " & Mid(sValue, 4, 3) & "-" & Mid(sValue, 7)
            Return cPhone
        ElseIf sValue.Length = 10 Then
            cPhone = "(" & Mid(sValue, 1, 3) & ") " & Mid(sValue, 4, 3) & "-" & Mid(sValue, 7)
            Return cPhone
        Else
            cPhone = "(   ) " & sValue
            Return cPhone
        End If
    End Function
#End Region

#Region " Procs for working with Visual FoxPro "
    ''' <summary>
    ''' Builds a Visual FoxPro EXECSCRIPT call whose script has two lines separated by chr(13). USE
    ''' opens the table EXCLUSIVE, which ZAP needs, and ZAP then deletes every record. The table
    ''' name sits inside the bracket-delimited string, so a name containing "]" would end that
    ''' string early.
    ''' </summary>
    Private Sub ZapDbf(ByVal sTable As String)
        DM.Execute("EXECSCRIPT([USE " & sTable & " EXCLUSIVE]+chr(13)+[ZAP])")
    End Sub
#End Region
End Class

#Region "XML Import Classes"
''' <summary>
''' Describes one table column: its name, a one-character type code, its length and its number of
''' decimal places. TableInfo stores these by name.
''' </summary>
Public Class FieldInfo
    Implements IDisposable

    Public sFieldName As String
    Public cFieldType As Char
    Public nFieldLen As Integer
    Public nFieldDec As Integer

    ''' <summary>
    ''' Although sFieldName is declared ByRef, the constructor only reads it and never writes back
    ''' to the caller.
    ''' </summary>
    Public Sub New(ByRef sFieldName As String, ByVal cFieldType As Char, ByVal nFieldLen As Integer, ByVal nFieldDec As Integer)
        Me.sFieldName = sFieldName
        Me.cFieldType = cFieldType
        Me.nFieldLen = nFieldLen
        Me.nFieldDec = nFieldDec
    End Sub

    ' Public instance method to release the system resources.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Will call overload of Dispose method.
        Dispose(True)
        ' Take this object off the finalizer's queue to prevent 
        ' finalization code for this object from executing a second time.
        GC.SuppressFinalize(Me)

    End Sub
    ' Protected instance method to allow an object to clean up
    ' any resources that it holds.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Assigning Nothing to the value-type members resets them to zero, or to Chr(0) for the
        ' Char.
        If disposing Then
            sFieldName = Nothing
            cFieldType = Nothing
            nFieldLen = Nothing
            nFieldDec = Nothing
        End If
    End Sub
End Class

''' <summary>
''' Keeps a list of structure changes, each a column paired with an operation, and answers whether a
''' given change has been recorded.
''' </summary>
Public Class StructureChangeDetails
    Implements IDisposable

    Protected oDetails As New ArrayList
    Protected aDetails() As DataStructure.StructureChangeInfo

    ' Public instance method to release the system resources.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Will call overload of Dispose method.
        Dispose(True)
        ' Take this object off the finalizer's queue to prevent 
        ' finalization code for this object from executing a second time.
        GC.SuppressFinalize(Me)

    End Sub
    ' Protected instance method to allow an object to clean up
    ' any resources that it holds.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Runs whatever the disposing flag is. Afterwards oDetails is Nothing, so Add, getCount
        ' and IsOperation throw NullReferenceException on a disposed instance.
        oDetails.Clear()
        oDetails = Nothing
    End Sub

    ''' <summary>
    ''' Appends without a duplicate check. Recording the same column and operation twice gives the
    ''' same IsOperation answer as recording it once, but getCount counts both.
    ''' </summary>
    Public Sub Add(ByVal cColumn As String, ByVal nOperation As DataStructure.StructureChangeOperation)
        Dim oStructureChangeInfo As New DataStructure.StructureChangeInfo
        oStructureChangeInfo.cColumn = cColumn
        oStructureChangeInfo.nOperation = nOperation
        oDetails.Add(oStructureChangeInfo)
    End Sub
    Public Function getCount() As Integer
        Return oDetails.Count
    End Function
    ''' <summary>
    ''' CreateTable and DropTable are table-level, so any entry with that operation matches and
    ''' cColumn is ignored. For example, after Add("X", CreateTable), IsOperation("", CreateTable)
    ''' is True. All other operations need both the column and the operation to match.
    ''' </summary>
    Public Function IsOperation(ByVal cColumn As String, ByVal nOperation As DataStructure.StructureChangeOperation) As Boolean
        Dim oStructureChangeInfo As DataStructure.StructureChangeInfo
        If nOperation = DataStructure.StructureChangeOperation.CreateTable Or nOperation = DataStructure.StructureChangeOperation.DropTable Then
            For Each oStructureChangeInfo In oDetails
                If oStructureChangeInfo.nOperation = nOperation Then
                    Return True
                End If
            Next
        Else
            For Each oStructureChangeInfo In oDetails
                If oStructureChangeInfo.cColumn = cColumn And oStructureChangeInfo.nOperation = nOperation Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function
End Class

''' <summary>
''' Holds one table's FieldInfo objects in a Hashtable keyed by field name.
''' </summary>
Public Class TableInfo
    Implements IDisposable

    Private fields As New Hashtable
    Private sTableName As String

    ''' <summary>
    ''' The name is copied; ByRef is not used to write anything back.
    ''' </summary>
    Public Sub New(ByRef sTableName As String)
        Me.sTableName = sTableName
    End Sub


    ' Public instance method to release the system resources.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Will call overload of Dispose method.
        Dispose(True)
        ' Take this object off the finalizer's queue to prevent 
        ' finalization code for this object from executing a second time.
        GC.SuppressFinalize(Me)

    End Sub
    ' Protected instance method to allow an object to clean up
    ' any resources that it holds.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Dispose all managed and unmanaged resources.
            fields.Clear()
            ' After Dispose, fields is Nothing, so AddField and GetField throw
            ' NullReferenceException.
            fields = Nothing
            sTableName = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Hashtable.Add throws ArgumentException if a field with the same name is already stored.
    ''' Because the parameter is ByRef, setting it to Nothing clears the caller's variable, while
    ''' the table keeps its own reference.
    ''' </summary>
    Public Sub AddField(ByRef field As FieldInfo)
        fields.Add(field.sFieldName, field)
        field = Nothing
    End Sub
    ''' <summary>
    ''' Returns Nothing when the name is not stored. The Hashtable uses the default comparer, so the
    ''' lookup is case-sensitive.
    ''' </summary>
    Public Function GetField(ByRef sFieldName As String) As FieldInfo
        Return fields(sFieldName)
    End Function
End Class

#End Region


#Region " BindingCollections "
''' <summary>
''' A fixed list of condition entries, each holding an id, a display name and a two-character code
''' string, filled when the list is built.
''' </summary>
Public Class arAmbCondCodes
    Inherits System.Collections.CollectionBase

    Public Sub New()
        ' The list is filled here once. Calling LoadAmbulanceConditionCode again appends a second
        ' copy of all eleven entries.
        LoadAmbulanceConditionCode()
    End Sub
    Public Sub LoadAmbulanceConditionCode()
        AddAmbulanceConditionCode(CN_COND_ADMITTED_TO_HOSPITAL_1, "Admitted to Hospital", "01")
        AddAmbulanceConditionCode(CN_COND_BED_CONFINED_BEFORE_THE_AMBULANCE_2, "Bed Confined Before the Ambulance ", "02")
        AddAmbulanceConditionCode(CN_COND_BED_CONFINED_AFTER_THE_AMBULANCE_3, "Bed Confined After the Ambulance", "03")
        AddAmbulanceConditionCode(CN_COND_MOVED_BY_A_STRETCHER_4, "Moved by a Stretcher", "04")
        AddAmbulanceConditionCode(CN_COND_UNCONSCIOUS_IN_SHOCK_5, "Unconscious In Shock", "05")
        AddAmbulanceConditionCode(CN_COND_TRANSPORTED_IN_AN_EMERGENCY_6, "Transported in an Emergency", "06")
        AddAmbulanceConditionCode(CN_COND_PHYSICALLY_RESTRAINED_7, "Physically Restrained", "07")
        AddAmbulanceConditionCode(CN_COND_VISIBLE_HEMORRHAGING_8, "Visible Hemorrhaging", "08")
        AddAmbulanceConditionCode(CN_COND_MEDICALLY_NECESSARY_9, "Medically Necessary", "09")
        AddAmbulanceConditionCode(CN_COND_TO_THE_NEAREST_FACILITY_10, "To the Nearest Facility", "60")
        AddAmbulanceConditionCode(CN_COND_HOME_12, "Home", "12")
    End Sub

    Public Sub AddAmbulanceConditionCode(ByVal nId As Integer, ByVal sName As String, ByVal sCode As String)
        List.Add(New drAmbCondCode(nId, sName, sCode))
    End Sub
    Public Default Property Item(ByVal Index As Integer) As drAmbCondCode
        Get
            ' Indexes past the end are clamped to the last entry, so Item(20) on the eleven-entry
            ' list returns index 10. Negative indexes are not clamped. On an empty list the clamp
            ' gives -1 and the read throws.
            If Index >= List.Count Then
                Index = List.Count - 1
            End If
            Return List.Item(Index)
        End Get
        Set(ByVal Value As drAmbCondCode)
            ' The setter has no clamp, so an index outside the list throws
            ' ArgumentOutOfRangeException.
            List.Item(Index) = Value
        End Set
    End Property
    Public ReadOnly Property ItemLast() As drAmbCondCode
        Get
            If List.Count > 0 Then
                Return List.Item(List.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Class drAmbCondCode
        Public Id As Integer
        Public Code As String
        Public Name As String
        Public Sub New(ByVal nId As Integer, ByVal sName As String, ByVal sCode As String)
            Id = nId
            Name = sName
            Code = sCode
        End Sub
    End Class
End Class

''' <summary>
''' Rows for a combo with up to four columns. The column flags, which default to False, and the
''' widths, which default to 50, are only stored here for whatever control displays them.
''' </summary>
Public Class arClaimInsuranceCombo
    Inherits System.Collections.CollectionBase

    Public IsColumn1 As Boolean = False, IsColumn2 As Boolean = False, IsColumn3 As Boolean = False, IsColumn4 As Boolean = False
    Public Column1Width As Integer = 50, Column2Width As Integer = 50, Column3Width As Integer = 50, Column4Width As Integer = 50

    Public Sub AddRow(ByVal nId As Integer, ByVal sCode As String, ByVal sName As String, ByVal Status As String, ByVal Type As String, ByVal IdInsurDet As Integer)
        List.Add(New drClaimInsuranceCombo(nId, sCode, sName, Status, Type, IdInsurDet))
    End Sub

    Public Default Property Item(ByVal Index As Integer) As drClaimInsuranceCombo
        Get
            Return List.Item(index)
        End Get
        Set(ByVal value As drClaimInsuranceCombo)
            List.Item(index) = value
        End Set
    End Property
    Public ReadOnly Property ItemLast() As drClaimInsuranceCombo
        Get
            If List.Count > 0 Then Return List.Item(List.Count - 1) Else Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' IsItemAdd and IsItemEdit start False, and nothing in this class sets them.
    ''' </summary>
    Public Class drClaimInsuranceCombo
        Public Id As Integer, Status As String, Type As String, Code As String, Name As String, IdInsurDetails As Integer
        Public IsItemAdd As Boolean, IsItemEdit As Boolean
        Public Sub New(ByVal nId As Integer, ByVal sCode As String, ByVal sName As String, ByVal Status As String, ByVal Type As String, ByVal IdInsurDetails As Integer)
            Id = nId
            Code = sCode
            Name = sName
            Me.Status = Status
            Me.Type = Type
            Me.IdInsurDetails = IdInsurDetails
        End Sub

    End Class
End Class

''' <summary>
''' Procedure lines keyed by IdTran, each carrying charge units and running paid and balance
''' amounts.
''' </summary>
Public Class arClaimProcs
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' Appends a line with every amount at zero and IdTran 0; callers fill it in through ItemLast.
    ''' </summary>
    Public Sub AddProcedure()
        List.Add(New drClaimProc)
    End Sub

    Public Default Property Item(ByVal Index As Integer) As drClaimProc
        Get
            Return List.Item(index)
        End Get
        Set(ByVal value As drClaimProc)
            List.Item(index) = value
        End Set
    End Property
    Public ReadOnly Property ItemLast() As drClaimProc
        Get
            If List.Count > 0 Then Return List.Item(List.Count - 1) Else Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Returns the first line whose IdTran matches, found by a linear search. Zero means no
    ''' transaction and returns Nothing without searching.
    ''' </summary>
    Public ReadOnly Property GetClaimProc(ByVal IdTran As Integer) As drClaimProc
        Get
            If IdTran = 0 Then Return Nothing
            Dim lx As Integer
            For lx = 0 To Count - 1
                If Item(lx).IdTran = IdTran Then
                    Return Item(lx)
                End If
            Next
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Moves Amount from Balance to Paid on every line with a matching IdTran, not only the first.
    ''' For example, Balance 100 and Paid 0 with Amount 30 give Balance 70 and Paid 30, and a
    ''' negative Amount reverses the move. With no match, nothing changes and nothing is reported.
    ''' The update works in place because drClaimProc is a class, so Item returns a reference.
    ''' </summary>
    Public Sub AddDetailPayment(ByVal IdTran As Integer, ByVal Amount As Decimal)
        If IdTran = 0 Then Exit Sub
        Dim lx As Integer
        For lx = 0 To Count - 1
            If Item(lx).IdTran = IdTran Then
                Item(lx).Balance -= Amount
                Item(lx).Paid += Amount
            End If
        Next
    End Sub
    Public Class drClaimProc
        Public IdTran As Integer, IdProc As Integer, UnitsCharge As Decimal = 0, Paid As Decimal = 0, Balance As Decimal = 0
    End Class
End Class

Public Class arClaims
    Inherits System.Collections.CollectionBase


    Public SumFin As drFin
    Public Sub AddClaim()
        List.Add(New drClaim)
    End Sub
    ''' <summary>
    ''' Sorts ascending by PatientFullName by swapping the first out-of-order neighbour pair and
    ''' then restarting from the top, and stops after a pass with no swaps. For example, C,A,B
    ''' becomes A,C,B, then A,B,C, and then a clean pass ends the loop. Because every swap restarts
    ''' the scan, a large unsorted list needs many passes.
    ''' </summary>
    Public Sub Sort()
        If Me.Count < 2 Then Exit Sub
        Dim IsGo As Boolean = True
        Do While IsGo = True
            IsGo = False
            Dim lx As Integer
            For lx = 0 To Count - 2
                If Me.Item(lx).PatientFullName > Me.Item(lx + 1).PatientFullName Then
                    Dim spd As arClaims.drClaim = Me.Item(lx)
                    Me.Item(lx) = Me.Item(lx + 1)
                    Me.Item(lx + 1) = spd
                    spd = Nothing
                    IsGo = True
                    Exit For
                End If
            Next
        Loop
    End Sub
    Public Sub SumFinSum()
        ' SumFin is not created in this class. Clearing it first makes repeated calls give the
        ' same total instead of adding onto the previous one.
        SumFin.ClearValues()
        Dim lx As Integer
        For lx = 0 To Count - 1
            SumFin.SumValues(Item(lx).Fin)
        Next
    End Sub

    Public Default Property Item(ByVal Index As Integer) As drClaim
        Get
            Return List.Item(index)
        End Get
        Set(ByVal Value As drClaim)
            List.Item(index) = Value
        End Set
    End Property
    Public ReadOnly Property ItemLast() As drClaim
        Get
            If List.Count > 0 Then Return List.Item(List.Count - 1) Else Return Nothing
        End Get
    End Property
    Public Class drClaim
        Public Id As Integer, DOS As Date, PAN As String, Insurance As String, InsuranceId As String, PatientFullName As String, Fin As drFin, LastBilledDate As Date
        Public Balance As Decimal = 0, TotalCharge As Decimal = 0
        Public LastPayer As String = "", LastPayerName As String = "", LastPayerIdInsurDet As Integer = 0, PrimaryInsurance As String = ""
    End Class
End Class

Public Class arClaimsMedicares
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' -1 means nothing is selected. ItemSelected returns Nothing for -1 and for any index at or
    ''' beyond Count.
    ''' </summary>
    Public SelectedIndex As Integer = -1
    Public Sub AddClaimsMedicare(ByVal nId As Integer, ByVal sCode As String)
        List.Add(New drClaimsMedicare(nId, sCode))
    End Sub
    Public Default Property Item(ByVal Index As Integer) As drClaimsMedicare
        Get
            Return List.Item(index)
        End Get
        Set(ByVal Value As drClaimsMedicare)
            List.Item(index) = Value
        End Set
    End Property
    Public ReadOnly Property ItemLast() As drClaimsMedicare
        Get
            If List.Count > 0 Then Return List.Item(List.Count - 1) Else Return Nothing
        End Get
    End Property
    Public ReadOnly Property ItemSelected() As drClaimsMedicare
        Get
            If SelectedIndex > -1 And SelectedIndex < Count Then Return List.Item(SelectedIndex) Else Return Nothing
        End Get
    End Property
    Public Class drClaimsMedicare
        Public Id As Integer, Code As String
        ''' <summary>
        ''' Neither the view nor the grid style is set by the constructor; both stay Nothing until a
        ''' caller assigns them.
        ''' </summary>
        Public dvClaims As DataView
        Public GridStyle As bsDataGrid.bsBrowseInfo
        Public Sub New(ByVal nId As Integer, ByVal sCode As String)
            Id = nId
            Code = sCode
        End Sub
    End Class

    Public Enum SortFields
        CODE
        FULLNAME
    End Enum

End Class

''' <summary>
''' General combo rows holding an id, code, name and description, with display flags and widths for
''' up to three columns.
''' </summary>
Public Class arComboRows
    Inherits System.Collections.CollectionBase

    Public IsColumn1 As Boolean = False, IsColumn2 As Boolean = False, IsColumn3 As Boolean = False
    Public Column1Width As Integer = 50, Column2Width As Integer = 50, Column3Width As Integer = 50

    Public Sub AddRow(ByVal nId As Integer, ByVal sCode As String, ByVal sName As String, ByVal sDesc As String)
        List.Add(New drComboRow(nId, sCode, sName, sDesc))
    End Sub
    Public Default Property Item(ByVal Index As Integer) As drComboRow
        Get
            Return List.Item(index)
        End Get
        Set(ByVal Value As drComboRow)
            List.Item(index) = Value
        End Set
    End Property
    Public ReadOnly Property ItemLast() As drComboRow
        Get
            If List.Count > 0 Then Return List.Item(List.Count - 1) Else Return Nothing
        End Get
    End Property
    Public Class drComboRow
        Public Id As Integer, Code As String, Name As String, Desc As String
        Public IsItemAdd As Boolean, IsItemEdit As Boolean
        Public Sub New(ByVal nId As Integer, ByVal sCode As String, ByVal sName As String, ByVal sDesc As String)
            Id = nId
            Code = sCode
            Name = sName
            Desc = sDesc
        End Sub
    End Class
End Class

''' <summary>
''' A BindingList of diagnosis-group rows that supports sorting through the IBindingList members,
''' plus lookup, refresh and removal by Id.
''' </summary>
Public Class arDiagGroups
    Inherits System.ComponentModel.BindingList(Of arDiagGroups.drDiagGroup)

    Private m_Sorted As Boolean = False
    Private m_SortDirection As System.ComponentModel.ListSortDirection
    Private m_SortProperty As System.ComponentModel.PropertyDescriptor

    ''' <summary>
    ''' BindingList.AddNew calls this to append a blank group with Id 0 and PrintCol 1.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim oData As New drDiagGroup
        Me.Add(oData)
        Return oData
    End Function

    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Sorts the inner list in place with an ExtAPI.drComparer built from the property and
    ''' direction, and records both so SortPropertyCore and SortDirectionCore report them. It then
    ''' raises Reset so bound controls reload every row. If the inner list is not a List(Of
    ''' drDiagGroup), nothing is sorted and IsSortedCore reports False.
    ''' </summary>
    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
        Dim lstItems As List(Of drDiagGroup) = TryCast(Me.Items, List(Of drDiagGroup))
        If lstItems IsNot Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop
            Dim pc As New ExtAPI.drComparer(Of drDiagGroup)(prop, direction)
            lstItems.Sort(pc)
            Me.m_Sorted = True
        Else
            Me.m_Sorted = False
        End If
        Me.OnListChanged(New System.ComponentModel.ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub

    Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides ReadOnly Property IsSortedCore() As Boolean
        Get
            Return Me.m_Sorted
        End Get
    End Property

    ''' <summary>
    ''' Only clears the flag; the current order is kept, not returned to insertion order.
    ''' </summary>
    Protected Overrides Sub RemoveSortCore()
        Me.m_Sorted = False
    End Sub

    Protected Overrides ReadOnly Property SortDirectionCore() As System.ComponentModel.ListSortDirection
        Get
            Return Me.m_SortDirection
        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() As System.ComponentModel.PropertyDescriptor
        Get
            Return Me.m_SortProperty
        End Get
    End Property
    ''' <summary>
    ''' Turns on add, edit and remove, and ListChanged events, so that bound controls see every
    ''' change.
    ''' </summary>
    Public Sub New()
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub
    Public Sub AddDiagGroup()
        Me.Add(New drDiagGroup)
    End Sub
    Public Sub AddDiagGroup(ByVal rw As DataRow)
        Me.Add(New drDiagGroup(rw))
    End Sub
    ''' <summary>
    ''' Adds the group only when nId is nonzero and not already present, so repeated calls never
    ''' create duplicates. The code and name come from DM.DiagGroup. They are set after Add, so the
    ''' add notification carries a blank row; RefreshItem(nId) makes bound controls re-read it.
    ''' </summary>
    Public Sub CheckAddGroup(ByVal nId As Integer)
        If nId = 0 Then Exit Sub
        Dim lx As Integer, IsExists As Boolean, Code, Name As String
        IsExists = False
        For lx = 0 To Me.Count - 1
            If Me.Item(lx).Id = nId Then
                IsExists = True
                Exit For
            End If
        Next
        If IsExists = False Then
            Code = DM.DiagGroup.GetCodeById(nId).Trim
            Name = DM.DiagGroup.GetNameById(nId).Trim
            Me.Add(New drDiagGroup())
            Me.ItemLast.Id = nId
            Me.ItemLast.Code = Code
            Me.ItemLast.Name = Name
        End If
    End Sub
    Public ReadOnly Property ItemLast() As drDiagGroup
        Get
            If Me.Count > 0 Then Return Me.Item(Me.Count - 1) Else Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' ResetItem raises ItemChanged for the first matching row, so bound controls redraw it after
    ''' its properties were changed directly. No event is raised when the id is not found.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)
        Dim lx As Integer
        For lx = 0 To Me.Count - 1
            If Me.Item(lx).Id = nId Then
                Me.ResetItem(lx)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Walks backward so that RemoveAt does not shift rows still to be visited, and removes every
    ''' row with nId. It returns True even when nothing was removed.
    ''' </summary>
    Public Function RemoveById(ByVal nId As Integer) As Boolean
        Dim lx As Integer
        For lx = Me.Count - 1 To 0 Step -1
            If Me.Item(lx).Id = nId Then Me.RemoveAt(lx)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Id 0 is never searched for. When there is no match, IsRetNew True returns a new blank group
    ''' that is not added to the list; otherwise the result is Nothing.
    ''' </summary>
    Public Function FindById(ByVal nId As Integer, ByVal IsRetNew As Boolean) As drDiagGroup
        Dim lx As Integer
        If nId = 0 Then
            If IsRetNew = True Then Return New drDiagGroup
        Else
            For lx = 0 To Me.Count - 1
                If Me.Item(lx).Id = nId Then Return Me.Item(lx)
            Next
            If IsRetNew = True Then Return New drDiagGroup
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' One group row. IEditableObject lets a bound control roll back an edit in progress.
    ''' </summary>
    Public Class drDiagGroup
        Implements System.ComponentModel.IEditableObject

#Region " Properties "
        Private _Id As Integer
        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal value As Integer)
                _Id = value
            End Set
        End Property
        Private _Name As String
        Public Property Name() As String
            Get
                Return _Name
            End Get
            Set(ByVal value As String)
                _Name = value
            End Set
        End Property
        Private _Code As String
        Public Property Code() As String
            Get
                Return _Code
            End Get
            Set(ByVal value As String)
                _Code = value
            End Set
        End Property
        Private _IsSelected As Boolean = False
        Public Property IsSelected() As Boolean
            Get
                Return _IsSelected
            End Get
            Set(ByVal value As Boolean)
                _IsSelected = value
            End Set
        End Property
        Private _PrintCol As Integer
        Public Property PrintCol() As Integer
            Get
                Return _PrintCol
            End Get
            Set(ByVal value As Integer)
                ' Out-of-range values fall to 1, not to the nearest bound: 5 gives 1, 0 gives 1
                ' and 3 stays 3.
                If value > 3 Or value < 1 Then value = 1
                _PrintCol = value
            End Set
        End Property
#End Region

#Region " IEditableObject "
        Private Old_IsSelected As Boolean = False, Old_Id As Integer, Old_Code As String, Old_Name As String, Old_PrintCol As Integer
        Private IsEditing As Boolean = False
        Public Sub New()
            Me.Id = 0
            Me.Code = ""
            Me.Name = ""
            Me.PrintCol = 1
            Me.IsSelected = False
        End Sub
        ''' <summary>
        ''' Reads the ID, CODE, NAME, PRINTCOL and ISSELECTED columns. A DBNull in any of them makes
        ''' its conversion throw InvalidCastException. PRINTCOL goes through the setter, so it is
        ''' clamped.
        ''' </summary>
        Public Sub New(ByVal rw As DataRow)
            Me.Id = rw("ID")
            Me.Code = CType(rw("CODE"), String).Trim
            Me.Name = CType(rw("NAME"), String).Trim
            Me.PrintCol = rw("PRINTCOL")
            Me.IsSelected = rw("ISSELECTED")
        End Sub

        ''' <summary>
        ''' Takes the snapshot only at the start of an edit session. Further calls before EndEdit or
        ''' CancelEdit keep the first snapshot.
        ''' </summary>
        Public Sub BeginEdit() Implements IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True
                Me.Old_IsSelected = Me._IsSelected
                Me.Old_Id = Me._Id
                Me.Old_Code = Me._Code
                Me.Old_Name = Me._Name
                Me.Old_PrintCol = Me._PrintCol
            End If
        End Sub

        ''' <summary>
        ''' Writes the last snapshot straight to the backing fields, which skips the PrintCol
        ''' setter. If BeginEdit has never run, the snapshot holds Id 0, IsSelected False, PrintCol
        ''' 0 and Nothing strings, and those become the values.
        ''' </summary>
        Public Sub CancelEdit() Implements IEditableObject.CancelEdit
            Me._Id = Me.Old_Id
            Me._IsSelected = Me.Old_IsSelected
            Me._Code = Me.Old_Code
            Me._Name = Me.Old_Name
            Me._PrintCol = Me.Old_PrintCol
            IsEditing = False
        End Sub

        ''' <summary>
        ''' Keeps the current values and only ends the session, so the next BeginEdit takes a fresh
        ''' snapshot.
        ''' </summary>
        Public Sub EndEdit() Implements IEditableObject.EndEdit
            IsEditing = False
        End Sub
#End Region
    End Class
End Class

''' <summary>
''' A BindingList of rows that each hold an id, a code, a fee and units, with the same
''' property-based sorting and id helpers as arDiagGroups.
''' </summary>
Public Class arFacs
    Inherits System.ComponentModel.BindingList(Of arFacs.drFac)

    Private m_Sorted As Boolean = False
    Private m_SortDirection As System.ComponentModel.ListSortDirection
    Private m_SortProperty As System.ComponentModel.PropertyDescriptor

    Protected Overrides Function AddNewCore() As Object
        Dim oData As New drFac
        Me.Add(oData)
        Return oData
    End Function

    Public ReadOnly Property SupportsChangeNotification() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides Sub ApplySortCore(ByVal prop As System.ComponentModel.PropertyDescriptor, ByVal direction As System.ComponentModel.ListSortDirection)
        Dim lstItems As List(Of drFac) = TryCast(Me.Items, List(Of drFac))
        If lstItems IsNot Nothing Then
            Me.m_SortDirection = direction
            Me.m_SortProperty = prop
            Dim pc As New ExtAPI.drComparer(Of drFac)(prop, direction)
            lstItems.Sort(pc)
            Me.m_Sorted = True
        Else
            Me.m_Sorted = False
        End If
        Me.OnListChanged(New System.ComponentModel.ListChangedEventArgs(ListChangedType.Reset, -1))
    End Sub

    Protected Overrides ReadOnly Property SupportsSortingCore() As Boolean
        Get
            Return True
        End Get
    End Property

    Protected Overrides ReadOnly Property IsSortedCore() As Boolean
        Get
            Return Me.m_Sorted
        End Get
    End Property

    Protected Overrides Sub RemoveSortCore()
        Me.m_Sorted = False
    End Sub

    Protected Overrides ReadOnly Property SortDirectionCore() As System.ComponentModel.ListSortDirection
        Get
            Return Me.m_SortDirection
        End Get
    End Property

    Protected Overrides ReadOnly Property SortPropertyCore() As System.ComponentModel.PropertyDescriptor
        Get
            Return Me.m_SortProperty
        End Get
    End Property
    Public Sub New()
        Me.AllowEdit = True
        Me.AllowNew = True
        Me.AllowRemove = True
        Me.RaiseListChangedEvents = True
    End Sub
    ''' <summary>
    ''' A restart-after-swap sort, ascending by Code, as in arClaims.Sort. Each swap goes through
    ''' the BindingList indexer, so it raises ItemChanged while events are on. It does not touch
    ''' m_Sorted, so IsSortedCore is unchanged.
    ''' </summary>
    Public Sub Sort()
        If Me.Count < 2 Then Exit Sub
        Dim IsGo As Boolean = True
        Do While IsGo = True
            IsGo = False
            Dim lx As Integer
            For lx = 0 To Me.Count - 2
                If Me.Item(lx).Code > Me.Item(lx + 1).Code Then
                    Dim spd As arFacs.drFac = Me.Item(lx)
                    Me.Item(lx) = Me.Item(lx + 1)
                    Me.Item(lx + 1) = spd
                    spd = Nothing
                    IsGo = True
                    Exit For
                End If
            Next
        Loop
    End Sub
    ''' <summary>
    ''' Appends a row without checking for a duplicate id or code.
    ''' </summary>
    Public Sub AddUBCode(ByVal nId As Integer, ByVal sCode As String, ByVal nFee As Decimal, ByVal nUnits As Decimal)
        Me.Add(New drFac(nId, sCode, nFee, nUnits))
    End Sub

    Public ReadOnly Property ItemLast() As drFac
        Get
            If Me.Count > 0 Then Return Me.Item(Me.Count - 1) Else Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Raises ItemChanged for the first row with nId so bound controls redraw it; nothing happens
    ''' if the id is absent.
    ''' </summary>
    Public Sub RefreshItem(ByVal nId As Integer)
        Dim lx As Integer
        For lx = 0 To Me.Count - 1
            If Me.Item(lx).Id = nId Then
                Me.ResetItem(lx)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Walks backward so removals do not skip rows, and removes every row with nId. It returns True
    ''' in all cases.
    ''' </summary>
    Public Function RemoveById(ByVal nId As Integer) As Boolean
        Dim lx As Integer
        For lx = Me.Count - 1 To 0 Step -1
            If Me.Item(lx).Id = nId Then Me.RemoveAt(lx)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Id 0 is never searched for. On a miss, IsRetNew True gives a new blank row that is not added
    ''' to the list; otherwise the result is Nothing.
    ''' </summary>
    Public Function FindById(ByVal nId As Integer, ByVal IsRetNew As Boolean) As drFac
        Dim lx As Integer
        If nId = 0 Then
            If IsRetNew = True Then Return New drFac
        Else
            For lx = 0 To Me.Count - 1
                If Me.Item(lx).Id = nId Then Return Me.Item(lx)
            Next
            If IsRetNew = True Then Return New drFac
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' One code row with fee and units, editable with rollback through IEditableObject.
    ''' </summary>
    Public Class drFac
        Implements System.ComponentModel.IEditableObject

#Region " Properties "
        Private _Id As Integer
        Public Property Id() As Integer
            Get
                Return _Id
            End Get
            Set(ByVal value As Integer)
                _Id = value
            End Set
        End Property
        Private _Code As String
        Public Property Code() As String
            Get
                Return _Code
            End Get
            Set(ByVal value As String)
                _Code = value
            End Set
        End Property
        Private _Fee As Decimal
        Public Property Fee() As Decimal
            Get
                Return _Fee
            End Get
            Set(ByVal value As Decimal)
                _Fee = value
            End Set
        End Property
        Private _Units As Decimal
        Public Property Units() As Decimal
            Get
                Return _Units
            End Get
            Set(ByVal value As Decimal)
                _Units = value
            End Set
        End Property
#End Region

#Region " IEditableObject "
        Private IsEditing As Boolean = False, Old_Id As Integer, Old_Code As String, Old_Fee As Decimal, Old_Units As Decimal
        Public Sub New()
            Me.Id = 0
            Me.Code = ""
            Me.Fee = 0
            Me.Units = 0
        End Sub
        Public Sub New(ByVal nId As Integer, sCode As String, ByVal nFee As Decimal, ByVal nUnits As Decimal)
            Me.Id = nId
            Me.Code = sCode
            Me.Fee = nFee
            Me.Units = nUnits
        End Sub
        ''' <summary>
        ''' Takes the snapshot only on the first call of a session, so nested calls keep the
        ''' original values.
        ''' </summary>
        Public Sub BeginEdit() Implements IEditableObject.BeginEdit
            If Not IsEditing Then
                IsEditing = True
                Me.Old_Id = Me._Id
                Me.Old_Code = Me._Code
                Me.Old_Fee = Me._Fee
                Me.Old_Units = Me._Units
            End If
        End Sub

        ''' <summary>
        ''' Restores the snapshot to the backing fields. Before any BeginEdit, that gives zeros and
        ''' a Nothing code.
        ''' </summary>
        Public Sub CancelEdit() Implements IEditableObject.CancelEdit
            Me._Id = Me.Old_Id
            Me._Code = Me.Old_Code
            Me._Fee = Me.Old_Fee
            Me._Units = Me.Old_Units
            IsEditing = False
        End Sub

        ''' <summary>
        ''' Keeps the edited values and only ends the session.
        ''' </summary>
        Public Sub EndEdit() Implements IEditableObject.EndEdit
            IsEditing = False
        End Sub
#End Region
    End Class
End Class
#End Region
