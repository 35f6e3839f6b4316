' Fills a combo from Main.DM.ServPl.GetDataView with ID, CODE and NAME mapped, CODE as the sort, a
' two-character length and a 300 wide drop-down. Initialize leaves the drop-down style as the base
' has it. Style, length, empty-value permission and drop-down width are readable only through the
' shadows, and ServPlName hands back the base _Desc field.
Imports System.ComponentModel

Public Class spCmbServPl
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

    ''' <summary>
    ''' Returns _Desc as the base holds it when called; this class never writes it.
    ''' </summary>
    Public ReadOnly Property ServPlName As String
        Get
            ServPlName = _Desc
        End Get
    End Property

    Protected Overrides Sub Initialize()
        Name = "CmServPl"
        Width = 50
        MyBase.DropDownWidth = 300
        MyBase.MaxLength = 2
        FirstColumnWidth = 20
        ' MyBase is needed because the shadowing AllowEmptyValue above has no setter.
        MyBase.AllowEmptyValue = True

        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        cSort = "[CODE]"

    End Sub

    Protected Overrides Function LoadData() As DataView
        LoadData = Main.DM.ServPl.GetDataView
    End Function

End Class
