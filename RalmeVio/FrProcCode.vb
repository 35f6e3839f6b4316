' A list form for procedure codes: on construction it reads the PROCCODE table into a DataView,
' binds it to Grid1 and enables the editing buttons according to the ENSETUP right. Add, edit,
' copy, bulk-fee and import actions each open a modal dialog; when the dialog reports a change,
' the form sets IsDataChanged and calls ReLoadData. ReLoadData rebinds the grid and reselects the
' row whose id is held in IdCur. The actions read the selected id from grid column 0. When the
' window handle is destroyed, a set change flag makes Main.DM.LoadalProcCode run before the form
' unregisters itself through Main.RF.
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient

Public Class FrProcCode

    Private dvProcCode As DataView
    Private IsDataChanged As Boolean = False
    ''' <summary>
    ''' Id of the row to reselect after a reload; SelectCurRow ignores values of 0 or below, so -1
    ''' and 0 both mean no selection.
    ''' </summary>
    Private IdCur As Integer = -1

    Private IsGridFilled As Boolean
    Private IsAddButton As Boolean = True
    Private IsDeleteButton As Boolean = True
    Private IsEditButton As Boolean = True

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' If LoadData fails, GridInit is skipped and the grid stays unbound, but SetControls still
        ' applies the access rights.
        FormNew()
    End Sub

    Private Sub FormNew()
        If LoadData() Then
            GridInit()
        End If

        SetControls()
    End Sub

    Private Sub FormShown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Column 0 is the zero-width ID column, so focus is placed on column 1 (Code).
        If Grid1.CurrentRowIndex >= 0 Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
        Cursor = Cursors.Default
        Grid1.Focus()
    End Sub

    Private Sub SetControls()
        ' Without ENSETUP access the edit button becomes a View button and stays enabled, while
        ' add, copy, delete and bulk fees are disabled.
        If Not Main.SC.GetRight("ENSETUP").CanAccess Then
            BtEdit.Text = "&View"
        End If
        Me.BtAdd.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
        Me.BtCopy.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
        Me.BtDelete.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
        Me.BtBulkFees.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
        Me.BtBulkFees.NotifyDefault(True)

        BsBtImport1.Visible = Main.LC_ImportProcedures
    End Sub

