''' <summary>
''' Shows one tab per entry of ClaimsMedicares, each holding a read-only, multi-select grid bound to
''' that entry's dvClaims, and hands the user's choice back through DialogResult and a few public
''' flags. The constructor stores its arguments before _New runs, because FormNew reads typeIndex,
''' IsShowClaimsClosed and ClaimsMedicares while building the tabs and combo. Tab i always maps to
''' ClaimsMedicares(i), so the electronic and print buttons copy TbClaims.SelectedIndex into
''' ClaimsMedicares.SelectedIndex before checking for ticked rows. Each button sets a distinct
''' result: OK with IsElectronicClicked for electronic, Ignore for print, Cancel for close, and
''' Retry for the closed/opened toggle. RePos lays out the controls on every resize, but it sizes
''' the grids only once LoadTabPages has set IsGridFilled.
''' </summary>
Public Class FrEBReProcess
    Inherits bsFormRf

#Region "Declarations"
    Private ClaimsMedicares As arClaimsMedicares
    Private WithEvents TbClaims As TbEBClaims
    ''' <summary>
    ''' False until LoadTabPages finishes, so RePos does not touch tab pages that do not exist yet.
    ''' </summary>
    Protected IsGridFilled As Boolean = False
    Private DateFrom As String
    Private DateTo As String
    Private typeIndex As Integer
    Public IsElectronicClicked As Boolean = False
    Public ChooseIndependent As Boolean = False
    Public IsShowClaimsClosed As Boolean
#End Region

#Region "Constructors"
    Sub New()
        _New()
    End Sub
    Sub New(ByVal caption As String, ByRef lClaimsMedicares As arClaimsMedicares, ByVal lIsShowClaimsClosed As Boolean, ByVal typeIndex As Integer)
        Me.typeIndex = typeIndex
        IsShowClaimsClosed = lIsShowClaimsClosed
        ClaimsMedicares = lClaimsMedicares
        Text = caption
        _New()
    End Sub
    Private Sub _New()
        InitializeComponent()
        FormNew()
    End Sub

#End Region

