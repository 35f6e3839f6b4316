''' <summary>
''' Lists the EmplStat rows of Main.DM with no separate code column. Initialize uses NAME as the
''' code column, leaves the name column empty and sorts by NAME, so the view LoadData returns must
''' supply ID and NAME. The style, width and length are set through MyBase and exposed read-only by
''' the shadowed properties.
''' </summary>
Public Class spCmbEmploymentStatus
    Inherits bsCombo

#Region " Required old code "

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
    ''' MaxLength 20 allows longer text than the two- to six-character limits used by the combos
    ''' built on short codes.
    ''' </summary>
    Protected Overrides Sub Initialize()
        Name = "CmEmploymentStatus"                                                                                ' The name of combo
        Width = 50
        MyBase.DropDownWidth = 170
        MyBase.MaxLength = 20
        FirstColumnWidth = 20
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList
        cIdColumn = "ID"                                                                                    ' The column contains ID
        ' NAME serves as the code column and cNameColumn is empty, the same single-column layout
        ' used in spCmbInsType, spCmbFeeRates and spCmbInfoType.
        cCodeColumn = "NAME"                                                                                ' The column contains CODE. Used for sorting, if any.
        cNameColumn = ""                                                                                    ' The column contains NAME. Used for sorting, if any.
        cSort = "[NAME]"                                                                                    ' The sorting order, if any
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True

        End Sub ' Initialize

    ' Redefine the DataView row Obtaining MUST contain frows field list 
    Protected Overrides Function LoadData() As DataView
        ' Needs Main.DM to be set. The returned view must contain ID and NAME, the columns named
        ' in Initialize and cSort.
        Return Main.DM.EmplStat.GetDataView
    End Function        ' LoadData

End Class
