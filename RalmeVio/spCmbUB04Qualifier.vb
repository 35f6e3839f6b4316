' Drop-down of UB-04 qualifier codes built in memory as five fixed rows, with no database access.
' Initialize maps ID, CODE and NAME to the list and names no sort column; LoadData builds the
' table with IDs from shared constants and returns a new view over it. Shadowed read-only
' properties keep style, length and width as Initialize leaves them.
Imports System.Data

Public Class spCmbUB04Qualifier
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Name = "CmUB04Qualifier"
        Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 2
        FirstColumnWidth = 25
        MyBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        ' No cSort is assigned in this Initialize, so the view itself keeps the insertion order
        ' HC, ER, HP, IV, WK.
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub

    Protected Overrides Function LoadData() As DataView
        Dim dt As DataTable
        Dim row As DataRow

        dt = New DataTable()
        dt.Columns.Add("ID")
        dt.Columns.Add("CODE")
        dt.Columns.Add("NAME")

        ' NewRow without parentheses is the same call as NewRow(); Visual Basic allows an empty
        ' argument list to be left off.
        row = dt.NewRow
        row("ID") = C_ID_UB04Qualifier_HC_1
        row("CODE") = "HC"
        row("NAME") = "HCPCS"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_UB04Qualifier_ER_2
        row("CODE") = "ER"
        row("NAME") = "Jurisdiction Specific"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_UB04Qualifier_HP_3
        row("CODE") = "HP"
        row("NAME") = "HIPPS"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_UB04Qualifier_IV_4
        row("CODE") = "IV"
        row("NAME") = "HIEC"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_UB04Qualifier_WK_5
        row("CODE") = "WK"
        row("NAME") = "ABC"
        dt.Rows.Add(row)

        ' The new view uses DataView defaults, with no row filter or sort of its own.
        Return New DataView(dt)
    End Function

    ''' <summary>
    ''' Read-only by shadowing; the designer can show but not serialize it, and a bsCombo reference
    ''' still reaches the base setter.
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
