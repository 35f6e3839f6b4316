''' <summary>
''' Offers five fee rate slots with IDs fixed at 1 to 5. Their labels come from the RATE1 to RATE5
''' fields of the first SysInfo row. Each label is trimmed, and if it is blank, or SysInfo has no
''' rows, the slot number is used instead. The list therefore always has five entries, and a slot's
''' ID never depends on its label. NAME serves as the code column and ORDER sets the sort.
''' </summary>
Public Class spCmbFeeRates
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
        Name = "spCmbFeeRates"
        Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 4
        FirstColumnWidth = 10
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList
        cIdColumn = "ID"                    ' The column contains ID
        cCodeColumn = "NAME"                ' The column contains CODE. Used for sorting, if any.
        cNameColumn = ""                    ' The column contains NAME. Used for sorting, if any.
        cSort = "[ORDER]"                   ' The sorting order, if any
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub ' Initialize

    ' Redefine the DataView row Obtaining MUST contain frows field list 
    Protected Overrides Function LoadData() As DataView

        Dim dvTmp As DataView
        Dim r As String

        ' Only Table.Rows(0) of the underlying table is read, so any sort or filter on the SysInfo
        ' view has no effect on which row supplies the labels.
        dvTmp = Main.DM.SysInfo.GetDataView

        Dim dt As New DataTable
        Dim dr As DataRow

        dt.Columns.Add("ID")
        dt.Columns.Add("ORDER")
        dt.Columns.Add("NAME")

        ' Example: if RATE1 holds "  Standard ", the label is "Standard". If it holds only spaces,
        ' or SysInfo has no row, the label is "1". Slots 2 to 5 repeat this pattern with their own
        ' field and fallback digit.
        If dvTmp.Table.Rows.Count > 0 Then r = CType(dvTmp.Table.Rows(0).Item("RATE1"), String).Trim() Else r = ""
        If r.Length = 0 Then r = "1"

        dr = dt.NewRow
        ' The ID is the slot number rather than the label text, so renaming a rate in SysInfo
        ' leaves each slot's ID unchanged.
        dr.Item("ID") = 1
        dr.Item("ORDER") = "1"
        dr.Item("NAME") = r
        dt.Rows.Add(dr)

        If dvTmp.Table.Rows.Count > 0 Then r = CType(dvTmp.Table.Rows(0).Item("RATE2"), String).Trim() Else r = ""
        If r.Length = 0 Then r = "2"

        dr = dt.NewRow
        dr.Item("ID") = 2
        dr.Item("ORDER") = "2"
        dr.Item("NAME") = r
        dt.Rows.Add(dr)

        If dvTmp.Table.Rows.Count > 0 Then r = CType(dvTmp.Table.Rows(0).Item("RATE3"), String).Trim() Else r = ""
        If r.Length = 0 Then r = "3"

        dr = dt.NewRow
        dr.Item("ID") = 3
        dr.Item("ORDER") = "3"
        dr.Item("NAME") = r
        dt.Rows.Add(dr)

        If dvTmp.Table.Rows.Count > 0 Then r = CType(dvTmp.Table.Rows(0).Item("RATE4"), String).Trim() Else r = ""
        If r.Length = 0 Then r = "4"

        dr = dt.NewRow
        dr.Item("ID") = 4
        dr.Item("ORDER") = "4"
        dr.Item("NAME") = r
        dt.Rows.Add(dr)

        If dvTmp.Table.Rows.Count > 0 Then r = CType(dvTmp.Table.Rows(0).Item("RATE5"), String).Trim() Else r = ""
        If r.Length = 0 Then r = "5"

        dr = dt.NewRow
        dr.Item("ID") = 5
        dr.Item("ORDER") = "5"
        dr.Item("NAME") = r
        dt.Rows.Add(dr)

        ' Unlike the other fixed lists, this view is returned without AllowNew = False.
        Return New System.Data.DataView(dt)
    End Function        ' LoadData

End Class
