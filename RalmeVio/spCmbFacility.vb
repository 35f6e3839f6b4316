''' <summary>
''' Lists the rows of Main.DM.Facility, using CODE as the code column and FACILITY as the name
''' column, and follows changes to that table. Initialize attaches FacilityChanged to DataChanged,
''' each event calls ReloadData, and the Disposed handler detaches it. The add-item entry opens
''' FrFacilityEdit with Main.C_NEW and returns the ID of the facility it saved, or -1 if it was
''' cancelled.
''' </summary>
Public Class spCmbFacility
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
        Name = "CmFacility"
        Width = 50
        MyBase.DropDownWidth = 260
        MyBase.MaxLength = 5
        FirstColumnWidth = 50
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList
        cIdColumn = "ID"                                                                                    ' The column contains ID
        cCodeColumn = "CODE"                                                                                ' The column contains CODE. Used for sorting, if any.
        cNameColumn = "FACILITY"                                                                            ' The column contains NAME. Used for sorting, if any.
        cSort = "[CODE]"                                                                                    ' The sorting order, if any
        ' Order matters: this reads AllowDefaultItem before the line below sets it False, so it
        ' sees whatever value the property holds at this point. Moving that assignment above this
        ' line would mean nLastSelectedID is never set here.
        If AllowDefaultItem Then nLastSelectedID = UserData.TYPE.LASTSELECTED_FACILITY
        ' DM -> Facility Observer
        If Main.DM IsNot Nothing Then AddHandler Main.DM.Facility.DataChanged, AddressOf FacilityChanged
        AllowAddItem = True
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub ' Initialize

    ' Redefine the DataView row Obtaining MUST contain frows field list 
    Protected Overrides Function LoadData() As DataView
        Return Main.DM.Facility.GetDataView
    End Function        ' LoadData

    ''' <summary>
    ''' Every change, whatever its type or row, reloads the full list.
    ''' </summary>
    Public Sub FacilityChanged(ByVal type As bsDbfDataset.DataChangeType, ByVal rowid As Integer)
        ReloadData()
    End Sub

    Protected Overrides Function OnAddItemSelected() As Integer
        Dim frm As New FrFacilityEdit(Main.C_NEW, 0)
        Dim rc As Integer

        ' On OK, ReloadData runs before the ID is returned, so the new facility is already listed.
        ' The form is disposed on both paths because ShowDialog leaves a modal form undisposed.
        If frm.ShowDialog() = DialogResult.OK Then
            rc = frm.GetFacilityID
            ReloadData()
        Else
            rc = -1
        End If
        frm.Dispose()

        Return rc
    End Function


    ''' <summary>
    ''' Removes the handler in the Disposed event, where spCmbFacility2 uses a Dispose override.
    ''' Either way the shared Facility table stops referencing this control.
    ''' </summary>
    Private Sub spCmbFacility_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If Main.DM IsNot Nothing Then RemoveHandler Main.DM.Facility.DataChanged, AddressOf FacilityChanged
    End Sub
End Class
