
''' <summary>
''' Defines a set of lookup combo boxes derived from bsCombo. Each one sets its size, drop-down
''' style, column roles and sort expression in Initialize, then returns its rows from LoadData as a
''' DataView. Six lists are read through DM datasets, one comes from a SQL query on NDCQUALS, and
''' the rest are DataTables built in code from fixed rows or from arrays. Combos that follow a
''' dataset attach a DataChanged handler in Initialize that calls ReloadData, and they detach it in
''' their Disposed handler, so each AddHandler must keep its matching RemoveHandler. Three classes
''' override OnAddItemSelected to create a new entry, refresh the list and return its id, or -1 when
''' nothing was added. Every class shadows DropDownStyle, MaxLength and DropDownWidth, and some also
''' AllowEmptyValue, with read-only versions, so the values fixed in Initialize can't be set through
''' these types.
''' </summary>
Public Class spCmbInsurance
  Inherits bsCombo

  Public Sub New()
  End Sub
  ''' <summary>
  ''' Configures the insurance list: CODE is the short value shown in the box, NAME and ADDRESS fill
  ''' the wider drop-down, and rows sort by CODE.
  ''' </summary>
  Protected Overrides Sub Initialize()
    Me.Name = "spCmbInsurance"
    Width = 50
    ' MyBase is needed because this class's own DropDownWidth, MaxLength and DropDownStyle are
    ' read-only shadows, so assigning through Me would not compile.
    MyBase.DropDownWidth = 340
    MyBase.MaxLength = 18
    FirstColumnWidth = 50
    AllowEmptyValue = False

    MyBase.DropDownStyle = ComboBoxStyle.DropDownList

    cIdColumn = "ID"
    cCodeColumn = "CODE"
    cNameColumn = "NAME"
    ' ADDRESS takes the description role, and IsColumn4 turns that fourth column on for this combo
    ' only.
    cDescColumn = "ADDRESS"
    IsColumn4 = True


    cSort = "[CODE]"


    AllProvidersString = "All Insurances"

    ' DM can be Nothing, for example while the control is hosted in the designer, and then no
    ' handler is attached; the Disposed handler below makes the same check before removing it.
    If Not DM Is Nothing Then
      AddHandler DM.Insur.DataChanged, AddressOf Me.InsurChanged
    End If


    ' AllowEmptyValue is assigned twice in this method; the True set here comes after the False
    ' above, so True is the value left in place.
    AllowAddItem = True
    AllowAllProviders = False
    AllowDefaultItem = False
    AllowEmptyValue = True
  End Sub

  ''' <summary>
  ''' Hands back DM.Insur's view unchanged, so filtering or sorting that view also affects anything
  ''' else that uses it.
  ''' </summary>
  Protected Overrides Function LoadData() As DataView
    LoadData = DM.Insur.GetDataView
  End Function

  ''' <summary>
  ''' Ignores the change type and row id and reloads the whole list on any insurance insert, update
  ''' or delete.
  ''' </summary>
  Public Sub InsurChanged(ByVal type As bsDbfDataset.DataChangeType, ByVal rowid As Integer)
    ReloadData()
  End Sub

  ''' <summary>
  ''' Opens a modal insurance editor; on OK the new record's id is returned and the list is reloaded
  ''' so that row can be found, and on cancel -1 is returned.
  ''' </summary>
  Protected Overrides Function OnAddItemSelected() As Integer
    Dim frEdit As New FrInsurEdit(0)
    Dim bResult As Integer
    frEdit.ShowDialog()
    ' The id is read while the form still exists; it must come before Dispose below.
    If frEdit.DialogResult = DialogResult.OK Then
      bResult = frEdit.GetInsuranceID
      Call ReloadData()
    Else
      bResult = -1
    End If
    ' A form shown with ShowDialog isn't disposed when it closes, so it is disposed here
    ' explicitly.
    frEdit.Dispose()
    OnAddItemSelected = bResult
  End Function

  ''' <summary>
  ''' Browsable(True) keeps the property visible in the designer's grid, while Hidden stops its
  ''' value from being written into form code; with no setter it shows the value fixed in
  ''' Initialize.
  ''' </summary>
  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength() As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth() As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property

  ''' <summary>
  ''' Detaches InsurChanged so the dataset's event no longer holds a reference to this control or
  ''' calls ReloadData after disposal.
  ''' </summary>
  Private Sub spCmbInsurance_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
    If Not DM Is Nothing Then
      RemoveHandler DM.Insur.DataChanged, AddressOf Me.InsurChanged
    End If
  End Sub

End Class


''' <summary>
''' Combo with four fixed entries built in code, keyed by ID 1 to 4 and shown in ORDER.
''' </summary>
Public Class spCmbInsurance1500 : Inherits bsCombo
  Public Sub New()
  End Sub

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength() As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property


  ''' <summary>
  ''' This class also makes AllowEmptyValue read-only, so Initialize has to write it through MyBase.
  ''' </summary>
  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property AllowEmptyValue() As Boolean
    Get
      Return MyBase.AllowEmptyValue
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth() As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property

  Protected Overrides Sub Initialize()
    Me.Name = "CmInsurance1500"
    Me.Width = 80
    MyBase.DropDownWidth = 150
    MyBase.MaxLength = 2
    Me.FirstColumnWidth = 10
    ' Empty value is turned off here, unlike most other combos in this file.
    MyBase.AllowEmptyValue = False


    MyBase.DropDownStyle = ComboBoxStyle.DropDownList
    cIdColumn = "ID"
    cCodeColumn = "NAME"
    ' Name role is left blank because the table built in LoadData has only one text column, NAME.
    cNameColumn = ""
    cSort = "[ORDER]"
  End Sub
  ''' <summary>
  ''' Builds a new table on every call; Columns.Add with only a name creates String columns, so ID 1
  ''' is stored as the text "1".
  ''' </summary>
  Protected Overrides Function LoadData() As DataView
    Dim dtMain As DataTable
    Dim drRow As DataRow

    dtMain = New DataTable
    dtMain.Columns.Add("ID")
    dtMain.Columns.Add("ORDER")
    dtMain.Columns.Add("NAME")


    drRow = dtMain.NewRow
    drRow.Item("ID") = 1
    drRow.Item("ORDER") = "1"
    drRow.Item("NAME") = "Tax ID"
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = 2
    drRow.Item("ORDER") = "2"
    drRow.Item("NAME") = "UPIN"
    dtMain.Rows.Add(drRow)


    drRow = dtMain.NewRow
    drRow.Item("ID") = 3
    drRow.Item("ORDER") = "3"
    drRow.Item("NAME") = "License #"
    dtMain.Rows.Add(drRow)


    drRow = dtMain.NewRow
    drRow.Item("ID") = 4
    drRow.Item("ORDER") = "4"
    drRow.Item("NAME") = "Anesthesia"
    dtMain.Rows.Add(drRow)


    ' Each call returns a view over a fresh table, so ReloadData rebuilds these rows rather than
    ' sharing them with another instance.
    LoadData = New DataView(dtMain)
  End Function

End Class


''' <summary>
''' Second insurance combo over the same DM.Insur data, with no add item, a default item, and a
''' 120-pixel first column.
''' </summary>
Public Class spCmbInsurance2 : Inherits bsCombo
  Public Sub New()
  End Sub

  Protected Overrides Sub Initialize()
    Me.Name = "spCmbInsurance"
    Me.Width = 50
    MyBase.DropDownWidth = 250
    MyBase.MaxLength = 18
    Me.FirstColumnWidth = 120

    MyBase.DropDownStyle = ComboBoxStyle.DropDownList
    cIdColumn = "ID"
    cCodeColumn = "CODE"
    cNameColumn = "NAME"
    cSort = "[CODE]"

    ' Gives the base the UserData.TYPE key for this combo's last selection; how that key is stored
    ' and read is handled outside this class.
    nLastSelectedID = UserData.TYPE.LASTSELECTED_INSURANCE

    AllowAddItem = False
    AllowAllProviders = False
    AllowDefaultItem = True
    AllowEmptyValue = True
  End Sub

  ''' <summary>
  ''' No DataChanged handler is attached here, so unlike spCmbInsurance this list doesn't reload
  ''' itself when insurance data changes.
  ''' </summary>
  Protected Overrides Function LoadData() As DataView
    LoadData = DM.Insur.GetDataView
  End Function

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength() As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth() As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property
End Class

''' <summary>
''' Combo whose entries come from the DM.InsIdTypes array, kept in array order.
''' </summary>
Public Class spCmbInsurance33Ref
  Inherits bsCombo

  Public Sub New()
  End Sub

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength() As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property


  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property AllowEmptyValue() As Boolean
    Get
      Return MyBase.AllowEmptyValue
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth() As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property

  Protected Overrides Sub Initialize()
    Me.Name = "CmInsurance1500"
    Me.Width = 90
    MyBase.DropDownWidth = 150
    MyBase.MaxLength = 2
    Me.FirstColumnWidth = 80
    MyBase.AllowEmptyValue = False


    MyBase.DropDownStyle = ComboBoxStyle.DropDownList
    cIdColumn = "ID"
    ' NAME fills the code role and CODE the name role, so the box shows the type's name and the
    ' drop-down adds its code.
    cCodeColumn = "NAME"
    cNameColumn = "CODE"
    cSort = "[ORDER]"
    ' Lets the drop-down show up to 50 rows before it scrolls.
    MaxDropDownItems = 50
  End Sub

  ''' <summary>
  ''' Copies each array element into a row, storing its array index as ORDER so the [ORDER] sort
  ''' keeps array order.
  ''' </summary>
  Protected Overrides Function LoadData() As DataView
    Dim dtMain As DataTable
    Dim drRow As DataRow
    Dim ar As arInsIdTypes
    Dim n As Integer


    dtMain = New DataTable
    dtMain.Columns.Add("ID")
    dtMain.Columns.Add("ORDER")
    dtMain.Columns.Add("NAME")
    dtMain.Columns.Add("CODE")

    ar = DM.InsIdTypes.GetInsIdTypes

    For n = 0 To ar.Count - 1
      drRow = dtMain.NewRow
      drRow.Item("ID") = ar(n).Id
      ' "####0" prints the index with no padding: index 0 becomes "0" and index 7 becomes "7".
      drRow.Item("ORDER") = n.ToString("####0")
      drRow.Item("NAME") = ar(n).Name
      drRow.Item("CODE") = ar(n).Code
      dtMain.Rows.Add(drRow)
    Next


    LoadData = New DataView(dtMain)
  End Function

