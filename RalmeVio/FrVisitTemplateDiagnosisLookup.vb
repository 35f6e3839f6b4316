''' <summary>
''' Presents a modal picker over the diagnosis codes whose CODE is not empty. The constructor builds
''' the controls and then loads rows from the DIAGNOS table into a shared cached table, but only the
''' first time any instance needs them. Each instance reads that table through its own DataView, and
''' the search box filters that view as the user types. Double-clicking the grid or pressing Select
''' copies the current row's trimmed CODE into SelectedCode and closes the dialog with OK. Cancel
''' closes it with Cancel and leaves SelectedCode unset.
''' </summary>
Friend Class FrVisitTemplateDiagnosisLookup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by all instances and filled on the first successful load. Nothing in this class
    ''' clears it, so later dialogs reuse the same rows without querying again.
    ''' </summary>
    Private Shared CachedCodes As System.Data.DataTable
    Private TxSearch As System.Windows.Forms.TextBox
    Private GridCodes As System.Windows.Forms.DataGridView
    Private BtOK As System.Windows.Forms.Button
    Private BtCancel As System.Windows.Forms.Button
    ''' <summary>
    ''' Each instance has its own view over CachedCodes, so one dialog's RowFilter does not change
    ''' what another dialog shows. It stays Nothing when the query returned no view, and the search
    ''' handler checks for that.
    ''' </summary>
    Private DvCodes As System.Data.DataView

    ''' <summary>
    ''' Set only by SelectCurrentCode, so read it only after ShowDialog has returned OK.
    ''' </summary>
    Friend Property SelectedCode() As String

    Public Sub New()
        ' BuildForm must run first because LoadCodes binds and configures GridCodes, which
        ' BuildForm creates.
        Me.BuildForm()
        Me.LoadCodes()
    End Sub

    Private Sub BuildForm()
        Me.Text = "Select Diagnosis Code"
        Me.ClientSize = New System.Drawing.Size(460, 410)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.MinimizeBox = False
        Me.MaximizeBox = False
        Me.BackColor = System.Drawing.Color.FromArgb(238, 242, 247)

        Dim lbSearch As System.Windows.Forms.Label = New System.Windows.Forms.Label
        lbSearch.Location = New System.Drawing.Point(14, 14)
        lbSearch.Size = New System.Drawing.Size(60, 18)
        lbSearch.Text = "Search:"
        lbSearch.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Bold)

        Me.TxSearch = New System.Windows.Forms.TextBox
        Me.TxSearch.Location = New System.Drawing.Point(72, 12)
        Me.TxSearch.Size = New System.Drawing.Size(370, 20)
        AddHandler Me.TxSearch.TextChanged, AddressOf Me.TxSearch_TextChanged

        Me.GridCodes = New System.Windows.Forms.DataGridView
        Me.GridCodes.Location = New System.Drawing.Point(14, 44)
        Me.GridCodes.Size = New System.Drawing.Size(428, 310)
        Me.GridCodes.AllowUserToAddRows = False
        Me.GridCodes.AllowUserToDeleteRows = False
        Me.GridCodes.AllowUserToResizeRows = False
        Me.GridCodes.BackgroundColor = System.Drawing.Color.White
        Me.GridCodes.ReadOnly = True
        Me.GridCodes.RowHeadersVisible = False
        Me.GridCodes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridCodes.MultiSelect = False
        AddHandler Me.GridCodes.DoubleClick, AddressOf Me.GridCodes_DoubleClick

        Me.BtOK = New System.Windows.Forms.Button
        Me.BtOK.Location = New System.Drawing.Point(282, 370)
        Me.BtOK.Size = New System.Drawing.Size(76, 25)
        Me.BtOK.Text = "Select"
        Me.BtOK.BackColor = System.Drawing.Color.FromArgb(31, 84, 148)
        Me.BtOK.ForeColor = System.Drawing.Color.White
        AddHandler Me.BtOK.Click, AddressOf Me.BtOK_Click

        Me.BtCancel = New System.Windows.Forms.Button
        Me.BtCancel.Location = New System.Drawing.Point(366, 370)
        Me.BtCancel.Size = New System.Drawing.Size(76, 25)
        Me.BtCancel.Text = "Cancel"
        AddHandler Me.BtCancel.Click, AddressOf Me.BtCancel_Click

        Me.Controls.Add(lbSearch)
        Me.Controls.Add(Me.TxSearch)
        Me.Controls.Add(Me.GridCodes)
        Me.Controls.Add(Me.BtOK)
        Me.Controls.Add(Me.BtCancel)
    End Sub

    Private Sub LoadCodes()
        If CachedCodes Is Nothing Then
            Dim rows As System.Data.DataView = Main.DM.GetData("SELECT ID, CODE, NAME FROM DIAGNOS WHERE IFNULL(CODE,'') <> '' ORDER BY CODE")
            If rows IsNot Nothing Then
                CachedCodes = rows.ToTable()
            End If
        End If

        ' If the query returned nothing, the grid is bound to Nothing and shows no columns. The
        ' Contains checks below then skip every column change.
        If CachedCodes IsNot Nothing Then
            Me.DvCodes = New System.Data.DataView(CachedCodes)
        End If

        Me.GridCodes.DataSource = Me.DvCodes
        ' Columns are generated from the bound table, so each one is checked by name before it is
        ' hidden or renamed. ID stays bound but is not shown.
        If Me.GridCodes.Columns.Contains("ID") Then
            Me.GridCodes.Columns("ID").Visible = False
        End If
        If Me.GridCodes.Columns.Contains("CODE") Then
            Me.GridCodes.Columns("CODE").HeaderText = "Code"
            Me.GridCodes.Columns("CODE").Width = 90
        End If
        If Me.GridCodes.Columns.Contains("NAME") Then
            Me.GridCodes.Columns("NAME").HeaderText = "Description"
            Me.GridCodes.Columns("NAME").Width = 300
        End If
    End Sub

    Private Sub TxSearch_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.DvCodes Is Nothing Then
            Return
        End If

        ' Example: input " J45 " is trimmed and passed through LikeFilterText. If the result is
        ' not empty, the filter becomes CODE LIKE '%J45%' OR NAME LIKE '%J45%', a substring match
        ' on either column.
        Dim value As String = LikeFilterText(Me.TxSearch.Text.Trim())
        If value.Length = 0 Then
            ' An empty or whitespace-only search shows every cached row again.
            Me.DvCodes.RowFilter = ""
        Else
            Me.DvCodes.RowFilter = "CODE LIKE '%" & value & "%' OR NAME LIKE '%" & value & "%'"
        End If
    End Sub

    Private Sub GridCodes_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.SelectCurrentCode()
    End Sub

    Private Sub BtOK_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.SelectCurrentCode()
    End Sub

    Private Sub SelectCurrentCode()
        ' Nothing happens when the grid has no current row, for example when the filter matches no
        ' rows, so the dialog stays open.
        If Me.GridCodes.CurrentRow Is Nothing Then
            Return
        End If

        ' The row is read from the filtered view, so the code returned is the one the user sees
        ' highlighted.
        Dim rw As System.Data.DataRowView = TryCast(Me.GridCodes.CurrentRow.DataBoundItem, System.Data.DataRowView)
        If rw IsNot Nothing Then
            Me.SelectedCode = rw("CODE").ToString().Trim()
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
