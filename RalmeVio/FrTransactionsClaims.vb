' Lists one patient's claims in a grid and opens a chosen claim in FrPatPaynAdj. The patient
' constructor stores the id and the two patient rows, then builds the form, where LoadData must
' succeed before GridInit binds dvClaims to Grid1. LoadData queries one row per claim, adds
' display columns and lets UpdateFields fill them. The open button, the Enter key and a
' double-click all go through ShowClaim, which reads the hidden ID column of the current row.
Imports System.Windows.Forms
Partial Public Class FrTransactionsClaims
    Inherits bsFormRf

    'Source
    Private dvClaims As DataView

    ''' <summary>
    ''' rwPatient1 is the row passed in and supplies PAN and the name; rwPatient2 is fetched by that
    ''' row's ID and supplies DOB.
    ''' </summary>
    Private rwPatient1, rwPatient2 As DataRow
    ''' <summary>
    ''' Filters the claims query and is passed on to FrPatPaynAdj.
    ''' </summary>
    Private IdPatient As Integer

    ''' <summary>
    ''' Becomes True only after GridInit has bound and selected the first row.
    ''' </summary>
    Private IsGridFilled As Boolean = False
    Private IsAddButton As Boolean = True
    Private IsDeleteButton As Boolean = True
    Private IsEditButton As Boolean = True


    Public Sub New()
        MyBase.New()
        _New()
    End Sub

    Public Sub New(ByVal nIdPatient As Integer, ByVal rw As DataRow)
        MyBase.New()

        ' These fields are set before _New because FormNew calls LoadData, which reads them.
        IdPatient = nIdPatient
        rwPatient1 = rw
        rwPatient2 = Main.DM.Patient.GetRowById2(rw("ID"))
        _New()
    End Sub

    Private Sub _New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        FormNew()
    End Sub

    Private Sub FormNew()

        ' The grid is set up only when a data view came back; Main.WaitDelete runs either way.
        If LoadData() Then
            GridInit()
        End If

        Main.WaitDelete()

    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default

        Grid1.Focus()
    End Sub

    Private Sub SetControls()

    End Sub

    Public Sub ShowClaim()

        If Grid1.CurrentRowIndex > -1 Then
            Dim nId As Integer
            ' Column 0 is the ID column added first by GridInit, with width 0.
            nId = Grid1.Item(Grid1.CurrentRowIndex, 0)

            ' A claim id of zero or less opens nothing.
            If nId > 0 Then
                Dim frm As FrPatPaynAdj
                frm = New FrPatPaynAdj(nId, IdPatient)
                Main.RF.Run(frm)
            End If


        End If

        ' Restores the cursor that Grid1_DoubleClick sets to wait.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub BtOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOpen.Click
        ShowClaim()
    End Sub

    Private Sub Grid1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Grid1.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Then
            ShowClaim()
        End If
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub


    Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
        ' CurrentRowIndex -1 means no row is current, so nothing opens.
        If Grid1.CurrentRowIndex = -1 Then

        Else
            Me.Cursor = Cursors.WaitCursor
            ShowClaim()
            Me.Cursor = Cursors.Default

        End If
    End Sub
    Private Function LoadData() As Boolean

        Dim rwClaims As DataRow
        LbPAN.Text = rwPatient1("PAN")
        LbPatient.Text = Main.DM.Patient.GetFullName(rwPatient1)
        LbDOB.Text = Main.FieldDateToString(rwPatient2("DOB"))

        ' Grouping by the first eight columns gives one row per claim, with min and max
        ' TRANSACT.SERVFROM as the first and last service dates. For example, transactions on two
        ' dates give the earlier as SERVFROM and the later as SERVFROM2. Left joins keep claims
        ' with no insurance, transactions or provider, and ifnull turns missing provider names
        ' into empty strings.
        dvClaims = Main.DM.GetData("select CLAIMS.ID, PI.CODE as PICODE, SI.CODE as SICODE, ifnull(PHYS.LASTNAME,'') as PHYSLNAME, ifnull(PHYS.FIRSTNAME,'') as PHYSFNAME, PATIENT2.NOINSUR, CLAIMS.PAID, CLAIMS.BALANCE, min(TRANSACT.SERVFROM) as SERVFROM, max(TRANSACT.SERVFROM) as SERVFROM2 from CLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID LEFT JOIN INSURDETAILS PINS ON claims.IDINSURDET = PINS.ID LEFT JOIN INSURDETAILS SINS ON CLAIMS.IDINSURSEC = SINS.ID left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS left join INSUR PI on PINS.IDINSUR = PI.ID left join INSUR SI on SINS.IDINSUR = SI.ID left join PHYS on PHYS.ID = CLAIMS.IDRENDPROV where CLAIMS.IDPATIENT=" & IdPatient.ToString & " group by 1,2,3,4,5,6,7,8 ORDER BY SERVFROM DESC ")

        If dvClaims Is Nothing Then
            Return False
        Else
            ' Only _DOS is typed as DateTime for the grid's date column; the other added columns
            ' take the default String type.
            dvClaims.Table.Columns.Add("_DOS", Type.GetType("System.DateTime"))
            dvClaims.Table.Columns.Add("_DOSTO")
            dvClaims.Table.Columns.Add("_RENDPROV")
            dvClaims.Table.Columns.Add("_INSURANCE")
            dvClaims.Table.Columns.Add("_SECONDARY")
            dvClaims.Table.Columns.Add("_STATUS")

            For Each rwClaims In dvClaims.Table.Rows
                ' The new columns start as DBNull, so each gets a placeholder before UpdateFields
                ' fills it.
                If TypeOf rwClaims("_INSURANCE") Is DBNull Then rwClaims("_INSURANCE") = ""
                If TypeOf rwClaims("_SECONDARY") Is DBNull Then rwClaims("_SECONDARY") = ""

                If TypeOf rwClaims("_DOS") Is DBNull Then rwClaims("_DOS") = New Date(1899, 12, 30)

                If TypeOf rwClaims("_DOSTO") Is DBNull Then rwClaims("_DOSTO") = ""
                'MC-4379
                If TypeOf rwClaims("_RENDPROV") Is DBNull Then rwClaims("_RENDPROV") = ""
                If TypeOf rwClaims("_STATUS") Is DBNull Then rwClaims("_STATUS") = ""

                ' A claim with no transactions gets null dates from the left join; the 1899-12-30
                ' value keeps CDate and FieldDateToString from failing.
                If TypeOf rwClaims("SERVFROM") Is DBNull Then rwClaims("SERVFROM") = New Date(1899, 12, 30)
                If TypeOf rwClaims("SERVFROM2") Is DBNull Then rwClaims("SERVFROM2") = New Date(1899, 12, 30)

            Next
            rwClaims = Nothing
            UpdateFields()

            IsAddButton = False
            IsDeleteButton = False
            Return True
        End If

    End Function

    Private Sub UpdateFields()
        Dim rwClaims As DataRow
        For Each rwClaims In dvClaims.Table.Rows
            ' The formatted string is converted back into a date because _DOS is a DateTime
            ' column.
            rwClaims("_DOS") = CDate(rwClaims("SERVFROM")).ToString("MM/dd/yyyy")
            rwClaims("_DOSTO") = Main.FieldDateToString(rwClaims("SERVFROM2"))


            ' For a self-pay patient, the primary shows "Patient" and the secondary is blank,
            ' whatever the insurance codes are.
            If CBool(rwClaims("NOINSUR")) Then
                rwClaims("_INSURANCE") = "Patient"
                rwClaims("_SECONDARY") = ""
            Else

                If TypeOf rwClaims("PICODE") Is DBNull Then
                    rwClaims("_INSURANCE") = ""
                Else
                    rwClaims("_INSURANCE") = rwClaims("PICODE")
                End If

                If TypeOf rwClaims("SICODE") Is DBNull Then
                    rwClaims("_SECONDARY") = ""
                Else
                    rwClaims("_SECONDARY") = rwClaims("SICODE")
                End If

            End If

            ' When both trimmed names are empty, the row shows a placeholder; otherwise it shows
            ' "Last, First".
            If CStr(rwClaims("PHYSLNAME")).Trim.Length = 0 And CStr(rwClaims("PHYSFNAME")).Trim.Length = 0 Then
                rwClaims("_RENDPROV") = "<Missing Provider>"
            Else

                rwClaims("_RENDPROV") = CStr(rwClaims("PHYSLNAME")).Trim + ", " + CStr(rwClaims("PHYSFNAME")).Trim
            End If


            ' A balance of 25 with PAID false gives Open, a balance of 25 with PAID true gives
            ' Closed, and a balance of 0 always gives Closed.
            If CDec(rwClaims("BALANCE")) = 0 Or CBool(rwClaims("PAID")) Then
                rwClaims("_STATUS") = "Closed"
            Else
                rwClaims("_STATUS") = "Open"
            End If
        Next
    End Sub


    Private Sub GridInit()

        ' The table style applies only when its mapping name matches the bound table's name.
        Grid1.TableStyles(0).MappingName = dvClaims.Table.TableName

        Grid1.AddTextColumn("ID", "Id", 0)
        Grid1.AddDateColumn("_DOS", "DoS", 65)
        Grid1.AddTextColumn("_DOSTO", "To DoS", 65)
        'mc-3671
        Grid1.AddTextColumn("_RENDPROV", "Rendering Provider", 150)
        Grid1.AddTextColumn("_INSURANCE", "Primary", 80)
        Grid1.AddTextColumn("_SECONDARY", "Secondary", 80)
        Grid1.AddTextColumn("_STATUS", "Status", 60, 1000)

        Grid1.DataSource = dvClaims

        Grid1.SelectRow(0)
        IsGridFilled = True

    End Sub

    Private Sub Form_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub
    Private Sub FormHandleDestroyed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ' Pairs this form with Main.RF, through which forms such as FrPatPaynAdj are opened by
        ' Run.
        Main.RF.Close(Me)
    End Sub


End Class