End Class

''' <summary>
''' Combo with nine fixed license types, each taking its id, name and code from DM.InsTypePB33
''' members.
''' </summary>
Public Class spCmbLicenseType
  Inherits bsCombo

  Public Sub New()
  End Sub

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength() As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property


  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property AllowEmptyValue() As Boolean
    Get
      Return MyBase.AllowEmptyValue
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth() As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property

  Protected Overrides Sub Initialize()
    Me.Name = "CmLicenseType"
    Me.Width = 90
    MyBase.DropDownWidth = 150
    MyBase.MaxLength = 2
    Me.FirstColumnWidth = 80
    MyBase.AllowEmptyValue = False


    MyBase.DropDownStyle = ComboBoxStyle.DropDownList
    cIdColumn = "ID"
    cCodeColumn = "NAME"
    cNameColumn = "CODE"
    cSort = "[ORDER]"
    MaxDropDownItems = 50
  End Sub

  ''' <summary>
  ''' Only the row order is fixed here; each row's id, name and code are read from DM.InsTypePB33
  ''' whenever the list is built.
  ''' </summary>
  Protected Overrides Function LoadData() As DataView
    Dim dtMain As DataTable
    Dim drRow As DataRow


    dtMain = New DataTable
    dtMain.Columns.Add("ID")
    dtMain.Columns.Add("ORDER")
    dtMain.Columns.Add("NAME")
    dtMain.Columns.Add("CODE")

    drRow = dtMain.NewRow
    drRow.Item("ID") = DM.InsTypePB33.IdBlueCross
    ' ORDER values are two-digit text ("01" to "09") because the String column sorts as text,
    ' which matches the intended 1 to 9 order.
    drRow.Item("ORDER") = "01"
    drRow.Item("NAME") = DM.InsTypePB33.NameBlueCross
    drRow.Item("CODE") = DM.InsTypePB33.CodeBlueCross
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = DM.InsTypePB33.IdBlueShield
    drRow.Item("ORDER") = "02"
    drRow.Item("NAME") = DM.InsTypePB33.NameBlueShield
    drRow.Item("CODE") = DM.InsTypePB33.CodeBlueShield
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = DM.InsTypePB33.IdMedicare
    drRow.Item("ORDER") = "03"
    drRow.Item("NAME") = DM.InsTypePB33.NameMedicare
    drRow.Item("CODE") = DM.InsTypePB33.CodeMedicare
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = DM.InsTypePB33.IdMedicaid
    drRow.Item("ORDER") = "04"
    drRow.Item("NAME") = DM.InsTypePB33.NameMedicaid
    drRow.Item("CODE") = DM.InsTypePB33.CodeMedicaid
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = DM.InsTypePB33.IdProviderUPIN
    drRow.Item("ORDER") = "05"
    drRow.Item("NAME") = DM.InsTypePB33.NameProviderUPIN
    drRow.Item("CODE") = DM.InsTypePB33.CodeProviderUPIN
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = DM.InsTypePB33.IdCommercial
    drRow.Item("ORDER") = "06"
    drRow.Item("NAME") = DM.InsTypePB33.NameCommercial
    drRow.Item("CODE") = DM.InsTypePB33.CodeCommercial
    dtMain.Rows.Add(drRow)


    drRow = dtMain.NewRow
    drRow.Item("ID") = DM.InsTypePB33.IdStateLicense
    drRow.Item("ORDER") = "07"
    drRow.Item("NAME") = DM.InsTypePB33.NameStateLicense
    drRow.Item("CODE") = DM.InsTypePB33.CodeStateLicense
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = DM.InsTypePB33.IdMedicaid9F
    drRow.Item("ORDER") = "08"
    drRow.Item("NAME") = DM.InsTypePB33.NameMedicaid9F
    drRow.Item("CODE") = DM.InsTypePB33.CodeMedicaid9F
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = DM.InsTypePB33.IdMedicaidZZ
    drRow.Item("ORDER") = "09"
    drRow.Item("NAME") = DM.InsTypePB33.NameMedicaidZZ
    drRow.Item("CODE") = DM.InsTypePB33.CodeMedicaidZZ
    dtMain.Rows.Add(drRow)

    LoadData = New DataView(dtMain)
  End Function

