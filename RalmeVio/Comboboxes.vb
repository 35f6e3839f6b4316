' Defines a set of lookup drop-downs, each a subclass of bsCombo that fills in two overrides.
' Initialize sets the control's name, widths, length limit, style, the ID, CODE and NAME column
' mappings and a sort string. LoadData returns the DataView of rows to show. Rows come from
' Main.DM sources, from SQL queries, or from DataTables built in memory, and their column names
' must match the mappings set in Initialize. Every class also redeclares the base layout
' properties as read-only, so they show in the designer but cannot be set there, which leaves
' Initialize as the place those values are fixed.
Imports System.ComponentModel

Public Class spCmbServTp : Inherits bsCombo

    ''' <summary>
    ''' Overloads redeclares DropDownStyle with only a getter, so code holding a spCmbServTp sees it
    ''' as read-only. Browsable(True) keeps it listed in the property grid, and Hidden stops the
    ''' designer from writing it into form code. Through a bsCombo reference the base property is
    ''' still reachable.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property MaxLength As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    ''' <summary>
    ''' Because AllowEmptyValue is redeclared here as read-only, Initialize must assign
    ''' MyBase.AllowEmptyValue; a plain assignment would bind to this getter-only property and not
    ''' compile.
    ''' </summary>
    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property AllowEmptyValue As Boolean
        Get
            Return MyBase.AllowEmptyValue
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownWidth As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property

    ''' <summary>
    ''' Exposes the inherited _Desc value under a name specific to this control.
    ''' </summary>
    Public ReadOnly Property ServTpName() As String
        Get
            Return _Desc
        End Get
    End Property

    ''' <summary>
    ''' Keeps the closed box narrow at 50 while the open list is 170 wide, so the list has room for
    ''' names beside the codes. Text entry is capped at two characters.
    ''' </summary>
    Protected Overrides Sub Initialize()
        Name = "CmServTp"
        Width = 50
        ' MyBase is required for DropDownWidth, MaxLength and AllowEmptyValue, since this class
        ' hides each of them behind a read-only version.
        MyBase.DropDownWidth = 170
        MyBase.MaxLength = 2
        FirstColumnWidth = 20
        MyBase.AllowEmptyValue = True
        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        cSort = "[CODE]"
    End Sub

    ''' <summary>
    ''' Rows come from the ServTp source in Main.DM; its view must expose ID, CODE and NAME for the
    ''' mappings above to resolve.
    ''' </summary>
    Protected Overrides Function LoadData() As DataView
        Return Main.DM.ServTp.GetDataView()
    End Function

End Class

''' <summary>
''' Offers a fixed list of seven one-letter condition codes that never touch the database, with the
''' user limited to choosing from the list.
''' </summary>
Public Class spCmbSpinalManipulationInfo : Inherits bsCombo

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property MaxLength As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownWidth As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property

    Protected Overrides Sub Initialize()
        Name = "CmSpinalManipulationInfo"
        Width = 80
        MyBase.DropDownWidth = 180
        ' One character matches the single-letter codes built in LoadData.
        MyBase.MaxLength = 1
        FirstColumnWidth = 20
        ' DropDownList lets the user pick only listed items and not type free text.
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList

        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        cSort = "[ID]"

        ' AllowEmptyValue is not redeclared in this class, so a plain assignment reaches the base
        ' property here, unlike in spCmbServTp.
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True

    End Sub

    ''' <summary>
    ''' Builds a new table on each call, with one row per condition code and IDs taken from the
    ''' C_ID_Spinal_Manipulation constants.
    ''' </summary>
    Protected Overrides Function LoadData() As DataView
        Dim DT As New DataTable
        Dim DV As DataView
        Dim R As DataRow

        ' Columns.Add with only a name creates String columns. The ID constants are therefore
        ' stored as text, and the "[ID]" sort compares them as strings rather than numbers.
        DT.Columns.Add("ID")
        DT.Columns.Add("CODE")
        DT.Columns.Add("NAME")

        R = DT.NewRow
        R("ID") = C_ID_Spinal_Manipulation_A_1
        R("CODE") = "A"
        R("NAME") = "Acute Condition"
        DT.Rows.Add(R)

        R = DT.NewRow
        R("ID") = C_ID_Spinal_Manipulation_C_2
        R("CODE") = "C"
        R("NAME") = "Chronic Condition"
        DT.Rows.Add(R)

        R = DT.NewRow
        R("ID") = C_ID_Spinal_Manipulation_D_3
        R("CODE") = "D"
        R("NAME") = "Non-acute"
        DT.Rows.Add(R)

        R = DT.NewRow
        R("ID") = C_ID_Spinal_Manipulation_E_4
        R("CODE") = "E"
        R("NAME") = "Non-Life Threatening"
        DT.Rows.Add(R)

        R = DT.NewRow
        R("ID") = C_ID_Spinal_Manipulation_F_5
        R("CODE") = "F"
        R("NAME") = "Routine"
        DT.Rows.Add(R)

        R = DT.NewRow
        R("ID") = C_ID_Spinal_Manipulation_G_6
        R("CODE") = "G"
        R("NAME") = "Symptomatic"
        DT.Rows.Add(R)

        R = DT.NewRow
        R("ID") = C_ID_Spinal_Manipulation_M_7
        R("CODE") = "M"
        R("NAME") = "Acute Manifestation of a Chronic Condition"
        DT.Rows.Add(R)

        ' The view wraps the local table, so the seven rows above are the whole list.
        DV = New DataView(DT)
        ' Stops the view from accepting new rows, so binding cannot append blank entries to the
        ' fixed list.
        DV.AllowNew = False

        Return DV
    End Function

End Class

''' <summary>
''' Lists states by code from Main.DM, sorted on CODE. It is laid out like spCmbServTp but with a
''' wider 30-pixel first column for the two-letter codes.
''' </summary>
Public Class spCmbStates : Inherits bsCombo

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property MaxLength As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property AllowEmptyValue As Boolean
        Get
            Return MyBase.AllowEmptyValue
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownWidth As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property

    Public ReadOnly Property StatesName() As String
        Get
            Return _Desc
        End Get
    End Property

    Protected Overrides Sub Initialize()
        Name = "CmStates"
        Width = 50
        MyBase.DropDownWidth = 135
        MyBase.MaxLength = 2
        FirstColumnWidth = 30
        ' As in spCmbServTp, MyBase is needed because this class redeclares AllowEmptyValue as
        ' read-only.
        MyBase.AllowEmptyValue = True

        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        cSort = "[CODE]"
    End Sub

    ''' <summary>
    ''' The States view must carry ID, CODE and NAME columns for the mappings set in Initialize.
    ''' </summary>
    Protected Overrides Function LoadData() As DataView
        Return Main.DM.States.GetDataView()
    End Function

