' A dialog lists the providers from the physician data, sorted by last name, with a tick box on
' each row, and prints a report for the ticked ones. The constructor loads the shared view dvPhys
' and adds the tick column, then binds the grid and lays out the controls. OK walks the view, adds
' each ticked provider to the report and runs it. IsGridFilled tells the layout code whether the
' grid columns exist yet.
Imports Telerik.Reporting
Imports Telerik.Reporting.Drawing


Public Class FrProvidersRep
    Inherits bsFormRf
    ''' <summary>
    ''' Stays False if loading fails, so RePos never resizes columns of an unbound grid.
    ''' </summary>
    Private IsGridFilled As Boolean = False
    Private dvPhys As DataView

    Public Sub New()

        InitializeComponent()
        FormNew()
    End Sub

#Region " Init "
    ''' <summary>
    ''' LoadData must run before GridInit because the grid binds to dvPhys. The wait cursor set here
    ''' is reset in FormShown.
    ''' </summary>
    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()
        Me.Text = "Providers Report"
        SetSize(620, 410, 610, 138)
        Left += Main.GetRandPos()
        Top += Main.GetRandPos()

        PcUgol.Image = MAIN.IC.Ugol
        If LoadData() Then GridInit()
        RePos()
        Main.WaitDelete()
        Me.ResumeLayout(False)
    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Column 0 is the tick box, so the current cell is placed on column 1 instead.
        If Grid1.CurrentRowIndex >= 0 Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
        Cursor = Cursors.Default
        Grid1.Focus()
    End Sub

#End Region

#Region "Butones"

    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtOk.Click
        If Not DM.IsSomeSelected(dvPhys) Then
            MessageBox.Show("Please select Provider to print.", Main.C_MED, _
                                             MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim i As Integer
        Dim rpParams As New RptProviders.RptParams()
        Dim rpReport As New RptProviders()

        Main.WaitShow()
        ' Rows are read in the view's filtered, sorted order. A failed SaveData leaves the dialog
        ' open without running the report.
        For i = 0 To dvPhys.Count - 1
            If CBool(dvPhys(i)("_SELECT")) Then

                Dim id As Integer = CType(dvPhys(i)("ID"), Integer)
                Dim Code As String = CType(dvPhys(i)("CODE"), String)
                Dim FirstName As String = CType(dvPhys(i)("FIRSTNAME"), String)
                Dim LastName As String = CType(dvPhys(i)("LASTNAME"), String)

                rpReport.Params.Providers.AddProvider(id, Code, LastName, FirstName)
                If Not rpReport.SaveData() Then Exit Sub
            End If
        Next

        rpReport.RunReport()

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub BtCheckAllClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCheckAll.Click
        Grid1.CheckAll()
    End Sub

#End Region

#Region "Data"

    Private Function LoadData() As Boolean

        dvPhys = DM.Phys.GetDataView(True)
        If dvPhys Is Nothing Then Return False
        dvPhys.Table.TableName = "PHYS"
        ' The tick column is added to the underlying table and set to False on every row, so CBool
        ' in BtOk_Click never meets an empty value.
        dvPhys.Table.Columns.Add("_SELECT", System.Type.GetType("System.Boolean"))
        For Each r As DataRow In dvPhys.Table.Rows
            r.Item("_SELECT") = False
        Next


        ' Only rows flagged as providers are shown, and the tick state of hidden rows is never
        ' read.
        dvPhys.RowFilter = "[PROVIDER]=TRUE"
        dvPhys.Sort = "[LASTNAME]"


        Return True
    End Function

#End Region

#Region "Position"

    Public Overloads Overrides Sub RePos()
        Dim iTop As Integer
        Me.SuspendLayout()

        ' Buttons sit 3 pixels above the bottom edge. With a client height of 380 and a button
        ' height of 23, they get a Top of 354, the group box a height of 346 and the grid 336.
        iTop = ClientSize.Height - BtClose.Height - 3

        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width
        BtCheckAll.Left = 5
        BtCheckAll.Top = iTop
        ' With a width of 600 and 75-pixel buttons, OK gets a Left of 440 and Close 520, which
        ' leaves a 5-pixel gap.
        BtOk.Left = ClientSize.Width - BtClose.Width - BtOk.Width - 10
        BtOk.Top = iTop
        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = iTop

        BxGrid.Left = 5 : BxGrid.Top = 5
        BxGrid.Width = ClientSize.Width - 10 : BxGrid.Height = ClientSize.Height - BtClose.Height - 11
        Grid1.Left = 10 : Grid1.Top = 10
        Grid1.Width = BxGrid.Width - 10 : Grid1.Height = BxGrid.Height - 10

        If IsGridFilled Then Grid1.ResizeColumns()

        Me.ResumeLayout(False)
    End Sub

#End Region

#Region "Grid"
    Private Sub GridInit()
        ' Matches the TableName set in LoadData, so the table style applies to the bound view.
        Grid1.TableStyles(0).MappingName = "PHYS"
        'grid
        Grid1.AddBoolColumn("_SELECT", "", 20, False)
        ' A width of 0 keeps the Id in the grid but hides it.
        Grid1.AddTextColumn("ID", "Id", 0)
        Grid1.AddTextColumn("CODE", "Code", 65)
        Grid1.AddTextColumn("FIRSTNAME", "First Name", 120, 350)
        Grid1.AddTextColumn("LASTNAME", "Last Name", 120, 1000)
        Grid1.IsUseShiftSelectMode = True
        Grid1.IsUseSelectMode = True
        Grid1.ReadOnly = True

        dvPhys.Sort = "[LASTNAME]"
        ' Stops the grid from offering blank new rows or deleting providers.
        dvPhys.AllowNew = False
        dvPhys.AllowDelete = False
        Grid1.DataSource = dvPhys

        Grid1.SelectRow(0)
        IsGridFilled = True
    End Sub

#End Region

#Region "Form"

    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ' Unbinding before the view is dropped keeps the grid from holding the view after the form
        ' is gone.
        Grid1.DataSource = Nothing
        dvPhys = Nothing
    End Sub
#End Region

End Class