End Class


''' <summary>
''' Marital status combo over DM.Marital, showing one NAME column sorted alphabetically.
''' </summary>
Public Class spCmbMaritalStatus
  Inherits bsCombo

  Public Sub New()
  End Sub

  Protected Overrides Sub Initialize()
    Me.Name = "CmMaritalStatus"
    Width = 50
    MyBase.DropDownWidth = 170
    MyBase.MaxLength = 20
    FirstColumnWidth = 20

    MyBase.DropDownStyle = ComboBoxStyle.DropDownList

    cIdColumn = "ID"
    cCodeColumn = "NAME"
    ' No name role is set, so only NAME appears, in the code role.
    cNameColumn = ""

    cSort = "[NAME]"

    AllowAddItem = False
    AllowAllProviders = False
    AllowDefaultItem = False
    AllowEmptyValue = True
  End Sub

  Protected Overrides Function LoadData() As DataView
    LoadData = DM.Marital.GetDataView
  End Function

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength() As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth() As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property
End Class


''' <summary>
''' Medicare combo over DM.Medicare, showing CODE in the box and RECEIVER in the drop-down, and
''' reloading when that dataset changes.
''' </summary>
Public Class spCmbMedicare
  Inherits bsCombo

  Public Sub New()
  End Sub

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength() As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth() As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property

  Protected Overrides Sub Initialize()
    Me.Name = "CmMedicare"
    Width = 50
    MyBase.DropDownWidth = 260
    MyBase.MaxLength = 5
    FirstColumnWidth = 50

    MyBase.DropDownStyle = ComboBoxStyle.DropDownList

    cIdColumn = "ID"
    cCodeColumn = "CODE"
    cNameColumn = "RECEIVER"
    cSort = "[CODE]"

    ' Attached only when DM exists; spCmbMedicare_Disposed removes it under the same check.
    If Not DM Is Nothing Then
      AddHandler DM.Medicare.DataChanged, AddressOf Me.MedicareChanged
    End If


    ' AllowAddItem is on, but this class doesn't override OnAddItemSelected, so the base handles
    ' that item.
    AllowAddItem = True
    AllowAllProviders = False
    AllowDefaultItem = False
    AllowEmptyValue = True
  End Sub

  Protected Overrides Function LoadData() As DataView
    LoadData = DM.Medicare.GetDataView
  End Function

  ''' <summary>
  ''' Reloads the whole list on any change, whatever the type and rowid.
  ''' </summary>
  Public Sub MedicareChanged(type As bsDbfDataset.DataChangeType, rowid As Integer)
    ReloadData()
  End Sub

  Private Sub spCmbMedicare_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
    If Not DM Is Nothing Then
      RemoveHandler DM.Medicare.DataChanged, AddressOf Me.MedicareChanged
    End If
  End Sub

