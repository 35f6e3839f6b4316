' Lists archived claims in a multi-select grid. The constructor loads the archive query into a
' DataView bound to GridClaims, then adds the grid's columns and formats, and hides the
' restore-all checkbox when IsUser is set.
Imports MySql.Data.MySqlClient

Public Class FrRestoreArchive
    ''' <summary>
    ''' Holds the query result that the grid is bound to; it is public, so code outside the form can
    ''' reach the same rows.
    ''' </summary>
    Public dv As DataView

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LoadData()

        GridInit()

        If IsUser Then ChIsRestoreAllData.Visible = False
    End Sub

    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub

    Private Sub LoadData()
        ' GROUP BY C.ID gives one row per archived claim, with DAYS summing the units of all its
        ' archived transactions. The LEFT JOINs keep claims that lack a patient, provider,
        ' diagnosis or transactions, and those columns then come back null.
        dv = DM.GetData("SELECT trim(Pt.PAN) as PAN, trim(Pt.LASTNAME) as Lastname , trim(Pt.FIRSTNAME) as firstname, " &
                        "   C.ID, " &
                        "   C.TOTALCHARG, " &
                        "   C.ISUB04, " &
                        "   C.DOS, " &
                        "   SUM(T.UNITSDAYS) AS DAYS, " &
                        "   CONCAT(TRIM(P.LASTNAME),', ',TRIM( P.FIRSTNAME)) AS PROVIDER, " &
                        "   D.CODE as DIAG1, " &
                        "   D2.CODE as DIAG2 " &
                        " FROM  " &
                        "   CLAIMS_ARCHIVE C " &
                        " LEFT JOIN PATIENT1 PT ON PT.ID = C.IDPATIENT " &
                        " LEFT JOIN TRANSACT_ARCHIVE T ON T.IDCLAIMS = C.ID " &
                        " LEFT JOIN PHYS P ON P.ID = C.IDRENDPROV " &
                        " LEFT JOIN DIAGNOS D on D.ID = C.IDDIAGNOS1 " &
                        " LEFT JOIN DIAGNOS D2 on D2.ID = C.IDDIAGNOS2 " &
                        " GROUP BY   " &
                        "   C.ID " &
                        " ORDER BY   " &
                        "   C.DOS, C.TOTALCHARG")
        GridClaims.DataSource = dv

    End Sub

    Private Sub GridInit()

        GridClaims.AddColumnId("ID")
        GridClaims.AddColumnText("DOS", "DoS", 80, DataGridViewContentAlignment.MiddleRight)
        GridClaims.AddColumnText("PAN", "PAN", 80)
        GridClaims.AddColumnText("LASTNAME", "Last Name")
        GridClaims.AddColumnText("FIRSTNAME", "First Name")
        GridClaims.AddColumnText("PROVIDER", "Provider")
        GridClaims.AddColumnText("DIAG1", "Diag1", 60)
        GridClaims.AddColumnText("DIAG2", "Diag2", 60)
        GridClaims.AddColumnText("DAYS", "Units", 40, DataGridViewContentAlignment.MiddleRight)
        GridClaims.AddColumnText("TOTALCHARG", "CHARGE", 90, DataGridViewContentAlignment.MiddleRight)
        ' Counting in the order the columns are added above, with ID at 0, index 1 is DOS and
        ' index 9 is TOTALCHARG, which "c" shows as currency.
        GridClaims.Columns(1).DefaultCellStyle.Format = "MM/dd/yyyy"
        GridClaims.Columns(9).DefaultCellStyle.Format = "c"
        GridClaims.MultiSelect = True
    End Sub

End Class
