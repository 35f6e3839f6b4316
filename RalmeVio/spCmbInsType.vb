''' <summary>
''' Lists the InsType rows of Main.DM, identified by ID, using NAME as the code column and sorting
''' by NAME. AllowEmptyValue is shadowed read-only like the three style properties, and Initialize
''' sets it False through MyBase, so outside code cannot turn empty values back on through this
''' type.
''' </summary>
Public Class spCmbInsType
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
    Public Shadows ReadOnly Property AllowEmptyValue() As Boolean
        Get
            AllowEmptyValue = MyBase.AllowEmptyValue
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
        Name = "CmInsType"
        Width = 50
        MyBase.DropDownWidth = 170
        MyBase.MaxLength = 20
        FirstColumnWidth = 20
        ' MyBase is required here because the shadowed AllowEmptyValue has no setter. Unlike most
        ' of the other combos, this class never sets AllowAddItem, AllowAllProviders or
        ' AllowDefaultItem, so those keep whatever values the base gives them.
        MyBase.AllowEmptyValue = False
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList
        cIdColumn = "ID"                    ' The column contains ID
        cCodeColumn = "NAME"                ' The column contains CODE. Used for sorting, if any.
        cNameColumn = ""                    ' The column contains NAME. Used for sorting, if any.
        cSort = "[NAME]"                    ' The sorting order, if any
    End Sub ' Initialize

    Protected Overrides Function LoadData() As DataView
        ' Needs Main.DM to be set. The view must include ID and NAME to match the column and sort
        ' settings in Initialize.
        Return Main.DM.InsType.GetDataView
    End Function        ' LoadData

End Class