End Class

''' <summary>
''' Combo with nine fixed Medicare reason codes kept in a fixed order.
''' </summary>
Public Class spCmbMedicareReasonCodes
  Inherits bsCombo

  Public Sub New()
  End Sub

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength() As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth() As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property


  Protected Overrides Sub Initialize()

    Me.Name = "CmMedicareReasonCodes"
    Me.Width = 80
    MyBase.DropDownWidth = 180
    MyBase.MaxLength = 2
    Me.FirstColumnWidth = 20

    MyBase.DropDownStyle = ComboBoxStyle.DropDownList
    cIdColumn = "ID"
    cCodeColumn = "CODE"
    cNameColumn = "NAME"
    cSort = "[ORDER]"

    AllowAddItem = False
    AllowAllProviders = False
    AllowDefaultItem = False
    AllowEmptyValue = True

  End Sub


  ''' <summary>
  ''' Builds the rows in code; each row's ID comes from a Main constant, while CODE and NAME are
  ''' literal text.
  ''' </summary>
  Protected Overrides Function LoadData() As DataView
    Dim dtMain As DataTable
    Dim drRow As DataRow

    dtMain = New DataTable
    dtMain.Columns.Add("ID")
    dtMain.Columns.Add("ORDER")
    dtMain.Columns.Add("CODE")
    dtMain.Columns.Add("NAME")


    drRow = dtMain.NewRow
    drRow.Item("ID") = Main.C_ID_MEDICARE_REASON_CODE_12
    ' ORDER runs "1" to "9", one digit each, so text sorting keeps this row order.
    drRow.Item("ORDER") = "1"
    drRow.Item("CODE") = "12"
    drRow.Item("NAME") = "Working Aged"
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = Main.C_ID_MEDICARE_REASON_CODE_13
    drRow.Item("ORDER") = "2"
    drRow.Item("CODE") = "13"
    drRow.Item("NAME") = "ESRD"
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = Main.C_ID_MEDICARE_REASON_CODE_14
    drRow.Item("ORDER") = "3"
    drRow.Item("CODE") = "14"
    drRow.Item("NAME") = "No Fault"
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = Main.C_ID_MEDICARE_REASON_CODE_15
    drRow.Item("ORDER") = "4"
    drRow.Item("CODE") = "15"
    drRow.Item("NAME") = "Workers Compensation"
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = Main.C_ID_MEDICARE_REASON_CODE_16
    drRow.Item("ORDER") = "5"
    drRow.Item("CODE") = "16"
    drRow.Item("NAME") = "PHS or Federal Agency"
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = Main.C_ID_MEDICARE_REASON_CODE_41
    drRow.Item("ORDER") = "6"
    drRow.Item("CODE") = "41"
    drRow.Item("NAME") = "Black Lung"
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = Main.C_ID_MEDICARE_REASON_CODE_42
    drRow.Item("ORDER") = "7"
    drRow.Item("CODE") = "42"
    drRow.Item("NAME") = "Veterans Administration"
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = Main.C_ID_MEDICARE_REASON_CODE_43
    drRow.Item("ORDER") = "8"
    drRow.Item("CODE") = "43"
    drRow.Item("NAME") = "Disabled"
    dtMain.Rows.Add(drRow)

    drRow = dtMain.NewRow
    drRow.Item("ID") = Main.C_ID_MEDICARE_REASON_CODE_47
    drRow.Item("ORDER") = "9"
    drRow.Item("CODE") = "47"
    drRow.Item("NAME") = "Liability"
    dtMain.Rows.Add(drRow)

    ' AllowNew = False stops new rows from being added through this view, so the list stays at
    ' these nine entries.
    LoadData = New DataView(dtMain) With {.AllowNew = False}
  End Function

End Class


''' <summary>
''' Modifier combo over DM.Modifier that can add a modifier through FrModifierEdit and reloads
''' itself on dataset changes.
''' </summary>
Public Class spCmbModifier
  Inherits bsCombo

  Public Sub New()
  End Sub

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength() As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth() As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property


  ''' <summary>
  ''' DropDownStyle isn't set here, unlike most combos in this file, so whatever style the base
  ''' gives is kept and typing may be allowed, up to 4 characters.
  ''' </summary>
  Protected Overrides Sub Initialize()
    Me.Name = "CmModifier"
    Width = 50
    MyBase.DropDownWidth = 200
    MyBase.MaxLength = 4
    FirstColumnWidth = 50
    AllowEmptyValue = True

    cIdColumn = "ID"
    cCodeColumn = "CODE"
    cNameColumn = "NAME"
    cSort = "[CODE]"

    ' Paired with the RemoveHandler in spCmbModifier_Disposed; both are skipped when DM is
    ' Nothing.
    If Not DM Is Nothing Then
      AddHandler DM.Modifier.DataChanged, AddressOf Me.ModifierChanged
    End If

    AllowAddItem = True
    AllowAllProviders = False
    AllowDefaultItem = False
    AllowEmptyValue = True
  End Sub

  Protected Overrides Function LoadData() As DataView
    LoadData = DM.Modifier.GetDataView
  End Function

  Public Sub ModifierChanged(type As bsDbfDataset.DataChangeType, rowid As Integer)
    Call ReloadData()
  End Sub

  Private Sub spCmbModifier_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
    If Not DM Is Nothing Then
      RemoveHandler DM.Modifier.DataChanged, AddressOf Me.ModifierChanged
    End If
  End Sub

  ''' <summary>
  ''' Shows the modifier editor modally; on OK it reads the new id and triggers a refresh, and on
  ''' cancel it returns -1.
  ''' </summary>
  Protected Overrides Function OnAddItemSelected() As Integer
    Dim frEdit As New FrModifierEdit(0)
    Dim nID As Integer
    If frEdit.ShowDialog = DialogResult.OK Then
      nID = frEdit.GetModifierID
      ' Checks the parent, then the grandparent, for an FrInsuranceOptions, then the parent for a
      ' CtlServiceLine, and calls that host's RefreshDataModifier; only with none of these does
      ' this combo call its own ReloadData.
      If TypeOf Parent Is FrInsuranceOptions Then
        CType(Parent, FrInsuranceOptions).RefreshDataModifier()
      ElseIf TypeOf Parent.Parent Is FrInsuranceOptions Then
        CType(Parent.Parent, FrInsuranceOptions).RefreshDataModifier()
      ElseIf TypeOf Parent Is CtlServiceLine Then
        CType(Parent, CtlServiceLine).RefreshDataModifier()
      Else
        ReloadData()
      End If

    Else
      nID = -1
    End If

    ' The modal form is disposed by hand, because closing it doesn't dispose it.
    frEdit.Dispose()
    frEdit = Nothing

    Return nID
  End Function

End Class


''' <summary>
''' Condition-code combo filled from an arNatCondCodes collection, kept in collection order.
''' </summary>
Public Class spCmbNatCondCodes
  Inherits bsCombo

  Public Sub New()
  End Sub

  Protected Overrides Sub Initialize()
    Me.Name = "CmNatCondCodes"
    Width = 80
    MyBase.DropDownWidth = 150
    MyBase.MaxLength = 2
    FirstColumnWidth = 20

    MyBase.DropDownStyle = ComboBoxStyle.DropDownList
    cIdColumn = "ID"
    cCodeColumn = "CODE"
    cNameColumn = "NAME"
    cSort = "[ORDER]"

    AllowAddItem = False
    AllowAllProviders = False
    AllowDefaultItem = False
    AllowEmptyValue = True
  End Sub

  Protected Overrides Function LoadData() As DataView
    Dim dtMain As DataTable
    Dim drRow As DataRow
    ' A new collection is created on each load and cleared at the end, so no list state is kept
    ' between reloads.
    Dim ar As New arNatCondCodes
    Dim n As Integer


    dtMain = New DataTable
    dtMain.Columns.Add("ID")
    dtMain.Columns.Add("ORDER")
    dtMain.Columns.Add("NAME")
    dtMain.Columns.Add("CODE")

    For n = 0 To ar.Count - 1
      drRow = dtMain.NewRow
      drRow.Item("ID") = ar(n).Id
      ' The loop index becomes ORDER, which is what the [ORDER] sort uses to keep the collection's
      ' sequence.
      drRow.Item("ORDER") = n.ToString("05")
      drRow.Item("NAME") = ar(n).Name
      drRow.Item("CODE") = ar(n).Code
      dtMain.Rows.Add(drRow)
    Next

    LoadData = New DataView(dtMain)

    ' Clearing the collection after the view is built leaves the rows in place, because dtMain's
    ' rows already hold the values.
    ar.Clear()
    ar = Nothing
  End Function

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength() As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth() As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property
End Class


