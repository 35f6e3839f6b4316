' Drop-down list of users keyed by ID, showing the login ID as the code and a computed full name
' beside it. Initialize fixes the sizes, column mapping and sort, and turns off the add,
' all-providers, default and empty entries. LoadData builds the FULLNAME column that the mapping
' expects.
Imports System.ComponentModel

Public Class spCmbAuditTrail
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Me.Name = "spCmbAuditTrail"
        Me.Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 4

        Me.FirstColumnWidth = 50
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList


        Me.cIdColumn = "ID"
        Me.cCodeColumn = "LOGINID"
        Me.cNameColumn = "FULLNAME"

        Me.cSort = "LOGINID"

        Me.AllowAddItem = False
        Me.AllowAllProviders = False
        Me.AllowDefaultItem = False
        Me.AllowEmptyValue = False
    End Sub
    Protected Overrides Function LoadData() As DataView
        Dim dv As DataView

        dv = DM.Users.GetDataView
        ' FULLNAME is added to the view's underlying table, so that table must not already hold a
        ' FULLNAME column when this runs.
        dv.Table.Columns.Add("FULLNAME", GetType(System.String))
        For i As Integer = 0 To dv.Count - 1
            ' Builds "LAST, FIRST" from the trimmed parts, or only the last name when the first
            ' name is blank: LASTNAME " Abc " with FIRSTNAME "Xy" gives "Abc, Xy", and with
            ' FIRSTNAME "  " gives "Abc".
            Dim str = CType(dv(i)("LASTNAME"), String).Trim
            If CType(dv(i)("FIRSTNAME"), String).Trim <> "" Then str &= ", " & CType(dv(i)("FIRSTNAME"), String).Trim
            dv(i)("FULLNAME") = str
        Next
        dv.Sort = "[LOGINID]"

        Return dv
    End Function
    ''' <summary>
    ''' Shadows the base property as read-only, so callers and the designer can read the value set
    ''' in Initialize but cannot change it; Hidden keeps it out of designer-generated code.
    ''' </summary>
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property


    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property MaxLength As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownWidth As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property
End Class
