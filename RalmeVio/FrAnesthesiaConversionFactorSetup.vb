''' <summary>
''' Lets the user add, change, delete and pick anesthesia conversion factors in a grid, and returns
''' the chosen ID through SelectedConversionFactorId. The constructor takes the preselected ID
''' before loading so the grid can highlight it, and each save or delete reloads the grid and
''' reselects by that ID. CurrentFactorId tracks the factor that the save and delete buttons act on.
''' </summary>
Public Class FrAnesthesiaConversionFactorSetup

    Public SelectedConversionFactorId As Integer = 0
    Private CurrentFactorId As Integer = 0

    Public Sub New(ByVal selectedId As Integer)
        MyBase.New()

        SelectedConversionFactorId = selectedId
        InitializeComponent()
        AnesthesiaConversionFactors.EnsureSchema()
        LoadFactors()
    End Sub

    Private Sub LoadFactors()
        GridFactors.DataSource = AnesthesiaConversionFactors.GetActiveFactors()
        ' Each column change is guarded, so a result set missing a column keeps its default layout
        ' instead of failing.
        If GridFactors.Columns.Contains("ID") Then
            GridFactors.Columns("ID").Visible = False
        End If
        If GridFactors.Columns.Contains("INSURER") Then
            GridFactors.Columns("INSURER").HeaderText = "Insurer"
        End If
        If GridFactors.Columns.Contains("LOCATION") Then
            GridFactors.Columns("LOCATION").HeaderText = "Location"
        End If
        If GridFactors.Columns.Contains("RATE") Then
            GridFactors.Columns("RATE").HeaderText = "Rate"
        End If

        If GridFactors.Columns.Contains("INSURER") Then
            GridFactors.Columns("INSURER").Width = 90
        End If
        If GridFactors.Columns.Contains("LOCATION") Then
            GridFactors.Columns("LOCATION").Width = 330
        End If
        If GridFactors.Columns.Contains("RATE") Then
            GridFactors.Columns("RATE").Width = 70
        End If

        SelectFactor(SelectedConversionFactorId)
    End Sub

    Private Sub SelectFactor(ByVal idFactor As Integer)
        ' An ID of 0 or below means there is nothing to select, so the grid keeps its default
        ' current row.
        If idFactor <= 0 Then Exit Sub
        If Not GridFactors.Columns.Contains("ID") Then Exit Sub
        For Each row As DataGridViewRow In GridFactors.Rows
            If row.Cells("ID").Value IsNot Nothing AndAlso CType(row.Cells("ID").Value, Integer) = idFactor Then
                row.Selected = True
                ' Making a cell of this row current also moves CurrentRow, which
                ' GridFactors_SelectionChanged reads into CurrentFactorId.
                GridFactors.CurrentCell = row.Cells(1)
                Exit For
            End If
        Next
    End Sub

    Private Sub GridFactors_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        If GridFactors.CurrentRow Is Nothing Then Exit Sub
        If Not GridFactors.Columns.Contains("ID") Then Exit Sub
        CurrentFactorId = CType(GridFactors.CurrentRow.Cells("ID").Value, Integer)
    End Sub

    Private Sub BtSaveFactor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtSaveFactor.Click
        ' Both checks only move focus to the bad field. Nothing is saved and no message is shown.
        If TxName.Text.Trim() = "" Then
            TxName.Focus()
            Exit Sub
        End If
        If TxRateAmount.Value <= 0 Then
            TxRateAmount.Focus()
            Exit Sub
        End If

        ' The ID returned by SaveFactor becomes both the current and the selected factor, so the
        ' reload below reselects the saved row.
        CurrentFactorId = AnesthesiaConversionFactors.SaveFactor(CurrentFactorId, TxName.Text.Trim(), TxLocalityType.Text.Trim(), TxRateAmount.Value, TxRateYear.Text.Trim(), TxSource.Text.Trim())
        SelectedConversionFactorId = CurrentFactorId
        LoadFactors()
    End Sub

    Private Sub BtDeleteFactor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtDeleteFactor.Click
        ' With no current factor, for example after a delete has reset it to 0, the button does
        ' nothing.
        If CurrentFactorId <= 0 Then Exit Sub
        If MsgBox("Delete this conversion factor?", CStl(292), "Delete Conversion Factor") = C_MB_YES Then
            AnesthesiaConversionFactors.DeleteFactor(CurrentFactorId)
            ' Both IDs go to 0, so the reload selects nothing and a repeated click is ignored.
            CurrentFactorId = 0
            SelectedConversionFactorId = 0
            LoadFactors()
        End If
    End Sub

    Private Sub BtUseSelected_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtUseSelected.Click
        SelectedConversionFactorId = CurrentFactorId
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub BtClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtClear.Click
        ' This still closes with OK, but the caller gets 0 as the selection, unlike BtUseSelected,
        ' which returns CurrentFactorId.
        SelectedConversionFactorId = 0
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub
End Class