#Region "Form"

    Private Sub FormNew()
        CmInsType.Items.Clear()
        CmInsType.Items.Add("Primary")
        CmInsType.Items.Add("Secondary")
        CmInsType.Items.Add("Tertiary")
        CmInsType.Items.Add("Independent")

        ' Only four items exist, so typeIndex must be 0 to 3 or the ComboBox setter throws; a
        ' change here raises CmInsType_SelectedIndexChanged.
        CmInsType.SelectedIndex = typeIndex

        Dim newTop As Integer
        Dim newLeft As Integer


        ' Stays a wait cursor until FormShown restores it.
        Cursor = Cursors.WaitCursor
        SuspendLayout()
        SetSize(799, 493, 674, 222)
        ' Shifts the start position by Main.GetRandPos on each axis.
        newLeft = Left + Main.GetRandPos()
        newTop = Top + Main.GetRandPos()
        Left = newLeft
        Top = newTop
        PcUgol.Image = Main.IC.Ugol
        TbClaims = New TbEBClaims()
        TbClaims.TabIndex = 0
        TbClaims.Left = 10
        TbClaims.Top = 75
        TbClaims.Width = 360
        TbClaims.Height = 343
        TbClaims.BringToFront()
        Me.Controls.Add(TbClaims)
        ' Child index 0 puts the tab control at the front of the z-order, over any designer
        ' controls in the same area.
        Me.Controls.SetChildIndex(TbClaims, 0)
        LoadTabPages()

        ChDebug.Checked = False
        ' The debug box is shown for dev, Essj and support users, but it starts checked only for
        ' dev.
        If Main.IsDev Or Main.IsEssj Or Main.IsSupport Then
            ChDebug.Visible = True
        End If
        If Main.IsDev Then
            ChDebug.Checked = True
            BtSmPatient.Visible = True
        End If

        ' Only one of the two toggle buttons is visible at a time, and RePos puts both in the same
        ' slot.
        If (IsShowClaimsClosed) Then
            BtClaimsClosed.Visible = False
            BtClaimsOpened.Visible = True
        Else
            BtClaimsClosed.Visible = True
            BtClaimsOpened.Visible = False
        End If

        RePos()
        Main.WaitDelete()
        ResumeLayout(False)
    End Sub

    Private Sub FormShown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Cursor = Cursors.Default
        ' Focuses the first tab's grid only when at least one claim group was loaded.
        If TbClaims.TabCount > 0 Then
            Dim tab As TpEBClaims = CType(TbClaims.TabPages(0), TpEBClaims)
            tab.Grid1.Focus()
            tab.Grid1.Select()
        End If
    End Sub

    Private Sub BtSmPatient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSmPatient.Click
        If (TbClaims.SelectedIndex > -1) Then
            Dim grid As bsDataGrid = CType(TbClaims.TabPages(TbClaims.SelectedIndex), TpEBClaims).Grid1
            If (grid.CurrentRowIndex > -1) Then
                ' Column 8 of the current row is read as the patient id, and CInt throws if that
                ' cell is not numeric.
                Dim patientId As Integer = CInt(grid(grid.CurrentRowIndex, 8))
                Dim patientForm As FrPatientEdit = New FrPatientEdit(Main.C_EDIT, patientId)
                Main.RF.Run(patientForm)
                ' The edit form is disposed here once Main.RF.Run returns.
                patientForm.Dispose()
                patientForm = Nothing
            End If
        End If
    End Sub

    Private Sub BtElectronic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtElectronic.Click
        ' Syncs the selected claim group with the visible tab, which works because LoadTabPages
        ' adds tabs in ClaimsMedicares order.
        ClaimsMedicares.SelectedIndex = TbClaims.SelectedIndex
        If ClaimsMedicares.ItemSelected IsNot Nothing AndAlso Main.DM.IsSomeSelected(ClaimsMedicares.ItemSelected.dvClaims) Then
            Main.WaitShow()
            ' Setting DialogResult is what callers read; IsElectronicClicked separates this OK
            ' from the OK set by choosing Independent in the combo.
            DialogResult = Windows.Forms.DialogResult.OK
            IsElectronicClicked = True
            Me.Close()
        Else
            MessageBox.Show("Please select Claims for reprocess.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BtPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrint.Click
        ClaimsMedicares.SelectedIndex = TbClaims.SelectedIndex
        If ClaimsMedicares.ItemSelected IsNot Nothing AndAlso Main.DM.IsSomeSelected(ClaimsMedicares.ItemSelected.dvClaims) Then
            Main.WaitShow()
            ' Ignore signals print, and the same ClaimsMedicares.SelectedIndex sync as the
            ' electronic button applies.
            DialogResult = Windows.Forms.DialogResult.Ignore
            Me.Close()
        Else
            MessageBox.Show("Please select Claims to print.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BtCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCheckAll.Click
        If TbClaims.SelectedTab IsNot Nothing Then
            CType(TbClaims.SelectedTab, TpEBClaims).Grid1.CheckAll()
        End If
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Tab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbClaims.SelectedIndexChanged
        Dim Tab As TpEBClaims = CType(TbClaims.SelectedTab, TpEBClaims)
        Tab.Grid1.Focus()
        Tab.Grid1.Select()
    End Sub

    ''' <summary>
    ''' Does not call Close; on a modally shown form, assigning a DialogResult other than None
    ''' closes it. Primary gives Abort, Secondary Yes, Tertiary No, and Independent OK plus
    ''' ChooseIndependent.
    ''' </summary>
    Private Sub CmInsType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmInsType.SelectedIndexChanged
        Dim InsTypeIndex As Integer
        InsTypeIndex = CmInsType.SelectedIndex
        If (InsTypeIndex = Main.PRIMARY) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        ElseIf (InsTypeIndex = Main.SECONDARY) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        ElseIf (InsTypeIndex = Main.TERTIARY) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.No
        ElseIf (InsTypeIndex = Main.INDEPENDENT) Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            ChooseIndependent = True
        End If

    End Sub

    ''' <summary>
    ''' Both toggle buttons return Retry; the IsShowClaimsClosed value the form was built with tells
    ''' which one was visible.
    ''' </summary>
    Private Sub BtClaimsClosed_Click(sender As Object, e As EventArgs) Handles BtClaimsClosed.Click, BtClaimsClosed.Click
        DialogResult = Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub

    Private Sub BtClaimsOpened_Click(sender As Object, e As EventArgs) Handles BtClaimsOpened.Click
        DialogResult = Windows.Forms.DialogResult.Retry
        Me.Close()
    End Sub

    Private Sub FormResize(sender As Object, e As System.EventArgs) Handles MyBase.Resize
        RePos()
    End Sub

    Overrides Sub RePos()
        SuspendLayout()

        Dim Top As Integer
        Dim Left As Integer
        Dim i As Integer

        ' Every bottom button shares one row, 3 px above the bottom edge.
        Top = ClientSize.Height - BtClose.Height - 3
        Left = 5

        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        ' Buttons are placed left to right with 5 px gaps; with 100 px widths they land at 5, 110,
        ' 215 and 320.
        BtElectronic.Left = Left
        BtElectronic.Top = Top
        Left = Left + BtElectronic.Width + 5

        BtPrint.Left = Left
        BtPrint.Top = Top
        Left = Left + BtPrint.Width + 5

        BtCheckAll.Left = Left
        BtCheckAll.Top = Top
        Left = Left + BtCheckAll.Width + 5

        BtClaimsClosed.Left = Left
        BtClaimsClosed.Top = Top

        BtClaimsOpened.Left = Left
        BtClaimsOpened.Top = Top

        ' Advances only once because the closed and opened buttons overlap in one slot.
        Left = Left + BtClaimsClosed.Width + 5

        ' Close is pinned to the right edge.
        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = Top

        If (IsGridFilled) Then
            TbClaims.Left = 5
            TbClaims.Top = 35
            TbClaims.Width = ClientSize.Width - 10
            ' Leaves room below the tabs for the button row and the patient button, for example
            ' 493 - 25 - 25 - 45 = 398.
            TbClaims.Height = ClientSize.Height - BtClose.Height - BtSmPatient.Height - 45
            For i = 0 To TbClaims.TabPages.Count - 1
                ' Controls(0) is the grid, because LoadTabPages adds only the grid and moves it to
                ' index 0.
                TbClaims.TabPages(i).Controls(0).Left = 5
                TbClaims.TabPages(i).Controls(0).Top = 5
                TbClaims.TabPages(i).Controls(0).Width = TbClaims.Width - 10
                TbClaims.TabPages(i).Controls(0).Height = TbClaims.Height - 35
                ' Refits the columns to the new grid width.
                DirectCast(TbClaims.TabPages(i).Controls(0), bsDataGrid).ResizeColumns()
            Next
        End If
        ChRecordTransaction.Left = 5
        ChRecordTransaction.Top = ClientSize.Height - BtClose.Height - ChRecordTransaction.Height - 5

        ChDebug.Top = ClientSize.Height - BtClose.Height - ChRecordTransaction.Height - 5

        BtSmPatient.Left = ChDebug.Left + ChDebug.Width + 5
        BtSmPatient.Top = ClientSize.Height - BtClose.Height - BtSmPatient.Height - 6

        ResumeLayout(False)
    End Sub

    Sub LoadTabPages()
        Dim Tab As TpEBClaims
        Dim i As Integer
        Dim Grid As bsDataGrid

        ' Clearing first lets the method rebuild the tabs from the current ClaimsMedicares list.
        TbClaims.TabPages.Clear()
        For i = 0 To ClaimsMedicares.Count - 1
            Tab = New TpEBClaims()
            Tab.Text = ClaimsMedicares(i).Code
            ' Each tab is labelled with the group's Code and tagged with its Id.
            Tab.Tag = ClaimsMedicares(i).Id

            Grid = New bsDataGrid()
            Grid.Left = 5
            Grid.Top = 5
            Grid.Width = TbClaims.Width - 20
            Grid.Height = TbClaims.Height - 35
            Grid.TabIndex = 1
            ' The first table style only applies when MappingName matches the bound table's name.
            Grid.TableStyles(0).MappingName = ClaimsMedicares(i).dvClaims.Table.TableName

            Grid.InitializeColumns(ClaimsMedicares(i).GridStyle)
            Grid.ReadOnly = True
            Grid.CaptionVisible = False
            Grid.IsUseShiftSelectMode = True
            Grid.IsUseSelectMode = True
            ' These flags are set on the shared DataView, so they stay in effect after this form
            ' closes.
            ClaimsMedicares(i).dvClaims.AllowNew = False
            ClaimsMedicares(i).dvClaims.AllowDelete = False
            Grid.DataSource = ClaimsMedicares(i).dvClaims
            ' Starts with the first row selected.
            Grid.SelectRow(0)

            Tab.Controls.Add(Grid)
            Tab.Controls.SetChildIndex(Grid, 0)
            ' Keeps a direct reference so handlers can reach the grid without searching Controls.
            Tab.Grid1 = Grid

            TbClaims.TabPages.Add(Tab)
        Next
        IsGridFilled = True
    End Sub

#End Region

End Class

''' <summary>
''' Tab control that hosts the claim-group pages, using normal tab sizing.
''' </summary>
Public Class TbEBClaims
    Inherits TabControl
    Public GridSelectedIndex As Integer = 0
    Public GridTopIndex As Integer = 0

    Public Sub New()
        MyBase.New()
        SizeMode = Windows.Forms.TabSizeMode.Normal
    End Sub
End Class

''' <summary>
''' Tab page carrying a typed reference to its grid, set by LoadTabPages.
''' </summary>
Public Class TpEBClaims
    Inherits TabPage
    Public WithEvents Grid1 As bsDataGrid
End Class
