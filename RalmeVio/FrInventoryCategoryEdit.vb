Public Class FrInventoryCategoryEdit : Inherits bsFormEdit

    Public Sub New(Id As Integer)

        ' Id is set before FormNew, which reads it for the title and loading.
        Me.Id = Id

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNew()

    End Sub

#Region "var & constr"

    Private Id As Integer = 0

    ''' <summary>
    ''' The category's ID, which a save of a new category sets to the new row's ID.
    ''' </summary>
    Public Function GetCategoryId() As Integer
        Return Id
    End Function

#End Region

    Private Sub FormNew()

        ' An Id of 0 means a new category.
        If Id = 0 Then
            Me.Text = "Add New Category"
        Else
            Me.Text = "Edit Category"
        End If

        LoadData()

    End Sub


#Region "Data methods"

    Private Sub LoadData()

        If Id > 0 Then

            Dim r As DataRow = DM.InventoryCategory.GetRowById(Id)
            If r IsNot Nothing Then
                TxName.Text = r("NAME").ToString.Trim
            End If

        End If

    End Sub

#End Region

    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub

    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click

        Dim r As DataRow = DM.InventoryCategory.GetNewRow

        r("NAME") = TxName.Text.Trim

        Id = DM.InventoryCategory.SaveRowById(r, Id)
        ' OK makes FrInventory reload its tree; Cancel closes without it.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub


End Class
