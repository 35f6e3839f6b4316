' Drop-down of condition indicator codes, fixed in code as four rows with CODE named as the sort.
' Initialize sets the column mapping and a four-character limit; LoadData builds a three-column
' table with IDs from shared constants and returns the table's own default view. Read-only shadow
' properties hold the Initialize values against designer changes.
Imports System.Data

Public Class spCmbEPDSTConditionIndicator
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Name = "CmEPDSTConditionIndicator"
        Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 4
        FirstColumnWidth = 30
        MyBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        ' The CODE sort is textual: AV, NU, S2, ST matches the insertion order, since "S2" sorts
        ' before "ST" because digits precede letters.
        cSort = "[CODE]"
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub

    Protected Overrides Function LoadData() As System.Data.DataView
        Dim dt As DataTable
        Dim row As DataRow

        ' A fresh table on each call means every load rebuilds the four rows; nothing is kept
        ' between loads.
        dt = New DataTable()

        'Add Columns
        dt.Columns.Add("ID")
        dt.Columns.Add("CODE")
        dt.Columns.Add("NAME")

        'Add rows
        row = dt.NewRow()
        row("ID") = CN_CONDITION_INDICATOR_AV_1
        row("CODE") = "AV"
        row("NAME") = "AVAILABLE"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = CN_CONDITION_INDICATOR_NU_2
        row("CODE") = "NU"
        row("NAME") = "NOT USED"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = CN_CONDITION_INDICATOR_S2_3
        row("CODE") = "S2"
        row("NAME") = "UNDER TREATMENT"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = CN_CONDITION_INDICATOR_ST_4
        row("CODE") = "ST"
        row("NAME") = "NEW SERVICES REQUESTED"
        dt.Rows.Add(row)

        ' DefaultView is created by the table and returned as is, with AllowNew at its DataView
        ' default.
        Return dt.DefaultView
    End Function

    ''' <summary>
    ''' Shadowed to expose only a getter; code typed as bsCombo still reaches the base setter.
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
