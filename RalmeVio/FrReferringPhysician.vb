''' <summary>
''' Dialog that lists physicians marked as referring providers and prints a report for the ones the
''' user ticks. The constructor loads a view of physicians and adds an unbound _SELECT check column.
''' It then filters the view to PROVREF rows sorted by last name, binds it to the grid and lays out
''' the controls. OK reads the shared view dvPhys, adds each ticked row to the report's provider
''' list and runs the report. The wait cursor set during construction is cleared only once the form
''' is shown.
''' </summary>
Public Class FrReferringPhysician
    Inherits bsFormRf

    Public IdPhys As ArrayList

    ''' <summary>
    ''' Stays False until GridInit binds the grid, so RePos skips column resizing when loading
    ''' failed.
    ''' </summary>
    Dim IsGridFilled As Boolean = False

    Private dvPhys As DataView

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Add any initialization after the InitializeComponent call
        FormNew()
    End Sub

    Private Sub FormNew()

        Cursor = Cursors.WaitCursor
        SuspendLayout()

        Text = "Referring Physician"
        SetSize(620, 410, 610, 138)

        'Размещение формы случайным образом и загрузка пиктограммы
        Left += GetRandPos()
        Top += GetRandPos()
        PcUgol.Image = IC.Ugol

        ' If no view is returned, the grid is left unbound but layout still runs.
        If LoadData() Then
            GridInit()
        End If

        RePos()

        WaitDelete()
        ResumeLayout(False)

    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If Grid1.CurrentRowIndex >= 0 Then
            ' Moves the current cell to column 1 of the current row, past the check box in column
            ' 0.
            Me.Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
        End If
        Cursor = Cursors.Default
        Grid1.Focus()

    End Sub

    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtClose.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub BtOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtOk.Click

        If DM.IsSomeSelected(dvPhys) Then

            Dim ds As New RptPhysRef.RptParams

            Dim rpt As New RptPhysRef

            WaitShow()

            Dim ProvId As Integer
            Dim ProvCode As String
            Dim ProvFName As String
            Dim ProvLName As String

            ' Walks the filtered, sorted view, so only referring physicians can be added. Each
            ' ticked row is appended and the report data is saved before the next row.
            For i As Integer = 0 To dvPhys.Count - 1
                If CBool(dvPhys(i)("_SELECT")) Then
                    ProvId = CType(dvPhys(i)("ID"), Integer)
                    ProvCode = CType(dvPhys(i)("CODE"), String)
                    ProvFName = CType(dvPhys(i)("FIRSTNAME"), String)
                    ProvLName = CType(dvPhys(i)("LASTNAME"), String)

                    rpt.Params.Providers.AddProvider(ProvId, ProvCode, ProvLName, ProvFName)
                    ' A failed save stops here, so the report is not run and the dialog stays
                    ' open.
                    If Not rpt.SaveData() Then
                        Return
                    End If
                End If
            Next

            rpt.RunReport()
            DialogResult = DialogResult.OK
            Close()
        Else
            MessageBox.Show("Please select Provider to print.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
    End Sub

    Private Sub BtCheckAllClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtCheckAll.Click
        Grid1.CheckAll()
    End Sub

    Private Function LoadData() As Boolean

        dvPhys = DM.Phys.GetDataView(True)

        If dvPhys Is Nothing Then
            Return False
        End If
        dvPhys.Table.TableName = "PHYS"
        ' Column used only for ticking rows. It is set to False on every table row, including
        ' those the PROVREF filter hides.
        dvPhys.Table.Columns.Add("_SELECT", GetType(Boolean))

        For Each row As DataRow In dvPhys.Table.Rows
            row("_SELECT") = False
        Next

        dvPhys.RowFilter = "[PROVREF]=TRUE"
        dvPhys.Sort = "[LASTNAME]"

        Return True

    End Function

    Public Overrides Sub RePos()
        SuspendLayout()

        ' Example: a client height of 400 and a button height of 23 put the buttons at 374 and
        ' give the grid box a height of 366, ending 3 pixels above them.
        Dim y As Integer = ClientSize.Height - BtClose.Height - 3

        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        BtCheckAll.Left = 5
        BtCheckAll.Top = y


        BtOk.Left = ClientSize.Width - BtClose.Width - BtOk.Width - 10
        BtOk.Top = y

        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = y

        BxGrid.Left = 5
        BxGrid.Top = 5
        BxGrid.Width = ClientSize.Width - 10
        BxGrid.Height = ClientSize.Height - BtClose.Height - 11

        Grid1.Left = 10
        Grid1.Top = 10
        Grid1.Width = BxGrid.Width - 10
        Grid1.Height = BxGrid.Height - 10

        If IsGridFilled Then
            Grid1.ResizeColumns()
        End If

        ResumeLayout(False)

    End Sub

    Private Sub GridInit()

        ' Must match the table name set in LoadData for the style to apply.
        Grid1.TableStyles(0).MappingName = "PHYS"

        Grid1.AddBoolColumn("_SELECT", "", 20, False)      'SELECT
        ' Width 0 keeps the ID column bound but hidden.
        Grid1.AddTextColumn("ID", "Id", 0)                  'ID
        Grid1.AddTextColumn("CODE", "Code", 65)
        Grid1.AddTextColumn("FIRSTNAME", "First Name", 120, 350)
        Grid1.AddTextColumn("LASTNAME", "Last Name", 120, 1000)

        Grid1.IsUseShiftSelectMode = True
        Grid1.IsUseSelectMode = True

        Grid1.ReadOnly = True
        dvPhys.Sort = "[LASTNAME]"

        dvPhys.AllowNew = False
        dvPhys.AllowDelete = False


        Grid1.DataSource = dvPhys
        Grid1.SelectRow(0)

        IsGridFilled = True

    End Sub

    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleDestroyed
        ' Unbinds the view when the window goes away.
        Grid1.DataSource = Nothing
        dvPhys = Nothing
    End Sub

End Class
