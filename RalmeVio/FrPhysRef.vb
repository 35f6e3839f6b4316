' Lists referring physicians in a grid and handles adding, editing or viewing, deleting, in-use
' lookup and printing for them. These are rows of PHYS where PROVREF is set and PROVIDER is not.
' The constructor calls FormNew, which loads dvPhys, builds the grid columns only if the load
' succeeded, and then sets the buttons from the "ENSETUP" right. Adding and editing open
' FrPhysRefEdit as a modal dialog, and a successful delete also calls ReLoadData. ReLoadData
' replaces dvPhys and rebinds the grid to the new view.
Partial Public Class FrPhysRef

	#Region " Variables "

	''' <summary>
	''' Replaced by each LoadData call, so the grid has to be rebound to it afterwards.
	''' </summary>
	Private dvPhys As DataView
	Private IsGridFilled As Boolean
	Private IsAddButton As Boolean = True
	Private IsDeleteButton As Boolean = True
	Private IsEditButton As Boolean = True

	#End Region

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		FormNew()
	End Sub

#Region " Form Events "

	Private Sub FormNew()
		' The wait cursor stays on through loading and is only reset in FormShown.
		Cursor = Cursors.WaitCursor

		IsUseDataReffering = True

		' Columns and binding are set up only when the query returned a view, so a failed load
		' leaves the grid without columns.
		If LoadData() Then
			GridInit()
		End If

		SetControls()

		WaitDelete()
	End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Cursor = Cursors.Default

        Grid1.Focus()
        ' Highlights the first row when the form opens, and an empty list gets no selection.
        If Grid1.Rows.Count > 0 Then Grid1.Rows(0).Selected = True
    End Sub

	Private Sub SetControls()
		' Without ENSETUP access, the edit button still opens the dialog but reads View, and add
		' and delete are disabled.
		If SC.GetRight("ENSETUP").CanAccess = False Then BtEdit.Text = "&View"

		BtAdd.Enabled = SC.GetRight("ENSETUP").CanAccess
		BtDelete.Enabled = SC.GetRight("ENSETUP").CanAccess
	End Sub

	Private Sub BtInUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtInUse.Click
		If Grid1.IsSomeSelected Then
			Dim IdPhysRef As Integer = Grid1.GetSelectedId()
			Dim strCode As String = DM.Phys.GetCodeById(IdPhysRef)

			Cursor = Cursors.WaitCursor
			DM.ShowDataInUse("PHYSREF", IdPhysRef, strCode)
			Cursor = Cursors.Default
		End If
	End Sub

	Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
		Cursor = Cursors.WaitCursor
		AddItem()
		Cursor = Cursors.Default
	End Sub

	Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
		If Grid1.IsSomeSelected Then

			Cursor = Cursors.WaitCursor
			EditItem()
			Cursor = Cursors.Default

		End If
	End Sub

	Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
		If Grid1.IsSomeSelected Then

			Cursor = Cursors.WaitCursor
			DeleteItem()
			Cursor = Cursors.Default

		End If
	End Sub

	Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
		' Enter opens the editor without checking for a selection, and EditItem's Id > 0 test then
		' skips a missing row.
		If e.KeyChar = ChrW(Keys.Return) Then EditItem()
	End Sub

	Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
		Close()
	End Sub

	Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
		If Grid1.IsSomeSelected Then

			Cursor = Cursors.WaitCursor
			EditItem()
			Cursor = Cursors.Default

		End If
	End Sub

#End Region

#Region " Grid "

	Private Function LoadData() As Boolean
		' Returns the trimmed code and names ordered by last name, and only rows that are
		' referring but not providers.
		dvPhys = DM.GetData("SELECT ID,TRIM(CODE) AS CODE, TRIM(FIRSTNAME) AS FIRSTNAME, TRIM(LASTNAME) as LASTNAME FROM PHYS WHERE NOT PROVIDER AND PROVREF ORDER BY LASTNAME")

		If dvPhys Is Nothing Then
			Return (False)
		Else
			Return (True)
		End If
	End Function

	Private Sub GridInit()
		Grid1.AddColumnId("ID")
		Grid1.AddColumnText("CODE", "Code", 65)
		Grid1.AddColumnText("FIRSTNAME", "First Name", 150)
		Grid1.AddColumnText("LASTNAME", "Last Name")
		Grid1.DataSource = dvPhys
		IsGridFilled = True
	End Sub

	Private Sub EditItem()
		Dim Id As Integer = Grid1.GetSelectedId()

		' An id of 0 or less means no usable row. AddItem passes 0 to the dialog to create a new
		' record.
		If Id > 0 Then
			Dim FrEdit As New FrPhysRefEdit(Id)
			Dim DrRes As DialogResult

			DrRes = FrEdit.ShowDialog()

			' Reloads only on OK, so cancelling leaves the grid as it was.
			If DrRes = DialogResult.OK Then ReLoadData()

			' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
			FrEdit.Dispose()
		End If
	End Sub

	Private Sub AddItem()
		Dim FrEdit As New FrPhysRefEdit(0)

		Dim DrRes As DialogResult = FrEdit.ShowDialog()
		If DrRes = DialogResult.OK Then ReLoadData()
		FrEdit.Dispose()

	End Sub

	Private Sub DeleteItem()
		Dim Id As Integer = Grid1.GetSelectedId()
		Dim strName As String = DM.GetDataFieldString("select concat(trim(lastname), ', ' , trim(firstname)) as NAME from phys where id = " & Id)

		If Id > 0 Then
			' Refuses the delete if PATIENT2 refers to this id as either IDPHYSREF or IDPHYSPROV.
			If DM.IsIdInUse(Id, "PATIENT2", "IDPHYSREF") Or DM.IsIdInUse(Id, "PATIENT2", "IDPHYSPROV") Then
				MsgBox("Cannot delete " & strName & " , data in use.", CStl(48), "Delete Physician")
				Return
			End If

      ' The row is removed only when the reply equals C_MB_YES.
      If MsgBox("Delete Physician " & strName & " ?", CStl(292), "Delete Physician") = C_MB_YES Then
        DM.Phys.DeleteRowById(Id)
        ReLoadData()
      End If

		End If
	End Sub

	Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
		' Unbinds the grid before RF.Close runs.
		Grid1.DataSource = Nothing

		RF.Close(Me)
	End Sub

#Region "Reload Data"
	Public Overrides Sub ReLoadData()
		LoadData()
		Grid1.DataSource = dvPhys
	End Sub
#End Region

#End Region

  Private Sub BtPrint_Click(sender As Object, e As EventArgs) Handles BtPrint.Click
    If Grid1.IsSomeSelected Then
      Dim dr As DataRow
      Dim intId As Integer = Grid1.GetSelectedId()
      Dim strCode As String
      Dim strFirstName As String
      Dim strLastName As String

      ' Reads the row again by id. If none is found, it returns before the wait display is shown.
      dr = DM.Phys.GetRowById(intId)
      If dr Is Nothing Then
        Return
      End If

      strCode = dr.Item("CODE").ToString.Trim
      strLastName = dr.Item("LASTNAME").ToString.Trim
      strFirstName = dr.Item("FIRSTNAME").ToString.Trim

      WaitShow()
      Dim Report As New RptPhysRef

      ' The report gets a single provider entry for the selected physician, and it runs only if
      ' SaveData succeeds.
      Report.Params.Providers.AddProvider(intId, strCode, strLastName, strFirstName)

      If Report.SaveData() Then
        Report.RunReport()
        Cursor = Cursors.Default
      End If
    End If
  End Sub
End Class
