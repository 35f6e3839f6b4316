' Shows procedure codes from Main.DM.ProcCode.GetDataView with an 80 wide box, a 600 wide
' drop-down and CODE as the sort. Initialize leaves the drop-down style as the base has it.
' AllowEmptyValue is republished as a read-only shadow alongside style, length and drop-down
' width.
Imports System.ComponentModel

Public Class spCmbProcCode
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Name = "CmProcCode"
        Width = 80
        MyBase.DropDownWidth = 600
        MyBase.MaxLength = 8
        FirstColumnWidth = 70
        ' Written through MyBase because inside this class AllowEmptyValue names the read-only
        ' shadow below, which cannot be assigned.
        MyBase.AllowEmptyValue = True

        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        cSort = "[CODE]"

    End Sub

    Protected Overrides Function LoadData() As DataView
        LoadData = Main.DM.ProcCode.GetDataView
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
