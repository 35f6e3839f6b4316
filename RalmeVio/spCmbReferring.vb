' Lists referring physicians, the PHYS rows with PROVREF set, as "LASTNAME,FIRSTNAME" with no
' space after the comma, ordered by CODE. Initialize subscribes to the Phys DataChanged event,
' each change reloads the list, and Dispose unsubscribes. The add item opens the referring
' physician form and returns its new id, or -1 on cancel.
Imports System.ComponentModel

Public Class spCmbReferring
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Name = "spCmbReferring"
        Width = 50
        MyBase.DropDownWidth = 180
        MyBase.MaxLength = 18
        FirstColumnWidth = 60
        AllowEmptyValue = False

        MyBase.DropDownStyle = [ComboBoxStyle].DropDownList
        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"

        cSort = "[CODE]"
        ' Skipped when Main.DM is Nothing; Dispose tests the same condition so the add and the
        ' remove stay paired.
        If Not Main.DM Is Nothing Then
            AddHandler Main.DM.Phys.DataChanged, AddressOf PhysChanged
        End If

        AllowAddItem = True
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True


    End Sub

    Protected Overrides Function LoadData() As DataView
        LoadData = Main.DM.GetData("select ID, CODE, CONCAT(trim(LASTNAME), ',' , trim(FIRSTNAME)) as NAME from PHYS where PROVREF order by CODE")

    End Function

    ''' <summary>
    ''' Change type and row id are not used, so any PHYS change, not only one to a referring row,
    ''' reloads the list.
    ''' </summary>
    Public Sub PhysChanged(type As bsDbfDataset.DataChangeType, rowid As Integer)
        ReloadData()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Removing the handler stops the Phys event from holding and reloading this control after
        ' it is disposed.
        If disposing AndAlso Not Main.DM Is Nothing Then
            RemoveHandler Main.DM.Phys.DataChanged, AddressOf PhysChanged
        End If
        MyBase.Dispose(disposing)
    End Sub

    Protected Overrides Function OnAddItemSelected() As Integer
        Dim frPhysRefEdit As FrPhysRefEdit = New FrPhysRefEdit(0)
        ' On OK the id is read from the form and the list reloaded before the form is disposed;
        ' the form is disposed on both paths.
        If frPhysRefEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
            OnAddItemSelected = frPhysRefEdit.GetPhysID
            ReloadData()
        Else
            OnAddItemSelected = -1
        End If
        frPhysRefEdit.Dispose()
        frPhysRefEdit = Nothing
    End Function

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

End Class
