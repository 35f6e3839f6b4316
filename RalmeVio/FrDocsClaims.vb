' A dialog that lists one patient's procedure transactions, each joined to its procedure code, and
' lets the user tick rows; on Next it fills arClaimsProcs with a claim id and transaction id pair
' for each ticked row. Both constructors run FormNew, which calls LoadData to run the query and
' add the computed _DOS and _SELECT columns, then calls GridInit to bind the view to Grid1.
' ReLoadData repeats the load but keeps the user's sort and current row. The caller reads
' DialogResult: OK after a valid selection, Cancel from the Close or Skip button.
Option Strict On

Partial Public Class FrDocsClaims
    Inherits bsFormRf

    ''' <summary>
    ''' LoadData replaces this with a new empty instance, and Next clears it again, so after OK it
    ''' holds only the pairs from the last Next press.
    ''' </summary>
    Public arClaimsProcs As arClaimsProcs
    Private dvData As DataView
    Private IdPatient As Integer
    Private PatientFullName As String
    ''' <summary>
    ''' Set by GridInit, so ReLoadData adds the columns only once and RePos resizes columns only
    ''' after they exist.
    ''' </summary>
    Private IsGridFilled As Boolean

    ''' <summary>
    ''' This constructor leaves IdPatient at zero and PatientFullName as Nothing, so the query
    ''' filters on patient id 0.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Call FormNew()
    End Sub

    Public Sub New(ByVal nIdPatient As Integer, ByVal sPatientFullName As String)
        MyBase.New()
        IdPatient = nIdPatient
        PatientFullName = sPatientFullName
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Call FormNew()
    End Sub

#Region "Form events"
    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor

        Me.SuspendLayout()
        Me.SetSize(710, 410, 710, 138)

        Me.Left += Main.GetRandPos()
        Me.Top += Main.GetRandPos()
        Me.IsUseDataClaims = True

        Me.PcUgol.Image = Main.IC.Ugol

        ' If LoadData finds no view or no rows, the grid is never set up, and SetControls then
        ' disables Next.
        If Me.LoadData() Then
            Call Me.GridInit()
        End If

        Me.Text = "Select " & Me.PatientFullName & " Claims Data"
        Me.SetControls()

        Me.RePos()
        Main.WaitDelete()
        Me.ResumeLayout(False)
    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If Me.Grid1.CurrentRowIndex >= 0 Then
            ' Column 1 is DoS, because GridInit adds the check box column first; the wait cursor
            ' set in FormNew is cleared here.
            Me.Grid1.CurrentCell = New DataGridCell(Me.Grid1.CurrentRowIndex, 1)
        End If
        Me.Cursor = Cursors.Default
        Me.Grid1.Focus()
    End Sub

    Private Sub SetControls()
        ' LoadData leaves dvData set even when it has no rows, so the Count test covers the empty
        ' case and the Nothing test covers a failed query.
        If Me.dvData Is Nothing OrElse Me.dvData.Count = 0 Then
            Me.BtNext.Enabled = False
            Me.BtClose.Text = "&Skip"
        End If
    End Sub

    Private Sub BtCloseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtNextClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtNext.Click
        If Main.DM.IsSomeSelected(Me.dvData) Then
            Dim i As Integer
            Me.arClaimsProcs.Clear()
            With Me.dvData
                For i = 0 To .Count - 1
                    ' UpdateFields sets _SELECT to False on every row, so this cast never meets an
                    ' empty value.
                    If CType(.Item(i).Item("_SELECT"), Boolean) Then
                        Me.arClaimsProcs.Add(CType(.Item(i).Item("IDCLAIMS"), Integer), CType(.Item(i).Item("ID"), Integer))
                    End If
                Next
            End With
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("Please select claim procedure.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Public Overloads Overrides Sub ReLoadData()
        Dim sSort As String
        Dim nRow As Integer

        ' The first load sorts by [_DOS] at row 0; later loads keep the user's sort and row,
        ' overriding the [_DOS] sort that LoadData sets.
        If Me.dvData Is Nothing Then
            sSort = "[_DOS]"
            nRow = 0
        Else
            sSort = Me.dvData.Sort
            nRow = Me.Grid1.CurrentRowIndex
        End If

        ' The grid is unbound while LoadData replaces dvData; if the load fails, it stays unbound.
        Me.Grid1.DataSource = Nothing
        If Not Me.LoadData() Then Return
        If Not Me.IsGridFilled Then Me.GridInit()
        Me.dvData.Sort = sSort
        Me.Grid1.DataSource = Me.dvData
        Me.Grid1.SelectRow(nRow)
        Me.Grid1.Refresh()
    End Sub

    Private Function LoadData() As Boolean
        Me.arClaimsProcs = New arClaimsProcs()
        ' The name is cut to 120 characters; only transactions whose IDPROCCODE matches a PROCCODE
        ' row are returned.
        Me.dvData = Main.DM.GetData("select TRANSACT.ID, TRANSACT.IDCLAIMS, TRANSACT.SERVFROM, PROCCODE.CODE, substr(PROCCODE.NAME,1,120) as SHORTNAME from TRANSACT,PROCCODE where TRANSACT.IDPATIENT=" & Me.IdPatient.ToString & " and TRANSACT.IDPROCCODE=PROCCODE.ID")
        If Me.dvData Is Nothing Then Return False
        If Me.dvData.Table.Rows.Count = 0 Then
            MsgBox("No claims found for patient " & Me.PatientFullName & " !", MsgBoxStyle.Information, "Select patient Claims")
            Return False
        End If
        Me.dvData.Table.TableName = "CLAIMSPROCS"
        ' Added without a type, _DOS is a String column, so sorting by it orders the text that
        ' Main.FieldDateToString returns.
        Me.dvData.Table.Columns.Add("_DOS")
        Me.dvData.Table.Columns.Add("_SELECT", GetType(Boolean))

        Me.UpdateFields()
        Me.dvData.Sort = "[_DOS]"

        Return True
    End Function

    Private Sub GridInit()
        ' The style applies only when MappingName equals the table name that LoadData sets, which
        ' is CLAIMSPROCS.
        Me.Grid1.TableStyles.Item(0).MappingName = Me.dvData.Table.TableName

        Me.Grid1.AddBoolColumn("_SELECT", "", 20, False)
        Me.Grid1.AddTextColumn("_DOS", "DoS", 80)
        Me.Grid1.AddTextColumn("CODE", "Procedure", 90)
        Me.Grid1.AddTextColumn("SHORTNAME", "Procedure Name", 400, 1000)
        ' A width of 0 keeps the ID column bound but hidden.
        Me.Grid1.AddTextColumn("ID", "Id", 0)

        Me.Grid1.IsUseShiftSelectMode = True
        Me.Grid1.IsUseSelectMode = True
        Me.Grid1.ReadOnly = True
        Me.dvData.AllowNew = False
        Me.dvData.AllowDelete = False
        Me.Grid1.DataSource = Me.dvData
        Me.Grid1.SelectRow(0)
        Me.IsGridFilled = True
    End Sub

    Private Sub UpdateFields()
        Dim dr As DataRow
        For Each dr In Me.dvData.Table.Rows
            dr.Item("_DOS") = Main.FieldDateToString(dr.Item("SERVFROM"))
            dr.Item("_SELECT") = False
        Next
    End Sub

    Private Sub FormResize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Call Me.RePos()
    End Sub

    Public Overloads Overrides Sub RePos()
        Dim nYle As Integer
        Me.SuspendLayout()

        ' Example: with a client height of 400 and a BtClose height of 23, both buttons sit at top
        ' 374, BxGrid is 366 high and Grid1 is 356 high.
        nYle = Me.ClientSize.Height - Me.BtClose.Height - 3
        Me.PcUgol.Top = Me.ClientSize.Height - Me.PcUgol.Height
        Me.PcUgol.Left = Me.ClientSize.Width - Me.PcUgol.Width

        Me.BtClose.Left = Me.ClientSize.Width - Me.BtClose.Width - 5
        Me.BtClose.Top = nYle
        ' Places BtNext to the left of BtClose with a 5 pixel gap, since BtClose already sits 5
        ' pixels in from the right edge.
        Me.BtNext.Left = Me.ClientSize.Width - Me.BtClose.Width - Me.BtNext.Width - 10
        Me.BtNext.Top = nYle

        Me.BxGrid.Left = 5
        Me.BxGrid.Top = 5
        Me.BxGrid.Width = Me.ClientSize.Width - 10
        Me.BxGrid.Height = Me.ClientSize.Height - Me.BtClose.Height - 11

        Me.Grid1.Left = 10
        Me.Grid1.Top = 10
        Me.Grid1.Width = Me.BxGrid.Width - 10
        Me.Grid1.Height = Me.BxGrid.Height - 10
        If Me.IsGridFilled Then Me.Grid1.ResizeColumns()

        Me.ResumeLayout(False)
    End Sub

    Private Sub FormHandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
        ' Unbinds the view before the form is passed to Main.RF.Close.
        Me.Grid1.DataSource = Nothing
        Main.RF.Close(Me)
    End Sub
#End Region

End Class
