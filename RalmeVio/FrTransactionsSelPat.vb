''' <summary>
''' Shows patients in a read-only grid and opens a claims form for the selected patient through RF
''' on the button, a double-click or Enter. Construction loads the rows, replaces empty insurance
''' cells, builds the grid columns and lays out the controls. RePos runs again on every resize. When
''' the window handle is destroyed, the grid is detached from its data and the form is passed to
''' RF.Close.
''' </summary>
Public Class FrTransactionsSelPat

    Public IdPatient As Integer
    ''' <summary>
    ''' Set only at the end of GridInit, so RePos, which runs during construction and on each
    ''' resize, skips ResizeColumns until the columns exist.
    ''' </summary>
    Private IsGridFilled As Boolean = False
    Private dvPatient As DataView

    Public Sub New()
        MyBase.new()
        InitializeComponent()
        IsRunOneInstance = True
        FormNew()
    End Sub

    Private Sub FormNew()
        ' The wait cursor stays in place until FormShown restores it.
        Cursor = Cursors.WaitCursor
        SuspendLayout()

        SetSize(770, 494, 760, 138)
        Left += GetRandPos()
        Top += GetRandPos()

        IsUseDataTransactions = True
        PcUgol.Image = IC.Ugol

        ' If the query returns no view, the grid gets neither columns nor a data source.
        If LoadData() Then
            GridInit()
        End If

        SetControls()

        RePos()

        WaitDelete()
        ResumeLayout(False)
    End Sub

    Private Sub FormShown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Cursor = Cursors.Default
        Grid1.Focus()
    End Sub

    Private Sub SetControls()
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub BtClaims_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClaims.Click
        ShowClaims()
    End Sub

    Private Sub ShowClaims()
        Cursor = Cursors.WaitCursor

        ' CurrentRowIndex is -1 when no row is current, which leads to the prompt instead of the
        ' claims form.
        Dim n As Integer = Grid1.CurrentRowIndex
        If n > -1 Then
            IdPatient = dvPatient(n).Item("ID")
            Dim dr As DataRowView = dvPatient(n)
            Dim f As New FrTransactionsClaims(IdPatient, dr.Row)
            RF.Run(f)
        Else
            Cursor = Cursors.Default
            MsgBox("Please select patient.", CStl(MsgBoxStyle.Information), C_MED)
        End If

        Cursor = Cursors.Default
    End Sub

    Private Sub Grid1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        ShowClaims()
    End Sub

    Private Sub Grid1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
        If e.KeyChar = Chr(13) Then
            ShowClaims()
        End If
    End Sub

    Private Function LoadData() As Boolean
        ' The two queries differ in that the second also returns PAN under the alias PANNUM. Both
        ' limit rows to providers matched by the fragment from SC.GetUserFilterIn and join only
        ' active primary and secondary insurance.
        If SI.IsPAN2 Then
            dvPatient = DM.GetData("select PATIENT1.ID,PAN,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT2.DOB,PINSUR.CODE AS _INSURANCE,SINSUR.CODE AS _SECONDARY, P.CODE as PCODE from PATIENT1 join PATIENT2 on PATIENT1.ID=PATIENT2.ID left join PHYS P on P.ID = PATIENT2.IDPHYSPROV left join INSURDETAILS PINS on PATIENT1.ID=PINS.IDPATIENT and PINS.INSTYPE='Primary' and PINS.ISACTIVE left join INSURDETAILS SINS on PATIENT1.ID=SINS.IDPATIENT and SINS.INSTYPE='Secondary' and SINS.ISACTIVE left join INSUR PINSUR on PINS.IDINSUR=PINSUR.ID left join INSUR SINSUR on SINS.IDINSUR=SINSUR.ID where PATIENT2.IDPHYSPROV" & SC.GetUserFilterIn & " order by PATIENT1.LASTNAME")
        Else
            dvPatient = DM.GetData("select PATIENT1.ID,PAN,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT2.DOB,PINSUR.CODE AS _INSURANCE,SINSUR.CODE AS _SECONDARY, PATIENT1.PAN as PANNUM, P.CODE as PCODE from PATIENT1 join PATIENT2 on PATIENT1.ID=PATIENT2.ID left join PHYS P on P.ID = PATIENT2.IDPHYSPROV left join INSURDETAILS PINS on PATIENT1.ID=PINS.IDPATIENT and PINS.INSTYPE='Primary' and PINS.ISACTIVE left join INSURDETAILS SINS on PATIENT1.ID=SINS.IDPATIENT and SINS.INSTYPE='Secondary' and SINS.ISACTIVE left join INSUR PINSUR on PINS.IDINSUR=PINSUR.ID left join INSUR SINSUR on SINS.IDINSUR=SINSUR.ID where PATIENT2.IDPHYSPROV" & SC.GetUserFilterIn & "order by PATIENT1.LASTNAME")
        End If

        If dvPatient Is Nothing Then
            Return False
        End If

        Return True
    End Function

    Protected Sub GridInit()
        For n As Integer = 0 To dvPatient.Count - 1
            ' The left joins return DBNull when no active insurance exists, so the Primary column
            ' shows "Patient" and the Secondary column shows blank.
            If TypeOf dvPatient.Table.Rows(n).Item("_INSURANCE") Is DBNull Then
                dvPatient.Table.Rows(n).Item("_INSURANCE") = "Patient"
            End If

            If TypeOf dvPatient.Table.Rows(n).Item("_SECONDARY") Is DBNull Then
                dvPatient.Table.Rows(n).Item("_SECONDARY") = ""
            End If

        Next
        Grid1.TableStyles(0).MappingName = dvPatient.Table.TableName
        ' PAN is shown as text when SI.IsPAN2 is set and otherwise as a right-aligned integer;
        ' index 0 refers to PAN because it is the first column added.
        If SI.IsPAN2 Then
            Grid1.AddTextColumn("PAN", "PAN", 65)
        Else
            Grid1.AddIntegerColumn("PAN", "PAN", 65)
            Grid1.TableStyles(0).GridColumnStyles(0).Alignment = HorizontalAlignment.Right
        End If
        Grid1.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
        Grid1.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
        Grid1.AddTextColumn("DOB", "Birthday", 65)
        Grid1.AddTextColumn("PCODE", "Provider", 150)
        Grid1.AddTextColumn("_INSURANCE", "Primary", 80)
        Grid1.AddTextColumn("_SECONDARY", "Secondary", 80)
        Grid1.AddTextColumn("ID", "Id", 0)

        Grid1.DataSource = dvPatient
        ' The sort is applied after binding, and the row index that ShowClaims reads is used
        ' against this sorted view.
        dvPatient.Sort = "[LASTNAME]"
        Grid1.ReadOnly = True
        dvPatient.AllowNew = False
        dvPatient.AllowDelete = False
        IsGridFilled = True

        Grid1.SelectRow(0)
    End Sub

    Private Sub Form_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        RePos()
    End Sub

    Public Overrides Sub RePos()
        SuspendLayout()

        ' With a client height of 400 and buttons 23 high, the buttons start at 374 and the box
        ' spans 5 to 371, which leaves a 3-pixel gap above the buttons.
        Dim nInt As Integer = ClientSize.Height - BtClose.Height - 3
        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        BtClaims.Left = 5
        BtClaims.Top = nInt

        BtClose.Left = ClientSize.Width - BtClose.Width - 6
        BtClose.Top = nInt

        BxGrid.Left = 5
        BxGrid.Top = 5
        BxGrid.Width = ClientSize.Width - 10
        BxGrid.Height = ClientSize.Height - BtClose.Height - 11

        ' The grid is inset 10 pixels inside the box and made 10 smaller, so a box 750 wide holds
        ' a grid 740 wide.
        Grid1.Left = 10
        Grid1.Top = 10
        Grid1.Width = BxGrid.Width - 10
        Grid1.Height = BxGrid.Height - 10

        If IsGridFilled Then
            Grid1.ResizeColumns()
        End If

        ResumeLayout(False)
    End Sub

#Region " Data Grid "

    Private lClickInFirstColumn As Boolean

#End Region

    Private Sub FormHandleDestroyed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
        ' Remove circular references
        Grid1.DataSource = Nothing
        ' RF.Close receives the form only after the grid has been detached from its data.
        RF.Close(Me)
    End Sub

End Class