End Class

''' <summary>
''' Lists transmission types read by a direct query, in a pick-only list sorted on CODE.
''' </summary>
Public Class spCmbPWKTransmissionType : Inherits bsCombo

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property MaxLength As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownWidth As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property

    Protected Overrides Sub Initialize()
        Name = "CmPWKTransmissionType"
        Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 2
        FirstColumnWidth = 30
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList

        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        cSort = "[CODE]"

        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True

    End Sub

    Protected Overrides Function LoadData() As DataView
        ' SELECT * returns every column of the table, so ID, CODE and NAME must be among them or
        ' the mappings will not resolve.
        Return Main.DM.GetData("SELECT * FROM PWKTRANSTYPE")
    End Function

End Class

''' <summary>
''' Lists the entries of arTrnsCodes in the order that collection holds them. It uses a generated
''' ORDER column rather than sorting by code or name.
''' </summary>
Public Class spCmbTrnsCodes : Inherits bsCombo

    Protected Overrides Sub Initialize()

        Name = "CmTrnsCodes"
        Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 2
        FirstColumnWidth = 20
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList

        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        ' Sorting on ORDER preserves the collection's original sequence.
        cSort = "[ORDER]"
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True

    End Sub

    Protected Overrides Function LoadData() As DataView
        Dim DT As New DataTable
        Dim DV As DataView
        Dim R As DataRow
        Dim I As Integer
        ' A fresh arTrnsCodes is created for each load, and its items are copied into the table.
        Dim C As New arTrnsCodes

        DT.Columns.Add("ID")
        DT.Columns.Add("ORDER")
        DT.Columns.Add("NAME")
        DT.Columns.Add("CODE")

        ' An empty collection skips the loop and yields an empty view with the four columns.
        For I = 0 To C.Count - 1
            R = DT.NewRow
            R("ID") = C(I).Id
            ' Zero-padding makes text order match numeric order. Index 2 becomes "00002" and index
            ' 10 becomes "00010", so 2 sorts first, whereas unpadded "10" would sort before "2" in
            ' this String column.
            R("ORDER") = I.ToString("D5")
            R("NAME") = C(I).Name
            R("CODE") = C(I).Code
            DT.Rows.Add(R)
        Next
        DV = New DataView(DT)
        ' Clearing the collection after the copy leaves the view intact, because each row already
        ' holds its own values.
        C.Clear()
        C = Nothing
        Return DV

    End Function

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property MaxLength As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownWidth As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property

End Class

''' <summary>
''' Shows arTrnsReCodes in collection order, using the same ORDER-column technique as
''' spCmbTrnsCodes.
''' </summary>
Public Class spCmbTrnsReCodes : Inherits bsCombo

    Protected Overrides Sub Initialize()

        Name = "CmbTrnsReCodes"
        Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 2
        FirstColumnWidth = 20
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList

        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        cSort = "[ORDER]"
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True

    End Sub

    Protected Overrides Function LoadData() As DataView
        Dim DT As New DataTable
        Dim DV As DataView
        Dim R As DataRow
        Dim I As Integer
        Dim C As New arTrnsReCodes

        DT.Columns.Add("ID")
        DT.Columns.Add("ORDER")
        DT.Columns.Add("NAME")
        DT.Columns.Add("CODE")

        For I = 0 To C.Count - 1
            R = DT.NewRow
            R("ID") = C(I).Id
            ' Padding to five digits keeps the String sort on ORDER equal to the loop order. For
            ' example, index 9 becomes "00009", which sorts before index 12 as "00012".
            R("ORDER") = I.ToString("D5")
            R("NAME") = C(I).Name
            R("CODE") = C(I).Code
            DT.Rows.Add(R)
        Next
        DV = New DataView(DT)
        C.Clear()
        C = Nothing
        Return DV

    End Function

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property MaxLength As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownWidth As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property

End Class

''' <summary>
''' Lists value codes from Main.DM in an editable box, since DropDownStyle is not set here. The box
''' is wider than its siblings at 150, the first column is 50, and entry is limited to four
''' characters.
''' </summary>
Public Class spCmbUB04ValueCodes : Inherits bsCombo

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property MaxLength As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownWidth As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property

    Protected Overrides Sub Initialize()
        Name = "CmbUB04ValueCodes"
        Width = 150
        MyBase.DropDownWidth = 200
        MyBase.MaxLength = 4
        FirstColumnWidth = 50
        ' AllowEmptyValue is not redeclared in this class, so this assignment and the later one
        ' both set the base property.
        AllowEmptyValue = True

        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        cSort = "[CODE]"

        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub

    Protected Overrides Function LoadData() As DataView
        ' The UBValueCodes view must expose ID, CODE and NAME to match the mappings.
        Return Main.DM.UBValueCodes.GetDataView()
    End Function
