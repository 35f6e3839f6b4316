' Fixed drop-down of three claim frequency codes, Original, Replacement and Void, built in memory
' instead of read from the database. Each call to LoadData creates a new table with ID, ORDER,
' CODE and NAME columns. Initialize maps ID, CODE and NAME and sorts on ORDER.
Imports System.ComponentModel

Public Class spCmbClaimFrequencyCodes
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Me.Name = "CmClaimFreqCodes"
        Me.Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 2

        Me.FirstColumnWidth = 10
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList


        Me.cIdColumn = "ID"
        Me.cCodeColumn = "CODE"
        Me.cNameColumn = "NAME"

        ' ORDER is an untyped column and so holds strings, which makes this sort textual; the
        ' single-digit values "1", "7" and "8" still sort the same way numbers would.
        Me.cSort = "[ORDER]"

        Me.AllowAddItem = False
        Me.AllowAllProviders = False
        Me.AllowDefaultItem = False
        Me.AllowEmptyValue = True
    End Sub
    Protected Overrides Function LoadData() As DataView
        Dim dt As New DataTable, dr As DataRow

        ' Columns added without a type default to String, so the ID constants are stored as text.
        dt.Columns.Add("ID")
        dt.Columns.Add("ORDER")
        dt.Columns.Add("CODE")
        dt.Columns.Add("NAME")

        dr = dt.NewRow
        ' Each row's ORDER equals its CODE, which keeps the list in code order.
        dr("ID") = C_ID_CLAIM_FREQ_ORIGINAL_1 : dr("ORDER") = "1" : dr("CODE") = "1" : dr("NAME") = "Original"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("ID") = C_ID_CLAIM_FREQ_REPLACEMENT_7 : dr("ORDER") = "7" : dr("CODE") = "7" : dr("NAME") = "Replacement"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr("ID") = C_ID_CLAIM_FREQ_VOID_8 : dr("ORDER") = "8" : dr("CODE") = "8" : dr("NAME") = "Void"
        dt.Rows.Add(dr)

        ' AllowNew False stops the view from adding rows, so the list stays at these three.
        Return New DataView(dt) With {.AllowNew = False}

    End Function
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
