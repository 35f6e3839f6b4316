''' <summary>
''' Edits one inventory item in a dialog: constructors reload the category list and set the id,
''' LoadData fills the fields from the stored row when the id is positive, and Save builds a fresh
''' row from the fields, passes it with the id to SaveRowById, and closes with OK.
''' </summary>
Public Class FrInventoryItemEdit
    ''' <summary>
    ''' Zero means no stored row is loaded.
    ''' </summary>
    Private Id As Integer = 0
    Public Sub New()
        InitializeComponent()
        Me.CmInventoryCategory.ReloadData()
    End Sub
    Public Sub New(Id As Integer)
        Me.New()
        Me.Id = Id
        LoadData()
    End Sub
    Public Sub New(Id As Integer, IdInventoryCategory As Integer)
        Me.New()
        Me.Id = Id
        ' A positive category is preset and locked, though LoadData below may still overwrite it
        ' from the stored row.
        If (IdInventoryCategory > 0) Then
            Me.CmInventoryCategory.Value = IdInventoryCategory
            Me.CmInventoryCategory.Enabled = False
        End If

        LoadData()
    End Sub

    Private Sub LoadData()
        If Id > 0 Then
            Dim Row As DataRow = Main.DM.InventoryItem.GetRowById(Id)
            If (Not Row Is Nothing) Then
                Me.TxName.Text = Row("NAME").ToString.Trim
                Me.TxPrice.Value = CDec(Row("PRICE"))
                Me.CmInventoryCategory.Value = CInt(Row("IDINVCATEGORY"))
            End If
        End If

    End Sub

    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click
        ' With no category chosen, Save only moves focus and the dialog stays open.
        If Me.CmInventoryCategory.Value <= 0 Then
            Me.CmInventoryCategory.Focus()
            Exit Sub
        End If

        Dim Row As DataRow = Main.DM.InventoryItem.GetNewRow()
        Row("NAME") = Me.TxName.Text.Trim
        Row("PRICE") = Me.TxPrice.Value
        Row("IDINVCATEGORY") = Me.CmInventoryCategory.Value

        Id = Main.DM.InventoryItem.SaveRowById(Row, Id)

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
End Class
