''' <summary>
''' Lists prior authorization records in a grid, either for one patient or for all patients, and
''' lets the user add, edit, view or delete them. Construction loads the rows through DM.GetData,
''' adds display columns and binds them to Grid1. Add and edit open FrPriorAutEdit as a modal dialog
''' and reload from the database when it returns OK, keeping the grid's row position. After an add
''' for a specific patient, two public fields give the caller the saved record's id. Add and Delete
''' depend on the ENSETUP right.
''' </summary>
Public Class FrPriorAut

    Public IdCur As Integer = 0
    Public IdPatient As Integer = 0
    Public PatientFullName As String = ""
    ''' <summary>
    ''' Set by AddItem: True, with the new id in IdAddedNewPriorForPatient, only when the form was
    ''' opened for a patient and the dialog returned OK. Any other outcome resets them to False and
    ''' 0.
    ''' </summary>
    Public IsAddedNewPriorForPatient As Boolean = False
    Public IdAddedNewPriorForPatient As Integer
    Private dvPriorAut As DataView
    Private IsGridFilled As Boolean = False
    Private IsAddButton As Boolean = True
    Private IsDeleteButton As Boolean = True
    Private IsEditButton As Boolean = True
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        FormNew()
    End Sub
    Public Sub New(ByVal nIdPatient As Integer, ByVal sPatientFullName As String)
        MyBase.New()
        IdPatient = nIdPatient
        PatientFullName = sPatientFullName
        InitializeComponent()
        FormNew()
    End Sub
    Private Sub FormNew()
        Cursor = Cursors.WaitCursor
        IsUseDataPriorAut = True
        If IdPatient > 0 Then
            Text = "Prior Authorization for " + PatientFullName
        Else
            Text = "Prior Authorization"
        End If

        ' GridInit runs only when LoadData produced a view, so a failed query leaves the grid
        ' without columns. The wait cursor set above is reset in FormShown.
        If LoadData() Then
            GridInit()
        End If

        SetControls()


        WaitDelete()
    End Sub
    Private Sub FormShown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Cursor = Cursors.Default
        Grid1.Focus()
        Grid1.SelectGridRow(0)
    End Sub
    Private Sub SetControls()
        ' Without ENSETUP access the edit button is relabelled View and Add/Delete are disabled,
        ' but double-click and Enter still open the edit dialog.
        If Not SC.GetRight("ENSETUP").CanAccess Then
            BtEdit.Text = "&View"
        End If
        BtAdd.Enabled = SC.GetRight("ENSETUP").CanAccess
        BtDelete.Enabled = SC.GetRight("ENSETUP").CanAccess
    End Sub

    Private Sub Grid1DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        If Grid1.IsSomeSelected Then
            Cursor = Cursors.WaitCursor
            EditItem()
            Cursor = Cursors.Default
        End If
    End Sub
    Private Sub BtAddClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtAdd.Click
        Cursor = Cursors.WaitCursor
        AddItem()
        Cursor = Cursors.Default
    End Sub
    Private Sub BtEditClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtEdit.Click
        If Grid1.IsSomeSelected Then
            Cursor = Cursors.WaitCursor
            EditItem()
            Cursor = Cursors.Default
        End If
    End Sub
    Private Sub BtDeleteClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        If Grid1.IsSomeSelected Then
            Cursor = Cursors.WaitCursor
            DeleteItem()
            Cursor = Cursors.Default
        End If
    End Sub
    Private Sub Grid1KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
        ' Character 13 is Enter. EditItem itself returns early when there is no usable selection.
        If e.KeyChar = Chr(13) Then EditItem()
    End Sub

    Private Sub BtCloseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Close()
    End Sub
    Private Function LoadData() As Boolean
        If IdPatient > 0 Then
            ' The LEFT OUTER JOIN keeps authorizations that have no matching patient, and IFNULL
            ' turns their missing names into empty strings.
            dvPriorAut = DM.GetData("select PRIORAUT.*, IFNULL(PATIENT1.FIRSTNAME,'') as FIRSTNAME, IFNULL(PATIENT1.LASTNAME,'') as LASTNAME from PRIORAUT LEFT outer JOIN PATIENT1 on PRIORAUT.IDPATIENT=PATIENT1.ID where PRIORAUT.IDPATIENT=" + IdPatient.ToString + " order by CODE")
        Else
            dvPriorAut = DM.GetData("select PRIORAUT.*, IFNULL(PATIENT1.FIRSTNAME,'') as FIRSTNAME, IFNULL(PATIENT1.LASTNAME,'') as LASTNAME from PRIORAUT LEFT outer JOIN PATIENT1 on PRIORAUT.IDPATIENT=PATIENT1.ID order by CODE")
        End If

        If dvPriorAut Is Nothing Then
            Return False
        End If
        dvPriorAut.Table.TableName = "PRIORAUT"


        ' These string columns exist only for display and are added to the table that DM.GetData
        ' has just returned.
        dvPriorAut.Table.Columns.Add("_VISITED")
        dvPriorAut.Table.Columns.Add("_STATUS")
        dvPriorAut.Table.Columns.Add("_PATIENT")
        dvPriorAut.Table.Columns.Add("_MAXDATE")

        Dim r As DataRowView

        For Each r In dvPriorAut
            r("_MAXDATE") = FieldDateToString(r("MAXDATE"))

            ' Example: VISITED 3 and MAXVISITS 10 give "3 of 10".
            r("_VISITED") = CInt(r("VISITED")).ToString.Trim + " of " + CInt(r("MAXVISITS")).ToString.Trim

            ' An IDPATIENT of zero or below means no linked patient, so the Patient column stays
            ' blank.
            If CInt(r("IDPATIENT")) > 0 Then
                r("_PATIENT") = DM.Patient.GetFullName(r)
            Else
                r("_PATIENT") = ""
            End If
            If CBool(r("ISDISABLED")) Then
                r("_STATUS") = "Disabled"
            Else
                r("_STATUS") = ""
            End If
        Next

        r = Nothing

        dvPriorAut.Sort = "[CODE]"

        Return True
    End Function

    Private Sub GridInit()
        ' The ID column is what GetSelectedId reads back for edit and delete.
        Grid1.AddColumnId("ID")
        Grid1.AddColumnText("CODE", "Authorization Code", 150)
        Grid1.AddColumnText("_VISITED", "# of Visits", 60)
        Grid1.AddColumnText("_MAXDATE", "Expires", 70)
        Grid1.AddColumnText("_STATUS", "Status", 60)
        Grid1.AddColumnText("_PATIENT", "Patient")

        Grid1.DataSource = dvPriorAut
        IsGridFilled = True
    End Sub

    Public Sub EditItem()
        Dim idItem As Integer = Grid1.GetSelectedId()
        ' A zero or negative id means no usable row is selected.
        If idItem <= 0 Then Return

        Dim frm As New FrPriorAutEdit(idItem, IdPatient, PatientFullName)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ReLoadData()
        End If
        frm.Dispose()
    End Sub
    Public Overrides Sub ReLoadData()
        Dim cur As Integer = 0
        ' The row index is restored, not the record id. After an add or delete, the selection may
        ' land on a different record at the same position.
        cur = Grid1.GetCurrentRowIndex
        LoadData()
        Grid1.DataSource = dvPriorAut
        Grid1.SelectGridRow(cur)
    End Sub
    Public Sub AddItem()
        ' Passing 0 as the record id asks the edit dialog for a new record. The patient id and
        ' name are passed through so the new record can belong to that patient.
        Dim frm As New FrPriorAutEdit(0, IdPatient, PatientFullName)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            If IdPatient > 0 Then
                IsAddedNewPriorForPatient = True
                ' The saved id is read from the dialog before it is disposed below.
                IdAddedNewPriorForPatient = frm.IdSavedPriorForPatient
            Else
                IsAddedNewPriorForPatient = False
                IdAddedNewPriorForPatient = 0
            End If
            ReLoadData()
        Else
            IsAddedNewPriorForPatient = False
            IdAddedNewPriorForPatient = 0
        End If
        frm.Dispose()
    End Sub
    Public Sub DeleteItem()
        Dim idItem As Integer = Grid1.GetSelectedId()
        Dim sCode As String = DM.PriorAut.GetCodeById(idItem).Trim
        If idItem > 0 Then
            ' The row is deleted only when the user answers Yes, and the grid is then rebuilt from
            ' the database.
            If MsgBox("Delete Authorization Code: " + sCode + " ?", CStl(292), "Delete") = C_MB_YES Then
                DM.PriorAut.DeleteRowById(idItem)
                ReLoadData()
            End If
        End If
    End Sub

    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ' The grid is unbound and the view released when the window handle goes away, before the
        ' form is passed to RF.Close.
        Grid1.DataSource = Nothing
        dvPriorAut = Nothing

        RF.Close(Me)
    End Sub
End Class
