''' <summary>
''' Lists the rows of Main.DM.Diagnos. LoadData returns the view and also stores the row collection
''' of its underlying table in the inherited data field. Unlike its siblings, it leaves
''' DropDownStyle at the base value, shadows AllowEmptyValue read-only and turns it on through
''' MyBase. It exposes a public IncompleteFontBrush that defaults to red. The Disposed handler
''' clears both data and the brush.
''' </summary>
Public Class spCmbDiagnos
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
    Public Shadows ReadOnly Property AllowEmptyValue() As Boolean
        Get
            AllowEmptyValue = MyBase.AllowEmptyValue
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
    ''' Public field, so outside code can replace the red brush set in Initialize.
    ''' </summary>
    Public IncompleteFontBrush As Brush

Protected Overrides Sub Initialize()
    Name = "CmProcCode"
    Width = 50
    MyBase.DropDownWidth = 250
    MyBase.MaxLength = 6
    FirstColumnWidth = 50
    ' Set through MyBase because this class shadows AllowEmptyValue as read-only, so assigning it
    ' by name would not compile.
    MyBase.AllowEmptyValue = True
    cIdColumn = "ID"                                                                                    ' The column contains ID
    cCodeColumn = "CODE"                                                                                ' The column contains CODE. Used for sorting, if any.
    cNameColumn = "NAME"                                                                                ' The column contains NAME. Used for sorting, if any.
    cSort = "[CODE]"                                                                                    ' The sorting order, if any
    cIgnore = "."                                                                                       ' Code can't contains following characters
    IncompleteFontBrush = Brushes.Red
End Sub ' Initialize

''' <summary>
''' Runs on the Disposed event instead of overriding Dispose. Setting the brush to Nothing only
''' drops the reference; Brushes.Red is a shared system brush and is not disposed here.
''' </summary>
private sub spCmbDiagnos_Disposed(sender as Object, e as EventArgs) Handles Me.Disposed
    data = nothing
    IncompleteFontBrush = Nothing
End Sub
' Redefine the Dataview Obtaining MUST contain fileds list 
protected Overrides Function LoadData() AS DataView
    Dim dvData as DataView
    dvData = Main.DM.Diagnos.GetDataView
    ' Table.Rows is every row of the underlying table, whatever sort or filter the view applies,
    ' so data can hold rows the view does not show.
    data = Nothing
    data = dvData.Table.Rows
    Return dvData
End Function        ' LoadData



End Class
