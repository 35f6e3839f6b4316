''' <summary>
''' Builds an in-memory list of eleven qualifier codes and shows it in a drop-down combo based on
''' bsCombo. Initialize sets the sizes, the DropDownList style, the ID, CODE and NAME column names
''' and the [CODE] sort. LoadData returns rows that carry exactly those columns, so a column renamed
''' in one method must also be renamed in the other. The three shadowed properties only pass base
''' values back, read-only.
''' </summary>
Public Class spCmbCurrentIllnessQualifier
    Inherits bsCombo

#Region " Required old code "

    ''' <summary>
    ''' Shadows hides the base setter only when the control is reached through this type, not
    ''' through a bsCombo reference. Hidden stops the designer writing a value into form code, so
    ''' the value fixed in Initialize stays in force, while Browsable(True) still lists it in the
    ''' property grid.
    ''' </summary>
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

    ''' <summary>
    ''' DropDownWidth, MaxLength and DropDownStyle are set through MyBase because assigning them by
    ''' name here would reach the read-only shadowed versions, which have no setter.
    ''' </summary>
    Protected Overrides Sub Initialize()
        Name = "CmCurrentIllnessQualifier"
        Width = 220
        MyBase.DropDownWidth = 220
        MyBase.MaxLength = 2
        FirstColumnWidth = 25
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList
        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        ' Columns.Add with only a name creates String columns, so this sort is textual. It matches
        ' numeric order only because every code has exactly three digits: "090" sorts before
        ' "304".
        cSort = "[CODE]"
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub ' Initialize

    Protected Overrides Function LoadData() As DataView
        Dim dt As New DataTable
        Dim dr As DataRow

        dt.Columns.Add("ID")
        dt.Columns.Add("CODE")
        dt.Columns.Add("NAME")

        dr = dt.NewRow
        ' Each row pairs an ID constant from Main with a literal code and display text. The
        ' constants come from two groups, OtherDateQualifier and CurrentIllnessQualifier (431 and
        ' 484), so keep each code with its own constant when editing.
        dr.Item("ID") = Main.C_ID_OtherDateQualifier_090
        dr.Item("CODE") = "090"
        dr.Item("NAME") = "Report Start (Assumed Care Date)"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("ID") = Main.C_ID_OtherDateQualifier_091
        dr.Item("CODE") = "091"
        dr.Item("NAME") = "Report End (Relinquished Care Date)"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("ID") = Main.C_ID_OtherDateQualifier_304
        dr.Item("CODE") = "304"
        dr.Item("NAME") = "Latest Visit or Consultation"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("ID") = Main.C_ID_CurrentIllnessQualifier_431
        dr.Item("CODE") = "431"
        dr.Item("NAME") = "Onset of Current Symptoms or Illness"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("ID") = Main.C_ID_OtherDateQualifier_439
        dr.Item("CODE") = "439"
        dr.Item("NAME") = "Accident"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("ID") = Main.C_ID_OtherDateQualifier_444
        dr.Item("CODE") = "444"
        dr.Item("NAME") = "First Visit or Consultation"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("ID") = Main.C_ID_OtherDateQualifier_453
        dr.Item("CODE") = "453"
        dr.Item("NAME") = "Acute Manifestation of a Chronic Condition"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("ID") = Main.C_ID_OtherDateQualifier_454
        dr.Item("CODE") = "454"
        dr.Item("NAME") = "Initial Treatment"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("ID") = Main.C_ID_OtherDateQualifier_455
        dr.Item("CODE") = "455"
        dr.Item("NAME") = "Last X-ray (Remove this from other dropdown list)"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("ID") = Main.C_ID_OtherDateQualifier_471
        dr.Item("CODE") = "471"
        dr.Item("NAME") = "Prescription"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr.Item("ID") = Main.C_ID_CurrentIllnessQualifier_484
        dr.Item("CODE") = "484"
        dr.Item("NAME") = "Last Menstrual Period"
        dt.Rows.Add(dr)

        ' AllowNew = False stops rows being added through the view, which keeps the list to these
        ' eleven entries.
        Return New System.Data.DataView(dt) With {.AllowNew = False}

    End Function        ' LoadData

End Class
