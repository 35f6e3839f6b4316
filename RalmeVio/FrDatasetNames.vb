''' <summary>
''' Shows the MySQL schemas from INFORMATION_SCHEMA.SCHEMATA, minus three excluded names, in Grid1.
''' The constructor loads the data and builds the grid columns only when DM.GetData returns a view.
''' Add and Edit open FrDatasetNameEdit modally and reload the list only when that dialog returns
''' OK.
''' </summary>
Public Class FrDatasetNames
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Text = C_MED + " Datasets"
        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub
    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private dv As DataView
    Private Sub GridInit()

        Grid1.AddColumnId("ID")
        Grid1.AddColumnText("SCHEMA_NAME", "MySQL Name")
        Grid1.DataSource = dv
    End Sub
    Private Function LoadData() As Boolean
        Dim dvNew As DataView = DM.GetData("SELECT trim(SCHEMA_NAME) as SCHEMA_NAME " _
                        & " FROM  INFORMATION_SCHEMA.SCHEMATA " _
                        & " WHERE  SCHEMA_NAME NOT IN ('TEST','INFORMATION_SCHEMA','MYSQL')")
        ' On Nothing, dv and the grid keep whatever was loaded before.
        If dvNew Is Nothing Then
            Return False
        End If
        dv = dvNew
        Return True
    End Function
    Private Sub FormNew()
        If (LoadData()) Then
            GridInit()
        End If
    End Sub
    Public Overrides Sub ReLoadData()
        If (LoadData()) Then
            ' Columns already exist from GridInit, so only the data source is swapped.
            Grid1.DataSource = dv
        End If
    End Sub

    Private Sub BtAdd_Click(sender As Object, e As EventArgs) Handles BtAdd.Click
        Dim FA As New FrDatasetNameEdit
        If FA.ShowDialog = Windows.Forms.DialogResult.OK Then
            ReLoadData()
        End If
    End Sub

    Private Sub BtEdit_Click(sender As Object, e As EventArgs) Handles BtEdit.Click
        ' Guards the row lookup below against an empty or never-loaded view.
        If (dv IsNot Nothing AndAlso dv.Count > 0) Then
            Dim sMySQLName As String = ""
            ' The current grid row's index is used as a position in dv, which relies on Grid1
            ' being bound to dv.
            sMySQLName = dv.Item(Grid1.CurrentRow.Index).Item("SCHEMA_NAME").ToString
            Dim FA As New FrDatasetNameEdit(sMySQLName)
            If FA.ShowDialog = Windows.Forms.DialogResult.OK Then
                ReLoadData()
            End If
        End If
    End Sub
End Class
