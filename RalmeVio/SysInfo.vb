''' <summary>
''' Holds the practice-wide settings stored in the SYSINFO table, reading them in the constructor
''' and writing them back as SQL UPDATE text built by string concatenation. LoadData first resets
''' most fields to defaults and then, if the table exists and has a row, reads the first row after
''' EnsureSysInfoDefaults has replaced its NULLs, converting values through SysInfoInt and
''' SysInfoBool. SaveData writes the main groups of settings and then calls several narrower Save
''' methods, while HL7, archive and credential settings have their own Save methods. BackDays and
''' IsBackDays stay linked: a BackDays of 0 means IsBackDays is False.
''' </summary>
Public Class SysInfo
	Public Rate1 As String	'40 symbols
	Public Rate2 As String
	Public Rate3 As String
	Public Rate4 As String
	Public Rate5 As String
	Public Company As String
	Public Contact As String
	Public Email As String
	Public Fax As String
	Public Zip As String
	Public ZipExt As String
	Public City As String
	Public Address1 As String
	Public Address2 As String
	Public State As String
	Public STMNTFTR As String			'ShortText для первой страницы
	Public STMNTFTR30 As String			'ShortText для второй и далее страниц
	Public STMNTFTR60 As String			'ShortText для второй и далее страниц
	Public STMNTFTR90 As String			'ShortText для второй и далее страниц
	Public STMRETADDR As String			'LongText адрес куда посылать чеки 
	Public STMISCREDIT As Boolean		'Показывать ли Credit в Statement
	Public IS30DAYS As Boolean
	Public IS60DAYS As Boolean
	Public IS90DAYS As Boolean
	Public ArchivesPath As String
	Public ArchivesComment As String
	Public IsFuture As Boolean
	Public IsBackDays As Boolean
	Public DefPrinterName As String
	Public DefPrinterPage As Integer
	Public Hide1500ClaimHeader As Boolean
	Public CompHead As Boolean
	Public DetMess As Boolean
	Public IsPrintOldToNew As Boolean
	Public Phone As String
	Public DataVersion As String
	Public CredentialName As String
	Public SiteId As String
	Public CredentialKey As String
	Public BillCycles As Integer
	Public IsUponReceipt As Boolean			' emp.Balance type Upon Receipt
	Public IsWarnProvSched As Boolean
	Public IsDisCheckPatient As Boolean
    Public IsPAN2 As Boolean
    Public IsSites As Boolean
	Public Receiver As String
	Public ReceiverId As String
	Public Submitter As String
	Public AreaCode As String
	Public MedicareType As Integer '{0 Norm;1 Use HF2}
	Public IsDiffClaims As Boolean	'Do Diffrent Primary and Secondary claims
	Public IsHLParentId As Boolean
	Public PartFile As String
	Public PartProg As String
	Public PartArg As String		'Partner program arguments
	Public IsPart As Boolean
	Public IsAutoClearAuditTrail As Boolean
	''' <summary>
	''' Starts at 30, but LoadData replaces it only when an AUDITTRAIL table exists and never resets
	''' it, so otherwise this initial value or a previously loaded one remains.
	''' </summary>
	Public AuditTrailDays As Integer = 30
	Public EDIWebsite As String
	Public EDIAccountId As String
	Public EDIPassword As String
    Public ClaimScrubbingUserName As String
    Public ClaimScrubbingPassword As String
    Public PartnerLogo As String
    Public IsCopayFixed As Boolean
	''' <summary>
	''' The HL7 and MDTB fields, IsBalanceOnly, IsAutoCopay, IsFileDateInBox33 and EHRWebSite are
	''' not reset by LoadData's default block, so with a missing or empty SYSINFO table they keep
	''' these initializers or earlier loaded values.
	''' </summary>
	Public HL7_FTPServer As String = ""
	Public HL7_FTPUserName As String = ""
	Public HL7_FTPPwd As String = ""
	Public HL7_FTPFolder As String = ""
	Public HL7_OUTGOING As String = ""
	Public HL7_INCOMING As String = ""
	Public HL7_IsADT As Boolean = True
	Public HL7_IsSIU As Boolean = True
	Public HL7_IsDFT As Boolean = True	'Пока не используется
	Public MDTB_AccountId As String = ""
	Public MDTB_AuthKey As String = ""
	Public MDTB_PracticeId As String = ""
	Public MDTB_PracticeName As String = ""
	Public IsBalanceOnly As Boolean = False		'Не показывать о Charges на Balance forward 
	Public IsAutoCopay As Boolean = False  'Children Autopay with copay
	Public IsFileDateInBox33 As Boolean = False
	Public EHRWebSite As String = ""
	Public NonPaymentPatientAlertDays As Integer = 0  'Period This patient didn't come for treatment
	Public IsUseSlycePay As Boolean = False
	Public SlyceClientKey As String = ""

	Public Sub New()
		' Every new instance reads SYSINFO at once, so construction can show the reindex prompt
		' from LoadData if reading the row fails.
		LoadData()
	End Sub
	Public Sub SaveData()
        ' Single quotes are doubled so they stay inside the SQL string literals, e.g. Doctor's
        ' becomes 'Doctor''s'. None of these statements has a WHERE clause, so each applies to
        ' every SYSINFO row, while LoadData reads only the first. BACKDAYS is written but
        ' IsBackDays is not; it is rebuilt from BACKDAYS on load.
        Main.DM.Execute("update SYSINFO set RATE1='" & Rate1.Trim.Replace("'", "''") & "',RATE2='" & Rate2.Trim.Replace("'", "''") & "',RATE3='" & Rate3.Trim.Replace("'", "''") & "',RATE4='" & Rate4.Trim.Replace("'", "''") & "',RATE5='" & Rate5.Trim.Replace("'", "''") & "',ISFUTURE=" & bts(IsFuture) & ",BACKDAYS=" & BackDays.ToString)
		' A non-empty ApplicationDm.cPrinterName acts as a local printer override: LoadData then
		' takes the printer from ApplicationDm, and DEFPRN/DEFPRNPAGE are left untouched here so
		' the override is not written into the table.
		If ApplicationDm.cPrinterName = "" Then
			Main.DM.Execute("update SYSINFO set DEFPRN='" & DefPrinterName.Trim.Replace("'", "''") & "',DEFPRNPAGE=" & DefPrinterPage.ToString)
		End If
		Main.DM.Execute("update SYSINFO set HIDE1500SC=" & bts(Hide1500ClaimHeader) & ",COMPHEAD=" & bts(CompHead) & ",DETMESS=" & bts(DetMess) & ",ISPAN2=" & bts(IsPAN2) & ",ISSITES=" & bts(IsSites))
        Main.DM.Execute("update SYSINFO set RECEIVER='" & Replace(Receiver, "'", "''") & "',RECEIVERID='" & Replace(ReceiverId, "'", "''") & "',SUBMITTER='" & Replace(Submitter, "'", "''") & "',TYPE=" & MedicareType.ToString & ",AREACODE='" & AreaCode.Trim.Replace("'", "''") & "'")
		Main.DM.Execute("update SYSINFO set ISDIFFCLM=" & bts(IsDiffClaims) & ",ISDISCHECK=" & bts(IsDisCheckPatient) & ",PARTFILE='" & Replace(PartFile, "'", "''") & "',PARTPROG='" & Replace(PartProg, "'", "''") & "',ISPART=" & bts(IsPart) & ",PARTARG='" & Replace(PartArg, "'", "''") & "'")
		Main.DM.Execute("UPDATE SYSINFO set ISHLPARENT = " & bts(IsHLParentId))
		Main.DM.Execute("UPDATE SYSINFO SET ISPRINTOLDTONEW = " & bts(IsPrintOldToNew))
        Main.DM.Execute("UPDATE SYSINFO SET ISBALANCEONLY = " & bts(IsBalanceOnly))
		Main.DM.Execute("UPDATE SYSINFO SET EHRWEBSITE = '" & EHRWebSite.Trim.Replace("'", "''") & "'")
		Main.DM.Execute("UPDATE SYSINFO SET ISWARNPROVSCHED = " & bts(IsWarnProvSched))
		Main.DM.Execute("UPDATE SYSINFO SET ISAUTOCOPAY = " & bts(IsAutoCopay))
		Main.DM.Execute("UPDATE SYSINFO SET NONPAYMENTALERTDAYS = " & NonPaymentPatientAlertDays)
		Main.DM.Execute("UPDATE SYSINFO SET ISFILEDATEINBOX33 = " & bts(IsFileDateInBox33))
		' Email and Fax get their quotes doubled but are not trimmed, unlike most text fields
		' above.
		Main.DM.Execute(String.Format("UPDATE SYSINFO SET EMAIL = '{0}', FAX = '{1}'", Replace(Email, "'", "''"), Replace(Fax, "'", "''")))
		' These calls write the partner logo, EDI, claim-scrubbing, IsUseSlycePay/SlyceClientKey
		' and MDTB settings; HL7, archive and credential values are not written by SaveData and
		' need saveHL7Data, SaveArchivesData or SaveCredentials.
		SavePartnerLogoData()
        SaveMPMediData()
        SaveClaimScrubbingData()
        SaveSlyceData()
        SaveMDTB_Data()
	End Sub

	Public Sub SaveRateFieldNames()
		Main.DM.Execute("update SYSINFO set RATE1='" & Rate1.Trim.Replace("'", "''") & "',RATE2='" & Rate2.Trim.Replace("'", "''") & "',RATE3='" & Rate3.Trim.Replace("'", "''") & "',RATE4='" & Rate4.Trim.Replace("'", "''") & "',RATE5='" & Rate5.Trim.Replace("'", "''") & "'")
		' Reloading assigns every field LoadData reads from the row, so unsaved in-memory changes
		' to other settings are replaced by their stored values.
		LoadData()
	End Sub
    Public Sub saveHL7Data()
		Main.DM.Execute("update SYSINFO set HL7SERVER='" & HL7_FTPServer.Trim.Replace("'", "''") & "', HL7USERNAME='" & HL7_FTPUserName.Trim.Replace("'", "''") & "', HL7PASSWORD='" & HL7_FTPPwd.Trim.Replace("'", "''") & "', HL7FTPFOLDER = '" & HL7_FTPFolder.Trim.Replace("'", "''") & "', HL7INCOMING = '" & HL7_INCOMING.Trim.Replace("'", "''") & "', HL7OUTGOING = '" & HL7_OUTGOING.Trim.Replace("'", "''") & "'")
		Main.DM.Execute("update SYSINFO set HL7ISADT=" & bts(HL7_IsADT) & ", HL7ISSIU=" & bts(HL7_IsSIU) & ", HL7ISDFT=" & bts(HL7_IsDFT) & "")
	End Sub

	Public Sub SaveMDTB_Data()
		Main.DM.Execute("update SYSINFO set MDTBACCOUNTID='" & MDTB_AccountId.Trim.Replace("'", "''") + "', MDTBAUTHKEY='" + MDTB_AuthKey.Trim.Replace("'", "''") + "', MDTBPRACTICEID='" & MDTB_PracticeId.Trim.Replace("'", "''") & "', MDTBPRACTICENAME = '" + MDTB_PracticeName.Trim.Replace("'", "''") + "'")
	End Sub

	Public Sub SaveArchivesData()
		Main.DM.Execute("update SYSINFO set ARCPATH='" & ArchivesPath.Trim.Replace("'", "''") & "', ARCCOM='" & ArchivesComment.Trim.Replace("'", "''") & "'")
	End Sub

	Public Sub SaveCredentials()
		Main.DM.Execute("update SYSINFO set CREDNAME='" & CredentialName.Trim.Replace("'", "''") & "', SITEID='" & SiteId.Trim.Replace("'", "''") & "', CREDKEY='" & CredentialKey.Trim.Replace("'", "''") & "'")
	End Sub

    Public Sub SaveMPMediData()
        Main.DM.Execute("update SYSINFO set EDIACCTID = '" & EDIAccountId.Trim.Replace("'", "''") & "' , EDIPWD = '" & Replace(EDIPassword, "'", "''") & "', EDIWEBSITE = '" & Replace(EDIWebsite, "'", "''") & "'")
    End Sub

    Public Sub SavePartnerLogoData()
        Main.dm.Execute("UPDATE SYSINFO set PARTLOGO = '" & PartnerLogo.Trim.Replace("'", "''") & "'")
    End Sub

    Public Sub SaveClaimScrubbingData()
        Main.dm.Execute("update SYSINFO set CSUSERNAME = '" & ClaimScrubbingUserName.Trim.Replace("'", "''") & "' , CSPASSWORD = '" & ClaimScrubbingPassword.Trim.Replace("'", "''") & "'")
    End Sub

	Public Sub SaveSlyceData()
		Main.dm.Execute("Update SYSINFO set ISUSESLYCE = " & bts(IsUseSlycePay) & ", SLYCECLIENTKEY = '" & SlyceClientKey.Trim.Replace("'", "''") & "'")
	End Sub

    Public Sub LoadData()
        Dim dvw As DataView = Nothing
        Dim rw As DataRowView
        Dim empty As Boolean

        ' When DS.CheckIfTableExists returns False for SYSINFO, or the query returns no rows,
        ' empty stays True and the fields keep the defaults assigned below.
        If DS.CheckIfTableExists("SYSINFO", False) Then
            empty = False
        Else
            empty = True
        End If

        If Not empty Then
            dvw = DM.GetData("select * from SYSINFO")
            If dvw.Table.Rows.Count = 0 Then empty = True
        End If

        ' Defaults come first so that a missing table, an empty table or a read that fails
        ' part-way still leaves defined values; a read failing at some column keeps the values
        ' loaded before it and these defaults after it.
        Rate1 = ""
        Rate2 = ""
        Rate3 = ""
        Rate4 = ""
        Rate5 = ""
        Company = ""
        Zip = ""
        ZipExt = ""
        City = ""
        Address1 = ""
        Address2 = ""
        State = ""
        STMNTFTR = ""
        STMNTFTR30 = ""
        STMNTFTR60 = ""
        STMNTFTR90 = ""
        STMRETADDR = ""
        STMISCREDIT = False
        IS30DAYS = False
        IS60DAYS = False
        IS90DAYS = False
        ArchivesComment = ""
        ArchivesPath = ""
        IsFuture = False
        ' The backing field is set directly, bypassing the BackDays setter, so IsBackDays is set
        ' by hand to match: 32 is non-zero, hence True.
        _BackDays = 32
        IsBackDays = True
        DefPrinterName = ""
        DefPrinterPage = 0
        Hide1500ClaimHeader = False
        CompHead = False
        DetMess = False
        IsPrintOldToNew = False
        Contact = ""
        Email = ""
        Fax = ""
        Phone = ""
        IsPAN2 = False
        IsSites = False
        Receiver = ""
        ReceiverId = ""
        Submitter = ""
        ' Three spaces, the same width 3 that Padr receives when the stored value is loaded.
        AreaCode = "   " ' Padr( , 3)
        IsDiffClaims = False
        IsHLParentId = False
        IsDisCheckPatient = False
        PartFile = ""
        PartProg = ""
        PartArg = ""
        IsPart = False
        IsAutoClearAuditTrail = False
        BillCycles = 1
        IsUponReceipt = False
        ' Without a stored row the data version falls back to pcVersion.
        DataVersion = pcVersion
        CredentialName = ""
        CredentialKey = ""
        SiteId = ""
        EDIWebsite = ""
        EDIAccountId = ""
        EDIPassword = ""
        PartnerLogo = ""
        IsCopayFixed = False
        ClaimScrubbingPassword = ""
        ClaimScrubbingUserName = ""
        NonPaymentPatientAlertDays = 0
        IsUseSlycePay = False
        SlyceClientKey = ""

		If empty = False Then
			Try
				rw = dvw.Item(0)
				' Must run before the CStr calls, because CStr throws InvalidCastException on
				' DBNull; after it a NULL text column reads as an empty string.
				EnsureSysInfoDefaults(rw)   '  DB-NULL-Safe для обязательных числовых полей
				Rate1 = CStr(rw.Item("RATE1")).Trim
				Rate2 = CStr(rw.Item("RATE2")).Trim
				Rate3 = CStr(rw.Item("RATE3")).Trim
				Rate4 = CStr(rw.Item("RATE4")).Trim
				Rate5 = CStr(rw.Item("RATE5")).Trim
				Company = CStr(rw.Item("NAME")).Trim
				Zip = CStr(rw.Item("ZIP")).Trim
				ZipExt = CStr(rw.Item("ZIPEXT")).Trim
				City = CStr(rw.Item("CITY")).Trim
				Address1 = CStr(rw.Item("ADDRESS1")).Trim
				Address2 = CStr(rw.Item("ADDRESS2")).Trim
				' The state is stored as an id; SysInfoInt turns a NULL or non-numeric id into 0
				' before the lookup.
				State = Main.DM.States.GetCodeById(SysInfoInt(rw, "IDSTATE"))
				STMNTFTR = CStr(rw.Item("STMNTFTR")).Trim
				STMNTFTR30 = CStr(rw.Item("STMNTFTR30")).Trim
				STMNTFTR60 = CStr(rw.Item("STMNTFTR60")).Trim
				STMNTFTR90 = CStr(rw.Item("STMNTFTR90")).Trim
				STMRETADDR = CStr(rw.Item("STMRETADDR")).Trim
				STMISCREDIT = SysInfoBool(rw, "ISCREDIT")
				IS30DAYS = SysInfoBool(rw, "IS30DAYS")
				IS60DAYS = SysInfoBool(rw, "IS60DAYS")
				IS90DAYS = SysInfoBool(rw, "IS90DAYS")
				ArchivesComment = CStr(rw.Item("ARCCOM")).Trim
				ArchivesPath = CStr(rw.Item("ARCPATH")).Trim
				Hide1500ClaimHeader = SysInfoBool(rw, "HIDE1500SC")
				CompHead = SysInfoBool(rw, "COMPHEAD")
				DetMess = SysInfoBool(rw, "DETMESS")
				IsPrintOldToNew = SysInfoBool(rw, "ISPRINTOLDTONEW")
				Phone = CStr(rw.Item("PHONE")).Trim
				Fax = CStr(rw.Item("FAX")).Trim
				Email = CStr(rw.Item("EMAIL")).Trim
				Contact = CStr(rw.Item("CONTACT")).Trim
				IsPAN2 = SysInfoBool(rw, "ISPAN2")
				IsSites = SysInfoBool(rw, "ISSITES")
				MedicareType = SysInfoInt(rw, "TYPE")
				BillCycles = SysInfoInt(rw, "BILLCYCLES")
				IsUponReceipt = SysInfoBool(rw, "ISUPONRCPT")
				IsFuture = SysInfoBool(rw, "ISFUTURE")
				' Read into the backing field, so IsBackDays is derived just below with the same
				' rule as the BackDays setter: 0 gives False, 14 gives True.
				_BackDays = SysInfoInt(rw, "BACKDAYS")
				NonPaymentPatientAlertDays = SysInfoInt(rw, "NONPAYMENTALERTDAYS")
				If _BackDays = 0 Then
					IsBackDays = False
				Else
					IsBackDays = True
				End If
				' With an override, the stored DEFPRN values are ignored and cPrinterpage is
				' converted with CInt.
				If ApplicationDm.cPrinterName = "" Then
					DefPrinterName = CStr(rw.Item("DEFPRN")).Trim
					DefPrinterPage = SysInfoInt(rw, "DEFPRNPAGE")
				Else
					DefPrinterName = ApplicationDm.cPrinterName
					DefPrinterPage = CInt(ApplicationDm.cPrinterpage)
				End If
				Receiver = CStr(rw.Item("RECEIVER")).Trim
				ReceiverId = CStr(rw.Item("RECEIVERID")).Trim
				Submitter = CStr(rw.Item("SUBMITTER")).Trim
				AreaCode = Padr(CStr(rw.Item("AREACODE")).Trim, 3)
				IsDiffClaims = SysInfoBool(rw, "ISDIFFCLM")
				IsHLParentId = SysInfoBool(rw, "ISHLPARENT")
				IsDisCheckPatient = SysInfoBool(rw, "ISDISCHECK")
				DataVersion = CStr(rw.Item("DATAVER")).Trim
				CredentialName = CStr(rw.Item("CREDNAME")).Trim
				CredentialKey = CStr(rw.Item("CREDKEY")).Trim
				SiteId = CStr(rw.Item("SITEID")).Trim
				EDIWebsite = CStr(rw.Item("EDIWEBSITE")).Trim
				EDIAccountId = CStr(rw.Item("EDIACCTID")).Trim
				EDIPassword = CStr(rw.Item("EDIPWD")).Trim
				PartFile = CStr(rw.Item("PARTFILE")).Trim
				PartProg = CStr(rw.Item("PARTPROG")).Trim
				PartArg = CStr(rw.Item("PARTARG")).Trim
				IsPart = SysInfoBool(rw, "ISPART")
				PartnerLogo = CStr(rw.Item("PARTLOGO")).Trim
				IsCopayFixed = SysInfoBool(rw, "ISCOPAYFIX")
				' AUDTRLDAYS is read only when an AUDITTRAIL table exists; a positive value such
				' as 60 turns auto-clearing on, while 0 turns it off. Without that table
				' IsAutoClearAuditTrail stays at its False default and AuditTrailDays keeps its
				' earlier value.
				If Main.DS.CheckIfTableExists("AUDITTRAIL", False) Then
					AuditTrailDays = SysInfoInt(rw, "AUDTRLDAYS")
					If AuditTrailDays > 0 Then
						IsAutoClearAuditTrail = True
					Else
						IsAutoClearAuditTrail = False
					End If
				End If
                ClaimScrubbingUserName = CStr(rw.Item("CSUSERNAME")).Trim
                ClaimScrubbingPassword = CStr(rw.Item("CSPASSWORD")).Trim
				HL7_FTPServer = CStr(rw.Item("HL7SERVER")).Trim
				HL7_FTPUserName = CStr(rw.Item("HL7USERNAME")).Trim
				HL7_FTPPwd = CStr(rw.Item("HL7PASSWORD")).Trim
				HL7_FTPFolder = CStr(rw.Item("HL7FTPFOLDER")).Trim
				HL7_INCOMING = CStr(rw.Item("HL7INCOMING")).Trim
				HL7_OUTGOING = CStr(rw.Item("HL7OUTGOING")).Trim
				HL7_IsADT = SysInfoBool(rw, "HL7ISADT")
				HL7_IsSIU = SysInfoBool(rw, "HL7ISSIU")
				HL7_IsDFT = SysInfoBool(rw, "HL7ISDFT")
				IsBalanceOnly = SysInfoBool(rw, "ISBALANCEONLY")
				IsAutoCopay = SysInfoBool(rw, "ISAUTOCOPAY")
				IsFileDateInBox33 = SysInfoBool(rw, "ISFILEDATEINBOX33")
				EHRWebSite = rw.Item("EHRWEBSITE").ToString.Trim
				MDTB_AccountId = rw.Item("MDTBACCOUNTID").ToString.Trim
				MDTB_AuthKey = rw.Item("MDTBAUTHKEY").ToString.Trim
				MDTB_PracticeId = rw.Item("MDTBPRACTICEID").ToString.Trim
				MDTB_PracticeName = rw.Item("MDTBPRACTICENAME").ToString.Trim
				IsWarnProvSched = SysInfoBool(rw, "IsWarnProvSched")
				IsUseSlycePay = SysInfoBool(rw, "ISUSESLYCE")
				SlyceClientKey = CStr(rw.Item("SLYCECLIENTKEY")).Trim

			Catch ex As Exception
				' Any exception in the block, such as a column missing from the row, lands here;
				' the user is asked to reindex, IsReindex is set only on Yes, and nothing is
				' rethrown.
				If MessageBox.Show(C_MED & " needs to Reindex and Verify the Database on your Computer, reindex now?", C_MED, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
					IsReindex = True
				End If
			End Try
		End If
	End Sub

    ' --- SysInfo: гарантировать non-null значения по типам столбцов ---
    Private Sub EnsureSysInfoDefaults(ByVal rw As System.Data.DataRowView)
        ' Writes only into the in-memory row and saves nothing back; it just lets the reads in
        ' LoadData avoid DBNull.
        If rw Is Nothing OrElse rw.Row Is Nothing OrElse rw.Row.Table Is Nothing Then Return
        For Each col As System.Data.DataColumn In rw.Row.Table.Columns
            If IsDBNull(rw(col.ColumnName)) Then
                ' A NULL Boolean column becomes False, a NULL numeric column such as BILLCYCLES
                ' becomes 0, a NULL DateTime becomes DateTime.MinValue, and any other column type
                ' gets an empty string.
                If col.DataType Is GetType(Boolean) Then
                    rw(col.ColumnName) = False
                ElseIf col.DataType Is GetType(System.SByte) OrElse col.DataType Is GetType(System.Byte) OrElse _
                       col.DataType Is GetType(System.Int16) OrElse col.DataType Is GetType(System.UInt16) OrElse _
                       col.DataType Is GetType(System.Int32) OrElse col.DataType Is GetType(System.UInt32) OrElse _
                       col.DataType Is GetType(System.Int64) OrElse col.DataType Is GetType(System.UInt64) OrElse _
                       col.DataType Is GetType(Single) OrElse col.DataType Is GetType(Double) OrElse _
                       col.DataType Is GetType(Decimal) Then
                    rw(col.ColumnName) = 0
                ElseIf col.DataType Is GetType(System.DateTime) Then
                    rw(col.ColumnName) = System.DateTime.MinValue
                Else
                    rw(col.ColumnName) = ""
                End If
            End If
        Next
    End Sub

    ' --- SysInfo: безопасные геттеры для Integer и Boolean ---
	Private Function SysInfoInt(ByVal rw As System.Data.DataRowView, ByVal fieldName As String) As Integer
		' Returns 0 for a missing row, DBNull, blank text or text that Integer.TryParse rejects;
		' e.g. " 12 " trims to 12, while "3.5" gives 0.
		If rw Is Nothing OrElse IsDBNull(rw(fieldName)) Then Return 0
		Dim s As String = rw(fieldName).ToString.Trim
		If s.Length = 0 Then Return 0
        Dim i As Integer
		If Integer.TryParse(s, i) Then Return i
		Return 0
	End Function

    Private Function SysInfoBool(ByVal rw As System.Data.DataRowView, ByVal fieldName As String) As Boolean
		' Accepts 1/Y/YES as True and 0/N/NO as False, letters compared without case, then falls
		' back to Boolean.TryParse so a Boolean column's "True" or "False" text also works;
		' anything else, e.g. "2", gives False.
		If rw Is Nothing OrElse IsDBNull(rw(fieldName)) Then Return False
		Dim s As String = rw(fieldName).ToString.Trim
		If s.Length = 0 Then Return False
		If s = "1" OrElse s.Equals("Y", StringComparison.OrdinalIgnoreCase) OrElse s.Equals("YES", StringComparison.OrdinalIgnoreCase) Then Return True
		If s = "0" OrElse s.Equals("N", StringComparison.OrdinalIgnoreCase) OrElse s.Equals("NO", StringComparison.OrdinalIgnoreCase) Then Return False
        Dim b As Boolean
		If Boolean.TryParse(s, b) Then Return b
		Return False
	End Function

    Private _BackDays As Integer
	Public Property BackDays() As Integer
		Get
			Return _BackDays
		End Get
		Set(ByVal Value As Integer)
			_BackDays = Value
			' Keeps IsBackDays in step: 0 turns it off, and any other value, negatives included,
			' turns it on.
			If Value = 0 Then IsBackDays = False Else IsBackDays = True
		End Set
	End Property
End Class
