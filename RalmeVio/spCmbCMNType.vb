' Drop-down of CMN type codes (Initial, Revised, Recertification) built in memory on every load,
' with no database access. The three rows carry IDs from shared constants and a one-letter code;
' the list maps CODE and NAME and names ORDER as its sort. Shadowed read-only properties keep the
' settings from Initialize fixed.
Imports System.Data

Public Class spCmbCMNType
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Name = "CmCMNType"
        Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 2
        FirstColumnWidth = 10
        MyBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        ' Sorting on ORDER keeps the list as Initial, Revised, Recertification; sorting on CODE
        ' would give the same order here, since I < R < S.
        cSort = "[ORDER]"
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
        dt.Columns.Add("ORDER")
        dt.Columns.Add("CODE")
        dt.Columns.Add("NAME")

        ' Each row is created from the table so it has the table's columns, and it only appears in
        ' the view once Rows.Add runs.
        row = dt.NewRow()
        row("ID") = C_ID_CMN_TYPE_INITIAL_1
        row("ORDER") = "1"
        row("CODE") = "I"
        row("NAME") = "Initial"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_CMN_TYPE_REVISED_2
        row("ORDER") = "2"
        row("CODE") = "R"
        row("NAME") = "Revised"
        dt.Rows.Add(row)

        row = dt.NewRow()
        row("ID") = C_ID_CMN_TYPE_RECERTIFICATION_3
        row("ORDER") = "3"
        row("CODE") = "S"
        row("NAME") = "Recertification"
        dt.Rows.Add(row)

        ' AllowNew = False keeps callers from adding rows through the returned view.
        Return New DataView(dt) With {
            .AllowNew = False
        }
    End Function

    ''' <summary>
    ''' The designer can show this but not set or serialize it; MyBase keeps write access inside the
    ''' class.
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
