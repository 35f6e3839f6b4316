' Holds one user's layout and statement-printing preferences as public fields and stores them in
' one USERSET row per IDUSER. IdUser must be set, for example through SetUser, before LoadSettings
' or SaveSettings, because both select the row by it. LoadSettings first adds any missing
' scheduler-window columns and then copies the row's columns into the fields. SaveSettings turns
' the fields back into SQL literals and updates the row, or inserts one if none is found. Both
' methods return without touching the database when the USERSET table check returns False.
Option Strict Off
Public Class UserSet
    Implements IDisposable

    Public MACaddress$ = ""

    Public IdUser As Integer, LsPaynAdjDetails As Boolean = False, LsProceduresOpt1$ = " "
    Public LsTodoListShow As Boolean = False, LsTodoListHeight% = -1, LsTodoListWidth% = -1, LsTodoListLeft% = -1, LsTodoListTop% = -1
    Public LsIsInvoice As Boolean = True
    Public LsStatIsAdjustments As Boolean = True
    Public LsStatIsBilled As Boolean = True
    Public LsStatIsPayment As Boolean = True
    Public LsStatIsCertications As Boolean = True
    Public LsStatIsProviderLic As Boolean = True
    Public LsStatIsTaxID As Boolean = False
    Public LsStatIsRenderingProviderInfo As Boolean = True
    Public LsStatIsBillingProviderInfo As Boolean = True
    Public LsStatIsCompanyInfo As Boolean = True
    Public LsStatIsFacilityInfo As Boolean = True
    Public LsStatIsBlankHeader As Boolean = True
    Public LsStatIsLogoOnly As Boolean = True
    Public LsStatIsLogoLeft As Boolean = True
    Public LsStatIsDiagnosis As Boolean = True
    Public LsStatIsDetail As Boolean = True
    Public LsStatIsBlank As Boolean = False
    Public LsStatIsDoSOnly As Boolean = False
    Public LsStatIsSummary As Boolean = False
    Public LsStatIsMonthlyInterest As Boolean = False
    Public LsStatIsFilingFee As Boolean = False
    ''' <summary>
    ''' These three have no initializer, so they stay 0 until LoadSettings reads S030A, S031A and
    ''' S032.
    ''' </summary>
    Public LsStatInterestRateValue As Decimal
    Public LsStatFillingFeeValue As Decimal
    Public LsStatDueDateDays As Integer
    Public LsIsDashboard As Boolean = False
    Public LsPathFileWordDocs As String = "C:\FenveVo\Documents\Patient\"
    Public LsPathFileWordTemplates As String = "c:\FenveVo\Documents\Templates\"
    Public LsSavedFileWordDoc As String = "1.DOC"
    Public LsSavedFileWordTemplate As String = "1.DOC"
    Public LsSavedWordTypeName As String = ""
    Public LsIsFileDate As Boolean = True
    ''' <summary>
    ''' Evaluated when the object is constructed, so it holds that day until S021 is loaded.
    ''' </summary>
    Public LsClaimCurIllness As Date = Date.Today
    Public LsFromToLeft As Boolean = False
    Public LsToolBarPanel% = 2
    Public LsToolBarLeft% = 0
    Public LsToolBarTop% = 0
    Public Logo As String = ""
    Public LsStatPrintFacility As Boolean = False
    Public LsStatPrintNote As Boolean = False
    Public LsDontPrintSSN As Boolean = False
    Public LsSchWinWidth% = -1
    Public LsSchWinHeight% = -1
    Public LsSchWinLeft% = -1
    Public LsSchWinTop% = -1
    Public LsSchLastProvIdx% = -1

    ''' <summary>
    ''' Shared, so the column check runs once per process, however many UserSet instances exist.
    ''' </summary>
    Private Shared _schWinColumnsEnsured As Boolean = False

    Public Sub SetUser(lnIdUser As Integer)
        IdUser = lnIdUser
    End Sub

    Public Sub SetMacAdderss(ByVal lnMacAddress As String)
        ' Trimmed so that padded input is stored without surrounding spaces.
        MACaddress = Trim(lnMacAddress)
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Empty, so Dispose only suppresses finalization; a subclass can override this to release its
    ''' own resources.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(disposing As Boolean)
    End Sub

    Public Sub LoadSettings()
        ' These two are reset before the table check, so they return to their defaults even when
        ' no table or row exists; the other fields keep their current values in that case.
        LsPaynAdjDetails = False
        LsProceduresOpt1 = " "
        If DS.CheckIfTableExists("USERSET", False) = False Then Exit Sub
        ' Runs before the select so that the later SCHWIN reads find their columns in a table
        ' created without them.
        EnsureSchWinColumns()
        Dim dv As DataView = DM.GetData("select *  from USERSET where IDUSER=" & IdUser.ToString)
        If dv Is Nothing Then Exit Sub
        If dv.Count > 0 Then
            Dim drv As DataRowView
            drv = dv(0)
            ' A failing read or conversion jumps to the Catch. Fields assigned before that point
            ' keep the loaded values, and the rest keep whatever they held before.
            Try
                LsPaynAdjDetails = drv("S001")
                LsProceduresOpt1 = CStr(drv("S002")).Trim
                LsTodoListShow = drv("S003")
                ' S004 holds height then width in one string. The first five characters become the
                ' height and the rest the width; Val skips spaces and stops at the first
                ' non-numeric character, so "120  300  " gives 120 and 300.
                Dim st$ = drv("S004")
                LsTodoListHeight = Val(st.Substring(0, 5))
                LsTodoListWidth = Val(st.Substring(5))
                st = drv("S010")
                LsTodoListLeft = Val(st.Substring(0, 5))
                LsTodoListTop = Val(st.Substring(5))
                LsIsInvoice = drv("S026")
                LsStatIsAdjustments = drv("S006")
                LsStatIsBilled = drv("S007")
                LsStatIsPayment = drv("S008")
                LsStatIsDiagnosis = drv("S016")
                LsStatIsRenderingProviderInfo = drv("S017")
                LsStatIsCompanyInfo = drv("S018")
                LsStatIsFacilityInfo = drv("S019")
                LsStatIsBlankHeader = drv("ISBLANKHDR")
                LsStatIsLogoOnly = drv("ISLOGOONLY")
                LsStatIsLogoLeft = drv("ISLOGOLEFT")
                Dim nVal As Integer = drv("S009")
                LsStatIsBlank = False
                LsStatIsDoSOnly = False
                LsStatIsSummary = False
                LsStatIsDetail = False
                ' S009 is a single code for the statement layout. 1 means blank, 2 means
                ' date-of-service only, 3 means summary, and any other value, including 0, means
                ' detail. Exactly one of the four flags ends up True.
                Select Case nVal
                    Case 1 : LsStatIsBlank = True
                    Case 2 : LsStatIsDoSOnly = True
                    Case 3 : LsStatIsSummary = True
                    Case Else : LsStatIsDetail = True
                End Select
                LsPathFileWordDocs = CStr(drv("S011")).Trim
                LsPathFileWordTemplates = CStr(drv("S012")).Trim
                LsSavedFileWordDoc = CStr(drv("S013")).Trim
                LsSavedFileWordTemplate = CStr(drv("S014")).Trim
                LsSavedWordTypeName = CStr(drv("S015")).Trim
                LsIsFileDate = drv("S020")
                LsClaimCurIllness = drv("S021")
                LsToolBarPanel = drv("S022")
                LsToolBarLeft = drv("S023")
                LsToolBarTop = drv("S024")
                LsFromToLeft = drv("S025")
                LsStatIsCertications = drv("S027")
                LsStatIsProviderLic = drv("S005")
                LsStatIsTaxID = drv("S028")
                '   determine interest rate and filling fee
                LsStatIsMonthlyInterest = drv("S030")
                LsStatIsFilingFee = drv("S031")
                LsStatInterestRateValue = drv("S030A")
                LsStatFillingFeeValue = drv("S031A")
                LsStatDueDateDays = drv("S032")
                LsIsDashboard = drv("ISDASHBOARD")
                LsStatIsBillingProviderInfo = drv("STMNTBILLINGINFO")
                LsStatPrintFacility = drv("STMNTPRINTFACILITY")
                LsStatPrintNote = drv("STMNTPRINTNOTE")
                ' When EnsureSchWinColumns has just added these columns, existing rows read 0 for
                ' the window geometry and -1 for the last provider index.
                LsSchWinWidth = drv("SCHWINWIDTH")
                LsSchWinHeight = drv("SCHWINHEIGHT")
                LsSchWinLeft = drv("SCHWINLEFT")
                LsSchWinTop = drv("SCHWINTOP")
                LsSchLastProvIdx = drv("SCHLASTPROV")
            Catch currEx As Exception
                tr("User settings could not be loaded; defaults will be used." & vbCr & vbCr & currEx.ToString)
            End Try
            drv = Nothing
        End If
        ' Reached only when a view was returned, whether or not it had a row.
        dv.Dispose()
        dv = Nothing
    End Sub

    Public Sub SaveSettings()
        If DS.CheckIfTableExists("USERSET", False) = False Then Exit Sub
        ' fl records whether the user already has a row, choosing UPDATE over INSERT. No result is
        ' treated the same as no row.
        Dim fl As Boolean = False
        Dim dv As DataView
        dv = DM.GetData("select *  from USERSET where IDUSER=" & IdUser.ToString)
        If dv Is Nothing = False Then
            If dv.Count > 0 Then fl = True
            dv.Dispose()
            dv = Nothing
        End If
        ' Most flags become "1" or "0" and are placed unquoted in the SQL.
        Dim s001$ = If(LsPaynAdjDetails, "1", "0")
        Dim s002$ = LsProceduresOpt1
        Dim s003$ = If(LsTodoListShow, "1", "0")
        ' Built as two Padr pieces of width 5, matching the fixed five-character split that
        ' LoadSettings uses on S004 and S010.
        Dim s004$ = Padr(LsTodoListHeight.ToString, 5) & Padr(LsTodoListWidth.ToString, 5)
        Dim s010$ = Padr(LsTodoListLeft.ToString, 5) & Padr(LsTodoListTop.ToString, 5)
        Dim s005$ = If(LsStatIsProviderLic, "1", "0")
        Dim s006$ = If(LsStatIsAdjustments, "1", "0")
        Dim s007$ = If(LsStatIsBilled, "1", "0")
        Dim s008$ = If(LsStatIsPayment, "1", "0")
        Dim s016$ = If(LsStatIsDiagnosis, "1", "0")
        Dim s017$ = If(LsStatIsRenderingProviderInfo, "1", "0")
        If LsStatIsRenderingProviderInfo Then s017$ = "1" Else s017$ = "0"
        Dim s018$ = If(LsStatIsCompanyInfo, "1", "0")
        Dim s019$ = If(LsStatIsFacilityInfo, "1", "0")
        Dim s_HDR_1$ = If(LsStatIsBlankHeader, "1", "0")
        Dim s_HDR_2$ = If(LsStatIsLogoOnly, "1", "0")
        Dim s_HDR_3$ = If(LsStatIsLogoLeft, "1", "0")
        Dim s020$ = If(LsIsFileDate, "1", "0")
        Dim s025$ = If(LsFromToLeft, "1", "0")
        Dim s009$ = "0" '   include diag,cost,price,
        ' Later tests win when several flags are True. With Detail and Summary both set, s009 ends
        ' as "3"; with none set it stays "0", which loads back as detail.
        If LsStatIsDetail Then s009$ = "0"
        If LsStatIsBlank Then s009$ = "1"
        If LsStatIsDoSOnly Then s009$ = "2"
        If LsStatIsSummary Then s009$ = "3" '   include diag,cost,price
        Dim s026$ = If(LsIsInvoice, "1", "0")
        Dim s027$ = If(LsStatIsCertications, "1", "0")
        Dim s028$ = If(LsStatIsTaxID, "1", "0")
        Dim s029$ = "0"
        '   3 state system for due 30 days and finance charge
        Dim s030$ = If(LsStatIsMonthlyInterest, "1", "0")
        Dim s031$ = If(LsStatIsFilingFee, "1", "0")
        Dim s032$ = "0"
        If LsDontPrintSSN Then s032$ = "1"
        If fl Then

            ' ISDASHBOARD and the columns after it receive Boolean.ToString, giving True or False,
            ' while the earlier flags use the "1" or "0" strings. Text values pass through SqlText
            ' because they sit inside quotes.
            DM.Execute("update USERSET set S001=" & s001$ & ", S002='" & SqlText(s002$) & "', S003=" & s003$ & ", S004='" & s004$ & "', S005=" & s005$ & ",S006=" & s006$ & ",S007=" & s007$ & ",S008=" & s008$ & ",S009=" & s009$ & ", S010='" & s010$ & "', S011='" & SqlText(LsPathFileWordDocs) & "', S012='" & SqlText(LsPathFileWordTemplates) & "', S013='" & SqlText(LsSavedFileWordDoc) & "', S014='" & SqlText(LsSavedFileWordTemplate) & "', S015='" & SqlText(LsSavedWordTypeName) & "',S016=" & s016$ & ",S017=" & s017$ & ",S018=" & s018$ & ",S019=" & s019$ & ",ISBLANKHDR=" & s_HDR_1$ & ",ISLOGOONLY=" & s_HDR_2$ & ",ISLOGOLEFT=" & s_HDR_3$ & ",S020=" & s020$ & ",S021=" & DtoC(LsClaimCurIllness) & ",S022=" & LsToolBarPanel.ToString & ",S023=" & LsToolBarLeft.ToString & ",S024=" & LsToolBarTop.ToString & ",S025=" & s025$ & ",S026=" & s026$ & ",S027=" & s027$ & ",S028=" & s028$ & ",S029=" & s029$ & ",S030 = " & s030$ & " ,S031 = " & s031$ & ",S030A = " & LsStatInterestRateValue.ToString & ", S031A = " & LsStatFillingFeeValue.ToString & ", S032 = " & LsStatDueDateDays.ToString & ", ISDASHBOARD = " & LsIsDashboard.ToString & ", STMNTBILLINGINFO = " & LsStatIsBillingProviderInfo.ToString & ",STMNTPRINTFACILITY = " & LsStatPrintFacility.ToString & ", STMNTPRINTNOTE = " & LsStatPrintNote.ToString & ", SCHWINWIDTH = " & LsSchWinWidth.ToString & ", SCHWINHEIGHT = " & LsSchWinHeight.ToString & ", SCHWINLEFT = " & LsSchWinLeft.ToString & ", SCHWINTOP = " & LsSchWinTop.ToString & ", SCHLASTPROV = " & LsSchLastProvIdx.ToString &
                       " where IDUSER=" & IdUser.ToString)
        Else
            ' nId from PK.GetNewId becomes the new row's ID, while IDUSER links the row to the
            ' user.
            Dim nId% = PK.GetNewId()
            Try
                ' The insert writes fixed values for S030 through SCHLASTPROV, except
                ' STMNTBILLINGINFO: 0 for the interest and fee flags and amounts, 1 for S032, 0
                ' for the window geometry and -1 for SCHLASTPROV. The current values of those
                ' fields reach the row only through a later update.
                If DM.Execute("insert into USERSET (ID,IDUSER,S001,S002,S003,S004,S005,S006,S007,S008, S009,S010,S011,S012,S013,S014,S015,S016,S017,S018,S019,S020,S021,S022,S023, S024,S025,S026,S027,S028,S029,ISBLANKHDR,ISLOGOONLY,ISLOGOLEFT, S030,S031,S030A,S031A,S032,ISDASHBOARD,STMNTBILLINGINFO,STMNTPRINTFACILITY,STMNTPRINTNOTE,SCHWINWIDTH,SCHWINHEIGHT,SCHWINLEFT,SCHWINTOP,SCHLASTPROV) values(" & nId.ToString & "," & IdUser.ToString & "," & s001$ & ",'" & SqlText(s002$) & "'," & s003$ & ",'" & s004$ & "'," & s005$ & "," & s006$ & "," & s007$ & "," & s008$ & "," & s009$ & ",'" & s010$ & "','" & SqlText(LsPathFileWordDocs) & "','" & SqlText(LsPathFileWordTemplates) & "','" & SqlText(LsSavedFileWordDoc) & "','" & SqlText(LsSavedFileWordTemplate) & "','" & SqlText(LsSavedWordTypeName) & "'," & s016$ & "," & s017$ & "," & s018$ & "," & s019$ & "," & s020$ & "," & DtoC(LsClaimCurIllness) & "," & LsToolBarPanel.ToString & "," & LsToolBarLeft.ToString & "," & LsToolBarTop.ToString & "," & s025$ & "," & s026$ & "," & s027$ & "," & s028$ & "," & s029$ & "," & s_HDR_1$ & "," & s_HDR_2$ & "," & s_HDR_3$ & ",0,0,0,0,1,0," & LsStatIsBillingProviderInfo.ToString & ",0,0,0,0,0,0,-1)") = False Then
                    ' A False return and an exception are handled the same way: the user sees the
                    ' message and IsReindex is set to True.
                    MsgBox("Please reindex your database!") : IsReindex = True
                End If
            Catch currEx As Exception
                MsgBox("Please reindex your database!") : IsReindex = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal; for example,
    ''' C:\Pat's\ becomes C:\Pat''s\.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Adds each of the five scheduler columns only when the check reports it missing. Defaults are
    ''' 0 for the geometry and -1 for SCHLASTPROV, so existing rows load the same values as a first
    ''' insert.
    ''' </summary>
    Private Sub EnsureSchWinColumns()
        If _schWinColumnsEnsured Then Exit Sub
        Try
            If Not UserSetColumnExists("SCHWINWIDTH") Then
                DM.Execute("ALTER TABLE USERSET ADD COLUMN SCHWINWIDTH INT NOT NULL DEFAULT 0")
            End If
            If Not UserSetColumnExists("SCHWINHEIGHT") Then
                DM.Execute("ALTER TABLE USERSET ADD COLUMN SCHWINHEIGHT INT NOT NULL DEFAULT 0")
            End If
            If Not UserSetColumnExists("SCHWINLEFT") Then
                DM.Execute("ALTER TABLE USERSET ADD COLUMN SCHWINLEFT INT NOT NULL DEFAULT 0")
            End If
            If Not UserSetColumnExists("SCHWINTOP") Then
                DM.Execute("ALTER TABLE USERSET ADD COLUMN SCHWINTOP INT NOT NULL DEFAULT 0")
            End If
            If Not UserSetColumnExists("SCHLASTPROV") Then
                DM.Execute("ALTER TABLE USERSET ADD COLUMN SCHLASTPROV INT NOT NULL DEFAULT -1")
            End If
        Catch
        End Try
        ' Set even when a statement failed, so errors are swallowed and the check is not retried
        ' until the process restarts.
        _schWinColumnsEnsured = True
    End Sub

    ''' <summary>
    ''' Queries with SHOW COLUMNS ... LIKE. Any error counts as not found, which makes
    ''' EnsureSchWinColumns try the ALTER, and any failure there is caught.
    ''' </summary>
    Private Function UserSetColumnExists(ByVal columnName As String) As Boolean
        Try
            Dim dv As DataView = DM.GetData("SHOW COLUMNS FROM USERSET LIKE '" & columnName & "'")
            If dv IsNot Nothing AndAlso dv.Count > 0 Then Return True
        Catch
        End Try
        Return False
    End Function

End Class
