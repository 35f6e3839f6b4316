''' <summary>
''' Information release code picker loaded by a query on UBINFORELCODES.
''' </summary>
Public Class spCmbInformationRelease
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Name = "CmInfoRelease"
        Width = 50
        MyBase.DropDownWidth = 200
        MyBase.MaxLength = 18
        FirstColumnWidth = 25
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList
        cIdColumn = "ID"                    ' The column contains ID
        cCodeColumn = "CODE"                ' The column contains CODE. Used for sorting, if any.
        cNameColumn = "NAME"                ' The column contains NAME. Used for sorting, if any.
        ' Same ID order as the query, so this sort does not reorder the rows.
        cSort = "[ID]"                      ' The sorting order, if any         
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub ' Initialize

    ' Redefine the DataView row Obtaining MUST contain frows field list 
    Protected Overrides Function LoadData() As DataView
        Return Main.DM.GetData("select ID,CODE,NAME from UBINFORELCODES order by ID")
    End Function        ' LoadData

    'Code
    Public Function GetCode() As String
        ' Index 0 counts as no selection and gives an empty string. Any other index returns the
        ' trimmed ItemsCol2 entry at that index.
        If Me.SelectedIndex = 0 Then Return ""
        Return ItemsCol2(SelectedIndex).ToString.Trim
    End Function

    ' На случай если нужно знать также и МНЕМОНИКУ!
    Public Function GetName() As String
        ' Same index rule as GetCode, but reads ItemsCol3.
        If Me.SelectedIndex = 0 Then Return ""
        Return ItemsCol3(SelectedIndex).ToString.Trim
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
