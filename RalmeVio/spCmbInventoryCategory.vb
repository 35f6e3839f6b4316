' Drop-down of inventory categories taken from the data layer, with an add action that opens a
' category editor. OnAddItemSelected shows the editor modally and, when a category is saved,
' reloads the list before returning the new ID. Shadowed read-only properties guard the Initialize
' settings.
Imports System.Data

Public Class spCmbInventoryCategory
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Name = "CmInventoryCategory"
        Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 2
        FirstColumnWidth = 40
        MyBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cIdColumn = "ID"
        cCodeColumn = "NAME"
        cNameColumn = ""
        AllowAddItem = True
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub

    Protected Overrides Function LoadData() As DataView
        Return DM.InventoryCategory.GetDataView()
    End Function

    Protected Overrides Function OnAddItemSelected() As Integer
        Dim fr As FrInventoryCategoryEdit
        Dim fid As Integer
        ' The editor is opened with 0 as its argument; the saved category's ID is read back from
        ' the form once it closes.
        fr = New FrInventoryCategoryEdit(0)
        If fr.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            fid = fr.GetCategoryId()
            ' The reload comes before the return, so the new ID is already in the list when the
            ' caller receives it.
            ReloadData()
        Else
            ' Cancel or any other non-OK result yields -1 and leaves the list as it was.
            fid = -1
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is freed here after
        ' its ID has been read.
        fr.Dispose()
        Return fid
    End Function

    < _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.DesignerSerializationVisibility( _
            System.ComponentModel.DesignerSerializationVisibility.Hidden _
        ) _
    > _
    Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property

    < _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.DesignerSerializationVisibility( _
            System.ComponentModel.DesignerSerializationVisibility.Hidden _
        ) _
    > _
    Public Shadows ReadOnly Property MaxLength() As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    < _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.DesignerSerializationVisibility( _
            System.ComponentModel.DesignerSerializationVisibility.Hidden _
        ) _
    > _
    Public Shadows ReadOnly Property DropDownWidth() As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property

End Class
