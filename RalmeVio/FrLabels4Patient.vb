''' <summary>
''' Lets the user tick patients in a grid and hands their IDs back to the caller for printing. The
''' constructor stores the provider settings, and FormNew then loads rows through LoadData, builds
''' the grid columns in GridInit and lays out the controls with RePos, which runs again on every
''' resize. LoadData adds an unbound _SELECT column to the loaded table; the grid shows it as the
''' Print checkbox column, and the Print button reads it back. Toggling ChInActivePatients reloads
''' the rows with or without retired patients. Print ends the dialog with OK and a filled
''' aPatientIDs, and Close ends it with Cancel.
''' </summary>
Public Class FrLabels4Patient
    Inherits bsFormRf
    ''' <summary>
    ''' Filled only when Print is pressed with at least one row ticked, and it holds the ticked IDs
    ''' in the table's row order, not the grid's sorted order.
    ''' </summary>
    Public aPatientIDs() As Integer
#Region " Windows Form Designer generated code "
    ''' <summary>
    ''' Stays False until GridInit has bound the grid, so RePos skips ResizeColumns during the first
    ''' layout, before the columns exist.
    ''' </summary>
    Private IsGridFilled As Boolean = False
    Private dvData As DataView
    Private oColumnStylew As System.Windows.Forms.DataGridBoolColumn

    ''' <summary>
    ''' The provider settings are stored before FormNew runs because LoadData reads them to pick its
    ''' query.
    ''' </summary>
    Public Sub New(ByVal isUseProvider As Boolean, ByVal IdProvider As Integer)

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        IsUseProviders = isUseProvider
        Me.IdProvider = IdProvider
        FormNew()
    End Sub
#End Region
#Region "Controls   "

#End Region
    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()
        SetSize(610, 530, 560, 138)

        Left = Left + GetRandPos() : Top = Top + GetRandPos()
        Text = "Select Patients"

        PcUgol.Image = IC.Ugol
        ' GridInit runs only when LoadData produced a view; otherwise the grid stays unbound and
        ' IsGridFilled stays False.
        If LoadData() = True Then GridInit()

        SetControls()
        RePos()
        Me.ChInActivePatients.Enabled = True



        Me.ResumeLayout()
        WaitDelete()
    End Sub 'FormNew
    ''' <summary>
    ''' The wait cursor set in FormNew stays on until the form is first shown. This handler then
    ''' moves the current cell to column index 1 of the current row.
    ''' </summary>
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If Grid1.CurrentRowIndex >= 0 Then
            Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
        End If


        Me.Cursor = Cursors.Default
        Grid1.Focus()
    End Sub

    Private Sub SetControls()

    End Sub
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Counts the ticked rows first so the array can be sized exactly. For example, 3 ticked rows
    ''' out of 10 give ReDim aPatientIDs(2), filled at indexes 0 to 2. With no rows ticked, a
    ''' message is shown and the form stays open.
    ''' </summary>
    Private Sub BtPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrint.Click
        Dim nC As Integer = 0
        Dim nI As Integer = 0
        Dim oRow As DataRow

        For Each oRow In dvData.Table.Rows
            If CBool(oRow("_SELECT")) Then nC += 1
        Next
        If nC = 0 Then
            MessageBox.Show("Please, select patients before print.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ReDim aPatientIDs(nC - 1)
        For Each oRow In dvData.Table.Rows
            If CBool(oRow("_SELECT")) Then
                aPatientIDs(nI) = CInt(oRow("ID"))
                nI += 1
            End If
        Next

        DialogResult = DialogResult.OK


        Me.Close()
    End Sub
    Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        RePos()
    End Sub 'FormResize
    Overrides Sub RePos()
        Me.SuspendLayout()
        ' Both buttons share this bottom row. For example, a client height of 500 and a button
        ' height of 25 give nBottom = 472 and BxGrid.Height = 464, so the box ends at 469, three
        ' pixels above the buttons.
        Dim nBottom As Integer = Me.ClientSize.Height - Me.BtClose.Height - 3

        PcUgol.Top = Me.ClientSize.Height - PcUgol.Height
        PcUgol.Left = Me.ClientSize.Width - PcUgol.Width

        BtPrint.Left = 5
        BtPrint.Top = nBottom

        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = nBottom

        ChInActivePatients.Left = 110
        ChInActivePatients.Top = nBottom + 4

        BxGrid.Left = 5
        BxGrid.Top = 5
        BxGrid.Width = Me.ClientSize.Width - 10
        BxGrid.Height = Me.ClientSize.Height - BtClose.Height - 11
        Grid1.Left = 10
        Grid1.Top = 10
        Grid1.Width = BxGrid.Width - 10
        Grid1.Height = BxGrid.Height - 10
        If IsGridFilled Then Grid1.ResizeColumns()
        Me.ResumeLayout(False)
    End Sub ' ReposControls

    ''' <summary>
    ''' The first query always runs, filtered by SC.GetUserFilterIn. In provider mode it is
    ''' replaced: the all-providers ID reruns the same query, and any other ID filters on
    ''' IDPHYSPROV. When ChInActivePatients is unchecked, retired patients are left out.
    ''' </summary>
    Private Function LoadData() As Boolean
      
        dvData = DM.GetData("select PATIENT2.ID, PATIENT1.PAN, PATIENT1.PAN as PANNUM, PATIENT1.LASTNAME, PATIENT1.FIRSTNAME, PATIENT2.DOB, PHYS.CODE as PCODE" & _
         " from PATIENT2 join PATIENT1 on PATIENT1.ID=PATIENT2.ID" & _
                            " left join PHYS on PATIENT2.IDPHYSPROV=PHYS.ID" & _
                       " where PATIENT2.IDPHYSPROV " & SC.GetUserFilterIn & IIf(Me.ChInActivePatients.Checked = True, "", " and NOT PATIENT2.ISRETIRE ").ToString)




      
        If IsUseProviders = True Then
            If IdProvider = C_ID_ALLPROVIDERS Then
                dvData = DM.GetData("select PATIENT2.ID, PATIENT1.PAN, PATIENT1.PAN as PANNUM, PATIENT1.LASTNAME, PATIENT1.FIRSTNAME, PATIENT2.DOB, PHYS.CODE as PCODE" & _
                 " from PATIENT2 join PATIENT1 on PATIENT1.ID=PATIENT2.ID" & _
                " left join PHYS on PATIENT2.IDPHYSPROV=PHYS.ID" & _
                           " where PATIENT2.IDPHYSPROV " & SC.GetUserFilterIn & IIf(Me.ChInActivePatients.Checked = True, "", " and NOT PATIENT2.ISRETIRE ").ToString)
            Else
                dvData = DM.GetData("select PATIENT2.ID, PATIENT1.PAN, PATIENT1.PAN as PANNUM, PATIENT1.LASTNAME, PATIENT1.FIRSTNAME, PATIENT2.DOB, PHYS.CODE as PCODE" & _
                 " from PATIENT2 join PATIENT1 on PATIENT1.ID=PATIENT2.ID" & _
                " left join PHYS on PATIENT2.IDPHYSPROV=PHYS.ID" & _
                            " where PATIENT2.IDPHYSPROV =" & IdProvider & IIf(Me.ChInActivePatients.Checked = True, "", " and NOT PATIENT2.ISRETIRE ").ToString)
            End If
        End If

        If dvData Is Nothing Then Return False
        ' Each call loads a new table into dvData, so the column is added once per table and every
        ' row starts unticked.
        dvData.Table.Columns.Add("_SELECT", GetType(Boolean))
        Dim oRow As DataRow
        For Each oRow In dvData.Table.Rows
            oRow("_SELECT") = False
            ' The left join leaves PCODE null for patients without a provider; an empty string is
            ' stored instead so the grid shows a blank.
            If TypeOf oRow("PCODE") Is DBNull Then
                oRow("PCODE") = ""
            End If
        Next
        dvData.Sort = "[LASTNAME]"
        Return True
    End Function
    Private Sub GridInit()
        Dim oInfo As New bsDataGrid.bsBrowseInfo
        oInfo.AddBoolColumn("_SELECT", "Print", 50)
        If SI.IsPAN2 Then
            oInfo.AddTextColumn("PAN", "PAN", 65)
        Else
            oInfo.AddTextColumn("PAN", "PAN", 60, 60, HorizontalAlignment.Right)
        End If
        oInfo.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
        oInfo.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
        oInfo.AddTextColumn("DOB", "Birthday", 65)
        oInfo.AddTextColumn("PCODE", "Provider", 150)
        ' The table style is applied only when its mapping name matches the bound table's name.
        Grid1.TableStyles(0).MappingName = dvData.Table.TableName
        Grid1.InitializeColumns(oInfo)
        Grid1.IsUseShiftSelectMode = True
        Grid1.IsUseSelectMode = True
        Grid1.ReadOnly = True
        dvData.AllowNew = False
        dvData.AllowDelete = False

        Grid1.DataSource = dvData
        Grid1.SelectRow(0)
        IsGridFilled = True
    End Sub

    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed

        dvData = Nothing
    End Sub
    Private IsUseProviders As Boolean
    Private IdProvider As Integer
   
    ''' <summary>
    ''' Both branches do the same work: they reload using the checkbox's new state and rebind the
    ''' grid. Any ticks made so far are lost because the new table starts unticked.
    ''' </summary>
    Private Sub ChInActivePatients_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChInActivePatients.CheckedChanged

        If Me.ChInActivePatients.Checked Then
            LoadData()
            Grid1.DataSource = dvData
            Grid1.Refresh()
        Else
            LoadData()
            Grid1.DataSource = dvData
            Grid1.Refresh()
        End If
    End Sub
    Private Property CmProvider As Object
End Class
