' Defines drop-down pickers on top of bsCombo, one per lookup list, which differ only in their
' settings and data source. Each Initialize override sets the name, sizes, column mapping, sort
' and Allow flags. Each LoadData override returns the rows as a DataView. Classes with
' AllowAddItem True override OnAddItemSelected to open an edit form, returning the new id or -1.
' DropDownStyle, MaxLength and DropDownWidth are redeclared as read-only Shadows so that the
' derived types cannot change the values fixed in Initialize.
Imports System.ComponentModel
Public Class spCmbAdmissionCodes : Inherits bsCombo
  Public Sub New()
  End Sub
  ''' <summary>
  ''' The three shadowed settings are written through MyBase, because the Shadows properties below
  ''' have no setter. DropDownList limits input to listed entries.
  ''' </summary>
  Protected Overrides Sub Initialize()
    Name = "CmAdmissionCodes"
    Width = 50
    MyBase.DropDownWidth = 150
    MyBase.MaxLength = 20
    FirstColumnWidth = 20
    MyBase.DropDownStyle = ComboBoxStyle.DropDownList
    cIdColumn = "ID"
    cCodeColumn = "CODE"
    cNameColumn = "NAME"
    cSort = "[CODE]"
    AllowAddItem = False
    AllowAllProviders = False
    AllowDefaultItem = False
    AllowEmptyValue = True
  End Sub

  Protected Overrides Function LoadData() As DataView
    Return DM.AdmCodes.GetDataView
  End Function

  ''' <summary>
  ''' Shadows hides the base setter only for code that uses this class. A bsCombo or ComboBox
  ''' reference still reaches it. Hidden keeps the designer from writing a value, which this
  ''' read-only property could not accept anyway.
  ''' </summary>
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle As ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property
End Class
Public Class spCmbAdmissionHR : Inherits bsCombo
  Public Sub New()
  End Sub
  Protected Overrides Sub Initialize()
    Name = "CmAdmissionHR"
    Width = 50
    MyBase.DropDownWidth = 150
    MyBase.MaxLength = 20
    FirstColumnWidth = 20
    MyBase.DropDownStyle = ComboBoxStyle.DropDownList
    cIdColumn = "ID"
    ' NAME serves as the code column and the name column is empty, so this list shows and sorts by
    ' NAME alone.
    cCodeColumn = "NAME"
    cNameColumn = ""
    cSort = "[NAME]"
    AllowAddItem = False
    AllowAllProviders = False
    AllowDefaultItem = False
    AllowEmptyValue = True
  End Sub

  Protected Overrides Function LoadData() As DataView
    Return DM.AdmHR.GetDataView
  End Function

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle As ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property
End Class

Public Class spCmbAdmissionTypes : Inherits bsCombo
  Public Sub New()
  End Sub
  Protected Overrides Sub Initialize()
    Name = "CmAdmissionTypes"
    Width = 50
    MyBase.DropDownWidth = 150
    MyBase.MaxLength = 20
    FirstColumnWidth = 20
    MyBase.DropDownStyle = ComboBoxStyle.DropDownList
    cIdColumn = "ID"
    cCodeColumn = "CODE"
    cNameColumn = "NAME"
    cSort = "[CODE]"
    AllowAddItem = True
    AllowAllProviders = False
    AllowDefaultItem = False
    AllowEmptyValue = True
  End Sub

  Protected Overrides Function LoadData() As DataView
    Return DM.AdmTypes.GetDataView
  End Function

  ''' <summary>
  ''' On OK it reloads the list so that the new row is present, then returns its id. Otherwise it
  ''' returns -1. The form is disposed here because a form shown with ShowDialog is not disposed
  ''' when it closes.
  ''' </summary>
  Protected Overrides Function OnAddItemSelected() As Integer
    Dim fr As New FrAdmTypesEdit(0)
    Dim iTipIDD As Integer
    If fr.ShowDialog = DialogResult.OK Then
      iTipIDD = fr.GetAdmTypeId
      ReloadData()
    Else
      iTipIDD = -1
    End If
    fr.Dispose()
    Return iTipIDD
  End Function

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle As ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property
End Class

