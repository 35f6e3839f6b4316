''' <summary>
''' Lets the user pick one or more patient groups in a multi-select grid and then launches the
''' patients-per-group report for them. Construction loads the group view and builds and binds the
''' grid only if that load succeeds. It also leaves a wait cursor on, which Form_Shown clears. On
''' OK, SaveData turns the selected rows into a comma-separated id list inside a new RptParams. A
''' RptPatientsPerPatGroup built from those params then runs RunReport to build and preview the
''' report, and the form closes.
''' </summary>
Public Class FrRptPatientsPerPatGroup
    Private Params As RptPatientsPerPatGroup.RptParams

    Private dvPatGroup As DataView

    Private IsGridFilled As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub

    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        ' LoadData's result only decides whether the grid gets built; its CODE-sorted view is not
        ' the source the grid binds to.
        If (LoadData()) Then
            GridInit()
        End If
        SetControls()
        WaitDelete()
    End Sub

    Private Sub GridInit()
        ' The flag stays false while columns and data are rebuilt and becomes true only after Run
        ' returns.
        Me.IsGridFilled = False

        GridPatGroups.ClearAll()
        GridPatGroups.MultiSelect = True

        GridPatGroups.AddColumnId("ID")
        GridPatGroups.AddColumnText("CODE", "Code", 70)
        GridPatGroups.AddColumnText("NAME", "Description")

        ' Rows come back ordered by name, and SaveData later casts each bound item to
        ' arPatGroups.drPatGroup to read its Id.
        GridPatGroups.DataSource = DM.GetPatGroups(arPatGroups.SortFields.NAME)
        GridPatGroups.SelectRow(0)
        GridPatGroups.Run(False)

        Me.IsGridFilled = True

    End Sub

    Private Sub SetControls()
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Left = Me.Left + GetRandPos()
        Me.Top = Me.Top + GetRandPos()
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Clears the wait cursor set in FormNew once the form is actually visible.
        Me.Cursor = Cursors.Default
        Me.GridPatGroups.Focus()
    End Sub

    Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub

    Private Sub BtOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtOk.Click
        If (Not CheckData()) Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        ' Params must be filled here before the report object is built, because the report reads
        ' its group filter from it.
        If Not SaveData() Then
            Exit Sub
        End If

        Dim rep As RptPatientsPerPatGroup
        rep = New RptPatientsPerPatGroup(Me.Params)
        rep.RunReport()
        Me.Cursor = Cursors.Default
        Me.Close()
    End Sub

    Private Function LoadData() As Boolean
        dvPatGroup = DM.PatGroup.GetDataView()
        If dvPatGroup Is Nothing Then Return (False)
        dvPatGroup.Sort = "[CODE]"

        Return (True)
    End Function

    Private Function CheckData() As Boolean
        CheckData = True

        Return (True)
    End Function

    Private Function SaveData() As Boolean
        Dim s As String

        s = ""

        Dim i As Integer
        ' Selected rows are joined in grid order; selecting groups with Id 3 and 7 gives "3,7".
        ' With nothing selected the string stays empty, and the report then loads every group.
        For i = 0 To GridPatGroups.Rows.Count - 1
            If (GridPatGroups.Rows(i).Selected) Then
                If (s.Equals("")) Then
                    s = CType(CType(GridPatGroups.Rows(i).DataBoundItem, arPatGroups.drPatGroup).Id, String) & ""
                Else
                    s = s & "," & CType(CType(GridPatGroups.Rows(i).DataBoundItem, arPatGroups.drPatGroup).Id, String)
                End If
            End If
        Next

        Me.Params = New RptPatientsPerPatGroup.RptParams

        Me.Params.PatGroupIds = s

        Return (True)
    End Function

    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
    End Sub

End Class