#Region "BASIC GRID AND FORM PROCEDURES"
    Private Sub EditItem()
        ' Rows with an id of 0 or below are not opened. IdCur keeps the edited id so the reload
        ' can reselect the same row.
        IdCur = Grid1(Grid1.CurrentRowIndex, 0)
        If IdCur > 0 Then
            Dim bNew As New FrProcCodeEdit(IdCur)
            bNew.ShowDialog()
            If bNew.IsDataChanged2 Then
                IsDataChanged = True
                ReLoadData()
            End If
            bNew.Dispose()
        End If
    End Sub

    Public Sub SelectCurRow()
        If IdCur > 0 Then
            Dim i As Integer
            ' A linear scan over the grid rows; if the id is not found, the current row is left
            ' unchanged.
            For i = 0 To Grid1.RowCount - 1
                If Grid1(i, 0) = IdCur Then
                    Grid1.CurrentRowIndex = i
                    Exit Sub
                End If
            Next
        End If
    End Sub

    Private Sub AddItem()
        Dim TestForm As New FrProcCodeEdit(0)
        TestForm.ShowDialog()
        If TestForm.IsDataChanged2 Then
            ' Taking the new id from the dialog makes the reload land on the newly added row.
            IdCur = TestForm.IdProcCode
            IsDataChanged = True
            ReLoadData()
        End If
        TestForm.Dispose()
    End Sub

    Private Sub DeleteItem()
        Dim Row As Integer
        Dim Name As String = ""
        Dim IdCurCategory As Integer

        IdCurCategory = Grid1(Grid1.CurrentRowIndex, 0)
        If IdCurCategory > 0 Then
            If MsgBox("Delete Procedure Code?", CStl(292), "Delete Procedure") = C_MB_YES Then
                Row = Grid1.CurrentRowIndex
                ' Builds the code and the description for the in-use message, with the description
                ' cut to 30 characters and "..." appended. dvProcCode(Row) lines up with the grid
                ' row because the grid is bound to this view.
                Name = Main.ItemsToOneString(CType(dvProcCode(Row).Item("CODE"), String).Trim, Main.Left(CType(dvProcCode(Row).Item("NAME"), String).Trim, 30) & "...")
                ' Deletion is refused while any TRANSACT row refers to this id through IDPROCCODE.
                If Main.DM.IsIdInUse(IdCurCategory, "TRANSACT", "IDPROCCODE") Then
                    MsgBox("Cannot delete " & Name & " , data in use.", CStl(48), "Delete Procedure")
                    Exit Sub
                End If
                Main.DM.ProcCode.DeleteRowById(IdCurCategory)
            End If
        End If
        ' Clearing IdCur leaves the selection to the grid. The reload and the change flag run even
        ' when the user answers no.
        IdCur = 0
        ReLoadData()
        IsDataChanged = True
        If Grid1.CurrentRowIndex > -1 Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
    End Sub

    Private Sub BtCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCopy.Click
        If Grid1.CurrentRowIndex = -1 Then
            MsgBox("Please select procedure.", CStl(48), "Procedure code")
            Exit Sub
        End If

        Dim IdSource As Integer
        Dim RowT, RowS As DataRow

        IdSource = Grid1(Grid1.CurrentRowIndex, 0)
        If IdSource > 0 Then
            RowS = Main.DM.ProcCode.GetRowById2(IdSource)
            ' A new row with id 0 receives a copy of the source row's data, and the edit dialog
            ' opens prefilled with it. After a save, RowT("ID") gives the id to reselect.
            RowT = Main.DM.ProcCode.GetRowAddById(0)
            If RowT IsNot Nothing And RowS IsNot Nothing Then
                Main.DM.CopyRowData(RowS, RowT)
                Dim TestForm As New FrProcCodeEdit(0, RowT)
                TestForm.ShowDialog()
                If TestForm.IsDataChanged2 Then
                    IsDataChanged = True
                    IdCur = RowT("ID")
                    ReLoadData()
                End If
                TestForm.Dispose()
            End If
        End If

    End Sub

    Private Sub BtInUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtInUse.Click
        If Grid1.CurrentRowIndex = -1 Then
            MsgBox("Please select procedure.", CStl(48), "Procedure code")
            Exit Sub
        End If

        IdCur = Grid1(Grid1.CurrentRowIndex, 0)
        Main.DM.ShowDataInUse("PROCCODE", IdCur, "")
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        If Grid1.CurrentRowIndex = -1 Then Exit Sub
        Cursor = Cursors.WaitCursor
        EditItem()
        Cursor = Cursors.Default
    End Sub

    Private Sub BtAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        Cursor = Cursors.WaitCursor
        AddItem()
        Cursor = Cursors.Default
    End Sub

    Private Sub BtEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        If Grid1.CurrentRowIndex = -1 Then
            MsgBox("Please select procedure.", CStl(48), "Procedure code")
            Exit Sub
        End If
        EditItem()
    End Sub

    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        If Grid1.CurrentRowIndex = -1 Then
            MsgBox("Please select procedure.", CStl(48), "Procedure code")
            Exit Sub
        End If
        DeleteItem()
    End Sub

    Private Sub BtBulkFees_Click(sender As Object, e As EventArgs) Handles BtBulkFees.Click
        Dim TestForm As New FrProcCodeBulkFees()
        TestForm.ShowDialog()
        If TestForm.IsDataChanged2 Then
            IsDataChanged = True
            ReLoadData()
        End If
        TestForm.Dispose()
    End Sub

    Private Sub BtPush_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Main.WaitShow()
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Close()
    End Sub

    Private Function LoadData() As Boolean
        ' CODE is the trimmed SCUT prefix joined to the trimmed code, with a null SCUT treated as
        ' empty; for example SCUT 'A ' and CODE ' 100' give 'A100'. Rows are ordered by that
        ' joined code and then by INACTIVE.
        dvProcCode = Main.DM.GetData("SELECT ID,CONCAT(TRIM(IFNULL(SCUT,'')),TRIM(CODE)) AS CODE,NAME,IFNULL(TYPE,'') AS TYPE, INACTIVE FROM PROCCODE ORDER BY CODE,INACTIVE")
        If dvProcCode Is Nothing Then
            LoadData = False
        Else
            dvProcCode.Table.TableName = "PROCCODE"
            LoadData = True
        End If
    End Function

    Public Overrides Sub ReLoadData()
        Dim ssort As String
        ' The user's current sort is kept across reloads; "_ORDER" is used only when no view
        ' exists yet. The grid is detached first so it does not stay bound to the old view.
        If dvProcCode Is Nothing Then
            ssort = "_ORDER"
        Else
            ssort = dvProcCode.Sort
        End If
        Grid1.DataSource = Nothing
        LoadData()
        dvProcCode.Sort = ssort
        Grid1.DataSource = dvProcCode
        SelectCurRow()
        Grid1.Refresh()
    End Sub

    Private Sub GridInit()
        Grid1.TableStyles(0).MappingName = "ProcCode"
        Grid1.IsUseSelectMode = False
        Grid1.IsUseShiftSelectMode = False

        ' A width of 0 hides the ID column, but its value is still read through Grid1(row, 0).
        Grid1.AddTextColumn("ID", "Id", 0)
        Grid1.AddTextColumn("CODE", "Code", 70)
        Grid1.AddTextColumn("NAME", "Description", 300, 2000)
        Grid1.AddTextColumn("TYPE", "Type", 80)
        Grid1.AddBoolColumn("INACTIVE", "Inactive", 70, True)

        Grid1.DataSource = dvProcCode
        Grid1.SelectRow(0)
        IsGridFilled = True
    End Sub
#End Region

    Private Sub FormHandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        ' The shared procedure code data is refreshed only if something changed while this form
        ' was open.
        If IsDataChanged Then Main.DM.LoadalProcCode(Nothing, -1, True)
        Grid1.DataSource = Nothing
        Main.RF.Close(Me)
    End Sub

#Region "Import Procedure Codes"
    Private Sub BsBtImport1_Click(sender As Object, e As EventArgs) Handles BsBtImport1.Click
        Dim FrPCImport As FrProcCodeImportEmbedded

        FrPCImport = New FrProcCodeImportEmbedded
        If FrPCImport.ShowDialog() = DialogResult.OK Then
            ' The first imported id is used for reselection only when it is positive. The change
            ' flag is combined with OrElse so that earlier changes are not cleared. The grid
            ' reloads after OK even when nothing was imported.
            If FrPCImport.FirstImportedId > 0 Then IdCur = FrPCImport.FirstImportedId
            IsDataChanged = IsDataChanged OrElse FrPCImport.ImportedCount > 0
            ReLoadData()
        End If
        FrPCImport.Dispose()

    End Sub

#End Region

End Class
