''' <summary>
''' Builds its list from an arImportDataTypes collection. Each item's Id, Name and Code is copied
''' into an in-memory table, and a view of that table is returned; an empty collection gives an
''' empty list. The read-only properties use Overloads instead of Shadows. Because their signatures
''' match the base properties, they hide those properties by name and signature, which gives the
''' same read-only view as in the other combos.
''' </summary>
Public Class spCmbImportDataTypes
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Name = "CmImportDataTypes"
        Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 2
        FirstColumnWidth = 20
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList
        cIdColumn = "ID"
        cCodeColumn = "NAME"
        cNameColumn = ""
        ' Sorted by NAME, not by the ORDER column that LoadData also fills.
        cSort = "[NAME]"
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub ' Initialize

    Protected Overrides Function LoadData() As DataView
        Dim dt As New System.Data.DataTable
        Dim dr As DataRow
        Dim impDT As New RalmeVio.arImportDataTypes

        Dim cnt As Integer
        dt.Columns.Add("ID")
        dt.Columns.Add("ORDER")
        dt.Columns.Add("NAME")
        dt.Columns.Add("CODE")

        ' Walks indices 0 to Count - 1, so the loop body never runs when the collection is empty.
        For cnt = 0 To impDT.Count - 1
            dr = dt.NewRow
            dr.Item("ID") = impDT(cnt).Id
            dr.Item("ORDER") = cnt.ToString("05")
            dr.Item("NAME") = impDT(cnt).Name
            dr.Item("CODE") = impDT(cnt).Code
            dt.Rows.Add(dr)
        Next

        Dim dvRes As System.Data.DataView
        dvRes = New System.Data.DataView(dt)
        ' The collection is needed only as a source for the rows. Once the rows are in dt it is
        ' cleared and released; the returned view still refers to dt.
        impDT.Clear()
        impDT = Nothing
        Return dvRes
    End Function

#Region " Required old code "

    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property MaxLength() As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    <System.ComponentModel.Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overloads ReadOnly Property DropDownWidth() As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property

#End Region
End Class
