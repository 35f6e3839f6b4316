''' <summary>
''' Shows the inventory as a three-level tree and opens the category and item edit dialogs from it.
''' The root node is tagged "_ROOT", category nodes are tagged with their category ID, and item
''' nodes with their item ID. AddNode always attaches to the currently selected node, so LoadData
''' moves the selection before each call. Every dialog that returns OK triggers a full LoadData
''' rebuild. The buttons and context menus both decide what to do from the selected node's depth.
''' </summary>
Public Class FrInventory

    Public Enum ItemType
        Category
        Item
    End Enum

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        Dim RootContextMenu As New ContextMenuStrip
        RootContextMenu.Items.Add("New Category", Nothing, AddressOf AddNewCategory)
        InventoryTreeView.ContextMenuStrip = RootContextMenu

        ' Add any initialization after the InitializeComponent() call.
        LoadData()

    End Sub


#Region " Data methods "

    Private Sub LoadData()

        ' Each category and item node owns a ContextMenuStrip created in AddNode, so these menus
        ' are disposed before Clear drops the nodes. Without this, each rebuild would leave the
        ' old menus behind.
        For Each rootNd As TreeNode In InventoryTreeView.Nodes
            For Each catNd As TreeNode In rootNd.Nodes
                For Each itNd As TreeNode In catNd.Nodes
                    If itNd.ContextMenuStrip IsNot Nothing Then itNd.ContextMenuStrip.Dispose()
                Next
                If catNd.ContextMenuStrip IsNot Nothing Then catNd.ContextMenuStrip.Dispose()
            Next
        Next
        InventoryTreeView.Nodes.Clear()

        Dim Nd As New TreeNode("My Inventory")
        Nd.Tag = "_ROOT"
        InventoryTreeView.Nodes.Add(Nd)
        InventoryTreeView.SelectedNode = Nd

        Dim inventoryCategory As DataView = DM.InventoryCategory.GetDataView
        For i As Integer = 0 To inventoryCategory.Count - 1
            AddNode(inventoryCategory(i).Item("ID"), inventoryCategory(i).Item("NAME").ToString.Trim, ItemType.Category)
            ' AddNode does not change the selection, and this keeps it on the root so that every
            ' category lands at the first level.
            InventoryTreeView.SelectedNode = Nd
        Next

        For ic As Integer = 0 To Nd.Nodes.Count - 1
            ' Selecting the category does two things: its items attach under it, and its Tag (the
            ' category ID) filters the query below.
            InventoryTreeView.SelectedNode = Nd.Nodes(ic)
            ' The category ID is placed straight into the SQL text after CInt. For example, a
            ' category tagged 7 yields "... WHERE IDINVCATEGORY = 7".
            Dim dv As DataView = DM.GetData("SELECT * FROM INVITEMS WHERE IDINVCATEGORY = " & CInt(InventoryTreeView.SelectedNode.Tag).ToString)
            For ii As Integer = 0 To dv.Count - 1
                AddNode(dv(ii).Item("ID"), dv(ii).Item("NAME").ToString.Trim, ItemType.Item)
            Next
        Next

        InventoryTreeView.SelectedNode = Nd

    End Sub

    ''' <summary>
    ''' The caller must set InventoryTreeView.SelectedNode to the intended parent first. A category
    ''' node gets "New" and "Edit &lt;name&gt;" menu entries, and an item node gets only "Edit".
    ''' </summary>
    Private Sub AddNode(Id As Integer, Name As String, t As ItemType)

        Select Case t
            Case ItemType.Category
                Dim inNd As New TreeNode()
                inNd.ForeColor = Color.YellowGreen
                inNd.Text = Name
                inNd.Tag = Id

                Dim CatCntxtMenu As New ContextMenuStrip
                CatCntxtMenu.Items.Add("New", Nothing, AddressOf AddNewItem)
                CatCntxtMenu.Items.Add("Edit " & inNd.Text, Nothing, AddressOf EditCategory)
                inNd.ContextMenuStrip = CatCntxtMenu

                InventoryTreeView.SelectedNode.Nodes.Add(inNd)

            Case ItemType.Item
                Dim inNd As New TreeNode()
                inNd.Text = Name
                inNd.Tag = Id

                Dim CatCntxtMenu As New ContextMenuStrip
                CatCntxtMenu.Items.Add("Edit", Nothing, AddressOf EditItem)
                inNd.ContextMenuStrip = CatCntxtMenu
                InventoryTreeView.SelectedNode.Nodes.Add(inNd)

        End Select

    End Sub
#End Region

#Region "Tree View events"

    Private Sub AddNewItem(sender As System.Object, e As System.EventArgs)

        ' Passing 0 as the item ID means a new item. The selected node here is a category, so its
        ' Tag supplies the owning category ID.
        Using FRIIE As New FrInventoryItemEdit(0, InventoryTreeView.SelectedNode.Tag)
            If FRIIE.ShowDialog() = Windows.Forms.DialogResult.OK Then
                LoadData()
            End If
        End Using

    End Sub

    Private Sub EditItem(sender As System.Object, e As System.EventArgs)

        ' The item's own Tag gives its ID, and the parent category node's Tag gives the category
        ' ID.
        Using FRIIE As New FrInventoryItemEdit(InventoryTreeView.SelectedNode.Tag, InventoryTreeView.SelectedNode.Parent.Tag)
            If FRIIE.ShowDialog() = Windows.Forms.DialogResult.OK Then
                LoadData()
            End If
        End Using

    End Sub

    Private Sub AddNewCategory(sender As System.Object, e As System.EventArgs)

        ' Passing 0 opens the dialog in add mode.
        Using FRICE As New FrInventoryCategoryEdit(0)
            If FRICE.ShowDialog() = Windows.Forms.DialogResult.OK Then
                LoadData()
            End If
        End Using

    End Sub

    Private Sub EditCategory(sender As System.Object, e As System.EventArgs)

        Using FRICE As New FrInventoryCategoryEdit(InventoryTreeView.SelectedNode.Tag)
            If FRICE.ShowDialog() = Windows.Forms.DialogResult.OK Then
                LoadData()
            End If
        End Using

    End Sub

    Private Sub InventoryTreeView_NodeMouseClick(sender As System.Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles InventoryTreeView.NodeMouseClick
        ' Any mouse button selects the clicked node. A right-click therefore selects the node
        ' before its context menu handlers read SelectedNode.
        InventoryTreeView.SelectedNode = e.Node
    End Sub

    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub

    Private Sub BtAdd_Click(sender As Object, e As EventArgs) Handles BtAdd.Click

        Dim SlNd As TreeNode = InventoryTreeView.SelectedNode
        ' Only the root has no parent, so selecting the root adds a category.
        If SlNd.Parent Is Nothing Then 'Add category
            AddNewCategory(Nothing, Nothing)
            Exit Sub
        End If
        ' A node whose parent is the root is a category, so a new item is added under it. When an
        ' item node is selected, no branch matches and nothing happens.
        If SlNd.Parent IsNot Nothing AndAlso SlNd.Parent.Tag.ToString = "_ROOT" Then 'Add new Item
            AddNewItem(Nothing, Nothing)
            Exit Sub
        End If

    End Sub

    Private Sub BtEdit_Click(sender As Object, e As EventArgs) Handles BtEdit.Click

        Dim SlNd As TreeNode = InventoryTreeView.SelectedNode
        ' A child of the root is a category.
        If SlNd.Parent IsNot Nothing AndAlso SlNd.Parent.Tag.ToString = "_ROOT" Then 'Edit Category 
            EditCategory(Nothing, Nothing)
            Exit Sub
        End If
        ' Any deeper node is an item. When the root is selected, neither branch runs.
        If SlNd.Parent IsNot Nothing AndAlso SlNd.Parent.Tag.ToString <> "_ROOT" Then
            EditItem(Nothing, Nothing)  'Edit Item
            Exit Sub
        End If

    End Sub

#End Region

End Class
