''' <summary>
''' Builds the data set behind a charges report: the constructor creates four tables (CAPTION, DATA,
''' TOTALS, YTD), and each LoadData method fills them for one selection. The selection is a
''' rendering provider, a referring, ordering or supervising provider, a patient group or a
''' facility. Each loader turns the selected procedures into an SQL IN list, reads one row per claim
''' within the report dates (by file date or by service date), then queries that claim's
''' transactions to build a DATA row with either units or procedure and diagnosis text. Running sums
''' kept in a private Totals object end up both in a new TOTALS row and in the passed object's Fin.
''' CAPTION keeps one row that every call overwrites, while DATA, TOTALS and YTD rows are only
''' appended, so several calls on one instance stack their results.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Public Class RptChargesData
	Inherits DataSet

	''' <summary>
	''' Running sums for a single load call; every loader creates its own instance, so nothing
	''' carries over from one call to the next.
	''' </summary>
	Private Class Totals
		''' <summary>
		''' Sum of each claim's two-decimal AMOUNT text, except in LoadDataOtherProviders, where it
		''' is the sum of the claims' TOTALCHARG.
		''' </summary>
		Public Charged As Decimal
		''' <summary>
		''' Sum of each claim's ACTUALCOST, the query's per-claim total of UNITSDAYS times the
		''' procedure's ACTCOST.
		''' </summary>
		Public ActualCost As Decimal
		''' <summary>
		''' TimeUnits, ModUnits and TotalUnits only grow in procedures mode; in the other mode they
		''' stay at 0 for the whole call.
		''' </summary>
		Public TimeUnits As Decimal
		Public ModUnits As Decimal
		Public TotalUnits As Decimal
		''' <summary>
		''' Incremented once for every row added to DATA, so it equals the number of DATA rows this
		''' call appended.
		''' </summary>
		Public ClaimsCount As Integer

		''' <summary>
		''' Zeroing every field matches the Decimal and Integer defaults, so a new Totals starts
		''' from zero whichever loader creates it.
		''' </summary>
		Public Sub New()
			Charged = 0
			ActualCost = 0
			TimeUnits = 0
			ModUnits = 0
			TotalUnits = 0
			ClaimsCount = 0
		End Sub
	End Class

	''' <summary>
	''' The tables exist from construction on, so the loaders index Tables("DATA") and the others
	''' without checks, and CAPTION already holds the row they write into.
	''' </summary>
	Public Sub New()
		CreateTables()
	End Sub

	''' <summary>
	''' Fills the report for one rendering provider, taking claims whose CLAIMS.IDRENDPROV equals
	''' Provider.Id. It returns False when the claim query gives Nothing or, outside all-providers
	''' mode, when no claim matches, after showing a message with the provider's name. On success it
	''' appends one DATA row per claim, one TOTALS row and one YTD row, rewrites the caption and
	''' copies the totals into Provider.Fin. The Procedures entries in oParams are updated in place.
	''' </summary>
	Public Function LoadDataProviders(ByRef oParams As RptCharges.RptParams, ByVal Provider As arProviders.drProvider) As Boolean

		Dim idProvider As Integer = Provider.Id

		Dim strWhere As String = ""
		' Builds an IN list of the selected procedure ids; ids 12, 15 and 40 give "(12,15,40)".
		' Units, Dollars and IsUsed restart at each call. SumUnits, SumDollars and IsUsedSum are not reset
		' here and keep growing across calls on the same parameters.
		If oParams.IsProcedures Then
			strWhere = "("
			Dim col As Integer
			For col = 0 To oParams.Procedures.Count - 1
				'set counter for procedures
				oParams.Procedures(col).Units = 0
				oParams.Procedures(col).Dollars = 0
				oParams.Procedures(col).IsUsed = False

				If col = oParams.Procedures.Count - 1 Then
					strWhere &= oParams.Procedures(col).Id.ToString
				Else
					strWhere &= oParams.Procedures(col).Id.ToString & ","
				End If
			Next

			' With IsProcedures set but no procedures in the list the text is just "()"; with
			' IsProcedures off strWhere stays empty, and no query below adds a procedure filter.
			strWhere &= ")"
		End If

		' Fin and FinYTD are replaced before any early return, so a provider with no data still
		' leaves this call with fresh objects; FinYTD gets no values in this method.
		Provider.Fin = New drFin
		Provider.FinYTD = New drFin

		Dim dvCharges As DataView
		' IsFileDate picks the date that selects claims: CLAIMS.FILEDATE here, TRANSACT.SERVFROM
		' in the other branch. Only the service-date query returns UNITSCHARG, which is why the
		' AMOUNT logic below reads UNITSCHARG only when IsFileDate is False.
		If oParams.IsFileDate Then
			' One row per claim: grouping by columns 1 to 8 and 10 (claim id through facility,
			' plus TOTALCHARG) collapses the transaction join. SERVFROM becomes the earliest
			' transaction date, and ACTUALCOST sums UNITSDAYS times ACTCOST, giving 0 when no
			' transaction has a cost. Ordering by 3, 2, 1 sorts by last name, first name and claim
			' id. The IN list and the CLAIMS.IDINSUR test are appended only when strWhere is
			' non-blank and IdInsur is positive.
			dvCharges = Main.DM.GetData("select CLAIMS.ID as IDCLAIMS, PATIENT1.FIRSTNAME, PATIENT1.LASTNAME, PATIENT1.PAN, IFNULL(PINS.IDINSUR,0) AS PIIDINSUR, IFNULL(SINS.IDINSUR,0) AS SIIDINSUR, CLAIMS.FILEDATE,CLAIMS.IDFACILITY, min(TRANSACT.SERVFROM) as SERVFROM,CLAIMS.TOTALCHARG as TOTALCHARG, CLAIMS.ISUB04,CLAIMS.IDPRINDIAG, CLAIMS.MINUTCHARG, " & " ifnull(SUM(TRANSACT.UNITSDAYS * PROCCODE.ACTCOST),0) AS ACTUALCOST " & "" & "from TRANSACT join CLAIMS on CLAIMS.ID=TRANSACT.IDCLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID LEFT JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE where CLAIMS.IDRENDPROV=" & idProvider.ToString & " and CLAIMS.FILEDATE between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & IIf(strWhere.Trim.Length > 0, " and IdProcCode in " & strWhere, "").ToString & IIf(oParams.IdInsur > 0, " and CLAIMS.IDINSUR = " & oParams.IdInsur.ToString, "").ToString & " group by 1,2,3,4,5,6,7,8,10 " & " order by 3,2,1,9 desc ")
		Else
			' Same shape as the file-date query but tested on each transaction's SERVFROM, so a
			' claim appears if any of its transactions falls in the range, and its sums,
			' UNITSCHARG included, cover only those transactions.
			dvCharges = Main.DM.GetData("select CLAIMS.ID as IDCLAIMS, PATIENT1.FIRSTNAME, PATIENT1.LASTNAME, PATIENT1.PAN, IFNULL(PINS.IDINSUR,0) AS PIIDINSUR, IFNULL(SINS.IDINSUR,0) AS SIIDINSUR, CLAIMS.FILEDATE,CLAIMS.IDFACILITY, min(TRANSACT.SERVFROM) as SERVFROM,CLAIMS.TOTALCHARG as TOTALCHARG, CLAIMS.ISUB04, CLAIMS.IDPRINDIAG, CLAIMS.MINUTCHARG, " & "ifnull(SUM(TRANSACT.UNITSDAYS * PROCCODE.ACTCOST),0) AS ACTUALCOST, " & "ifnull(SUM(TRANSACT.UNITSCHARG),0) as UNITSCHARG " & "from TRANSACT join CLAIMS on CLAIMS.ID=TRANSACT.IDCLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID LEFT JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE where CLAIMS.IDRENDPROV=" & idProvider.ToString & " and TRANSACT.SERVFROM between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & IIf(strWhere.Trim.Length > 0, " and IdProcCode in " & strWhere, "").ToString & IIf(oParams.IdInsur > 0, " and CLAIMS.IDINSUR = " & oParams.IdInsur.ToString, "").ToString & " group by 1,2,3,4,5,6,7,8,10 " & " order by 3,2,1,9 desc ")
		End If

		' A Nothing view from GetData returns False before any table is touched.
		If dvCharges Is Nothing Then Return False

		' In all-providers mode an empty result is not a failure: the loop is skipped and the
		' method still writes the caption, a zero TOTALS row and a YTD row.
		If oParams.IsAllProviders = False AndAlso dvCharges.Table.Rows.Count = 0 Then
			Main.WaitDelete()
			MsgBox("There is no data to print for provider: " & Provider.FullName)
			Return False
		End If

		' The insurer table is read once per call, and GetName and GetCode scan it for every
		' claim.
		Dim dvInsur As DataView = Main.DM.GetData("select * from INSUR")

		Dim rowCharge As DataRow
		Dim rowData As DataRow
		Dim ClaimId As Integer
		Dim rowTotals As DataRow
		Dim rowYTD As DataRow

		Dim rowProcData As DataRowView


		' Totals start fresh for this call, so the TOTALS row and Provider.Fin reflect only the
		' claims read here.
		Dim totals As New Totals
		totals.Charged = 0
		totals.TimeUnits = 0
		totals.ModUnits = 0
		totals.TotalUnits = 0
		totals.ClaimsCount = 0
		' Rows are read from the view's underlying table in the order the query loaded them, which
		' is the order they reach DATA.
		For Each rowCharge In dvCharges.Table.Rows
			ClaimId = CInt(rowCharge("IDCLAIMS"))

			' NewRow only creates the row; it joins DATA at the Rows.Add near the end of the loop,
			' once every column has been filled.
			rowData = Tables("DATA").NewRow()

			' In file-date mode AMOUNT starts as the claim's TOTALCHARG. In service-date mode it
			' is the in-range UNITSCHARG, plus MINUTCHARG when Main.LC_AnesthesiaMinutes is set:
			' 120.00 of UNITSCHARG and 30.00 of MINUTCHARG give 150.00.
			If oParams.IsFileDate Then
				rowData("AMOUNT") = CDec(rowCharge("TOTALCHARG"))
			Else
				rowData("AMOUNT") = CDec(rowCharge("UNITSCHARG"))
				If Main.LC_AnesthesiaMinutes Then
					rowData("AMOUNT") = CDec(rowData("AMOUNT")) + CDec(rowCharge("MINUTCHARG"))
				End If
			End If

			' Dates are stored as text with a two-digit year, as every DATA column is a string
			' column.
			rowData("FILEDATE") = CDate(rowCharge("FILEDATE")).ToString("MM/dd/yy")
			rowData("IDCLAIMS") = rowCharge("IDCLAIMS")
			rowData("PAN") = rowCharge("PAN")
			' PATIENT reads "Last, First" with both parts trimmed.
			rowData("PATIENT") = CStr(rowCharge("LASTNAME")).Trim & ", " & CStr(rowCharge("FIRSTNAME")).Trim
			rowData("DOS") = CDate(rowCharge("SERVFROM")).ToString("MM/dd/yy")
			' TIMEUNITS comes from a separate lookup of the claim's MININUNITS field; the
			' non-procedure branch below replaces it with 0.
			rowData("TIMEUNITS") = Main.DM.Claims.GetFieldDecById(ClaimId, "MININUNITS")
			' SERVPL starts empty so that the transaction loops can fill it from the first
			' transaction they read.
			rowData("SERVPL") = ""
			rowData("FACILITY") = Main.DM.Facility.GetCodeById(CInt(rowCharge("IDFACILITY")))

			' provider or insur info ===
			If TypeOf rowCharge("PIIDINSUR") Is System.DBNull Then rowCharge("PIIDINSUR") = 0
			' A zero primary insurer id, which the query's IFNULL yields when the claim has no
			' matching INSURDETAILS row, labels payer and code as "Patient". Otherwise both come
			' from the INSUR row with that id, or are empty strings when no row matches.
			If CInt(rowCharge("PIIDINSUR")) > 0 Then
				rowData("PAYER") = GetName(dvInsur, CInt(rowCharge("PIIDINSUR")))
				rowData("PRICODE") = GetCode(dvInsur, CInt(rowCharge("PIIDINSUR")))
			Else
				rowData("PAYER") = "Patient"
				rowData("PRICODE") = "Patient"
			End If


			' Procedures mode computes units and per-procedure sums; the other mode builds
			' procedure and diagnosis text. Each DATA row gets only one of these two sets of
			' columns filled.
			If oParams.IsProcedures Then
				' Transactions of this claim that have a PROCCODE row and a selected procedure id.
				' In service-date mode they must also fall in the report range; in file-date mode
				' every matching transaction of the claim is read.
				Dim dvProcData As DataView = Main.DM.GetData("SELECT UNITSDAYS, UNITSCHARG, TRANSACT.IDMODIF1, TRANSACT.IDMODIF2, TRANSACT.IDMODIF3, IDMODIF4, TRANSACT.IDPROCCODE, " & "PROCCODE.UNIT AS PROCUNITS,IDSERVPL,PROCCODE.ISCANCELVS, (TRANSACT.UNITSCHARG) AS AMOUNT " & "FROM TRANSACT,PROCCODE WHERE TRANSACT.IDCLAIMS= " & ClaimId.ToString & " AND PROCCODE.ID=TRANSACT.IDPROCCODE " & CStr(IIf(oParams.IsFileDate, "", " AND TRANSACT.SERVFROM between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo))) & CStr(IIf(strWhere.Equals(""), "", " AND PROCCODE.ID in " & strWhere)))

				rowData("MODUNITS") = 0
				' TOTALUNITS starts at the claim's time units and grows by each transaction's
				' modifier adjustments and UNITSDAYS. Take TIMEUNITS 4, one transaction with
				' adjustments totalling 1.5 and UNITSDAYS 2, and another with no adjustment and
				' UNITSDAYS 3: MODUNITS ends at 1.5 and TOTALUNITS at 10.5.
				rowData("TOTALUNITS") = rowData("TIMEUNITS")

				' Only the first transaction's place of service is kept, because SERVPL is set
				' only while it is still blank.
				For Each rowProcData In dvProcData
					'set Service Place == first proc codes place
					If CStr(rowData("SERVPL")).Trim = "" Then rowData("SERVPL") = Main.DM.ServPl.GetCodeById(CInt(rowProcData("IDSERVPL")))

					' All four modifier slots go through Main.DM.Modifier.GetUnitAdjById, whatever
					' their id, and each result is added. The columns hold strings, so the running
					' value is converted back with CDec at every step.
					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF1")))
					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF2")))
					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF3")))
					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF4")))

					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF1")))
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF2")))
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF3")))
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF4")))
					' UNITSDAYS is added to TOTALUNITS but not to MODUNITS.
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + CDec(rowProcData("UNITSDAYS"))

					Dim ProcCodeId As Integer = CInt(rowProcData("IDPROCCODE"))
					' Procedure ids below Main.C_ID_FIRST are not matched against the selected
					' procedures.
					If ProcCodeId >= Main.C_ID_FIRST Then

						Dim q As Integer
						' The loop has no early exit: if the same id appears twice in Procedures,
						' both entries collect this transaction's units and dollars.
						For q = 0 To oParams.Procedures.Count - 1
							If ProcCodeId = oParams.Procedures(q).Id Then
								oParams.Procedures(q).IsUsed = True
								' co-signers - summarize data from co-signers - there'll be 2 rows in DS.PROCCODE, one of them IsUsed, another will be IsUsedSum
								oParams.Procedures(q).IsUsedSum = True

								' Units and Dollars hold this call's figures, reset at the top of
								' the method, while SumUnits and SumDollars keep adding across
								' calls.
								oParams.Procedures(q).Units += CDec(rowProcData("UNITSDAYS"))
								oParams.Procedures(q).Dollars += CDec(rowProcData("UNITSCHARG"))

								oParams.Procedures(q).SumUnits += CDec(rowProcData("UNITSDAYS"))
								oParams.Procedures(q).SumDollars += CDec(rowProcData("UNITSCHARG"))
							End If
						Next q

					End If
				Next

				' Claim-level units reach the call totals only in this branch.
				totals.TimeUnits += CDec(rowData("TIMEUNITS"))
				totals.ModUnits += CDec(rowData("MODUNITS"))
				totals.TotalUnits += CDec(rowData("TOTALUNITS"))

				' The per-claim view is disposed as soon as its rows have been read.
				dvProcData.Dispose()
				dvProcData = Nothing
			Else
				' Units are zeroed in this mode, replacing the MININUNITS value read above.
				rowData("TIMEUNITS") = 0
				rowData("MODUNITS") = 0
				rowData("TOTALUNITS") = 0


				' The LEFT JOINs keep transactions that have no procedure, UB code or revenue
				' code, with empty strings in their place. Unlike the procedures query, this one
				' applies no procedure filter, so every transaction of the claim is listed,
				' limited to the range only in service-date mode.
				Dim dvDiagnosProcCodeData As DataView = Main.DM.GetData("SELECT " & vbTab & "IDPROCCODE, " & vbTab & "IDDIAGNOS, " & vbTab & "IDDIAGNOS2, " & vbTab & "IDDIAGNOS3, " & vbTab & "IDDIAGNOS4, " & vbTab & "ifnull(P.CODE,'') as PCODE, " & vbTab & "IDSERVPL, " & vbTab & "ifnull(P.ISCANCELVS, 0) as ISCANCELVS, " & vbTab & "TRANSACT.IDMODIF1, " & vbTab & "TRANSACT.IDMODIF2, " & vbTab & "TRANSACT.IDMODIF3, " & vbTab & "TRANSACT.IDMODIF4, " & vbTab & "(TRANSACT.UNITSCHARG)AS AMOUNT, " & vbTab & "ifnull(UBCODES.CODE,'') AS HPPSCODE, " & vbTab & "ifnull(UBREVS.CODE,'') AS REVCODE " & "FROM " & vbTab & "TRANSACT LEFT JOIN PROCCODE P ON TRANSACT.IDPROCCODE = P.ID " & "LEFT JOIN UBCODES ON UBCODES.ID = TRANSACT.IDUBCODE " & "LEFT JOIN UBREVS ON UBREVS.ID = TRANSACT.IDUBREV " & "WHERE " & vbTab & "TRANSACT.IDCLAIMS = " & ClaimId.ToString & " " & CStr(IIf(oParams.IsFileDate, "", " AND TRANSACT.SERVFROM between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo))))
				rowData("DIAGS") = ""
				rowData("PROCS") = ""

				' Transactions are read in the order the query returns them, and that order
				' decides the order of entries in PROCS and DIAGS.
				For Each rowProcData In dvDiagnosProcCodeData
					'set Service Place == first proc codes place
					If CStr(rowData("SERVPL")).Trim = "" Then rowData("SERVPL") = Main.DM.ServPl.GetCodeById(CInt(rowProcData("IDSERVPL")))

					'set procedures
					If Not IsDBNull(rowCharge("ISUB04")) AndAlso CBool(rowCharge("ISUB04")) Then
						' For a UB04 claim PROCS is filled only from the first transaction, as "(
						' revenue code, HPPS code )" with "n/a" for a blank part: revenue code R1
						' and no HPPS code give "( R1, n/a )". Later transactions add nothing
						' except a canceled-visit mark.
						If CStr(rowData("PROCS")).Trim = "" Then
							' HPPS/Anesthesia codes
							If rowProcData("REVCODE").ToString.Trim.Length > 0 Then
								rowData("PROCS") = rowProcData("REVCODE").ToString.Trim
							Else
								rowData("PROCS") = "n/a"
							End If

							If rowProcData("HPPSCODE").ToString.Trim.Length > 0 Then
								rowData("PROCS") = rowData("PROCS").ToString & ", " & rowProcData("HPPSCODE").ToString.Trim
							Else
								rowData("PROCS") = rowData("PROCS").ToString & ", n/a"
							End If

							rowData("PROCS") = "( " & rowData("PROCS").ToString & " )"
						End If
					Else
						' Other claims list every transaction as its code, followed by "-" and the
						' code of each modifier slot with a positive id, with entries separated by
						' ", ". Code P1 with one modifier M1, then code P2, give "P1-M1, P2".
						If CStr(rowData("PROCS")) = "" Then
							rowData("PROCS") = CStr(rowProcData("PCODE")).Trim &
										   IIf(CInt(rowProcData("IDMODIF1")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF1"))), "").ToString.Trim &
										   IIf(CInt(rowProcData("IDMODIF2")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF2"))), "").ToString.Trim &
										   IIf(CInt(rowProcData("IDMODIF3")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF3"))), "").ToString.Trim &
										   IIf(CInt(rowProcData("IDMODIF4")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF4"))), "").ToString.Trim
						Else
							rowData("PROCS") = CStr(rowData("PROCS")) & ", " &
										   CStr(rowProcData("PCODE")).Trim &
										   IIf(CInt(rowProcData("IDMODIF1")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF1"))), "").ToString.Trim &
										   IIf(CInt(rowProcData("IDMODIF2")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF2"))), "").ToString.Trim &
										   IIf(CInt(rowProcData("IDMODIF3")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF3"))), "").ToString.Trim &
										   IIf(CInt(rowProcData("IDMODIF4")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF4"))), "").ToString.Trim
						End If
					End If

					' A canceled-visit procedure appends " Canceled Visit" after the text built so
					' far, once for each such transaction.
					If CBool(rowProcData("ISCANCELVS")) Then rowData("PROCS") = CStr(rowData("PROCS")) & " Canceled Visit"


					'set diaognos
					If Not IsDBNull(rowCharge("ISUB04")) AndAlso CBool(rowCharge("ISUB04")) Then
						' UB04 claims show the claim's principal diagnosis, written again on each
						' transaction with the same value, or "n/a" when its code is blank.
						rowData("DIAGS") = Main.DM.Diagnos.GetCodeById(CInt(rowCharge("IDPRINDIAG")))
						If rowData("DIAGS").ToString.Trim.Length = 0 Then rowData("DIAGS") = "n/a"
					Else
						' Other claims gather up to four diagnosis codes per transaction into a
						' comma list, ignoring ids of 0 or less. A code is skipped when IndexOf
						' finds it anywhere in the text, so a code contained in one already listed
						' is skipped too: with AB12 listed, AB1 is not added.
						If CInt(rowProcData("IDDIAGNOS")) > 0 Then
							Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS"))).Trim
							If rowData("DIAGS").ToString.Trim.Length = 0 Then
								rowData("DIAGS") = tmpDiagnos
							ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
								rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos
							End If
						End If

						If CInt(rowProcData("IDDIAGNOS2")) > 0 Then
							Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS2"))).Trim
							If rowData("DIAGS").ToString.Trim.Length = 0 Then
								rowData("DIAGS") = tmpDiagnos
							ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
								rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos

							End If
						End If

						If CInt(rowProcData("IDDIAGNOS3")) > 0 Then
							Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS3"))).Trim
							If rowData("DIAGS").ToString.Trim.Length = 0 Then
								rowData("DIAGS") = tmpDiagnos
							ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
								rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos

							End If
						End If

						If CInt(rowProcData("IDDIAGNOS4")) > 0 Then
							Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS4"))).Trim
							If rowData("DIAGS").ToString.Trim.Length = 0 Then
								rowData("DIAGS") = tmpDiagnos
							ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
								rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos

							End If
						End If
					End If
				Next

			End If


			' In file-date mode without procedures, AMOUNT is set to TOTALCHARG again, the value
			' it already got at the top of the loop.
			If oParams.IsFileDate AndAlso oParams.IsProcedures = False Then
				rowData("AMOUNT") = rowCharge("TOTALCHARG")
			End If

			' format fields
			rowData("AMOUNT") = CDec(rowData("AMOUNT")).ToString("#0.00")
			rowData("COST") = CDec(rowCharge("ACTUALCOST")).ToString("#0.00")

			' Every row this class writes carries ID 1, in DATA, CAPTION, TOTALS and YTD alike.
			rowData("ID") = 1

			Tables("DATA").Rows.Add(rowData)

			' Totals are summed from the rounded text, so they equal the sum of the values shown
			' in the rows.
			totals.Charged += CDec(rowData("AMOUNT"))
			totals.ActualCost += CDec(rowData("COST"))
			totals.ClaimsCount += 1
		Next


		' CAPTION holds the single row added in CreateTables; each loader overwrites its fields,
		' so the last call decides the caption.
		Tables("CAPTION").Rows(0)("COMPANY") = Main.SI.Company
		Tables("CAPTION").Rows(0)("TITLE") = "Charges"

		' The range prints with a four-digit year, unlike the two-digit dates in DATA.
		Tables("CAPTION").Rows(0)("SUBTITLE1") = oParams.ReportFrom.ToString("MM/dd/yyyy") & " - " & oParams.ReportTo.ToString("MM/dd/yyyy")

		' The empty-id constant stands for all providers. Otherwise the caption is the provider's
		' name built from its parts, with the middle name only when it is non-empty.
		If idProvider = Main.C_ID_EMPTY Then
			Tables("CAPTION").Rows(0)("SUBTITLE2") = "All Providers"
		Else
			If Provider.MiddleName.Length > 0 Then
				Tables("CAPTION").Rows(0)("SUBTITLE2") = Provider.FirstName & " " & Provider.MiddleName & " " & Provider.LastName & " " & Provider.Title
			Else
				Tables("CAPTION").Rows(0)("SUBTITLE2") = Provider.FirstName & " " & Provider.LastName & " " & Provider.Title
			End If
		End If

		Tables("CAPTION").Rows(0)("ID") = 1


		' One TOTALS row is appended per call, so repeated calls on one instance leave one totals
		' row each.
		rowTotals = Tables("TOTALS").NewRow
		rowTotals("AMOUNT") = totals.Charged
		rowTotals("COST") = totals.ActualCost
		rowTotals("TIMEUNITS") = totals.TimeUnits
		rowTotals("MODUNITS") = totals.ModUnits
		rowTotals("TOTALUNITS") = totals.TotalUnits
		rowTotals("CLAIMSCOUNT") = totals.ClaimsCount
		rowTotals("ID") = 1

		' The same figures go to Provider.Fin for the caller; Provider.FinYTD keeps the fresh
		' object made above.
		Provider.Fin.TotalCharge = totals.Charged
		Provider.Fin.TotalActualCost = totals.ActualCost
		Provider.Fin.TimeUnits = totals.TimeUnits
		Provider.Fin.ModUnits = totals.ModUnits
		Provider.Fin.TotalUnits = totals.TotalUnits
		Provider.Fin.ClaimsCount = totals.ClaimsCount

		Tables("TOTALS").Rows.Add(rowTotals)


		' The YTD row gets only ID; AMOUNT, COST, CLAIMSCOUNT and ISYTD are left unset.
		rowYTD = Tables("YTD").NewRow
		rowYTD("ID") = 1
		Tables("YTD").Rows.Add(rowYTD)

		' True means the tables were written, even when no claim matched in all-providers mode.
		Return True
	End Function
	''' <summary>
	''' Fills the report for claims where OtherProvider is the referring, ordering or supervising
	''' provider, as oParams.OtherProvidersType selects. It follows LoadDataProviders but returns
	''' False without a message on an empty result, and it has no UB04 layout because its claim
	''' query lacks ISUB04. AMOUNT is set at the end without two-decimal formatting, the DATA COST
	''' column is not written, and the call totals read TOTALCHARG and ACTUALCOST straight from each
	''' claim row.
	''' </summary>
	Public Function LoadDataOtherProviders(ByRef oParams As RptCharges.RptParams, ByVal OtherProvider As arProviders.drProvider) As Boolean

		Dim idOtherProvider As Integer = OtherProvider.Id

		Dim strWhere As String = ""
		' Same IN-list build as in LoadDataProviders, with the same reset of Units, Dollars and
		' IsUsed for this call.
		If oParams.IsProcedures Then
			strWhere = "("
			Dim col As Integer
			For col = 0 To oParams.Procedures.Count - 1
				'set counter for procedures
				oParams.Procedures(col).Units = 0
				oParams.Procedures(col).Dollars = 0
				oParams.Procedures(col).IsUsed = False

				If col = oParams.Procedures.Count - 1 Then
					strWhere &= oParams.Procedures(col).Id.ToString
				Else
					strWhere &= oParams.Procedures(col).Id.ToString & ","
				End If
			Next

			strWhere &= ")"
		End If

		' Fin and FinYTD are replaced before any early return, so even a call that returns False
		' leaves fresh objects.
		OtherProvider.Fin = New drFin
		OtherProvider.FinYTD = New drFin

		Dim strProvider As String = ""

		Dim dvCharges As DataView
		' Picks the claim column to test. For id 7 and a type other than the three named, the text
		' is "(CLAIMS.IDREFPROV =7 OR CLAIMS.IDORDPROV =7 OR CLAIMS.IDSVPROV =7)", and the
		' grouping still yields one row per claim when the provider fills several roles.
		If oParams.OtherProvidersType = Reports.OtherProvidersType.Referring Then
			strProvider = "CLAIMS.IDREFPROV =" & idOtherProvider.ToString
		ElseIf oParams.OtherProvidersType = Reports.OtherProvidersType.Ordering Then
			strProvider = "CLAIMS.IDORDPROV =" & idOtherProvider.ToString
		ElseIf oParams.OtherProvidersType = Reports.OtherProvidersType.Supervising Then
			strProvider = "CLAIMS.IDSVPROV =" & idOtherProvider.ToString
		Else
			strProvider = "(CLAIMS.IDREFPROV =" & idOtherProvider.ToString & " OR CLAIMS.IDORDPROV =" & idOtherProvider.ToString & " OR CLAIMS.IDSVPROV =" & idOtherProvider.ToString & ")"
		End If

		' The same two query shapes as in LoadDataProviders, with strProvider in place of the
		' rendering-provider test and without ISUB04 and IDPRINDIAG. Group-by column 10 is still
		' TOTALCHARG and order-by column 9 is still SERVFROM.
		If oParams.IsFileDate Then
			' ******* begin Query bydate
			dvCharges = Main.DM.GetData("select CLAIMS.ID as IDCLAIMS, PATIENT1.FIRSTNAME, PATIENT1.LASTNAME, PATIENT1.PAN, IFNULL(PINS.IDINSUR,0) AS PIIDINSUR, IFNULL(SINS.IDINSUR,0) AS SIIDINSUR, CLAIMS.FILEDATE,CLAIMS.IDFACILITY, min(TRANSACT.SERVFROM) as SERVFROM,CLAIMS.TOTALCHARG as TOTALCHARG, CLAIMS.MINUTCHARG, " & "ifnull(SUM(TRANSACT.UNITSDAYS * PROCCODE.ACTCOST),0) AS ACTUALCOST " & "from TRANSACT join CLAIMS on CLAIMS.ID=TRANSACT.IDCLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID LEFT JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE where " & strProvider & " and CLAIMS.FILEDATE between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & IIf(strWhere.Trim.Length > 0, " and IdProcCode in " & strWhere, "").ToString & IIf(oParams.IdInsur > 0, " and CLAIMS.IDINSUR = " & oParams.IdInsur.ToString, "").ToString & " group by 1,2,3,4,5,6,7,8,10 " & " order by 3,2,1,9 desc ")
			' ******* end Query bydate
		Else
			' ******* begin Query byservpart
			dvCharges = Main.DM.GetData("select CLAIMS.ID as IDCLAIMS, PATIENT1.FIRSTNAME, PATIENT1.LASTNAME, PATIENT1.PAN, IFNULL(PINS.IDINSUR,0) AS PIIDINSUR, IFNULL(SINS.IDINSUR,0) AS SIIDINSUR, CLAIMS.FILEDATE,CLAIMS.IDFACILITY, min(TRANSACT.SERVFROM) as SERVFROM,CLAIMS.TOTALCHARG as TOTALCHARG, CLAIMS.MINUTCHARG, " & "ifnull(SUM(TRANSACT.UNITSDAYS * PROCCODE.ACTCOST),0) AS ACTUALCOST, " & "ifnull(SUM(TRANSACT.UNITSCHARG),0) as UNITSCHARG " & "from TRANSACT join CLAIMS on CLAIMS.ID=TRANSACT.IDCLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID LEFT JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE where " & strProvider & " and TRANSACT.SERVFROM between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & IIf(strWhere.Trim.Length > 0, " and IdProcCode in " & strWhere, "").ToString & IIf(oParams.IdInsur > 0, " and CLAIMS.IDINSUR = " & oParams.IdInsur.ToString, "").ToString & " group by 1,2,3,4,5,6,7,8,10 " & " order by 3,2,1,9 desc ")
			' ******* end Query byservpart
		End If

		' A Nothing view from GetData returns False before any table is touched.
		If dvCharges Is Nothing Then Return False

		' Outside all-providers mode an empty result calls Main.WaitDelete and returns False with
		' no message.
		If oParams.IsAllProviders = False AndAlso dvCharges.Table.Rows.Count = 0 Then
			Main.WaitDelete()
			Return False
		End If

		Dim dvInsur As DataView = Main.DM.GetData("select * from INSUR")

		Dim rowCharge As DataRow
		Dim rowData As DataRow
		Dim ClaimId As Integer
		Dim rowTotals As DataRow
		Dim rowYTD As DataRow

		Dim rowProcData As DataRowView


		' Totals start fresh for this call.
		Dim totals As New Totals
		totals.Charged = 0
		totals.ActualCost = 0
		totals.TimeUnits = 0
		totals.ModUnits = 0
		totals.TotalUnits = 0
		totals.ClaimsCount = 0
		' Each claim row becomes exactly one DATA row.
		For Each rowCharge In dvCharges.Table.Rows
			ClaimId = CInt(rowCharge("IDCLAIMS"))

			rowData = Tables("DATA").NewRow()

			' AMOUNT starts as "0" and is replaced after the branch below, except in file-date
			' mode with procedures, where it stays "0".
			rowData("AMOUNT") = "0"
			rowData("FILEDATE") = CDate(rowCharge("FILEDATE")).ToString("MM/dd/yy")
			rowData("IDCLAIMS") = rowCharge("IDCLAIMS")
			rowData("PAN") = rowCharge("PAN")
			rowData("PATIENT") = CStr(rowCharge("LASTNAME")).Trim & ", " & CStr(rowCharge("FIRSTNAME")).Trim
			rowData("DOS") = CDate(rowCharge("SERVFROM")).ToString("MM/dd/yy")
			rowData("TIMEUNITS") = Main.DM.Claims.GetFieldDecById(ClaimId, "MININUNITS")
			rowData("SERVPL") = ""
			rowData("FACILITY") = Main.DM.Facility.GetCodeById(CInt(rowCharge("IDFACILITY")))

			' provider or insur info ===
			If TypeOf rowCharge("PIIDINSUR") Is System.DBNull Then rowCharge("PIIDINSUR") = 0
			' A zero primary insurer id labels payer and code as "Patient"; a positive one looks
			' both up in INSUR, giving empty strings if no row matches.
			If CInt(rowCharge("PIIDINSUR")) > 0 Then
				rowData("PAYER") = GetName(dvInsur, CInt(rowCharge("PIIDINSUR")))
				rowData("PRICODE") = GetCode(dvInsur, CInt(rowCharge("PIIDINSUR")))
			Else
				rowData("PAYER") = "Patient"
				rowData("PRICODE") = "Patient"
			End If


			If oParams.IsProcedures Then
				' Procedure rows for the claim, filtered by range in service-date mode and by the
				' selected procedure ids, as in LoadDataProviders.
				Dim dvProcData As DataView = Main.DM.GetData("select UNITSDAYS, UNITSCHARG, TRANSACT.IDMODIF1, TRANSACT.IDMODIF2, TRANSACT.IDMODIF3, IDMODIF4, TRANSACT.IDPROCCODE, " & "PROCCODE.UNIT as PROCUNITS,IDSERVPL,PROCCODE.ISCANCELVS, TRANSACT.IDMODIF1, TRANSACT.IDMODIF2, TRANSACT.IDMODIF3, TRANSACT.IDMODIF4, ( TRANSACT.UNITSCHARG) AS AMOUNT " & "from TRANSACT,PROCCODE where TRANSACT.IDCLAIMS=" & ClaimId.ToString & " and PROCCODE.ID=TRANSACT.IDPROCCODE " & CStr(IIf(oParams.IsFileDate, "", " AND TRANSACT.SERVFROM between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo))) & CStr(IIf(strWhere.Trim.Equals(""), "", " AND PROCCODE.ID in " & strWhere)))

				rowData("MODUNITS") = 0
				' TOTALUNITS is TIMEUNITS plus the modifier adjustments and UNITSDAYS of every
				' transaction read, as in LoadDataProviders.
				rowData("TOTALUNITS") = rowData("TIMEUNITS")

				' The first transaction's place of service fills SERVPL; later ones are ignored
				' once it is set.
				For Each rowProcData In dvProcData
					'set Service Place == first proc codes place
					If CStr(rowData("SERVPL")).Trim = "" Then rowData("SERVPL") = Main.DM.ServPl.GetCodeById(CInt(rowProcData("IDSERVPL")))

					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF1")))
					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF2")))
					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF3")))
					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF4")))

					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF1")))
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF2")))
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF3")))
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF4")))
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + CDec(rowProcData("UNITSDAYS"))

					' Every Procedures entry with a matching id, ids below Main.C_ID_FIRST
					' excepted, collects this transaction's UNITSDAYS and UNITSCHARG.
					Dim ProcCodeId As Integer = CInt(rowProcData("IDPROCCODE"))
					If ProcCodeId >= Main.C_ID_FIRST Then

						Dim q As Integer
						For q = 0 To oParams.Procedures.Count - 1
							If ProcCodeId = oParams.Procedures(q).Id Then
								oParams.Procedures(q).IsUsed = True
								' co-signers - summarize data from co-signers - there'll be 2 rows in DS.PROCCODE, one of them IsUsed, another will be IsUsedSum
								oParams.Procedures(q).IsUsedSum = True

								oParams.Procedures(q).Units += CDec(rowProcData("UNITSDAYS"))
								oParams.Procedures(q).Dollars += CDec(rowProcData("UNITSCHARG"))

								oParams.Procedures(q).SumUnits += CDec(rowProcData("UNITSDAYS"))
								oParams.Procedures(q).SumDollars += CDec(rowProcData("UNITSCHARG"))
							End If
						Next q

					End If
				Next

				' Unit totals grow only in procedures mode.
				totals.TimeUnits += CDec(rowData("TIMEUNITS"))
				totals.ModUnits += CDec(rowData("MODUNITS"))
				totals.TotalUnits += CDec(rowData("TOTALUNITS"))

				dvProcData.Dispose()
				dvProcData = Nothing
			Else
				' The non-procedure mode zeroes all three unit columns, replacing the MININUNITS
				' value.
				rowData("TIMEUNITS") = 0
				rowData("MODUNITS") = 0
				rowData("TOTALUNITS") = 0


				' Unlike the rendering-provider version this is an inner join on PROCCODE with no
				' UB code columns, so transactions without a procedure row are left out and every
				' claim uses the code-and-modifier layout.
				Dim dvDiagnosProcCodeData As DataView = Main.DM.GetData("select IDPROCCODE,IDDIAGNOS,IDDIAGNOS2,IDDIAGNOS3,IDDIAGNOS4,PROCCODE.CODE,IDSERVPL,PROCCODE.ISCANCELVS, TRANSACT.IDMODIF1, TRANSACT.IDMODIF2, TRANSACT.IDMODIF3, TRANSACT.IDMODIF4, ( TRANSACT.UNITSCHARG) AS AMOUNT " & "from TRANSACT,PROCCODE where TRANSACT.IDCLAIMS=" & ClaimId.ToString & " and PROCCODE.ID=TRANSACT.IDPROCCODE" & CStr(IIf(oParams.IsFileDate, "", " AND TRANSACT.SERVFROM between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo))))
				rowData("DIAGS") = ""
				rowData("PROCS") = ""

				' Codes and diagnoses accumulate in the order the transactions come back.
				For Each rowProcData In dvDiagnosProcCodeData
					'set Service Place == first proc codes place
					If CStr(rowData("SERVPL")).Trim = "" Then rowData("SERVPL") = Main.DM.ServPl.GetCodeById(CInt(rowProcData("IDSERVPL")))

					'set procedures
					If CStr(rowData("PROCS")) = "" Then
						' Each entry is the procedure code, then "-" and the code of each modifier
						' slot with a positive id; entries are joined by ", ".
						rowData("PROCS") = CStr(rowProcData("CODE")).Trim &
					   IIf(CInt(rowProcData("IDMODIF1")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF1"))), "").ToString.Trim &
					   IIf(CInt(rowProcData("IDMODIF2")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF2"))), "").ToString.Trim &
					   IIf(CInt(rowProcData("IDMODIF3")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF3"))), "").ToString.Trim &
					   IIf(CInt(rowProcData("IDMODIF4")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF4"))), "").ToString.Trim
					Else
						rowData("PROCS") = CStr(rowData("PROCS")) & ", " &
					   CStr(rowProcData("CODE")).Trim &
					   IIf(CInt(rowProcData("IDMODIF1")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF1"))), "").ToString.Trim &
					   IIf(CInt(rowProcData("IDMODIF2")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF2"))), "").ToString.Trim &
					   IIf(CInt(rowProcData("IDMODIF3")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF3"))), "").ToString.Trim &
					   IIf(CInt(rowProcData("IDMODIF4")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF4"))), "").ToString.Trim
					End If
					' Each canceled-visit transaction appends " Canceled Visit" after the text
					' built so far.
					If CBool(rowProcData("ISCANCELVS")) Then rowData("PROCS") = CStr(rowData("PROCS")) & " Canceled Visit"

					'set diaognos
					If CInt(rowProcData("IDDIAGNOS")) > 0 Then
						Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS"))).Trim
						If rowData("DIAGS").ToString.Trim.Length = 0 Then
							rowData("DIAGS") = tmpDiagnos
						ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
							rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos
						End If
					End If

					If CInt(rowProcData("IDDIAGNOS2")) > 0 Then
						Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS2"))).Trim
						If rowData("DIAGS").ToString.Trim.Length = 0 Then
							rowData("DIAGS") = tmpDiagnos
						ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
							rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos

						End If
					End If

					If CInt(rowProcData("IDDIAGNOS3")) > 0 Then
						Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS3"))).Trim
						If rowData("DIAGS").ToString.Trim.Length = 0 Then
							rowData("DIAGS") = tmpDiagnos
						ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
							rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos

						End If
					End If

					If CInt(rowProcData("IDDIAGNOS4")) > 0 Then
						Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS4"))).Trim
						If rowData("DIAGS").ToString.Trim.Length = 0 Then
							rowData("DIAGS") = tmpDiagnos
						ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
							rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos

						End If
					End If
				Next

			End If


			' File-date mode without procedures shows the claim's TOTALCHARG.
			If oParams.IsFileDate AndAlso oParams.IsProcedures = False Then
				rowData("AMOUNT") = rowCharge("TOTALCHARG")
			End If

			' Service-date mode shows UNITSCHARG, the charges of the in-range transactions, with
			' no MINUTCHARG added and no two-decimal format applied.
			If oParams.IsFileDate = False Then

				rowData("AMOUNT") = rowCharge("UNITSCHARG")
			End If

			' ID 1, as on every row this class writes.
			rowData("ID") = 1

			Tables("DATA").Rows.Add(rowData)

			' Totals use TOTALCHARG and ACTUALCOST from the claim row in both date modes, so in
			' service-date mode TotalCharge can differ from the sum of the AMOUNT column.
			totals.Charged += CDec(rowCharge("TOTALCHARG"))
			totals.ActualCost += CDec(rowCharge("ACTUALCOST"))
			totals.ClaimsCount += 1
		Next


		' The single CAPTION row is overwritten, as in the other loaders.
		Tables("CAPTION").Rows(0)("COMPANY") = Main.SI.Company
		Tables("CAPTION").Rows(0)("TITLE") = "Charges"

		Tables("CAPTION").Rows(0)("SUBTITLE1") = oParams.ReportFrom.ToString("MM/dd/yyyy") & " - " & oParams.ReportTo.ToString("MM/dd/yyyy")

		' "All Providers" for the empty id, otherwise the other provider's name with the middle
		' name only when present.
		If idOtherProvider = Main.C_ID_EMPTY Then
			Tables("CAPTION").Rows(0)("SUBTITLE2") = "All Providers"
		Else
			If OtherProvider.MiddleName.Length > 0 Then
				Tables("CAPTION").Rows(0)("SUBTITLE2") = OtherProvider.FirstName & " " & OtherProvider.MiddleName & " " & OtherProvider.LastName & " " & OtherProvider.Title
			Else
				Tables("CAPTION").Rows(0)("SUBTITLE2") = OtherProvider.FirstName & " " & OtherProvider.LastName & " " & OtherProvider.Title
			End If
		End If

		Tables("CAPTION").Rows(0)("ID") = 1


		' A TOTALS row and a YTD row are appended as in the other loaders, and the totals are
		' copied to OtherProvider.Fin.
		rowTotals = Tables("TOTALS").NewRow
		rowTotals("AMOUNT") = totals.Charged
		rowTotals("COST") = totals.ActualCost
		rowTotals("TIMEUNITS") = totals.TimeUnits
		rowTotals("MODUNITS") = totals.ModUnits
		rowTotals("TOTALUNITS") = totals.TotalUnits
		rowTotals("CLAIMSCOUNT") = totals.ClaimsCount
		rowTotals("ID") = 1

		OtherProvider.Fin.TotalCharge = totals.Charged
		OtherProvider.Fin.TotalActualCost = totals.ActualCost
		OtherProvider.Fin.TimeUnits = totals.TimeUnits
		OtherProvider.Fin.ModUnits = totals.ModUnits
		OtherProvider.Fin.TotalUnits = totals.TotalUnits
		OtherProvider.Fin.ClaimsCount = totals.ClaimsCount

		Tables("TOTALS").Rows.Add(rowTotals)


		rowYTD = Tables("YTD").NewRow
		rowYTD("ID") = 1
		Tables("YTD").Rows.Add(rowYTD)

		Return True
	End Function
	''' <summary>
	''' Fills the report for claims of patients whose PATIENT2.IDPATGROUP equals Group.Id, following
	''' LoadDataProviders step by step, including the UB04 layout and the AMOUNT rules. It differs
	''' in the empty-result message, which names the group, and in the caption, which reads "All
	''' Patient Groups" or the group's FullName.
	''' </summary>
	Public Function LoadDataPatGroups(ByRef oParams As RptCharges.RptParams, ByVal Group As arPatGroups.drPatGroup) As Boolean
		Dim group_id As Integer = Group.Id

		Dim strWhere As String = ""
		' Same IN-list build and per-call reset of Units, Dollars and IsUsed as in the other
		' loaders.
		If oParams.IsProcedures Then
			strWhere = "("
			Dim col As Integer
			For col = 0 To oParams.Procedures.Count - 1
				'set counter for procedures
				oParams.Procedures(col).Units = 0
				oParams.Procedures(col).Dollars = 0
				oParams.Procedures(col).IsUsed = False

				If col = oParams.Procedures.Count - 1 Then
					strWhere &= oParams.Procedures(col).Id.ToString
				Else
					strWhere &= oParams.Procedures(col).Id.ToString & ","
				End If
			Next

			strWhere &= ")"
		End If

		' Fin and FinYTD are replaced before any early return.
		Group.Fin = New drFin
		Group.FinYTD = New drFin

		Dim dvCharges As DataView
		' The group test reads PATIENT2, already joined on the claim's patient, so a claim belongs
		' to the group its patient is in at query time.
		If oParams.IsFileDate Then
			dvCharges = Main.DM.GetData("select CLAIMS.ID as IDCLAIMS, PATIENT1.FIRSTNAME, PATIENT1.LASTNAME, PATIENT1.PAN, IFNULL(PINS.IDINSUR,0) AS PIIDINSUR, IFNULL(SINS.IDINSUR,0) AS SIIDINSUR, CLAIMS.FILEDATE,CLAIMS.IDFACILITY, min(TRANSACT.SERVFROM) as SERVFROM,CLAIMS.TOTALCHARG as TOTALCHARG, CLAIMS.ISUB04,CLAIMS.IDPRINDIAG, CLAIMS.MINUTCHARG, " & "ifnull(SUM(TRANSACT.UNITSDAYS * PROCCODE.ACTCOST),0) AS ACTUALCOST " & "from TRANSACT join CLAIMS on CLAIMS.ID=TRANSACT.IDCLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID LEFT JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE where PATIENT2.IDPATGROUP=" & group_id.ToString & " and CLAIMS.FILEDATE between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & IIf(strWhere.Trim.Length > 0, " and IdProcCode in " & strWhere, "").ToString & IIf(oParams.IdInsur > 0, " and CLAIMS.IDINSUR = " & oParams.IdInsur.ToString, "").ToString & " group by 1,2,3,4,5,6,7,8,10" & " order by 3,2,1,9 desc ")
		Else
			dvCharges = Main.DM.GetData("select CLAIMS.ID as IDCLAIMS, PATIENT1.FIRSTNAME, PATIENT1.LASTNAME, PATIENT1.PAN, IFNULL(PINS.IDINSUR,0) AS PIIDINSUR, IFNULL(SINS.IDINSUR,0) AS SIIDINSUR, CLAIMS.FILEDATE,CLAIMS.IDFACILITY, min(TRANSACT.SERVFROM) as SERVFROM,CLAIMS.TOTALCHARG as TOTALCHARG, CLAIMS.ISUB04, CLAIMS.IDPRINDIAG, CLAIMS.MINUTCHARG, " & "ifnull(SUM(TRANSACT.UNITSDAYS * PROCCODE.ACTCOST),0) AS ACTUALCOST, " & "ifnull(SUM(TRANSACT.UNITSCHARG),0) as UNITSCHARG " & "from TRANSACT join CLAIMS on CLAIMS.ID=TRANSACT.IDCLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID LEFT JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE where PATIENT2.IDPATGROUP=" & group_id.ToString & " and TRANSACT.SERVFROM between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & IIf(strWhere.Trim.Length > 0, " and IdProcCode in " & strWhere, "").ToString & IIf(oParams.IdInsur > 0, " and CLAIMS.IDINSUR = " & oParams.IdInsur.ToString, "").ToString & " group by 1,2,3,4,5,6,7,8,10" & " order by 3,2,1,9 desc ")
		End If

		' A Nothing view from GetData returns False before any table is touched.
		If dvCharges Is Nothing Then Return False

		' Outside all-groups mode an empty result shows a message naming the group and returns
		' False.
		If oParams.IsAllPatGroups = False AndAlso dvCharges.Table.Rows.Count = 0 Then
			Main.WaitDelete()
			MsgBox("There is no data to print for Patients Group: " & Group.FullName)
			Return False
		End If

		Dim dvInsur As DataView = Main.DM.GetData("select * from INSUR")

		Dim rowCharge As DataRow
		Dim rowData As DataRow
		Dim ClaimId As Integer
		Dim rowTotals As DataRow
		Dim rowYTD As DataRow

		Dim rowProcData As DataRowView


		' Totals start fresh for this call.
		Dim totals As New Totals
		totals.Charged = 0
		totals.ActualCost = 0
		totals.TimeUnits = 0
		totals.ModUnits = 0
		totals.TotalUnits = 0
		totals.ClaimsCount = 0

		For Each rowCharge In dvCharges.Table.Rows
			ClaimId = CInt(rowCharge("IDCLAIMS"))

			rowData = Tables("DATA").NewRow()

			' In file-date mode AMOUNT starts as TOTALCHARG. In service-date mode it is
			' UNITSCHARG, plus MINUTCHARG when Main.LC_AnesthesiaMinutes is set.
			If oParams.IsFileDate Then
				rowData("AMOUNT") = CDec(rowCharge("TOTALCHARG"))
			Else
				rowData("AMOUNT") = CDec(rowCharge("UNITSCHARG"))
				If Main.LC_AnesthesiaMinutes Then
					rowData("AMOUNT") = CDec(rowData("AMOUNT")) + CDec(rowCharge("MINUTCHARG"))
				End If
			End If

			rowData("FILEDATE") = CDate(rowCharge("FILEDATE")).ToString("MM/dd/yy")
			rowData("IDCLAIMS") = rowCharge("IDCLAIMS")
			rowData("PAN") = rowCharge("PAN")
			rowData("PATIENT") = CStr(rowCharge("LASTNAME")).Trim & ", " & CStr(rowCharge("FIRSTNAME")).Trim
			rowData("DOS") = CDate(rowCharge("SERVFROM")).ToString("MM/dd/yy")
			' TIMEUNITS comes from the claim's MININUNITS field and is zeroed later in the
			' non-procedure branch.
			rowData("TIMEUNITS") = Main.DM.Claims.GetFieldDecById(ClaimId, "MININUNITS")
			rowData("SERVPL") = ""
			rowData("FACILITY") = Main.DM.Facility.GetCodeById(CInt(rowCharge("IDFACILITY")))

			' provider or insur info ===
			If TypeOf rowCharge("PIIDINSUR") Is System.DBNull Then rowCharge("PIIDINSUR") = 0
			' "Patient" is used when the primary insurer id is 0; otherwise name and code come
			' from INSUR.
			If CInt(rowCharge("PIIDINSUR")) > 0 Then
				rowData("PAYER") = GetName(dvInsur, CInt(rowCharge("PIIDINSUR")))
				rowData("PRICODE") = GetCode(dvInsur, CInt(rowCharge("PIIDINSUR")))
			Else
				rowData("PAYER") = "Patient"
				rowData("PRICODE") = "Patient"
			End If


			If oParams.IsProcedures Then
				' Procedure rows for the claim, limited by range in service-date mode and by the
				' selected ids. This select has no ISCANCELVS, which this branch does not read.
				Dim dvProcData As DataView = Main.DM.GetData("select UNITSDAYS, UNITSCHARG, TRANSACT.IDMODIF1, TRANSACT.IDMODIF2, TRANSACT.IDMODIF3, IDMODIF4, TRANSACT.IDPROCCODE, " & "PROCCODE.UNIT as PROCUNITS,IDSERVPL, ( TRANSACT.UNITSCHARG) AS AMOUNT " & " from TRANSACT,PROCCODE where TRANSACT.IDCLAIMS=" & ClaimId.ToString & " and PROCCODE.ID=TRANSACT.IDPROCCODE" & CStr(IIf(oParams.IsFileDate, "", " AND TRANSACT.SERVFROM between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo))) & CStr(IIf(strWhere.Equals(""), "", " AND PROCCODE.ID in " & strWhere)))

				rowData("MODUNITS") = 0
				' TOTALUNITS starts at the claim's time units and adds modifier adjustments and
				' UNITSDAYS per transaction.
				rowData("TOTALUNITS") = rowData("TIMEUNITS")

				' Only the first transaction's place of service fills SERVPL.
				For Each rowProcData In dvProcData
					'set Service Place == first proc codes place
					If CStr(rowData("SERVPL")).Trim = "" Then rowData("SERVPL") = Main.DM.ServPl.GetCodeById(CInt(rowProcData("IDSERVPL")))

					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF1")))
					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF2")))
					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF3")))
					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF4")))

					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF1")))
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF2")))
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF3")))
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF4")))
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + CDec(rowProcData("UNITSDAYS"))

					' Ids at or above Main.C_ID_FIRST are matched against every Procedures entry,
					' and each match collects this transaction's units and dollars.
					Dim ProcCodeId As Integer = CInt(rowProcData("IDPROCCODE"))
					If ProcCodeId >= Main.C_ID_FIRST Then

						Dim q As Integer
						For q = 0 To oParams.Procedures.Count - 1
							If ProcCodeId = oParams.Procedures(q).Id Then
								oParams.Procedures(q).IsUsed = True
								' co-signers - summarize data from co-signers - there'll be 2 rows in DS.PROCCODE, one of them IsUsed, another will be IsUsedSum
								oParams.Procedures(q).IsUsedSum = True

								oParams.Procedures(q).Units += CDec(rowProcData("UNITSDAYS"))
								oParams.Procedures(q).Dollars += CDec(rowProcData("UNITSCHARG"))

								oParams.Procedures(q).SumUnits += CDec(rowProcData("UNITSDAYS"))
								oParams.Procedures(q).SumDollars += CDec(rowProcData("UNITSCHARG"))
							End If
						Next q

					End If
				Next

				' Claim-level units are added to the totals only in procedures mode.
				totals.TimeUnits += CDec(rowData("TIMEUNITS"))
				totals.ModUnits += CDec(rowData("MODUNITS"))
				totals.TotalUnits += CDec(rowData("TOTALUNITS"))

				' The per-claim view is released once read.
				dvProcData.Dispose()
				dvProcData = Nothing
			Else
				' COST is zeroed here but is overwritten from ACTUALCOST after the branch in both
				' modes.
				rowData("TIMEUNITS") = 0
				rowData("MODUNITS") = 0
				rowData("TOTALUNITS") = 0
				rowData("COST") = 0

				' Inner join on PROCCODE with left joins on the UB code tables: transactions
				' without a procedure row are dropped, while missing UB codes come back as empty
				' strings.
				Dim dvDiagnosProcCodeData As DataView = Main.DM.GetData("select IDPROCCODE,IDDIAGNOS,IDDIAGNOS2,IDDIAGNOS3,IDDIAGNOS4,PROCCODE.CODE,IDSERVPL,PROCCODE.ISCANCELVS, TRANSACT.IDMODIF1, TRANSACT.IDMODIF2, TRANSACT.IDMODIF3, TRANSACT.IDMODIF4, ( TRANSACT.UNITSCHARG) AS AMOUNT, ifnull(UBCODES.CODE,'') AS HPPSCODE, ifnull(UBREVS.CODE,'') AS REVCODE " & " from TRANSACT join PROCCODE on PROCCODE.ID=TRANSACT.IDPROCCODE LEFT JOIN UBCODES ON UBCODES.ID = TRANSACT.IDUBCODE LEFT JOIN UBREVS ON UBREVS.ID = TRANSACT.IDUBREV where TRANSACT.IDCLAIMS=" & ClaimId.ToString & CStr(IIf(oParams.IsFileDate, "", " AND TRANSACT.SERVFROM between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo))))
				rowData("DIAGS") = ""
				rowData("PROCS") = ""

				For Each rowProcData In dvDiagnosProcCodeData
					'set Service Place == first proc codes place
					If CStr(rowData("SERVPL")).Trim = "" Then rowData("SERVPL") = Main.DM.ServPl.GetCodeById(CInt(rowProcData("IDSERVPL")))

					'set procedures
					If Not IsDBNull(rowCharge("ISUB04")) AndAlso CBool(rowCharge("ISUB04")) Then
						' UB04 claims fill PROCS only once, from the first transaction, as "(
						' revenue code, HPPS code )" with "n/a" for a blank part.
						If CStr(rowData("PROCS")).Trim = "" Then
							' HPPS/Anesthesia codes
							If rowProcData("REVCODE").ToString.Trim.Length > 0 Then
								rowData("PROCS") = rowProcData("REVCODE").ToString.Trim
							Else
								rowData("PROCS") = "n/a"
							End If

							If rowProcData("HPPSCODE").ToString.Trim.Length > 0 Then
								rowData("PROCS") = rowData("PROCS").ToString & ", " & rowProcData("HPPSCODE").ToString.Trim
							Else
								rowData("PROCS") = rowData("PROCS").ToString & ", n/a"
							End If

							rowData("PROCS") = "( " & rowData("PROCS").ToString & " )"
						End If
					Else
						' Other claims list each transaction's code with its positive-id modifier
						' codes joined by "-", entries separated by ", ".
						If CStr(rowData("PROCS")) = "" Then
							rowData("PROCS") = CStr(rowProcData("CODE")).Trim &
						   IIf(CInt(rowProcData("IDMODIF1")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF1"))), "").ToString.Trim &
						   IIf(CInt(rowProcData("IDMODIF2")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF2"))), "").ToString.Trim &
						   IIf(CInt(rowProcData("IDMODIF3")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF3"))), "").ToString.Trim &
						   IIf(CInt(rowProcData("IDMODIF4")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF4"))), "").ToString.Trim
						Else
							rowData("PROCS") = CStr(rowData("PROCS")) & ", " &
						   CStr(rowProcData("CODE")).Trim &
						   IIf(CInt(rowProcData("IDMODIF1")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF1"))), "").ToString.Trim &
						   IIf(CInt(rowProcData("IDMODIF2")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF2"))), "").ToString.Trim &
						   IIf(CInt(rowProcData("IDMODIF3")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF3"))), "").ToString.Trim &
						   IIf(CInt(rowProcData("IDMODIF4")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF4"))), "").ToString.Trim
						End If
					End If
					' Each canceled-visit transaction appends " Canceled Visit".
					If CBool(rowProcData("ISCANCELVS")) Then rowData("PROCS") = CStr(rowData("PROCS")) & " Canceled Visit"

					'set diaognos
					If Not IsDBNull(rowCharge("ISUB04")) AndAlso CBool(rowCharge("ISUB04")) Then
						' UB04 claims show the principal diagnosis, or "n/a" when its code is
						' blank.
						rowData("DIAGS") = Main.DM.Diagnos.GetCodeById(CInt(rowCharge("IDPRINDIAG")))
						If rowData("DIAGS").ToString.Trim.Length = 0 Then rowData("DIAGS") = "n/a"
					Else
						' Other claims collect up to four diagnoses per transaction, skipping any
						' code IndexOf already finds in the list.
						If CInt(rowProcData("IDDIAGNOS")) > 0 Then
							Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS"))).Trim
							If rowData("DIAGS").ToString.Trim.Length = 0 Then
								rowData("DIAGS") = tmpDiagnos
							ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
								rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos
							End If
						End If

						If CInt(rowProcData("IDDIAGNOS2")) > 0 Then
							Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS2"))).Trim
							If rowData("DIAGS").ToString.Trim.Length = 0 Then
								rowData("DIAGS") = tmpDiagnos
							ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
								rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos

							End If
						End If

						If CInt(rowProcData("IDDIAGNOS3")) > 0 Then
							Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS3"))).Trim
							If rowData("DIAGS").ToString.Trim.Length = 0 Then
								rowData("DIAGS") = tmpDiagnos
							ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
								rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos

							End If
						End If

						If CInt(rowProcData("IDDIAGNOS4")) > 0 Then
							Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS4"))).Trim
							If rowData("DIAGS").ToString.Trim.Length = 0 Then
								rowData("DIAGS") = tmpDiagnos
							ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
								rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos

							End If
						End If
					End If
				Next

			End If


			' In file-date mode without procedures, AMOUNT is set to TOTALCHARG again.
			If oParams.IsFileDate AndAlso oParams.IsProcedures = False Then
				rowData("AMOUNT") = rowCharge("TOTALCHARG")
			End If

			' format fields
			rowData("AMOUNT") = CDec(rowData("AMOUNT")).ToString("#0.00")
			' AMOUNT has just become two-decimal text; COST gets the same format, and both are
			' parsed back for the totals.
			rowData("COST") = CDec(rowCharge("ACTUALCOST")).ToString("#0.00")

			rowData("ID") = 1

			Tables("DATA").Rows.Add(rowData)

			' Totals add the rounded text values, so they match the rows as shown.
			totals.Charged += CDec(rowData("AMOUNT"))
			totals.ActualCost += CDec(rowData("COST"))
			totals.ClaimsCount += 1
		Next


		' The single CAPTION row is overwritten, so the last loader called decides the caption.
		Tables("CAPTION").Rows(0)("COMPANY") = Main.SI.Company
		Tables("CAPTION").Rows(0)("TITLE") = "Charges"

		Tables("CAPTION").Rows(0)("SUBTITLE1") = oParams.ReportFrom.ToString("MM/dd/yyyy") & " - " & oParams.ReportTo.ToString("MM/dd/yyyy")

		' "All Patient Groups" for the empty id, otherwise the group's FullName.
		If group_id = Main.C_ID_EMPTY Then
			Tables("CAPTION").Rows(0)("SUBTITLE2") = "All Patient Groups"
		Else
			Tables("CAPTION").Rows(0)("SUBTITLE2") = Group.FullName
		End If

		Tables("CAPTION").Rows(0)("ID") = 1


		' One TOTALS row is appended per call.
		rowTotals = Tables("TOTALS").NewRow
		rowTotals("AMOUNT") = totals.Charged
		rowTotals("COST") = totals.ActualCost
		rowTotals("TIMEUNITS") = totals.TimeUnits
		rowTotals("MODUNITS") = totals.ModUnits
		rowTotals("TOTALUNITS") = totals.TotalUnits
		rowTotals("CLAIMSCOUNT") = totals.ClaimsCount
		rowTotals("ID") = 1

		' The same figures go to Group.Fin; Group.FinYTD keeps the fresh object.
		Group.Fin.TotalCharge = totals.Charged
		Group.Fin.TotalActualCost = totals.ActualCost
		Group.Fin.TimeUnits = totals.TimeUnits
		Group.Fin.ModUnits = totals.ModUnits
		Group.Fin.TotalUnits = totals.TotalUnits
		Group.Fin.ClaimsCount = totals.ClaimsCount

		Tables("TOTALS").Rows.Add(rowTotals)


		' The YTD row carries only ID.
		rowYTD = Tables("YTD").NewRow
		rowYTD("ID") = 1
		Tables("YTD").Rows.Add(rowYTD)

		Return True
	End Function
	''' <summary>
	''' Fills the report for claims whose CLAIMS.IDFACILITY equals Facility.Id, following the same
	''' path as the other loaders. Its claim query lacks ISUB04, so no UB04 layout is used.
	''' PIIDINSUR is read as the query returns it, relying on IFNULL to turn a missing insurer into
	''' 0. AMOUNT is set once, after the transaction branch, for both date modes.
	''' </summary>
	Public Function LoadDataFacility(ByRef oParams As RptCharges.RptParams, ByVal Facility As arFacilities.drFacility) As Boolean
		Dim idFacility As Integer = Facility.Id

		Dim strWhere As String = ""
		' Same IN-list build and reset of Units, Dollars and IsUsed as in the other loaders.
		If oParams.IsProcedures Then
			strWhere = "("
			Dim col As Integer
			For col = 0 To oParams.Procedures.Count - 1
				'set counter for procedures
				oParams.Procedures(col).Units = 0
				oParams.Procedures(col).Dollars = 0
				oParams.Procedures(col).IsUsed = False

				If col = oParams.Procedures.Count - 1 Then
					strWhere &= oParams.Procedures(col).Id.ToString
				Else
					strWhere &= oParams.Procedures(col).Id.ToString & ","
				End If
			Next

			strWhere &= ")"
		End If

		' Fin and FinYTD are replaced before any early return.
		Facility.Fin = New drFin
		Facility.FinYTD = New drFin

		Dim dvCharges As DataView
		' Since claims are picked by their own IDFACILITY, the FACILITY column of every DATA row
		' shows this facility's code.
		If oParams.IsFileDate Then
			dvCharges = Main.DM.GetData("select CLAIMS.ID as IDCLAIMS, PATIENT1.FIRSTNAME, PATIENT1.LASTNAME, PATIENT1.PAN, IFNULL(PINS.IDINSUR,0) AS PIIDINSUR, IFNULL(SINS.IDINSUR,0) AS SIIDINSUR, CLAIMS.FILEDATE,CLAIMS.IDFACILITY, min(TRANSACT.SERVFROM) as SERVFROM,CLAIMS.TOTALCHARG as TOTALCHARG, CLAIMS.MINUTCHARG, " & "ifnull(SUM(TRANSACT.UNITSDAYS * PROCCODE.ACTCOST),0) AS ACTUALCOST " & "from TRANSACT join CLAIMS on CLAIMS.ID=TRANSACT.IDCLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID LEFT JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE where CLAIMS.IDFACILITY=" & idFacility.ToString & " and CLAIMS.FILEDATE between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & IIf(strWhere.Trim.Length > 0, " and IdProcCode in " & strWhere, "").ToString & IIf(oParams.IdInsur > 0, " and CLAIMS.IDINSUR = " & oParams.IdInsur.ToString, "").ToString & " group by 1,2,3,4,5,6,7,8,10" & " order by 3,2,1,9 desc ")
		Else
			dvCharges = Main.DM.GetData("select CLAIMS.ID as IDCLAIMS, PATIENT1.FIRSTNAME, PATIENT1.LASTNAME, PATIENT1.PAN, IFNULL(PINS.IDINSUR,0) AS PIIDINSUR, IFNULL(SINS.IDINSUR,0) AS SIIDINSUR, CLAIMS.FILEDATE,CLAIMS.IDFACILITY, min(TRANSACT.SERVFROM) as SERVFROM,CLAIMS.TOTALCHARG as TOTALCHARG, CLAIMS.MINUTCHARG, " & "ifnull(SUM(TRANSACT.UNITSDAYS * PROCCODE.ACTCOST),0) AS ACTUALCOST, " & "ifnull(SUM(TRANSACT.UNITSCHARG),0) as UNITSCHARG " & "from TRANSACT join CLAIMS on CLAIMS.ID=TRANSACT.IDCLAIMS join PATIENT1 on CLAIMS.IDPATIENT=PATIENT1.ID join PATIENT2 on CLAIMS.IDPATIENT=PATIENT2.ID left join INSURDETAILS PINS on CLAIMS.IDINSURPRI=PINS.ID left join INSURDETAILS SINS on CLAIMS.IDINSURSEC=SINS.ID LEFT JOIN PROCCODE ON PROCCODE.ID = TRANSACT.IDPROCCODE where CLAIMS.IDFACILITY=" & idFacility.ToString & " and TRANSACT.SERVFROM between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo) & IIf(strWhere.Trim.Length > 0, " and IdProcCode in " & strWhere, "").ToString & IIf(oParams.IdInsur > 0, " and CLAIMS.IDINSUR = " & oParams.IdInsur.ToString, "").ToString & " group by 1,2,3,4,5,6,7,8,10" & " order by 3,2,1,9 desc ")
		End If

		' A Nothing view from GetData returns False before any table is touched.
		If dvCharges Is Nothing Then Return False

		' Outside all-facilities mode an empty result shows a message naming the facility and
		' returns False.
		If oParams.IsAllFacilities = False AndAlso dvCharges.Table.Rows.Count = 0 Then
			Main.WaitDelete()
			MsgBox("There is no data to print for facility: " & Facility.FullName)
			Return False
		End If

		Dim dvInsur As DataView = Main.DM.GetData("select * from INSUR")

		Dim rowCharge As DataRow
		Dim rowData As DataRow
		Dim ClaimId As Integer
		Dim rowTotals As DataRow
		Dim rowYTD As DataRow

		Dim rowProcData As DataRowView


		Dim totals As New Totals
		totals.Charged = 0
		totals.ActualCost = 0
		totals.TimeUnits = 0
		totals.ModUnits = 0
		totals.TotalUnits = 0
		totals.ClaimsCount = 0

		' Each claim row becomes exactly one DATA row.
		For Each rowCharge In dvCharges.Table.Rows

			ClaimId = CInt(rowCharge("IDCLAIMS"))

			rowData = Tables("DATA").NewRow()

			' AMOUNT starts as "0" and is replaced after the branch below in both date modes.
			rowData("AMOUNT") = "0"
			rowData("FILEDATE") = CDate(rowCharge("FILEDATE")).ToString("MM/dd/yy")
			rowData("IDCLAIMS") = rowCharge("IDCLAIMS")
			rowData("PAN") = rowCharge("PAN")
			rowData("PATIENT") = CStr(rowCharge("LASTNAME")).Trim & ", " & CStr(rowCharge("FIRSTNAME")).Trim
			rowData("DOS") = CDate(rowCharge("SERVFROM")).ToString("MM/dd/yy")
			rowData("TIMEUNITS") = Main.DM.Claims.GetFieldDecById(ClaimId, "MININUNITS")
			rowData("SERVPL") = ""
			rowData("FACILITY") = Main.DM.Facility.GetCodeById(CInt(rowCharge("IDFACILITY")))

			' provider or insur info ===
			If CInt(rowCharge("PIIDINSUR")) > 0 Then
				' A positive insurer id names the payer from INSUR; 0, which IFNULL gives for a
				' missing primary insurer, leads to "Patient".
				rowData("PAYER") = GetName(dvInsur, CInt(rowCharge("PIIDINSUR")))
				rowData("PRICODE") = GetCode(dvInsur, CInt(rowCharge("PIIDINSUR")))
			Else
				rowData("PAYER") = "Patient"
				rowData("PRICODE") = "Patient"
			End If


			If oParams.IsProcedures Then
				' Procedure rows for the claim, limited by range in service-date mode and by the
				' selected procedure ids.
				Dim dvProcData As DataView = Main.DM.GetData("select UNITSDAYS, UNITSCHARG, TRANSACT.IDMODIF1, TRANSACT.IDMODIF2, TRANSACT.IDMODIF3, IDMODIF4, TRANSACT.IDPROCCODE, " & "PROCCODE.UNIT as PROCUNITS,IDSERVPL, ( TRANSACT.UNITSCHARG) AS AMOUNT " & " from TRANSACT,PROCCODE where TRANSACT.IDCLAIMS=" & ClaimId.ToString & " and PROCCODE.ID=TRANSACT.IDPROCCODE" & CStr(IIf(oParams.IsFileDate, "", " AND TRANSACT.SERVFROM between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo))) & CStr(IIf(strWhere.Equals(""), "", " AND PROCCODE.ID in " & strWhere)))

				rowData("MODUNITS") = 0
				' TOTALUNITS starts at the time units and grows by each transaction's modifier
				' adjustments and UNITSDAYS.
				rowData("TOTALUNITS") = rowData("TIMEUNITS")

				' Only the first transaction's place of service is kept in SERVPL.
				For Each rowProcData In dvProcData
					'set Service Place == first proc codes place
					If CStr(rowData("SERVPL")).Trim = "" Then rowData("SERVPL") = Main.DM.ServPl.GetCodeById(CInt(rowProcData("IDSERVPL")))
					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF1")))
					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF2")))
					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF3")))
					rowData("MODUNITS") = CDec(rowData("MODUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF4")))

					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF1")))
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF2")))
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF3")))
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + Main.DM.Modifier.GetUnitAdjById(CInt(rowProcData("IDMODIF4")))
					rowData("TOTALUNITS") = CDec(rowData("TOTALUNITS")) + CDec(rowProcData("UNITSDAYS"))

					' Each Procedures entry with this id, ids below Main.C_ID_FIRST excepted,
					' collects the transaction's UNITSDAYS and UNITSCHARG.
					Dim ProcCodeId As Integer = CInt(rowProcData("IDPROCCODE"))
					If ProcCodeId >= Main.C_ID_FIRST Then

						Dim q As Integer
						For q = 0 To oParams.Procedures.Count - 1
							If ProcCodeId = oParams.Procedures(q).Id Then
								oParams.Procedures(q).IsUsed = True
								' co-signers - summarize data from co-signers - there'll be 2 rows in DS.PROCCODE, one of them IsUsed, another will be IsUsedSum
								oParams.Procedures(q).IsUsedSum = True

								oParams.Procedures(q).Units += CDec(rowProcData("UNITSDAYS"))
								oParams.Procedures(q).Dollars += CDec(rowProcData("UNITSCHARG"))

								oParams.Procedures(q).SumUnits += CDec(rowProcData("UNITSDAYS"))
								oParams.Procedures(q).SumDollars += CDec(rowProcData("UNITSCHARG"))
							End If
						Next q

					End If


				Next

				' Unit totals grow only in procedures mode.
				totals.TimeUnits += CDec(rowData("TIMEUNITS"))
				totals.ModUnits += CDec(rowData("MODUNITS"))
				totals.TotalUnits += CDec(rowData("TOTALUNITS"))

				' The per-claim view is released once read.
				dvProcData.Dispose()
				dvProcData = Nothing
			Else
				' The non-procedure mode zeroes all three unit columns.
				rowData("TIMEUNITS") = 0
				rowData("MODUNITS") = 0
				rowData("TOTALUNITS") = 0

				' Inner join on PROCCODE with no procedure filter: every transaction of the claim
				' that has a procedure row, limited to the range in service-date mode.
				Dim dvDiagnosProcCodeData As DataView = Main.DM.GetData("select IDPROCCODE,IDDIAGNOS,IDDIAGNOS2,IDDIAGNOS3,IDDIAGNOS4,PROCCODE.CODE,IDSERVPL,PROCCODE.ISCANCELVS, TRANSACT.IDMODIF1, TRANSACT.IDMODIF2, TRANSACT.IDMODIF3, TRANSACT.IDMODIF4, ( TRANSACT.UNITSCHARG) AS AMOUNT " & " from TRANSACT,PROCCODE where TRANSACT.IDCLAIMS=" & ClaimId.ToString & " and PROCCODE.ID=TRANSACT.IDPROCCODE " & CStr(IIf(oParams.IsFileDate, "", " AND TRANSACT.SERVFROM between " & Main.DtoC(oParams.ReportFrom) & " and " & Main.DtoC(oParams.ReportTo))))
				rowData("DIAGS") = ""
				rowData("PROCS") = ""

				' Codes and diagnoses accumulate in the order the transactions come back.
				For Each rowProcData In dvDiagnosProcCodeData
					'set Service Place == first proc codes place
					If CStr(rowData("SERVPL")).Trim = "" Then rowData("SERVPL") = Main.DM.ServPl.GetCodeById(CInt(rowProcData("IDSERVPL")))

					'set procedures
					If CStr(rowData("PROCS")) = "" Then
						' Each entry is the code followed by "-" and each positive-id modifier
						' code; entries are joined by ", ".
						rowData("PROCS") = CStr(rowProcData("CODE")).Trim &
						   IIf(CInt(rowProcData("IDMODIF1")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF1"))), "").ToString.Trim &
						   IIf(CInt(rowProcData("IDMODIF2")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF2"))), "").ToString.Trim &
						   IIf(CInt(rowProcData("IDMODIF3")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF3"))), "").ToString.Trim &
						   IIf(CInt(rowProcData("IDMODIF4")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF4"))), "").ToString.Trim
					Else
						rowData("PROCS") = CStr(rowData("PROCS")) & ", " &
						   CStr(rowProcData("CODE")).Trim &
						   IIf(CInt(rowProcData("IDMODIF1")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF1"))), "").ToString.Trim &
						   IIf(CInt(rowProcData("IDMODIF2")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF2"))), "").ToString.Trim &
						   IIf(CInt(rowProcData("IDMODIF3")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF3"))), "").ToString.Trim &
						   IIf(CInt(rowProcData("IDMODIF4")) > 0, "-" & Main.DM.Modifier.GetCodeById(CInt(rowProcData("IDMODIF4"))), "").ToString.Trim
					End If
					' Each canceled-visit transaction appends " Canceled Visit".
					If CBool(rowProcData("ISCANCELVS")) Then rowData("PROCS") = CStr(rowData("PROCS")) & " Canceled Visit"

					'set diaognos
					If CInt(rowProcData("IDDIAGNOS")) > 0 Then
						Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS"))).Trim
						If rowData("DIAGS").ToString.Trim.Length = 0 Then
							rowData("DIAGS") = tmpDiagnos
						ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
							rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos
						End If
					End If

					If CInt(rowProcData("IDDIAGNOS2")) > 0 Then
						Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS2"))).Trim
						If rowData("DIAGS").ToString.Trim.Length = 0 Then
							rowData("DIAGS") = tmpDiagnos
						ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
							rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos

						End If
					End If

					If CInt(rowProcData("IDDIAGNOS3")) > 0 Then
						Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS3"))).Trim
						If rowData("DIAGS").ToString.Trim.Length = 0 Then
							rowData("DIAGS") = tmpDiagnos
						ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
							rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos

						End If
					End If

					If CInt(rowProcData("IDDIAGNOS4")) > 0 Then
						Dim tmpDiagnos As String = Main.DM.Diagnos.GetCodeById(CInt(rowProcData("IDDIAGNOS4"))).Trim
						If rowData("DIAGS").ToString.Trim.Length = 0 Then
							rowData("DIAGS") = tmpDiagnos
						ElseIf rowData("DIAGS").ToString.IndexOf(tmpDiagnos) < 0 Then
							rowData("DIAGS") = rowData("DIAGS").ToString & ", " & tmpDiagnos

						End If
					End If
				Next

			End If
			' AMOUNT for both modes: TOTALCHARG in file-date mode and UNITSCHARG in service-date
			' mode, each stored as two-decimal text.
			If oParams.IsFileDate Then
				rowData("AMOUNT") = CDec(rowCharge("TOTALCHARG")).ToString("#0.00")
			Else
				rowData("AMOUNT") = CDec(rowCharge("UNITSCHARG")).ToString("#0.00")
				' With anesthesia minutes on, the formatted text is converted back and MINUTCHARG
				' is added, and the sum is stored without the "#0.00" format again: "120.00" and
				' 30 store a value of 150 in whatever form the Decimal sum converts to.
				If Main.LC_AnesthesiaMinutes Then rowData("AMOUNT") = CDec(rowData("AMOUNT")) + CDec(rowCharge("MINUTCHARG"))
			End If


			' COST is two-decimal text of the claim's ACTUALCOST.
			rowData("COST") = CDec(rowCharge("ACTUALCOST")).ToString("#0.00")
			rowData("ID") = 1

			Tables("DATA").Rows.Add(rowData)

			' Totals parse AMOUNT and COST back from their text.
			totals.Charged += CDec(rowData("AMOUNT"))
			totals.ActualCost += CDec(rowData("COST"))
			totals.ClaimsCount += 1
		Next

		' The single CAPTION row is overwritten.
		Tables("CAPTION").Rows(0)("COMPANY") = Main.SI.Company
		Tables("CAPTION").Rows(0)("TITLE") = "Charges"

		Tables("CAPTION").Rows(0)("SUBTITLE1") = oParams.ReportFrom.ToString("MM/dd/yyyy") & " - " & oParams.ReportTo.ToString("MM/dd/yyyy")

		' "All Facilities" for the empty id, otherwise the facility's FullName.
		If idFacility = Main.C_ID_EMPTY Then
			Tables("CAPTION").Rows(0)("SUBTITLE2") = "All Facilities"
		Else
			Tables("CAPTION").Rows(0)("SUBTITLE2") = Facility.FullName
		End If

		Tables("CAPTION").Rows(0)("ID") = 1


		' One TOTALS row is appended per call.
		rowTotals = Tables("TOTALS").NewRow
		rowTotals("AMOUNT") = totals.Charged
		rowTotals("COST") = totals.ActualCost
		rowTotals("TIMEUNITS") = totals.TimeUnits
		rowTotals("MODUNITS") = totals.ModUnits
		rowTotals("TOTALUNITS") = totals.TotalUnits
		rowTotals("CLAIMSCOUNT") = totals.ClaimsCount
		rowTotals("ID") = 1

		' The same figures go to Facility.Fin; Facility.FinYTD keeps the fresh object.
		Facility.Fin.TotalCharge = totals.Charged
		Facility.Fin.TotalActualCost = totals.ActualCost
		Facility.Fin.TimeUnits = totals.TimeUnits
		Facility.Fin.ModUnits = totals.ModUnits
		Facility.Fin.TotalUnits = totals.TotalUnits
		Facility.Fin.ClaimsCount = totals.ClaimsCount

		Tables("TOTALS").Rows.Add(rowTotals)


		' The YTD row carries only ID.
		rowYTD = Tables("YTD").NewRow
		rowYTD("ID") = 1
		Tables("YTD").Rows.Add(rowYTD)


		' True means the tables were written, even when no claim matched in all-facilities mode.
		Return True
	End Function

	''' <summary>
	''' Creates the four report tables. Columns added by name only are String columns, so every
	''' value the loaders store becomes text; the one exception is YTD.ISYTD, which is Boolean.
	''' CAPTION gets its single row here, with its fields cleared by Main.DM.ClearFieldsInNewRow,
	''' and the loaders only write into that row.
	''' </summary>
	Private Function CreateTables() As Boolean

		'CAPTION table
		Dim table As DataTable = New DataTable("CAPTION")
		table.Columns.Add("PRINTDATE")
		table.Columns.Add("COMPANY")
		table.Columns.Add("TITLE")
		table.Columns.Add("SUBTITLE1")
		table.Columns.Add("SUBTITLE2")
		table.Columns.Add("ID")

		' The caption row is added before the table joins the data set, so Rows(0) exists for
		' every loader.
		Dim rowCaption As DataRow = table.NewRow()
		Main.DM.ClearFieldsInNewRow(rowCaption)
		table.Rows.Add(rowCaption)
		Tables.Add(table)


		'DATA table
		table = New DataTable("DATA")
		' DATA receives one row per claim from each load call, and rows are never removed.
		table.Columns.Add("ID")
		table.Columns.Add("IDCLAIMS")
		table.Columns.Add("FILEDATE")
		table.Columns.Add("DOS")
		table.Columns.Add("PAN")
		table.Columns.Add("PATIENT")
		table.Columns.Add("PRICODE")
		table.Columns.Add("PAYER")
		table.Columns.Add("DIAGS")
		table.Columns.Add("SERVPL")
		table.Columns.Add("FACILITY")
		table.Columns.Add("PROCS")
		table.Columns.Add("TIMEUNITS")
		table.Columns.Add("MODUNITS")
		table.Columns.Add("TOTALUNITS")
		table.Columns.Add("AMOUNT")
		table.Columns.Add("COST")
		Tables.Add(table)


		'TOTALS table
		table = New DataTable("TOTALS")
		' TOTALS receives one row per load call, holding that call's sums.
		table.Columns.Add("AMOUNT")
		table.Columns.Add("TIMEUNITS")
		table.Columns.Add("MODUNITS")
		table.Columns.Add("TOTALUNITS")
		table.Columns.Add("CLAIMSCOUNT")
		table.Columns.Add("ID")
		table.Columns.Add("COST")
		Tables.Add(table)



		'YTD table
		table = New DataTable("YTD")
		' YTD rows get only ID from the loaders; the other columns stay unset.
		table.Columns.Add("AMOUNT")
		table.Columns.Add("COST")
		table.Columns.Add("CLAIMSCOUNT")
		table.Columns.Add("ID")
		table.Columns.Add("ISYTD", GetType(Boolean))
		Tables.Add(table)

	End Function
	''' <summary>
	''' Scans the view's underlying table for the first row whose ID equals id and returns its NAME,
	''' or an empty string when none matches. The loaders call it once per claim with the INSUR
	''' view, so each call walks that table in order.
	''' </summary>
	Private Function GetName(ByRef dv As DataView, ByRef id As Integer) As String
		Dim row As DataRow
		For Each row In dv.Table.Rows
			If CInt(row("ID")) = id Then
				Return CStr(row("NAME"))
			End If
		Next
		Return ""
	End Function
	''' <summary>
	''' Same scan as GetName but returns the CODE column, again an empty string when no row has the
	''' id.
	''' </summary>
	Private Function GetCode(ByRef dv As DataView, ByRef id As Integer) As String
		Dim row As DataRow
		For Each row In dv.Table.Rows
			If CInt(row("ID")) = id Then
				Return CStr(row("CODE"))
			End If
		Next
		Return ""
	End Function
End Class
