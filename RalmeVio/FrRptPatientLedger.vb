' Shows a checkable list of patients plus an optional date range, and prints a patient ledger
' report for the checked patients. The constructor runs FormNew, which loads the saved report
' settings and the patient rows in LoadData, binds them in GridInit, then lays the controls out
' with RePos. On print, the date range is checked, the settings are saved back, and the checked
' patient IDs are handed to RptPatientLedger.
Imports RalmeVio.RptPatientLedger
Public Class FrRptPatientLedger

    ''' <summary>
    ''' Set only at the end of GridInit; RePos checks it so ResizeColumns is not called before the
    ''' grid has columns, because resizing can happen before then.
    ''' </summary>
    Dim IsGridFilled As Boolean

    Dim dvPatient As DataView
    Dim Params As RptParams

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
        FormNew()
    End Sub

    ''' <summary>
    ''' LoadData must run before GridInit, since GridInit binds the grid to the dvPatient view that
    ''' LoadData builds.
    ''' </summary>
    Private Sub FormNew()
        Cursor = Cursors.WaitCursor
        SuspendLayout()

        Text = "Select Patient"
        SetSize(650, 495, 640, 138)

        Left += GetRandPos()
        Top += GetRandPos()

        PcUgol.Image = IC.Ugol

        If LoadData() Then GridInit()

        RePos()
        WaitDelete()
        ResumeLayout(False)
    End Sub
    Private Sub FormShown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ' The check skips this when the grid has no current row; column 1 is the first text column
        ' after the checkbox.
        If Grid1.CurrentRowIndex >= 0 Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
        Cursor = Cursors.Default
        Grid1.Focus()
    End Sub
    Private Sub BtCloseClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtClose.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
    Private Sub BtPrintClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click

        ' The code treats #12/30/1899# as "no date entered". A range with only one end filled is
        ' refused, and focus moves to the missing field.
        If TxFrom.Value <> #12/30/1899# And TxTo.Value = #12/30/1899# Then
            TxTo.Focus()
            Exit Sub
        End If

        If TxFrom.Value = #12/30/1899# And TxTo.Value <> #12/30/1899# Then
            TxFrom.Focus()
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        Params.ReportFrom = TxFrom.Value
        Params.ReportTo = TxTo.Value

        ' Both ends set turns on date filtering; both empty turns it off.
        If Params.ReportFrom <> #12/30/1899# And Params.ReportTo <> #12/30/1899# Then
            Params.IsServDate = True
        Else
            Params.IsServDate = False
        End If

        'save params
        RP.SaveRptPatientLedgerParams(Params)

        If DM.IsSomeSelected(dvPatient) Then
            Params.IdPatients = New ArrayList

            ' Walks the view in its LASTNAME sort order, so IDs are collected in that order.
            For i As Integer = 0 To dvPatient.Count - 1
                If CBool(dvPatient.Item(i).Item("_SELECT")) Then
                    Params.IdPatients.Add(CInt(dvPatient.Item(i).Item("ID")))
                End If
            Next

            Dim rpt As New RptPatientLedger(Params)

            rpt.RunReport()

            Cursor = Cursors.Default
            Close()
        Else
            Cursor = Cursors.Default
            MessageBox.Show( _
                "Please select patients to print.", _
                C_MED, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Information)
        End If
    End Sub
    Private Sub TxFrom_ValueChanged() Handles TxFrom.ValueChanged
        ' Entering a From date while To is empty copies it into To, giving a one-day range by
        ' default.
        If TxTo.Value = #12/30/1899# Then TxTo.Value = TxFrom.Value
    End Sub
    Private Function LoadData() As Boolean
        Params = RP.LoadRptPatientLedgerParams

        ' The left joins keep patients that have no provider or active insurance, so those codes
        ' come back as nulls. The row set is limited by the filter that SC.GetUserFilterIn appends
        ' to PATIENT2.IDPHYSPROV.
        dvPatient = DM.GetData("select PATIENT1.ID,PAN,PAN as PANNUM,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT2.DOB," & _
                                "PI.CODE AS _INSURANCE,SI.CODE AS _SECONDARY, P.CODE as PCODE " & _
                                "from PATIENT1 " & _
                                "join PATIENT2 on PATIENT1.ID=PATIENT2.ID " & _
                                "left join PHYS P on P.ID = PATIENT2.IDPHYSPROV " & _
                                "left join INSURDETAILS PINS on PATIENT1.ID=PINS.IDPATIENT and PINS.INSTYPE='Primary' and PINS.ISACTIVE " & _
                                "left join INSURDETAILS SINS on PATIENT1.ID=SINS.IDPATIENT and SINS.INSTYPE='Secondary' and SINS.ISACTIVE " & _
                                "left join INSUR PI on PINS.IDINSUR = PI.ID " & _
                                "left join INSUR SI on SINS.IDINSUR = SI.ID " & _
                                "where PATIENT2.IDPHYSPROV" & SC.GetUserFilterIn() & _
                                "order by PATIENT1.LASTNAME")
        ' Adds the checkbox column client-side, starting False for every row.
        dvPatient.Table.Columns.Add("_SELECT", GetType(Boolean))
        Dim dr As DataRow
        For Each dr In dvPatient.Table.Rows
            dr("_SELECT") = False
            ' Null insurance codes become empty strings so the grid shows blanks.
            If TypeOf dr("_INSURANCE") Is DBNull Then dr("_INSURANCE") = ""
            If TypeOf dr("_SECONDARY") Is DBNull Then dr("_SECONDARY") = ""
        Next
        dr = Nothing

        ' Setting TxFrom first may fire TxFrom_ValueChanged, but TxTo is set on the next line, so
        ' the saved To date wins.
        TxFrom.Value = Params.ReportFrom
        TxTo.Value = Params.ReportTo

        Return True
    End Function
    Protected Sub GridInit()
        Grid1.TableStyles(0).MappingName = dvPatient.Table.TableName

        Grid1.AddBoolColumn("_SELECT", "", 20, False)

        If SI.IsPAN2 Then
            Grid1.AddTextColumn("PAN", "PAN", 65)
        Else
            Grid1.AddTextColumn("PAN", "PAN", 60, 60, HorizontalAlignment.Right)
        End If

        Grid1.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
        Grid1.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
        Grid1.AddTextColumn("DOB", "Birthday", 65)
        Grid1.AddTextColumn("PCODE", "Provider", 110)
        Grid1.AddTextColumn("_INSURANCE", "Primary", 80)
        Grid1.AddTextColumn("_SECONDARY", "Secondary", 80)
        ' Width 0 keeps the ID column in the grid but hidden.
        Grid1.AddTextColumn("ID", "Id", 0)

        Grid1.IsUseShiftSelectMode = True
        Grid1.IsUseSelectMode = True

        Grid1.ReadOnly = True

        dvPatient.Sort = "[LASTNAME]"
        dvPatient.AllowNew = False
        dvPatient.AllowDelete = False
        Grid1.DataSource = dvPatient

        Grid1.SelectRow(0)

        IsGridFilled = True
    End Sub
    Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        RePos()
    End Sub
    Public Overrides Sub RePos()
        SuspendLayout()
        ' Both buttons sit 3 pixels above the bottom edge.
        Dim TopMax As Integer = ClientSize.Height - BtClose.Height - 3
        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width
        BtOk.Left = ClientSize.Width - BtClose.Width - BtOk.Width - 10
        BtOk.Top = TopMax
        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = TopMax
        BxGrid.Left = 5
        BxGrid.Top = 5
        BxGrid.Width = ClientSize.Width - 10
        ' For example, with a client height of 460 and a 23-pixel button, the box is 426 high and
        ' the grid 376, starting 50 below the box top.
        BxGrid.Height = ClientSize.Height - BtClose.Height - 11
        Grid1.Left = 10
        Grid1.Top = 50
        Grid1.Width = BxGrid.Width - 10
        Grid1.Height = BxGrid.Height - 10 - 40
        If IsGridFilled Then Grid1.ResizeColumns()
        ResumeLayout(False)
    End Sub
    ''' <summary>
    ''' Unbinding the view here stops the grid from touching the data after the form's handle is
    ''' gone.
    ''' </summary>
    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
        Grid1.DataSource = Nothing
        dvPatient = Nothing
    End Sub
End Class
