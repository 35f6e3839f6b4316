' Lists entries from Main.DM.PatIns.GetDataView in a drop-down-list combo sorted on NAME. ID is
' the id column, NAME serves as the code column, and no name column is mapped. Style, length,
' empty-value permission and drop-down width can be read from outside only through the shadows
' below.
Imports System.ComponentModel

Public Class spCmbReleation
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Name = "CmReleation"
        Width = 50
        MyBase.DropDownWidth = 170
        MyBase.MaxLength = 20
        FirstColumnWidth = 20
        ' Written through MyBase because inside this class AllowEmptyValue names the read-only
        ' shadow.
        MyBase.AllowEmptyValue = False

        MyBase.DropDownStyle = [ComboBoxStyle].DropDownList
        cIdColumn = "ID"
        cCodeColumn = "NAME"
        ' With NAME already used as the code column and cNameColumn blank, only one text column is
        ' mapped.
        cNameColumn = ""

        cSort = "[NAME]"

    End Sub

    Protected Overrides Function LoadData() As DataView
        LoadData = Main.DM.PatIns.GetDataView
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
    Public Shadows ReadOnly Property AllowEmptyValue As Boolean
        Get
            AllowEmptyValue = MyBase.AllowEmptyValue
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
