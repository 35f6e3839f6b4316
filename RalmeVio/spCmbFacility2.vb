''' <summary>
''' Loads the same Main.DM.Facility view as spCmbFacility but is set up differently: it has an "All
''' Facilities" option, does not allow empty values and has no add-item entry. It reloads on every
''' DataChanged event of the facility table. The handler is attached in Initialize and removed in
''' the Dispose override, both only when Main.DM exists.
''' </summary>
Public Class spCmbFacility2
    Inherits bsCombo

#Region " Required old code "

    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
        Get
            DropDownStyle = MyBase.DropDownStyle
        End Get
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property MaxLength() As Integer
        Get
            MaxLength = MyBase.MaxLength
        End Get
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownWidth() As Integer
        Get
            DropDownWidth = MyBase.DropDownWidth
        End Get
    End Property

#End Region

    Protected Overrides Sub Initialize()
        Name = ""
        Width = 60
        MyBase.DropDownWidth = 320
        MyBase.MaxLength = 5
        FirstColumnWidth = 60
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList
        cIdColumn = "ID"                                                                                    ' The column contains ID
        cCodeColumn = "CODE"                                                                                ' The column contains CODE. Used for sorting, if any.
        cNameColumn = "FACILITY"                                                                            ' The column contains NAME. Used for sorting, if any.
        cSort = "[CODE]"                                                                                    ' The sorting order, if any
        ' Set unconditionally, unlike spCmbFacility, which sets it only when AllowDefaultItem is
        ' already true at that point.
        nLastSelectedID = UserData.TYPE.LASTSELECTED_FACILITY
        ' DM -> Facility Observer
        If Main.DM IsNot Nothing Then AddHandler Main.DM.Facility.DataChanged, AddressOf FacilityChanged
        AllowAddItem = False
        ' The all-providers option is turned on here, and AllProvidersString below gives it the
        ' text "All Facilities".
        AllowAllProviders = True
        AllowDefaultItem = False
        AllowEmptyValue = False
        AllProvidersString = "All Facilities"
    End Sub ' Initialize

    ' Redefine the DataView row Obtaining MUST contain fields list 
    Protected Overrides Function LoadData() As DataView
        Return Main.DM.Facility.GetDataView
    End Function        ' LoadData

    ''' <summary>
    ''' Reloads the full list whatever the change type or row ID.
    ''' </summary>
    Public Sub FacilityChanged(ByVal type As bsDbfDataset.DataChangeType, ByVal rowid As Integer)
        ReloadData()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Runs only on a disposing call and uses the same Main.DM check as the AddHandler, so a
        ' control created without a data manager skips both steps.
        If disposing AndAlso Main.DM IsNot Nothing Then RemoveHandler Main.DM.Facility.DataChanged, AddressOf FacilityChanged
        MyBase.Dispose(disposing)
    End Sub

End Class
