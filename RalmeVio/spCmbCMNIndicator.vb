' Drop-down of CMN indicator codes built from a fixed in-memory table rather than a query.
' Initialize maps ID, CODE and NAME to the list's columns and names ORDER as the sort. LoadData
' builds five rows whose IDs come from shared constants, so the list's ID values always equal
' those constants. The read-only shadow properties stop the designer from changing the style,
' length and width set in Initialize.
Imports System.Data

Public Class spCmbCMNIndicator
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Name = "CmCMNIndicator"
        Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 2
        FirstColumnWidth = 20
        MyBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        ' ORDER is a string column, so sorting on it is textual: "1" to "5" sort as numbers would,
        ' but a row numbered "10" would land between "1" and "2".
        cSort = "[ORDER]"
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub

    Protected Overrides Function LoadData() As DataView
        Dim dt As DataTable
        Dim row As DataRow

        ' Columns added by name only are typed String, so every value, the ID constants included,
        ' is stored as text.
        dt = New DataTable()
        dt.Columns.Add("ID")
        dt.Columns.Add("ORDER")
        dt.Columns.Add("CODE")
        dt.Columns.Add("NAME")

        row = dt.NewRow()
        row("ID") = C_ID_CMN_INDICATOR_AB_1
        row("ORDER") = "1"
        row("CODE") = "AB"
        row("NAME") = "Previously submitted to payer"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_CMN_INDICATOR_AD_2
        row("ORDER") = "2"
        row("CODE") = "AD"
        row("NAME") = "Certification included in this claim"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_CMN_INDICATOR_AF_3
        row("ORDER") = "3"
        row("CODE") = "AF"
        row("NAME") = "Narraitive segment included in this claim"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_CMN_INDICATOR_AG_4
        row("ORDER") = "4"
        row("CODE") = "AG"
        row("NAME") = "No documentation in required"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_CMN_INDICATOR_NS_5
        row("ORDER") = "5"
        row("CODE") = "NS"
        row("NAME") = "Not specified"
        dt.Rows.Add(row)

        ' AllowNew = False stops callers of the returned view from adding rows through it.
        Return New DataView(dt) With {
            .AllowNew = False
        }
    End Function

    ''' <summary>
    ''' Read-only by shadowing; code holding a bsCombo reference still reaches the base setter,
    ''' since Shadows does not override.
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
