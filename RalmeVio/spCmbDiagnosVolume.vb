''' <summary>
''' Offers three fixed entries built in memory. Each row carries an ID constant from Main, an ORDER
''' key, a short CODE and a display NAME. Initialize points the inherited combo at ID, CODE and NAME
''' but sorts by ORDER, so the list order comes from ORDER and not from the codes. Empty values are
''' turned off, and the style, width and length are fixed through MyBase.
''' </summary>
Public Class spCmbDiagnosVolume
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
        Name = "CmDiagnosVolume"
        Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 2
        FirstColumnWidth = 20
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList
        cIdColumn = "ID"                                                                                    ' The column contains ID
        cCodeColumn = "CODE"                                                                                ' The column contains CODE. Used for sorting, if any.
        cNameColumn = "NAME"                                                                                ' The column contains NAME. Used for sorting, if any.
        ' ORDER is used instead of CODE because the columns are String: sorted by CODE, "1" < "10"
        ' < "3" would put ICD-10 between the other two entries.
        cSort = "[ORDER]"                                                                                   ' The sorting order, if any
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        ' Assigned by name here, unlike spCmbDiagnos and spCmbInsType, because this class does not
        ' shadow AllowEmptyValue.
        AllowEmptyValue = False
    End Sub ' Initialize

    Protected Overrides Function LoadData() As DataView
        Dim dt As New DataTable
        Dim dr As DataRow

        dt.Columns.Add("ID")
        ' ORDER is only a sort key, but its name must match the one used in cSort exactly.
        dt.Columns.Add("ORDER")
        dt.Columns.Add("CODE")
        dt.Columns.Add("NAME")

        dr = dt.NewRow
        dr.Item("ID") = Main.C_ID_DIAGNOS_VOLUME_1
        dr.Item("ORDER") = "1"
        dr.Item("CODE") = "1"
        dr.Item("NAME") = "Professional"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("ID") = Main.C_ID_DIAGNOS_VOLUME_3
        dr.Item("ORDER") = "3"
        dr.Item("CODE") = "3"
        dr.Item("NAME") = "Institutional"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("ID") = Main.C_ID_DIAGNOS_ICD10
        dr.Item("ORDER") = "3"
        dr.Item("CODE") = "10"
        dr.Item("NAME") = "ICD-10"
        dt.Rows.Add(dr)

        ' AllowNew = False keeps the view to these three rows.
        Return New System.Data.DataView(dt) With {.AllowNew = False}

    End Function        ' LoadData

End Class