''' <summary>
''' NDC qualifier combo read from the NDCQUALS table, where a new qualifier can be added by typing
''' it in.
''' </summary>
Public Class spCmbNdcQualifiers
  Inherits bsCombo

  Public Sub New()
  End Sub

  Protected Overrides Sub Initialize()
    Me.Name = "CmNdcQualifiers"
    Me.Width = 50
    MyBase.DropDownWidth = 150
    MyBase.MaxLength = 20
    Me.FirstColumnWidth = 20

    MyBase.DropDownStyle = ComboBoxStyle.DropDownList
    cIdColumn = "ID"
    cCodeColumn = "NAME"
    cNameColumn = ""
    cSort = "[NAME]"


    AllowAddItem = True
    AllowAllProviders = False
    AllowDefaultItem = False
    AllowEmptyValue = True

  End Sub


  Protected Overrides Function LoadData() As DataView
    ' Runs a fresh query on each load, so ReloadData picks up rows inserted by OnAddItemSelected.
    LoadData = DM.GetData("SELECT * FROM NDCQUALS")
  End Function

  ''' <summary>
  ''' Asks for a qualifier name; an existing name returns its id, a new name is inserted under a new
  ''' id, and a blank or cancelled entry returns -1.
  ''' </summary>
  Protected Overrides Function OnAddItemSelected() As Integer
    Dim sNewNdcName As String = ""
    Dim nNewId As Integer

    ' InputBox returns an empty string on Cancel, so Cancel and blank input both go to the -1
    ' branch.
    sNewNdcName = InputBox("Enter NDC Qualifier : (4 Characters Max) ", C_MED)
    If sNewNdcName.Trim <> "" Then
      nNewId = IsExist(sNewNdcName)
      ' IsExist returns 0 when no row matches, so only a name not already present leads to an
      ' insert.
      If nNewId <= 0 Then

        nNewId = PK.GetNewId
        ' The positional VALUES list puts the id first and the name second, so it relies on
        ' NDCQUALS having exactly those two columns in that order; the name is stored in upper
        ' case.
        DM.Execute(String.Format("INSERT INTO NDCQUALS VALUES ({0},'{1}')", nNewId, SqlText(sNewNdcName.ToUpper)))

      End If

      ' Runs in both the insert and the existing-name cases, so the returned id is in the reloaded
      ' list either way.
      ReloadData()
      OnAddItemSelected = nNewId
    Else
      OnAddItemSelected = -1
    End If
  End Function


  ''' <summary>
  ''' Returns the ID of the first NDCQUALS row whose trimmed, upper-cased NAME equals the trimmed,
  ''' upper-cased input, or 0 when the query returns nothing.
  ''' </summary>
  Private Function IsExist(ByVal NdcName As String) As Integer
    Dim dv As DataView

    ' Both sides are trimmed and upper-cased, so an input of " ab " matches a stored "AB".
    dv = DM.GetData(String.Format("SELECT * FROM NDCQUALS WHERE trim(upper(NAME)) = '{0}'", SqlText(NdcName.Trim.ToUpper)))
    If dv Is Nothing OrElse dv.Count = 0 Then
      IsExist = 0
    Else
      IsExist = dv(0).Item("ID")
    End If
  End Function

  ''' <summary>
  ''' Doubles single quotes and backslashes before a value is put inside a quoted SQL literal, so
  ''' O'K becomes O''K.
  ''' </summary>
  Private Shared Function SqlText(ByVal sValue As String) As String
    Return sValue.Replace("\", "\\").Replace("'", "''")
  End Function


  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength() As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth() As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property
End Class


''' <summary>
''' Occurrence code combo over DM.Occur, with typed input up to 4 characters and no add item.
''' </summary>
Public Class spCmbOccurCodes
  Inherits bsCombo

  Public Sub New()
  End Sub

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength() As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property

  <System.ComponentModel.Browsable(True)>
  <ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth() As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property


  Protected Overrides Sub Initialize()
    Me.Name = "CmOccurCodes"
    Width = 50
    MyBase.DropDownWidth = 200
    MyBase.MaxLength = 4
    FirstColumnWidth = 50
    AllowEmptyValue = True

    cIdColumn = "ID"
    cCodeColumn = "CODE"
    cNameColumn = "NAME"
    ' Sorts by CODE, then by NAME among rows that share a code; no brackets are needed because
    ' neither column name has spaces.
    cSort = "CODE, NAME"

    AllowAddItem = False
    AllowAllProviders = False
    AllowDefaultItem = False
    AllowEmptyValue = True
  End Sub

  ''' <summary>
  ''' Returns DM.Occur's view directly; no DataChanged handler is attached, so this list isn't
  ''' reloaded when that data changes.
  ''' </summary>
  Protected Overrides Function LoadData() As DataView
    LoadData = DM.Occur.GetDataView
  End Function

End Class
