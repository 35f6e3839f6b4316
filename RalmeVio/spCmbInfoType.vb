''' <summary>
''' Offers two fixed entries, "Production Data" and "Test Data", identified by
''' Main.C_ID_MEDTYPEPRODUCTION and Main.C_ID_MEDTYPETESTDATA. LoadData builds an in-memory table
''' with ID, ORDER and NAME columns. Initialize points the inherited combo at ID and NAME and sorts
''' by ORDER, so the listed order comes from ORDER rather than from the names.
''' </summary>
Public Class spCmbInfoType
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
        Name = "CmPayNBillType"                                                                             ' The name of combo
        Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 2
        FirstColumnWidth = 10
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList
        cIdColumn = "ID"                                                                                    ' The column contains ID
        ' NAME serves as the code column with no separate name column, as in
        ' spCmbEmploymentStatus.
        cCodeColumn = "NAME"                                                                                ' The column contains CODE. Used for sorting, if any.
        cNameColumn = ""                                                                                    ' The column contains NAME. Used for sorting, if any.
        ' ORDER values are single digits, so their textual sort equals numeric order. A tenth
        ' entry given "10" would sort before "2".
        cSort = "[ORDER]"                                                                                   ' The sorting order, if any
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub ' Initialize

    ' Redefine the DataView row Obtaining MUST contain frows field list 
    Protected Overrides Function LoadData() As DataView
        Dim dt As New DataTable
        Dim dr As DataRow
        dt.Columns.Add("ID")
        dt.Columns.Add("ORDER")
        dt.Columns.Add("NAME")

        dr = dt.NewRow
        dr.Item("ID") = Main.C_ID_MEDTYPEPRODUCTION
        dr.Item("ORDER") = "1"
        dr.Item("NAME") = "Production Data"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("ID") = Main.C_ID_MEDTYPETESTDATA
        dr.Item("ORDER") = "2"
        dr.Item("NAME") = "Test Data"
        dt.Rows.Add(dr)

        ' AllowNew = False keeps the view to these two rows.
        Return New System.Data.DataView(dt) With {.AllowNew = False}
    End Function        ' LoadData

End Class
