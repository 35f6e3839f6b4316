' Lets the user pick insurance records and a label count for each, then hands the picks back
' through the public aInsuranceData array. The constructor loads the rows into a DataView, adds
' two working columns, _SELECT and _COUNT, and binds them to the grid. Layout is recomputed on
' every resize. Editing the Count cell ticks or clears the Print flag of the current row. Print
' copies every ticked row with a positive count into aInsuranceData and closes with OK, while
' Close returns Cancel without touching the array.
Imports System.Windows.Forms
Imports AllUtils

Public Class FrLabels4Insurance

#Region "Declarations"

	''' <summary>
	''' Filled only by BtPrint_Click, with one entry per ticked row whose Count is above zero, in
	''' table row order rather than the NAME order shown in the grid.
	''' </summary>
	Public aInsuranceData() As Reports.LabelInsuranceData

	''' <summary>
	''' Set only at the end of GridInit, so RePos skips column resizing when no data was loaded and
	''' during resizes that happen before binding.
	''' </summary>
	Private IsGridFilled As Boolean

	Private dvData As DataView
	Private oColumnStyle As DataGridTextBoxColumn

#End Region


#Region "Form Overrides"

	Public Sub New()
		InitializeComponent()
		FormNew()
	End Sub

	Private Sub FormNew()
		Me.Cursor = Cursors.WaitCursor
		Me.SuspendLayout()

		Me.Text = "Select Insurances"
		Me.SetSize(460, 530, 395, 138)
		Me.Left = Me.Left + GetRandPos()
		Me.Top = Me.Top + GetRandPos()

		PcUgol.Image = IC.Ugol

		' When loading fails the grid stays unbound, but the form still opens and can be closed.
		If LoadData() Then
			GridInit()
		End If
		SetControls()
		RePos()
		WaitDelete()
		Me.ResumeLayout(False)
	End Sub

	Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		' Puts the current cell on column 1, which is the Code column in the order GridInit adds
		' them.
		If (Grid1.CurrentRowIndex >= 0) Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
		Me.Cursor = Cursors.Default
		Grid1.Focus()
	End Sub

	Private Sub SetControls()

	End Sub

	Private Sub Col4TextChanged(ByVal sender As Object, ByVal e As EventArgs)
		Dim sTxt As String = CType(sender, TextBox).Text
		Dim n As Integer
		' Empty or non-numeric text counts as zero, so "3" ticks the row while "0", "" or "abc"
		' clears it.
		Try : n = Integer.Parse(sTxt) : Catch : n = 0 : End Try
		If (n > 0) Then
			Grid1(Grid1.CurrentRowIndex, 0) = True
		Else
			Grid1(Grid1.CurrentRowIndex, 0) = False
		End If
	End Sub

	Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
		Me.DialogResult = DialogResult.Cancel
		Me.Close()
	End Sub

	Private Sub BtPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtPrint.Click
		Dim R As DataRow
		Dim n As Integer = 0
		Dim nCountRecToPrint As Integer = 0
		' The first pass only counts qualifying rows so the array can be sized exactly, and the
		' second pass must use the same test or the index would overrun or underfill the array.
		For Each R In dvData.Table.Rows
			If (CType(R("_SELECT"), Boolean) And (CType(R("_COUNT"), Integer) > 0)) Then n = n + 1
		Next
		' Ticked rows with Count 0 are ignored, so this message also appears when every ticked row
		' has a zero count.
		If (n = 0) Then
			MessageBox.Show("Please, set Count > 0 to print labels.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
			Exit Sub
		End If

		ReDim aInsuranceData(0 To n - 1)
		For Each R In dvData.Table.Rows
			If (CType(R("_SELECT"), Boolean) And (CType(R("_COUNT"), Integer) > 0)) Then
				aInsuranceData(nCountRecToPrint) = New Reports.LabelInsuranceData
				aInsuranceData(nCountRecToPrint).nID = CType(R("ID"), Integer)
				aInsuranceData(nCountRecToPrint).nCount = CType(R("_COUNT"), Integer)
				nCountRecToPrint = nCountRecToPrint + 1
			End If
		Next
		Me.DialogResult = DialogResult.OK
		Me.Close()
	End Sub

	Private Sub BtCheckAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtCheckAll.Click
		If (Not Grid1 Is Nothing) AndAlso (Not Grid1.DataSource Is Nothing) Then
			Grid1.CheckAll()
		End If
	End Sub

	Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
		RePos()
	End Sub

	Public Overrides Sub RePos()
		Me.SuspendLayout()
		Dim nY As Integer = (Me.ClientSize.Height - BtClose.Height - 3)

		'PcUgol
		PcUgol.Top = Me.ClientSize.Height - PcUgol.Height
		PcUgol.Left = Me.ClientSize.Width - PcUgol.Width

		'BtCheckAll
		BtCheckAll.Left = 5
		BtCheckAll.Top = nY

		'BtPrint
		BtPrint.Left = BtCheckAll.Width + 10
		BtPrint.Top = nY

		'BtClose
		BtClose.Left = Me.ClientSize.Width - BtClose.Width - 5
		BtClose.Top = nY


		'BxGrid
		BxGrid.Left = 5
		BxGrid.Top = 5
		BxGrid.Width = Me.ClientSize.Width - 10
		BxGrid.Height = Me.ClientSize.Height - BtClose.Height - 11

		'Grid
		Grid1.Left = 10
		Grid1.Top = 10
		Grid1.Width = BxGrid.Width - 10
		Grid1.Height = BxGrid.Height - 10

		If (Me.IsGridFilled) Then Grid1.ResizeColumns()
		Me.ResumeLayout(False)
	End Sub

#End Region

#Region "Data"

	Private Function LoadData() As Boolean
		dvData = DM.GetData("select ID, CODE, NAME from INSUR")
		If (dvData Is Nothing) Then Return False
		' These columns exist only in the in-memory table, and every row starts unticked with a
		' count of 1.
		dvData.Table.Columns.Add("_SELECT", GetType(Boolean))
		dvData.Table.Columns.Add("_COUNT", GetType(Integer))
		Dim R As DataRow
		For Each R In dvData.Table.Rows
			R("_SELECT") = False
			R("_COUNT") = 1
		Next
		' The sort affects only the view, because BtPrint reads the table rows directly.
		dvData.Sort = "[NAME]"
		Return True
	End Function

#End Region

#Region "Grid"

	Private Sub GridInit()

		Dim BrInfo As New bsDataGrid.bsBrowseInfo
		BrInfo.AddBoolColumn("_SELECT", "Print", 50)
		BrInfo.AddTextColumn("CODE", "Code", 70)
		BrInfo.AddTextColumn("NAME", "Name", 140, 1000)
		BrInfo.AddTextColumn("_COUNT", "Count", 70, 70, False)

		' The table style must be mapped to the table name before binding, or the DataGrid ignores
		' the custom columns.
		Grid1.TableStyles(0).MappingName = dvData.Table.TableName
		Grid1.InitializeColumns(BrInfo)

		Grid1.IsUseShiftSelectMode = True		' Костыль для WinXP & .NETFramework 2.0
		Grid1.IsUseSelectMode = True
		Grid1.ReadOnly = False

		dvData.AllowNew = False
		dvData.AllowDelete = False

		Grid1.DataSource = dvData
		' Index 3 is the Count column given the order of the four Add calls above, so reordering
		' them changes which editor the handler watches.
		oColumnStyle = CType(Grid1.TableStyles(0).GridColumnStyles(3), DataGridTextBoxColumn)
		AddHandler oColumnStyle.TextBox.TextChanged, AddressOf Col4TextChanged

		Grid1.SelectRow(0)
		Me.IsGridFilled = True
	End Sub

	Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
		If (Not oColumnStyle Is Nothing) Then
			' Detaches the handler added in GridInit, so the column's editor no longer holds a
			' reference to this form.
			RemoveHandler oColumnStyle.TextBox.TextChanged, AddressOf Col4TextChanged
		End If
		dvData = Nothing
	End Sub


#End Region

End Class
