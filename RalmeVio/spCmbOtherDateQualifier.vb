' Drop-down of other-date qualifier codes held as ten fixed rows, sized 220 wide for both the box
' and its drop-down. Initialize maps ID, CODE and NAME and names CODE as the sort; LoadData builds
' a fresh table with IDs from shared constants and returns a view that refuses new rows. Shadowed
' read-only properties keep the Initialize values fixed.
Imports System.Data

Public Class spCmbOtherDateQualifier
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Name = "CmOtherDateQualifier"
        Width = 220
        MyBase.DropDownWidth = 220
        MyBase.MaxLength = 2
        FirstColumnWidth = 25
        MyBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        ' Codes are three-digit strings, so the textual CODE sort equals numeric order: "090" <
        ' "091" < "304" ... < "484", matching insertion order; without its leading zero, "90"
        ' would sort after "484".
        cSort = "[CODE]"
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub

    Protected Overrides Function LoadData() As System.Data.DataView
        Dim dt As DataTable
        Dim row As DataRow
        ' A new table is built per load, so each call returns a separate view over ten newly built
        ' rows.
        dt = New DataTable()

        dt.Columns.Add("ID")
        dt.Columns.Add("CODE")
        dt.Columns.Add("NAME")

        'Add rows
        row = dt.NewRow()
        ' The ID column, mapped as the list's ID by Initialize, takes a named constant, while CODE
        ' holds the qualifier text that is shown.
        row("ID") = C_ID_OtherDateQualifier_090
        row("CODE") = "090"
        row("NAME") = "Report Start (Assumed Care Date)"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_OtherDateQualifier_091
        row("CODE") = "091"
        row("NAME") = "Report End (Relinquished Care Date)"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_OtherDateQualifier_304
        row("CODE") = "304"
        row("NAME") = "Latest Visit or Consultation"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_OtherDateQualifier_439
        row("CODE") = "439"
        row("NAME") = "Accident"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_OtherDateQualifier_444
        row("CODE") = "444"
        row("NAME") = "First Visit or Consultation"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_OtherDateQualifier_453
        row("CODE") = "453"
        row("NAME") = "Acute Manifestation of a Chronic Condition"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_OtherDateQualifier_454
        row("CODE") = "454"
        row("NAME") = "Initial Treatment"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_OtherDateQualifier_455
        row("CODE") = "455"
        row("NAME") = "Last X-ray (Remove this from other dropdown list)"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_OtherDateQualifier_471
        row("CODE") = "471"
        row("NAME") = "Prescription"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_CurrentIllnessQualifier_484
        row("CODE") = "484"
        row("NAME") = "Last Menstrual Period"
        dt.Rows.Add(row)

        ' AllowNew = False stops rows being added through the returned view.
        Return New DataView(dt) With {
            .AllowNew = False
        }
    End Function

    ''' <summary>
    ''' Shadows leaves only a getter for callers of this type; Hidden keeps the designer from
    ''' writing a value back.
    ''' </summary>
    < _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.DesignerSerializationVisibility( _
            System.ComponentModel.DesignerSerializationVisibility.Hidden _
        ) _
    > _
    Public Shadows ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property

    < _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.DesignerSerializationVisibility( _
            System.ComponentModel.DesignerSerializationVisibility.Hidden _
        ) _
    > _
    Public Shadows ReadOnly Property MaxLength() As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    < _
        System.ComponentModel.Browsable(True), _
        System.ComponentModel.DesignerSerializationVisibility( _
            System.ComponentModel.DesignerSerializationVisibility.Hidden _
        ) _
    > _
    Public Shadows ReadOnly Property DropDownWidth() As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property

End Class
