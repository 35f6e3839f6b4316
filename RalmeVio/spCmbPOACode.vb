' Sets up a drop-down-list combo over the POACODES table and reads back the selected row's code
' and name. Initialize fixes size, column mapping and flags, LoadData fetches ID, CODE and NAME
' ordered by ID, and GetCode and GetName index the loaded item columns by SelectedIndex. Size,
' length and style are written once through MyBase and republished as read-only shadows.
Imports System.ComponentModel

Public Class spCmbPOACode
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Name = "CmPOACode"
        Width = 50
        MyBase.DropDownWidth = 200
        MyBase.MaxLength = 18
        FirstColumnWidth = 25

        MyBase.DropDownStyle = [ComboBoxStyle].DropDownList
        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"

        ' cSort names ID, the same column the query in LoadData orders by.
        cSort = "[ID]"

        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub

    Protected Overrides Function LoadData() As DataView
        LoadData = Main.DM.GetData("select ID,CODE,NAME from POACODES order by ID")
    End Function

    Public Function GetCode() As String
        ' Index 0 gives an empty string; any other index reads that row's second item column and
        ' trims it, so " A1 " becomes "A1".
        If SelectedIndex = 0 Then
            GetCode = ""
        Else
            GetCode = ItemsCol2(SelectedIndex).ToString.Trim
        End If
    End Function

    Public Function GetName() As String
        If SelectedIndex = 0 Then
            GetName = ""
        Else
            GetName = ItemsCol3(SelectedIndex).ToString.Trim
        End If
    End Function

    ''' <summary>
    ''' Browsable keeps the property in the designer grid and Hidden keeps it out of generated form
    ''' code; because it has no setter, Initialize must write the value through MyBase.
    ''' </summary>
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
