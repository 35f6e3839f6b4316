''' <summary>
''' Shows the entries of Main.DM.DiagGroup and keeps them current. Initialize attaches
''' DiagGroupChanged to the DataChanged event of that shared table, and each event calls ReloadData.
''' The Dispose override removes the handler so the table no longer holds this control. The add-item
''' entry opens FrPatGroupEdit and, on OK, reloads and returns the ID the form reports.
''' </summary>
Public Class spCmbDiagGroup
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
        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        cSort = "[CODE]"
        nLastSelectedID = UserData.TYPE.LASTSELECTED_DIAGGROUP

        ' DM -> Diag Group Observer
        If Main.DM IsNot Nothing Then AddHandler Main.DM.DiagGroup.DataChanged, AddressOf DiagGroupChanged
        AllowAddItem = True
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
        AllProvidersString = "All Groups"
    End Sub ' Initialize

    ' Redefine the DataView row Obtaining MUST contain frows field list 
    Protected Overrides Function LoadData() As DataView
        ' Unlike Initialize, this reads Main.DM without a Nothing check, so the data manager must
        ' exist whenever data is loaded.
        Return Main.DM.DiagGroup.GetDataView
    End Function        ' LoadData

    ''' <summary>
    ''' Reloads the whole list on every change; the change type and row ID are ignored.
    ''' </summary>
    Public Sub DiagGroupChanged(ByVal type As DiagGroups.DataChangeType, ByVal rowid As Integer)
        ReloadData()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Detaches only on a disposing call, behind the same Main.DM check used when attaching,
        ' and before the base cleanup runs.
        If disposing AndAlso Main.DM IsNot Nothing Then RemoveHandler Main.DM.DiagGroup.DataChanged, AddressOf DiagGroupChanged
        MyBase.Dispose(disposing)
    End Sub

    Protected Overrides Function OnAddItemSelected() As Integer

        Dim frm As New FrPatGroupEdit(0, 5)
        Dim rc As Integer

        ' On OK, ReloadData runs before the ID is returned, so the new group is already in the
        ' list. Cancel gives -1. The form is disposed on both paths because ShowDialog does not
        ' dispose a modal form.
        If frm.ShowDialog() = DialogResult.OK Then
            rc = frm.GetGroupId()
            ReloadData()
        Else
            rc = -1
        End If
        frm.Dispose()

        Return rc
    End Function


End Class
