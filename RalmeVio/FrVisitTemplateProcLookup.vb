' Shows a modal dialog where the user picks one procedure code from a searchable grid; the chosen
' row's values are exposed through Friend fields for the caller to read once the dialog returns
' OK. The constructor builds the controls, then loads rows from PROCCODE into a shared DataTable
' that later instances reuse, and binds a per-instance DataView over it to the grid. Typing in the
' search box sets that view's RowFilter, and Down moves focus into the grid. Enter, double-click
' and the Select button all call SelectCurrentProc, which copies the current row into the result
' fields and closes with OK. Cancel and Escape close with Cancel and leave the fields at their
' defaults.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data

Friend Class FrVisitTemplateProcLookup
    Inherits Form

    ' ─── Result properties ────────────────────────────────────────────────────
    Friend SelectedProcId   As Integer = 0
    ''' <summary>
    ''' The Selected fields are filled only by SelectCurrentProc; a field whose column fails to
    ''' convert keeps its declared default.
    ''' </summary>
    Friend SelectedCode     As String = ""
    Friend SelectedDescription As String = ""
    Friend SelectedCharge   As Decimal = 0
    ''' <summary>
    ''' Starts at 1, and SelectCurrentProc never leaves it at zero or below.
    ''' </summary>
    Friend SelectedUnits    As Decimal = 1
    Friend SelectedMod1Id   As Integer = 0
    Friend SelectedMod2Id   As Integer = 0

    ' ─── Controls ─────────────────────────────────────────────────────────────
    Private TxSearch      As TextBox
    Private GridCodes     As DataGridView
    ''' <summary>
    ''' Stays Nothing if the load failed, which leaves the grid empty and makes the search handler a
    ''' no-op.
    ''' </summary>
    Private DvCodes       As DataView
    Private BtOK          As Button
    Private BtCancel      As Button

    ' ─── Static procedure code cache ─────────────────────────────────────────
    ' Shared across all instances — speeds up repeated openings of the lookup
    Friend Shared CachedProcs As DataTable = Nothing

    ' ─── Constructor ──────────────────────────────────────────────────────────
    Public Sub New()
        MyBase.New()
        Text            = "Select Procedure Code"
        ClientSize      = New Size(720, 480)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox     = False
        MinimizeBox     = False
        StartPosition   = FormStartPosition.CenterParent
        KeyPreview      = True
        ' BuildLayout must run first because LoadCodes binds to and formats GridCodes.
        BuildLayout()
        LoadCodes()
    End Sub

    ' ─── Layout ───────────────────────────────────────────────────────────────
    Private Sub BuildLayout()
        Dim cBlue  As Color = Color.FromArgb(31, 84, 148)
        Dim cLight As Color = Color.FromArgb(220, 226, 235)
        Dim cGray  As Color = Color.FromArgb(135, 148, 166)
        Dim cHdr   As Color = Color.FromArgb(240, 245, 255)
        Dim cHdrTxt As Color = Color.FromArgb(0, 55, 110)

        ' ── Search label + box ─────────────────────────────────────────────────
        Dim LbSearch    As New Label()
        LbSearch.Location  = New Point(14, 16)
        LbSearch.Size      = New Size(56, 22)
        LbSearch.Text      = "Search:"
        LbSearch.Font      = New Font("Segoe UI", 9, FontStyle.Bold)
        LbSearch.TextAlign = ContentAlignment.MiddleLeft
        Controls.Add(LbSearch)

        TxSearch          = New TextBox()
        TxSearch.Location = New Point(74, 14)
        TxSearch.Size     = New Size(634, 24)
        TxSearch.Font     = New Font("Segoe UI", 10)
        AddHandler TxSearch.TextChanged, AddressOf TxSearch_TextChanged
        AddHandler TxSearch.KeyDown, AddressOf TxSearch_KeyDown
        Controls.Add(TxSearch)

        ' ── Info label ────────────────────────────────────────────────────────
        Dim LbInfo      As New Label()
        LbInfo.Location = New Point(14, 42)
        LbInfo.Size     = New Size(694, 16)
        LbInfo.Text     = "Type to search by CPT code or description. Double-click or press Enter to select."
        LbInfo.Font     = New Font("Segoe UI", 7.5, FontStyle.Italic)
        LbInfo.ForeColor = cGray
        Controls.Add(LbInfo)

        ' ── Grid ──────────────────────────────────────────────────────────────
        GridCodes                              = New DataGridView()
        GridCodes.Location                     = New Point(14, 62)
        GridCodes.Size                         = New Size(694, 376)
        GridCodes.AllowUserToAddRows           = False
        GridCodes.AllowUserToDeleteRows        = False
        GridCodes.AllowUserToResizeRows        = False
        GridCodes.BackgroundColor              = Color.White
        GridCodes.ReadOnly                     = True
        GridCodes.RowHeadersVisible            = False
        GridCodes.SelectionMode                = DataGridViewSelectionMode.FullRowSelect
        GridCodes.MultiSelect                  = False
        GridCodes.BorderStyle                  = BorderStyle.FixedSingle
        GridCodes.GridColor                    = cLight
        GridCodes.ColumnHeadersDefaultCellStyle.BackColor = cHdr
        GridCodes.ColumnHeadersDefaultCellStyle.ForeColor = cHdrTxt
        GridCodes.ColumnHeadersDefaultCellStyle.Font      = New Font("Segoe UI", 8.5, FontStyle.Bold)
        GridCodes.ColumnHeadersHeightSizeMode  = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        GridCodes.ColumnHeadersHeight          = 28
        GridCodes.RowTemplate.Height           = 26
        GridCodes.DefaultCellStyle.Font        = New Font("Segoe UI", 8.5)
        AddHandler GridCodes.CellDoubleClick, AddressOf GridCodes_CellDoubleClick
        AddHandler GridCodes.KeyDown,          AddressOf GridCodes_KeyDown
        Controls.Add(GridCodes)

        ' ── OK button ─────────────────────────────────────────────────────────
        BtOK             = New Button()
        BtOK.Location    = New Point(534, 446)
        BtOK.Size        = New Size(88, 28)
        BtOK.Text        = "Select"
        BtOK.BackColor   = cBlue
        BtOK.ForeColor   = Color.White
        BtOK.Font        = New Font("Segoe UI", 9, FontStyle.Bold)
        BtOK.FlatStyle   = FlatStyle.Flat
        BtOK.FlatAppearance.BorderColor = cBlue
        AddHandler BtOK.Click, AddressOf BtOK_Click
        Controls.Add(BtOK)

        ' ── Cancel button ─────────────────────────────────────────────────────
        BtCancel             = New Button()
        BtCancel.Location    = New Point(630, 446)
        BtCancel.Size        = New Size(78, 28)
        BtCancel.Text        = "Cancel"
        BtCancel.FlatStyle   = FlatStyle.Flat
        BtCancel.FlatAppearance.BorderColor = cLight
        AddHandler BtCancel.Click, AddressOf BtCancel_Click
        Controls.Add(BtCancel)

        ' Escape pressed on the form clicks BtCancel, which closes the dialog with Cancel.
        Me.CancelButton = BtCancel
        Me.BackColor    = Color.FromArgb(245, 247, 252)
    End Sub

    ' ─── Load codes from DB ────────────────────────────────────────────────────
    Private Sub LoadCodes()
        ' First open: query DB and cache.  Subsequent opens reuse the cached table.
        If CachedProcs Is Nothing Then
            Try
                ' The query trims the text columns and turns nulls into '' or 0, except a null
                ' UNIT, which becomes 1. It drops rows whose code is null or empty and orders the
                ' rest by code.
                Dim DvFull As DataView = Main.DM.GetData(
                    "SELECT P.ID, TRIM(P.CODE) AS CODE, TRIM(IFNULL(P.NAME,'')) AS NAME," &
                    " TRIM(IFNULL(P.NAME2,'')) AS NAME2," &
                    " IFNULL(P.DOLLARS,0) AS CHARGE, IFNULL(P.UNIT,1) AS UNITS," &
                    " IFNULL(P.IDMODIF,0) AS IDMODIF1, IFNULL(P.IDMODIF2,0) AS IDMODIF2" &
                    " FROM PROCCODE P WHERE IFNULL(P.CODE,'') <> '' ORDER BY P.CODE")
                If Not DvFull Is Nothing Then
                    ' ToTable gives a standalone table, so the cache does not depend on the view
                    ' that was returned.
                    CachedProcs = DvFull.ToTable()
                End If
            Catch
            End Try
        End If

        If Not CachedProcs Is Nothing Then
            ' Each dialog gets its own view over the shared table, so the filter in one instance
            ' does not change rows shown in another.
            DvCodes = New DataView(CachedProcs)
        End If

        GridCodes.DataSource = DvCodes

        ' Columns are generated from the bound table. The hidden ones stay readable through the
        ' DataRowView in SelectCurrentProc.
        For Each Col As DataGridViewColumn In GridCodes.Columns
            Select Case Col.Name.ToUpper()
                Case "ID", "CHARGE", "UNITS", "IDMODIF1", "IDMODIF2"
                    Col.Visible = False
                Case "CODE"
                    Col.HeaderText = "CPT Code"
                    Col.Width      = 96
                    Col.DefaultCellStyle.Font      = New Font("Segoe UI", 8.5, FontStyle.Bold)
                    Col.DefaultCellStyle.ForeColor = Color.FromArgb(31, 84, 148)
                Case "NAME"
                    Col.HeaderText = "Description"
                    Col.Width      = 420
                Case "NAME2"
                    Col.HeaderText = "Additional Info"
                    Col.Width      = 170
            End Select
        Next
    End Sub

    ' ─── Filter as user types ─────────────────────────────────────────────────
    Private Sub TxSearch_TextChanged(sender As Object, e As EventArgs)
        If DvCodes Is Nothing Then Return
        ' The trimmed text goes through LikeFilterText before it is placed inside the quoted LIKE
        ' patterns, and blank input clears the filter. Typing "992" keeps rows whose CODE starts
        ' with 992 or whose NAME or NAME2 contains 992 anywhere.
        Dim S As String = LikeFilterText(TxSearch.Text.Trim())
        If S.Length = 0 Then
            DvCodes.RowFilter = ""
        Else
            ' Codes match from the start (CPT code prefix typing).
            ' Names match anywhere in NAME and NAME2.
            DvCodes.RowFilter = "CODE LIKE '" & S & "%' OR NAME LIKE '%" & S & "%' OR NAME2 LIKE '%" & S & "%'"
        End If
    End Sub

    Private Sub TxSearch_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Down Then
            If GridCodes.Rows.Count > 0 Then
                GridCodes.Focus()
                If Not GridCodes.CurrentRow Is Nothing Then
                    ' Moves down one row but stops at the last one: with 5 rows and the current
                    ' index at 4, Min(5, 4) keeps it on row 4.
                    Dim Nxt As Integer = System.Math.Min(GridCodes.CurrentRow.Index + 1, GridCodes.Rows.Count - 1)
                    ' Targets the visible CODE cell, because DataGridView refuses a hidden cell as
                    ' CurrentCell.
                    GridCodes.CurrentCell = GridCodes.Rows(Nxt).Cells("CODE")
                Else
                    GridCodes.CurrentCell = GridCodes.Rows(0).Cells("CODE")
                End If
            End If
            ' Marking the key handled stops the TextBox from also acting on Down.
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter in the search box selects whatever row is current in the grid; with no current
            ' row, nothing happens and the dialog stays open.
            SelectCurrentProc()
            e.Handled = True
        End If
    End Sub

    ' ─── Double-click or Enter on grid ───────────────────────────────────────
    Private Sub GridCodes_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        ' A RowIndex of -1 is the column header, so double-clicking a header does not select
        ' anything.
        If e.RowIndex >= 0 Then SelectCurrentProc()
    End Sub

    Private Sub GridCodes_KeyDown(sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            SelectCurrentProc()
            e.Handled = True
        ElseIf e.KeyCode = Keys.Escape Then
            ' Handled here as well, so Escape closes the dialog while the grid has focus.
            Me.DialogResult = DialogResult.Cancel
            Me.Close()
            e.Handled = True
        End If
    End Sub

    ' ─── Button handlers ──────────────────────────────────────────────────────
    Private Sub BtOK_Click(sender As Object, e As EventArgs)
        SelectCurrentProc()
    End Sub

    Private Sub BtCancel_Click(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ' ─── Extract selected procedure from current grid row ─────────────────────
    Private Sub SelectCurrentProc()
        ' With no current row or no bound DataRowView, the method returns without closing, and the
        ' fields keep their values.
        If GridCodes.CurrentRow Is Nothing Then Return
        Dim Row As DataRowView = TryCast(GridCodes.CurrentRow.DataBoundItem, DataRowView)
        If Row Is Nothing Then Return
        ' Each numeric field is converted inside its own Try. A bad value leaves that one field at
        ' its prior value without stopping the rest.
        Try    : SelectedProcId  = CInt(Row("ID"))       : Catch : End Try
        SelectedCode  = Row("CODE").ToString().Trim()
        Dim Nm  As String = Row("NAME").ToString().Trim()
        Dim Nm2 As String = Row("NAME2").ToString().Trim()
        ' NAME2 is appended only when it is non-blank: "Office visit" plus "new patient" gives
        ' "Office visit new patient". The outer Trim drops the space when NAME is empty.
        SelectedDescription = If(Nm2.Length > 0, (Nm & " " & Nm2).Trim(), Nm)
        Try    : SelectedCharge  = CDec(Row("CHARGE"))    : Catch : End Try
        ' Units fall back to 1 when the value cannot be converted, and the next line also turns 0
        ' or a negative value into 1.
        Try    : SelectedUnits   = CDec(Row("UNITS"))     : Catch : SelectedUnits = 1 : End Try
        If SelectedUnits <= 0 Then SelectedUnits = 1
        Try    : SelectedMod1Id  = CInt(Row("IDMODIF1"))  : Catch : End Try
        Try    : SelectedMod2Id  = CInt(Row("IDMODIF2"))  : Catch : End Try
        ' The caller should read the Selected fields only after the dialog returns OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ' ─── Focus search on show ─────────────────────────────────────────────────
    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        ' Focus is set in OnShown, once the form is visible, so that typing starts filtering
        ' straight away.
        TxSearch.Focus()
    End Sub

End Class
