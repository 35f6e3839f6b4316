' Drop-down list of bill types sorted by code, with an add-item entry that opens an edit dialog to
' create a new type. OnAddItemSelected shows the dialog and, when a type is saved, reloads the
' list and returns the new type's ID. It returns -1 when the dialog is cancelled.
Imports System.ComponentModel

Public Class spCmbBillType
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Me.Name = "CmBillType"
        Me.Width = 50
        MyBase.DropDownWidth = 200
        MyBase.MaxLength = 50

        Me.FirstColumnWidth = 50
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList


        Me.cIdColumn = "ID"
        Me.cCodeColumn = "CODE"
        Me.cNameColumn = "NAME"

        Me.cSort = "[CODE]"

        ' Turns on the add-item entry that OnAddItemSelected handles.
        Me.AllowAddItem = True
        Me.AllowAllProviders = False
        Me.AllowDefaultItem = False
        Me.AllowEmptyValue = True

        Me.IsShowBoldItems = False

    End Sub


    Protected Overrides Function LoadData() As DataView
        Dim dv As DataView
        dv = DM.BillTypes.GetDataView
        dv.Sort = "[CODE]"

        Return dv
    End Function
    Protected Overrides Function OnAddItemSelected() As Integer
        Dim id As Integer
        Dim frm As New FrBillTypesEdit

        ' Any dialog result other than OK counts as a cancel.
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            id = frm.GetBillTypeId
            ' The list is reloaded before returning, so the new ID is already in the list when the
            ' caller selects it.
            Me.ReloadData()
        Else
            id = -1
        End If
        ' The dialog is disposed on both paths, after its ID has been read.
        frm.Dispose()

        Return id
    End Function
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property


    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property MaxLength As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownWidth As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property


End Class