End Class

''' <summary>
''' Lists codes from Main.DM, but its mappings differ from the other classes: the NAME slot reads
''' the FEE column and a description slot reads UNITS.
''' </summary>
Public Class spCmbUBCodes : Inherits bsCombo

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property MaxLength As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownWidth As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property

    Protected Overrides Sub Initialize()
        Name = "CmUBCodes"
        Width = 50
        MyBase.DropDownWidth = 200
        ' Up to five characters of code may be typed.
        MyBase.MaxLength = 5
        FirstColumnWidth = 50
        AllowEmptyValue = True

        cIdColumn = "ID"
        cCodeColumn = "CODE"
        ' The fee, not a text name, fills the slot the other classes use for NAME, and UNITS is
        ' mapped through cDescColumn, which no other class here sets.
        cNameColumn = "FEE"
        cDescColumn = "UNITS"
        cSort = "[CODE]"

        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True

    End Sub

    Protected Overrides Function LoadData() As DataView
        ' The UBCodes view must carry ID, CODE, FEE and UNITS for all four mappings to resolve.
        Return Main.DM.UBCodes.GetDataView()
    End Function

End Class

''' <summary>
''' Lists qualifiers read by a query, in a pick-only list that shows up to 50 entries before
''' scrolling.
''' </summary>
Public Class spCmbUBCodesQualifiers : Inherits bsCombo

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property MaxLength As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownWidth As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property

    Protected Overrides Sub Initialize()
        Name = "spCmbUBCodesQualifiers"
        Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 2
        FirstColumnWidth = 30
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList

        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        cSort = "[CODE]"

        ' Allows up to 50 rows in the open list at once, so a long qualifier list needs less
        ' scrolling.
        MaxDropDownItems = 50

        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub

    Protected Overrides Function LoadData() As DataView
        Dim DT As New DataTable
        Dim DV As DataView
        ' The query returns exactly the three mapped columns, already ordered by code. The view
        ' returned here is the one the control uses.
        DV = Main.DM.GetData("select ID , CODE , NAME from UBCODESQUALIFIER order By Code")
        DT = DV.Table
        Return DV
    End Function

End Class

''' <summary>
''' Lists entries from the UBRevs source in Main.DM, with a 200-wide drop-down and a four-character
''' entry limit.
''' </summary>
Public Class spCmbUBRevs : Inherits bsCombo

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property MaxLength As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    <Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownWidth As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property

    Protected Overrides Sub Initialize()
        Name = "CmUBRevs"
        Width = 50
        MyBase.DropDownWidth = 200
        MyBase.MaxLength = 4
        FirstColumnWidth = 50
        AllowEmptyValue = True

        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        ' Gives two sort keys, so rows sharing a CODE are ordered by NAME. Unlike the other
        ' classes, the column names are not bracketed.
        cSort = "CODE, NAME"
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub

    Protected Overrides Function LoadData() As DataView
        ' The UBRevs view must expose ID, CODE and NAME, and NAME is also needed by the second
        ' sort key.
        Return Main.DM.UBRevs.GetDataView()

    End Function
End Class
