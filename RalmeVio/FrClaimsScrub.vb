' Lists unpaid claims with a nonzero balance for the rendering providers allowed by the current
' user's filter, in a read-only grid with a checkbox column for picking claims. The constructor
' calls FormNew after the designer setup, and FormNew runs LoadData before GridInit. The dvClaims
' field carries the query result from LoadData to GridInit. When the query gives Nothing, GridInit
' is skipped and the grid is left unbound.
Option Explicit On

Public Class FrClaimsScrub
    Private dvClaims As DataView

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub

    Private Sub FormNew()

        If Not LoadData() Then
            Return
        End If

        GridInit()

    End Sub

    Private Function LoadData() As Boolean
        ' Each claim row gets its earliest and latest transaction service dates through min and
        ' max on SERVFROM, so group by 1 to 13 covers every non-aggregated column. PAN is read
        ' twice under two aliases, and GetUserFilterIn's text is placed right after PHYS.ID.
        dvClaims = Main.DM.GetData("select CLAIMS.ID, " & _
                                   "CLAIMS.ISUB04," & _
                                   "CLAIMS.BALANCE , " & _
                                   "CLAIMS.IDPATIENT, " & _
                                   "PATIENT1.LASTNAME as _LASTNAME, " & _
                                   "PATIENT1.FIRSTNAME as _FIRSTNAME, " & _
                                   "PATIENT1.PAN as _PAN, " & _
                                   "PATIENT1.PAN as PANNUM, " & _
                                   "INSUR.CODE as PICODE, " & _
                                   "PHYS.LASTNAME as PHYSLNAME, " & _
                                   "PHYS.FIRSTNAME as PHYSFNAME, " & _
                                   "PATIENT2.NOINSUR, " & _
                                   "CLAIMS.CLAIMSNTXT AS CLAIMSNTXT, " & _
                                   "min(TRANSACT.SERVFROM) as SERVFROM, " & _
                                   "max(TRANSACT.SERVFROM) as SERVFROM2 " & _
                                   "from CLAIMS " & _
                                   "join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID " & _
                                   "join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID " & _
                                   "left join TRANSACT on CLAIMS.ID = TRANSACT.IDCLAIMS " & _
                                   "left join INSURDETAILS IINS on CLAIMS.IDINSURDET = IINS.ID and CLAIMS.IDINSURDET <> CLAIMS.IDINSURPRI " & _
                                   "left join INSURDETAILS PINS on CLAIMS.IDINSURDET = PINS.ID and CLAIMS.IDINSURDET = CLAIMS.IDINSURPRI " & _
                                   "left join INSURDETAILS SINS on CLAIMS.IDINSURSEC = SINS.ID " & _
                                   "left join INSURDETAILS TINS on CLAIMS.IDINSURTER = TINS.ID " & _
                                   "left join INSUR on CLAIMS.IDINSUR = INSUR.ID " & _
                                   "left join PHYS on PHYS.ID = CLAIMS.IDRENDPROV " & _
                                   "where CLAIMS.BALANCE <> 0 " & _
                                   "and PHYS.ID " & Main.SC.GetUserFilterIn & " " & _
                                   "and not CLAIMS.PAID " & _
                                   " group by 1,2,3,4,5,6,7,8,9,10,11,12,13 " & _
                                   "order by _LASTNAME,_FIRSTNAME ")

        ' Returning False here makes FormNew skip GridInit, which would otherwise use a view that
        ' was never set.
        If dvClaims Is Nothing Then
            Return False
        End If

        ' The _SELECT column is not part of the query and exists only on the in-memory table, to
        ' back the checkbox column.
        dvClaims.Table.Columns.Add("_SELECT", GetType(Boolean))
        Return True
    End Function

    Private Sub GridInit()
        GridClaims.TabIndex = 1
        GridClaims.ReadOnly = True
        GridClaims.CaptionVisible = False
        GridClaims.IsUseShiftSelectMode = True
        GridClaims.IsUseSelectMode = True

        Dim bi As New bsDataGrid.bsBrowseInfo
        bi.AddBoolColumn("_SELECT", "", 20)
        ' ID is mapped with width 0, so the key stays in the grid's columns without taking visible
        ' space.
        bi.AddTextColumn("ID", "ID", 0)
        bi.AddTextColumn("PANNUM", "PAN", 70)
        bi.AddTextColumn("_LASTNAME", "Last Name", 120)
        bi.AddTextColumn("_FIRSTNAME", "First Name", 120)
        bi.AddTextColumn("SERVFROM", "DoS", 65)
        bi.AddTextColumn("SERVFROM2", "To DoS", 65)
        bi.AddTextColumn("BALANCE", "Balance", 56)

        dvClaims.AllowNew = False
        ' This view-level sort is on last name alone and replaces the query's last-name,
        ' first-name order for display.
        dvClaims.Sort = "[_LASTNAME]"

        ' The first table style is matched to the table name before DataSource is assigned, so its
        ' columns apply when the view is bound.
        GridClaims.TableStyles(0).MappingName = dvClaims.Table.TableName

        GridClaims.InitializeColumns(bi)

        GridClaims.DataSource = dvClaims

    End Sub

End Class
