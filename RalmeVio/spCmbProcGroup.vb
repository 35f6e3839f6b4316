' Lists procedure groups from Main.DM.ProcGroup.GetDataView and keeps the list current. Initialize
' subscribes to the ProcGroup DataChanged event, each change reloads the list, and Dispose
' unsubscribes. The add item opens a group edit form and, on OK, reloads and returns the new group
' id.
Imports System.ComponentModel

Public Class spCmbProcGroup
    Inherits bsCombo

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            DropDownStyle = MyBase.DropDownStyle
        End Get
    End Property

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property MaxLength As Int32
        Get
            MaxLength = MyBase.MaxLength
        End Get
    End Property

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownWidth As Int32
        Get
            DropDownWidth = MyBase.DropDownWidth
        End Get
    End Property

    Protected Overrides Sub Initialize()
        Name = ""
        Width = 60
        MyBase.DropDownWidth = 320
        MyBase.MaxLength = 5
        FirstColumnWidth = 60

        MyBase.DropDownStyle = [ComboBoxStyle].DropDownList
        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        cSort = "[CODE]"

        nLastSelectedID = UserData.TYPE.LASTSELECTED_PROCGROUP
        ' Subscription is skipped when Main.DM is Nothing, and Dispose tests the same condition so
        ' adding and removing the handler stay paired.
        If Not Main.DM Is Nothing Then
            AddHandler Main.DM.ProcGroup.DataChanged, AddressOf ProcGroupChanged
        End If

        AllowAddItem = True
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True

        AllProvidersString = "All Groups"

    End Sub

    Protected Overrides Function LoadData() As DataView
        LoadData = Main.DM.ProcGroup.GetDataView
    End Function

    ''' <summary>
    ''' Change type and row id are ignored; any change reloads the whole list.
    ''' </summary>
    Public Sub ProcGroupChanged(type As ProcGroups.DataChangeType, rowid As Integer)
        ReloadData()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Without this, the ProcGroup event would keep a reference to the disposed control and
        ' keep calling ReloadData on it.
        If disposing AndAlso Not Main.DM Is Nothing Then
            RemoveHandler Main.DM.ProcGroup.DataChanged, AddressOf ProcGroupChanged
        End If
        MyBase.Dispose(disposing)
    End Sub

    Protected Overrides Function OnAddItemSelected() As Integer
        ' Cancel returns -1 and skips the reload; the form is disposed on both paths.
        Dim frEdit As New FrPatGroupEdit(0, 6)
        If frEdit.ShowDialog = Windows.Forms.DialogResult.OK Then
            OnAddItemSelected = frEdit.GetGroupId
            ReloadData()
        Else
            OnAddItemSelected = -1
        End If
        frEdit.Dispose()
    End Function

End Class