Public Class spCmbAmbAddress : Inherits bsCombo
  Public IdPatient As Int32 = 0
  Public Sub New()
  End Sub
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle As ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property

  Protected Overrides Sub Initialize()
    Name = "CmAmbAddress"
    Width = 50 
    MyBase.DropDownWidth = 260
    MyBase.MaxLength = 5
    FirstColumnWidth = 50
    MyBase.DropDownStyle = ComboBoxStyle.DropDownList
    cIdColumn = "ID"
    cCodeColumn = "NAME"
    cNameColumn = ""
    cSort = "[ID]"
    ' Subscribes only when DM exists, and any change to the address table reloads this list.
    ' Dispose removes the same handler.
    If DM IsNot Nothing Then AddHandler DM.AmbTransAddr.DataChanged, AddressOf AmdAddressChanged
    AllowAddItem = True
    AllowAllProviders = False
    AllowDefaultItem = False
    AllowEmptyValue = True
  End Sub

  Protected Overrides Function LoadData() As DataView
    ' Loads the patient's own addresses plus every shared one, so IdPatient must be set before
    ' loading. With IdPatient 0, only rows with IDPATIENT 0 and shared rows match.
    Return DM.GetData("SELECT * FROM AMBTRANSADDR WHERE IDPATIENT = " & IdPatient.ToString & " OR ISSHARED ORDER BY NAME")
  End Function

  ''' <summary>
  ''' The type of change and the row id are ignored; any change reloads the whole list.
  ''' </summary>
  Public Sub AmdAddressChanged(ByVal type As bsDbfDataset.DataChangeType, ByVal rowid As Integer)
    ReloadData()
  End Sub

  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso DM IsNot Nothing Then RemoveHandler DM.AmbTransAddr.DataChanged, AddressOf AmdAddressChanged
    MyBase.Dispose(disposing)
  End Sub

  Protected Overrides Function OnAddItemSelected() As Integer
    Dim fr As New FrAmbAddressEdit(0, IdPatient)
    Dim i As Integer
    If fr.ShowDialog = DialogResult.OK Then
      i = fr.GetId
      ReloadData()
    Else
      i = -1
    End If
    fr.Dispose()
    Return i
  End Function
End Class

Public Class spCmbAmbCondCodes : Inherits bsCombo
  Public Sub New()
  End Sub
  Protected Overrides Sub Initialize()
    Name = "CmAmbCondCodes"
    Width = 80
    MyBase.DropDownWidth = 150
    MyBase.MaxLength = 2
    FirstColumnWidth = 20
    MyBase.DropDownStyle = ComboBoxStyle.DropDownList
    cIdColumn = "ID"
    cCodeColumn = "CODE"
    cNameColumn = "NAME"
    ' ORDER is the zero-padded position built in LoadData, so the list keeps the order of
    ' arAmbCondCodes rather than sorting by code.
    cSort = "[ORDER]"
    AllowAddItem = False
    AllowAllProviders = False
    AllowDefaultItem = False
    AllowEmptyValue = True
  End Sub

  Protected Overrides Function LoadData() As DataView
    ' The table is built in memory from arAmbCondCodes. Columns added without a type are String
    ' columns, which is why ORDER is padded.
    Dim t As DataTable = New DataTable
    Dim r As DataRow
    Dim aAmbConds As arAmbCondCodes = New arAmbCondCodes
    t.Columns.Add("ID")
    t.Columns.Add("ORDER")
    t.Columns.Add("NAME")
    t.Columns.Add("CODE")

    For i As Integer = 0 To aAmbConds.Count - 1
      r = t.NewRow
      r("ID") = aAmbConds.Item(i).Id
      ' Padding to five digits makes text order match numeric order. Position 7 becomes 00007 and
      ' 12 becomes 00012, which sorts after it, whereas an unpadded 12 would sort before 7.
      r("ORDER") = i.ToString("D5")
      r("NAME") = aAmbConds.Item(i).Name
      r("CODE") = aAmbConds.Item(i).Code
      t.Rows.Add(r)
    Next

    Dim nRetVal As DataView = New DataView(t)
    aAmbConds.Clear()
    aAmbConds = Nothing
    Return nRetVal
  End Function

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownStyle As ComboBoxStyle
    Get
      Return MyBase.DropDownStyle
    End Get
  End Property

  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property MaxLength As Integer
    Get
      Return MyBase.MaxLength
    End Get
  End Property
  <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
  Public Shadows ReadOnly Property DropDownWidth As Integer
    Get
      Return MyBase.DropDownWidth
    End Get
  End Property

End Class
