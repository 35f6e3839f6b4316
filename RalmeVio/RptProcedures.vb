''' <summary>
''' Builds a paged "Procedures" report through RepSys for a date range: either one table per
''' selected insurance, with a row per procedure code, or one table per selected procedure, with a
''' row per patient's primary insurer. RunReport creates the report and its first page. For each
''' selected item, a Get…Data method rebuilds arData, the AddClaimData… methods fold transaction
''' lines into rwProcData rows, the Check… methods add payment and adjustment sums, SortData orders
''' the rows, and CreateReportImage draws the table. CurY and CurPage carry the drawing position
''' across tables and pages. CreateReportImage must set the LnX/DnX column positions before any
''' table is drawn.
''' </summary>
Public Class RptProcedures
	Implements IDisposable
	Private Params As RptParams
	Private RepSys As RepSys
	''' <summary>
	''' Page counter shown in the page header; it starts at 0 and is raised before each AddPage, so
	''' the first page is 1.
	''' </summary>
	Private CurPage As Integer = 0
	''' <summary>
	''' Vertical drawing position; Print_PageHeader resets it to 110, and each table header or
	''' detail row moves it down.
	''' </summary>
	Private CurY As Integer
	''' <summary>
	''' Table border x positions, set per mode by CreateReportImage: seven borders for insurance
	''' tables, eight for procedure tables.
	''' </summary>
	Private LnX1 As Integer
	Private LnX2 As Integer
	Private LnX3 As Integer
	Private LnX4 As Integer
	Private LnX5 As Integer
	Private LnX6 As Integer
	Private LnX7 As Integer
	Private LnX8 As Integer
	''' <summary>
	''' Text start positions, each 5 units right of its border; for example LnX2 = 140 gives DnX2 =
	''' 145.
	''' </summary>
	Private DnX1 As Integer
	Private DnX2 As Integer
	Private DnX3 As Integer
	Private DnX4 As Integer
	Private DnX5 As Integer
	Private DnX6 As Integer
	Private DnX7 As Integer
	''' <summary>
	''' rwProcData rows of the table being built; CreateEmptyData replaces the list for each
	''' selected insurance or procedure.
	''' </summary>
	Private arData As ArrayList
	''' <summary>
	''' Report options: IsInsurance and IsProcedure pick the mode, and Insurances or Procedures
	''' supply the items, one table each.
	''' </summary>
	Public Class RptParams
		Implements IDisposable
		Public RepType As String = "PROCEDURES"
		Public ReportFrom As Date
		Public ReportTo As Date
		Public Insurances As New arInsurs
		Public Procedures As New arProcs
		Public IsInsurance As Boolean
		Public IsProcedure As Boolean
		Public IsSortByInsurance As Boolean
		''' <summary>
		''' Defaults to a one-day range of today in insurance mode.
		''' </summary>
		Public Sub New()
			ReportFrom = Today
			ReportTo = Today
			IsInsurance = True
			IsProcedure = False
		End Sub
		Public Overloads Sub Dispose() Implements IDisposable.Dispose
			Dispose(True)
			GC.SuppressFinalize(Me)
		End Sub
		Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
		End Sub
	End Class
	''' <summary>
	''' Keeps the caller's options; the RepSys drawer is created only later, in RunReport.
	''' </summary>
	Public Sub New(oParams As RptParams)
		Params = oParams
	End Sub
	''' <summary>
	''' Nothing is released here; Dispose only suppresses finalization.
	''' </summary>
	Public Overloads Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
	Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
	End Sub
	''' <summary>
	''' Print_Init must run first because it creates RepSys, which every drawing call uses. One page
	''' is added up front; later pages come only from Print_CheckNewPage.
	''' </summary>
	Public Sub RunReport()
		WaitShow()
		Print_Init()
		CurPage += 1
		RepSys.AddPage()
		Print_PageHeader(CurPage)
		If Params.IsInsurance Then
			' An item whose data query finds no claims gets no table at all.
			For N = 0 To Params.Insurances.Count - 1
				If GetInsuranceData(N) Then
					If Not CreateReportImage(N) Then Exit Sub
				End If
			Next
		End If
		If Params.IsProcedure Then
			For N = 0 To Params.Procedures.Count - 1
				If GetProcedureData(N) Then
					If Not CreateReportImage(N) Then Exit Sub
				End If
			Next
		End If
		ShowReport()
	End Sub
	Private Function GetInsuranceData(Index As Integer) As Boolean
		' Selects claims with DOS in the range whose patient has the chosen insurance as an active
		' primary or secondary insurer.
		Dim dvClaims = DM.GetData("select ID from CLAIMS where DOS>=" & DtoC(Params.ReportFrom) _
		& " and DOS<=" & DtoC(Params.ReportTo) & " and IDPATIENT in" _
		   & " (select PATIENT2.ID from PATIENT2" _
		   & " left join INSURDETAILS PINS on PATIENT2.ID=PINS.IDPATIENT and PINS.INSTYPE='Primary' and PINS.ISACTIVE" _
		   & " left join INSURDETAILS SINS on PATIENT2.ID=SINS.IDPATIENT and SINS.INSTYPE='Secondary' and SINS.ISACTIVE where PINS.IDINSUR=" _
		   & Params.Insurances(Index).Id.ToString & " or SINS.IDINSUR=" & Params.Insurances(Index).Id.ToString & ")")
		If dvClaims.Count = 0 Then Return False 'report is empty
		'Get Data
		CreateEmptyData()
		For I = 0 To dvClaims.Count - 1
			Dim NIdClaim As Integer = dvClaims.Item(I).Item("ID")
			AddClaimDataInsur(NIdClaim) 'Process Claims by Claim simultaneously
		Next
		SortData()
		Return True
	End Function
	Private Function GetProcedureData(Index As Integer) As Boolean
		Dim Dv As DataView
		' Distinct claims (group by 1) that have a line of the chosen procedure whose SERVFROM
		' falls in the range.
		Dv = DM.GetData("select IDCLAIMS from TRANSACT where IDPROCCODE=" _
						& Params.Procedures(Index).Id.ToString & " and SERVFROM>=" & DtoC(Params.ReportFrom) _
						& " and SERVFROM<=" & DtoC(Params.ReportTo) & " group by 1")
		If Dv.Count = 0 Then Return False 'report is empty
		'Get Data
		CreateEmptyData()
		For I = 0 To Dv.Count - 1
			Dim NIdClaim As Integer = Dv.Item(I).Item("IDCLAIMS")
			AddClaimDataProc(NIdClaim, Index) 'Process Claims by Claim simultaneously
		Next
		SortData()
		Return True
	End Function
	''' <summary>
	''' Folds one claim into arData, keyed by procedure. Each line with a procedure id finds or
	''' creates that procedure's row and adds one use plus its UNITSDAYS and UNITSCHARG. Every
	''' payment group of the claim is then offered to every row through CheckInsur.
	''' </summary>
	Private Sub AddClaimDataInsur(nIdClaim As Integer)
		Dim rw As rwProcData = Nothing
		Dim dvClaim As DataView = DM.GetData("select * from CLAIMS where ID=" & nIdClaim.ToString)
		' Sums detail amounts per transaction and payment type, for this claim only.
		Dim dvPay As DataView = DM.GetData("SELECT IDTRANSACT, SUM(PAYNADJDETAILS.AMOUNT) AS SUMDET ,PAYNADJ.IDCLAIMS, ISDETAILS,PNBTYPE, IDPROCCODE " _
				& " FROM PAYNADJDETAILS INNER JOIN PAYNADJ ON PAYNADJ.ID = PAYNADJDETAILS.IDPAYNADJ " _
				& " INNER JOIN TRANSACT ON TRANSACT.ID = PAYNADJDETAILS.IDTRANSACT " _
				& " WHERE PAYNADJ.IDCLAIMS = " & nIdClaim.ToString() _
				& " GROUP BY IDTRANSACT,PNBTYPE")
		' A claim with no payment or adjustment detail is skipped, so its lines add no use, units
		' or amount.
		If dvPay.Count = 0 Then
			Exit Sub
		End If
		Dim DvTran As DataView = DM.GetData("select * from TRANSACT where IDCLAIMS=" & nIdClaim.ToString)
		Dim Units As Decimal = 0
		Dim Amount As Decimal
		Dim I As Integer
		Dim K As Integer
		Dim IDTran As Integer
		Dim IdProc As Integer
		For K = 0 To DvTran.Count - 1
			Dim dr As DataRowView = DvTran(K)
			IDTran = dr.Item("ID")
			IdProc = dr.Item("IDPROCCODE")
			Units = dr.Item("UNITSDAYS")
			Amount = dr.Item("UNITSCHARG")
			If IdProc > 0 Then
				Dim Flag As Boolean = False
				' Linear search for this procedure's row; the row found or created stays in rw for
				' the sums below. Example: lines of procedure 7 with UNITSDAYS 1 and 2 and
				' UNITSCHARG 50 and 30 yield one row with ProcedureUsed 2, Units 3 and Amount 80.
				For I = 0 To arData.Count - 1
					rw = arData(I)
					If rw.IdProcedure = IdProc Then
						Flag = True
						Exit For
					End If
				Next
				If Not Flag Then
					rw = New rwProcData
					rw.IdTran = IDTran
					rw.IdProcedure = IdProc
					rw.ProcedureCode = DM.ProcCode.GetCodeById(IdProc)
					rw.IdInsurance = 0
					' Insurer columns are not printed in insurance mode, so placeholders fill
					' them.
					rw.InsurCode = "???"
					rw.InsurName = "???"
					arData.Add(rw)
				End If
				rw.ProcedureUsed += 1
				rw.Units += Units
				rw.Amount += Amount
			End If
		Next
		Dim PnbType As Integer
		' Each payment group is tested against every row. CheckInsur keeps it only for the row
		' whose procedure matches the transaction's, so it is added once.
		For K = 0 To dvPay.Count - 1
			Dim dr As DataRowView = dvPay.Item(K)
			PnbType = dr.Item("PNBTYPE")
			For I = 0 To arData.Count - 1
				rw = arData.Item(I)
				CheckInsur(rw, PnbType, dr.Item("IDTRANSACT"), dr.Item("SUMDET"))
			Next
		Next

		dvClaim.Dispose() : dvClaim = Nothing
		DvTran.Dispose() : DvTran = Nothing
		dvPay.Dispose() : dvPay = Nothing
	End Sub
	''' <summary>
	''' Folds one claim's lines of the selected procedure into arData, grouped by the patient's
	''' active primary insurer. It then distributes this claim's detail payments through CheckProc.
	''' </summary>
	Private Sub AddClaimDataProc(nIdClaim As Integer, index As Integer)
		Dim rw As rwProcData = Nothing
		Dim dvClaim As DataView = DM.GetData("select * from CLAIMS where ID=" & nIdClaim.ToString)
		' A claim id not found in CLAIMS, or a claim with no payment groups, adds nothing.
		If dvClaim.Count = 0 Then Exit Sub
		Dim dvPay As DataView = DM.GetData("SELECT IDTRANSACT, SUM(PAYNADJDETAILS.AMOUNT) AS SUMDET ,IDCLAIMS, ISDETAILS,PNBTYPE " _
														  & " FROM PAYNADJDETAILS INNER JOIN PAYNADJ ON PAYNADJ.ID = PAYNADJDETAILS.IDPAYNADJ" _
														  & " WHERE IDCLAIMS = " & nIdClaim.ToString() _
														  & " GROUP BY IDTRANSACT,PNBTYPE")
		If dvPay.Count = 0 Then
			Exit Sub
		End If
		' Every line of the procedure on this claim is counted, whatever its SERVFROM.
		Dim DvTran As DataView = DM.GetData("select * from TRANSACT where IDCLAIMS=" & nIdClaim.ToString _
										  & " and IDPROCCODE=" & Params.Procedures(index).Id.ToString)
		Dim PatId As Integer = dvClaim(0).Item("IDPATIENT")
		'Get Patient Insurance
		Dim dvInsur As DataView = DM.GetData("select PATIENT2.* ,PINS.IDINSUR AS PIIDINSUR,SINS.IDINSUR AS SIIDINSUR from PATIENT2" _
		  & " left join INSURDETAILS PINS on PATIENT2.ID=PINS.IDPATIENT and PINS.INSTYPE='Primary' and PINS.ISACTIVE" _
		  & " left join INSURDETAILS SINS on PATIENT2.ID=SINS.IDPATIENT and SINS.INSTYPE='Secondary' and SINS.ISACTIVE" _
		  & " where PATIENT2.ID=" & PatId.ToString)
		Dim IdInsur1 As Integer = 0
		Dim CodeInsur1 As String = ""
		Dim NameInsur1 As String = ""
		Dim IdInsur2 As Integer = 0
		Dim CodeInsur2 As String
		Dim NameInsur2 As String
		If dvInsur(0).Item("PIIDINSUR") Is System.DBNull.Value Then
			IdInsur1 = 0
		Else
			IdInsur1 = dvInsur(0).Item("PIIDINSUR")
		End If
		If dvInsur(0).Item("SIIDINSUR") Is System.DBNull.Value Then
			IdInsur2 = 0
		Else
			IdInsur2 = dvInsur(0).Item("SIIDINSUR")
		End If
		If IdInsur1 > 0 Then
			CodeInsur1 = DM.Insur.GetCodeById(IdInsur1)
			NameInsur1 = DM.Insur.GetNameById(IdInsur1)
		End If
		If IdInsur2 > 0 Then
			CodeInsur2 = DM.Insur.GetCodeById(IdInsur2)
			NameInsur2 = DM.Insur.GetNameById(IdInsur2)
		End If

		Dim Units As Decimal = 0
		Dim Amount As Decimal
		Dim I As Integer
		Dim K As Integer
		Dim IDTran As Integer
		Dim IdProc As Integer
		For K = 0 To DvTran.Count - 1
			Dim dr As DataRowView = DvTran(K)
			IDTran = dr.Item("ID")
			IdProc = dr.Item("IDPROCCODE")
			If IdProc > 0 AndAlso IdProc = Params.Procedures(index).Id Then
				Units = dr.Item("UNITSDAYS")
				Amount = dr.Item("UNITSCHARG")

				Dim Flag As Boolean = False
				' A row is reused only when its insurer equals a nonzero primary insurer. Example:
				' lines on two claims whose patients both have primary insurer 12 share one row
				' with ProcedureUsed 2. With no primary insurer, every line opens its own row.
				For I = 0 To arData.Count - 1
					rw = arData(I)
					If IdInsur1 > 0 AndAlso rw.IdInsurance = IdInsur1 Then
						Flag = True
						Exit For
					End If
				Next
				If Not Flag Then
					rw = New rwProcData
					rw.IdTran = IDTran
					rw.IdProcedure = IdProc
					rw.ProcedureCode = DM.ProcCode.GetCodeById(IdProc)
					rw.IdInsurance = IdInsur1
					rw.InsurCode = CodeInsur1
					rw.InsurName = NameInsur1
					arData.Add(rw)
				End If
				rw.ProcedureUsed += 1
				rw.Units += Units
				rw.Amount += Amount
			End If
		Next
		Dim PnbType As Integer
		Dim IdTranPay As Integer
		Dim SumDet As Decimal
		For K = 0 To dvPay.Count - 1
			Dim dr As DataRowView = dvPay(K)
			' Only groups flagged ISDETAILS and tied to a transaction are distributed.
			If dr.Item("ISDETAILS") Then
				PnbType = dr.Item("PNBTYPE")
				IdTranPay = dr.Item("IDTRANSACT")
				SumDet = dr.Item("SUMDET")
				If IdTranPay > 0 Then
					For I = 0 To arData.Count - 1
						rw = arData.Item(I)
						CheckProc(rw, PnbType, IdTranPay, SumDet, IdInsur1, index)
					Next
				End If
			End If
		Next

		dvClaim.Dispose() : dvClaim = Nothing
		DvTran.Dispose() : DvTran = Nothing
		dvPay.Dispose() : dvPay = Nothing
	End Sub
	''' <summary>
	''' Adds one payment group to rw when its transaction's procedure equals the row's; a
	''' transaction that is not found leaves the row unchanged.
	''' </summary>
	Private Sub CheckInsur(rw As rwProcData, PnbType As Integer, IdTr As Integer, SumDet As Decimal)
		Dim dr As DataRow = DM.Transact.GetRowById2(IdTr)
		If dr Is Nothing OrElse Not CInt(dr.Item("IDPROCCODE")) = rw.IdProcedure Then Return
		' Payment, copay, deductible billed, reassign and deductible payment groups add to Paid,
		' and adjustments add to Adj. Billed, refund, document, patient responsibility, interest
		' and filing fee groups add nothing.
		Select Case PnbType
			Case CN_PAYMENT_1
				rw.Paid = rw.Paid + SumDet
			Case CN_BILLED_2
			Case CN_ADJUSTMENTS_3
				rw.Adj = rw.Adj + SumDet
			Case CN_REFUND_4
			Case CN_COPAY_5
				rw.Paid = rw.Paid + SumDet
			Case CN_DEDUCTIBLE_BILLED_6
				rw.Paid = rw.Paid + SumDet
			Case CN_DOCUMENT_7
			Case CN_REASSIGN_8
				rw.Paid = rw.Paid + SumDet
			Case CN_DEDUCTIBLE_PAYMENT_9
				rw.Paid = rw.Paid + SumDet
			Case CN_PAT_RESPONSIBILITY_10, CN_INTEREST_RATE_11, CN_FILING_FEE_12
			' Any other type calls ms with a code and adds nothing.
			Case Else
				ms("Er563")
		End Select
	End Sub
	Private Sub CheckProc(rw As rwProcData, PnbType As Integer, IdTr As Integer, SumDet As Decimal, nIdInsur1 As Integer, index As Integer)
		' A payment counts only toward the row whose insurer equals the patient's primary insurer
		' (with none, the row its own line opened), and only when its sum is nonzero.
		If IdTr <= 0 Or SumDet = 0 Or Not nIdInsur1 = rw.IdInsurance Or (nIdInsur1 = 0 And Not rw.IdTran = IdTr) Then Return
		' A transaction that is not found yields procedure id 0 here.
		Dim dr As DataRow = DM.Transact.GetRowById2(IdTr)
		Dim nProcId As Integer
		If Not dr Is Nothing Then
			nProcId = dr.Item("IDPROCCODE")
		Else
			nProcId = 0
		End If
		' The payment must belong to a line of the selected procedure; the type mapping below
		' matches CheckInsur.
		If Not nProcId = Params.Procedures(index).Id Then Return
		Select Case PnbType
			Case CN_PAYMENT_1
				rw.Paid = rw.Paid + SumDet
			Case CN_BILLED_2
			Case CN_ADJUSTMENTS_3
				rw.Adj = rw.Adj + SumDet
			Case CN_REFUND_4
			Case CN_COPAY_5
				rw.Paid = rw.Paid + SumDet
			Case CN_DEDUCTIBLE_BILLED_6
				rw.Paid = rw.Paid + SumDet
			Case CN_DOCUMENT_7
			Case CN_REASSIGN_8
				rw.Paid = rw.Paid + SumDet
			Case CN_DEDUCTIBLE_PAYMENT_9
				rw.Paid = rw.Paid + SumDet
			Case CN_PAT_RESPONSIBILITY_10, CN_INTEREST_RATE_11, CN_FILING_FEE_12
			Case Else
				ms("Er562")
		End Select
	End Sub
	''' <summary>
	''' Sets the column geometry for the current mode, then draws the header and detail rows for the
	''' item. It returns True in every case.
	''' </summary>
	Private Function CreateReportImage(index As Integer) As Boolean
		WaitShow()
		If Params.IsInsurance Then
			LnX1 = 50
			LnX2 = 140
			LnX3 = 210
			LnX4 = 280
			LnX5 = 370
			LnX6 = 460
			LnX7 = 550
			' Insurance columns: Procedure 50–140, Used 140–210, Units 210–280, Amount 280–370,
			' Paid 370–460, Adj 460–550.
			DnX1 = LnX1 + 5
			DnX2 = LnX2 + 5
			DnX3 = LnX3 + 5
			DnX4 = LnX4 + 5
			DnX5 = LnX5 + 5
			DnX6 = LnX6 + 5
		End If
		If Params.IsProcedure Then
			' Procedure mode adds an Insurance column at 140–240; Used, Units, Amount, Paid and
			' Adj follow, up to 650.
			LnX1 = 50
			LnX2 = 140
			LnX3 = 240
			LnX4 = 310
			LnX5 = 380
			LnX6 = 470
			LnX7 = 560
			LnX8 = 650
			DnX1 = LnX1 + 5
			DnX2 = LnX2 + 5
			DnX3 = LnX3 + 5
			DnX4 = LnX4 + 5
			DnX5 = LnX5 + 5
			DnX6 = LnX6 + 5
			DnX7 = LnX7 + 5
		End If
		Print_OneInsurance(index)
		Return True
	End Function
	Private Sub Print_Init()
		RepSys = New RepSys("Procedures")
	End Sub
	Private Sub Print_OneInsurance(index As Integer)
		Print_TableHeader(index)
		Print_TableDetails(index)
		Print_TableTotal()
	End Sub
	''' <summary>
	''' Runs once, after every table has been drawn.
	''' </summary>
	Private Function ShowReport() As Boolean
		WaitDelete()
		RepSys.PreviewReport()
		Return True
	End Function
	''' <summary>
	''' Draws the frame, page number, print date, title and date range at the top of each page.
	''' </summary>
	Private Sub Print_PageHeader(nPage As Integer)
		RepSys.AddRectangle(50, 800, 25, 100, "1")
		RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2" _
			 )
		RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")
		RepSys.AddText(200, 700, 30, "Procedures", "C", "1")
		RepSys.AddText(200, 700, 55, FieldDateToString(Params.ReportFrom) & " - " & FieldDateToString(Params.ReportTo),
		"C", "2")

		' Tables start at y 110 on every page.
		CurY = 110
	End Sub
	''' <summary>
	''' Draws the item heading and the column heading box, moving CurY down by 10 + 25 + 30 = 65.
	''' </summary>
	Private Sub Print_TableHeader(index As Integer)
		' Passing -1 allows a page break without redrawing a table header, which would otherwise
		' call back into this method.
		Print_CheckNewPage(-1)
		Dim H1 As Integer = 30
		If Params.IsInsurance Then
			CurY += 10
			RepSys.AddText(LnX1, 700, CurY + 5, Params.Insurances(index).Name.Trim & " (" & Params.Insurances(index).Code.Trim & ")", "L", "4")
			CurY += 25
			RepSys.AddRectangle(LnX1, LnX7, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX2, LnX2, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX3, LnX3, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX4, LnX4, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX5, LnX5, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX6, LnX6, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX7, LnX7, CurY, CurY + H1, "1")
			RepSys.AddText(DnX1, DnX1 + 100, CurY + 5, "Procedure", "L", "4")
			RepSys.AddText(DnX2, DnX2 + 60, CurY + 5, "Used", "R", "4")
			RepSys.AddText(DnX3, DnX3 + 60, CurY + 5, "Units", "R", "4")
			RepSys.AddText(DnX4, DnX4 + 80, CurY + 5, "Amount", "R", "4")
			RepSys.AddText(DnX5, DnX5 + 80, CurY + 5, "Paid", "R", "4")
			RepSys.AddText(DnX6, DnX6 + 80, CurY + 5, "Adj", "R", "4")
		End If
		If Params.IsProcedure Then
			CurY += 10
			RepSys.AddText(LnX1, 700, CurY + 5, Params.Procedures(index).Name.Trim & " (" & Params.Procedures(index).Code.Trim & ")", "L", "4")
			CurY += 25
			RepSys.AddRectangle(LnX1, LnX8, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX2, LnX2, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX3, LnX3, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX4, LnX4, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX5, LnX5, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX6, LnX6, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX7, LnX7, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX8, LnX8, CurY, CurY + H1, "1")
			RepSys.AddText(DnX1, DnX1 + 100, CurY + 5, "Procedure", "L", "4")
			RepSys.AddText(DnX2, DnX2 + 65, CurY + 5, "Insurance", "L", "4")
			RepSys.AddText(DnX3, DnX3 + 60, CurY + 5, "Used", "R", "4")
			RepSys.AddText(DnX4, DnX4 + 60, CurY + 5, "Units", "R", "4")
			RepSys.AddText(DnX5, DnX5 + 80, CurY + 5, "Amount", "R", "4")
			RepSys.AddText(DnX6, DnX6 + 80, CurY + 5, "Paid", "R", "4")
			RepSys.AddText(DnX7, DnX7 + 80, CurY + 5, "Adj", "R", "4")
		End If
		CurY += H1
	End Sub
	Private Sub Print_TableDetails(index As Integer)
		For N = 0 To arData.Count - 1
			Print_TableDetailsOneLine(N, index)
		Next
	End Sub
	''' <summary>
	''' Draws one arData row as a strip of cells 20 units high; values are printed with their
	''' default ToString text.
	''' </summary>
	Private Sub Print_TableDetailsOneLine(nLine As Integer, index As Integer)
		Dim rw As rwProcData = arData.Item(nLine)
		Dim Col1 As String = rw.ProcedureCode
		Dim Col2 As String = rw.InsurCode.Trim
		Dim Col3 As String = rw.ProcedureUsed.ToString.Trim
		Dim Col4 As String = rw.Units.ToString.Trim
		Dim Col5 As String = rw.Amount.ToString.Trim
		Dim Col6 As String = rw.Paid.ToString.Trim
		Dim Col7 As String = rw.Adj.ToString.Trim
		' A row may start a new page, and the table header is repeated on it. Example: a table
		' opening a fresh page puts its first row at CurY 175, so rows at 175 through 935 fit (39
		' rows). The row at 955 breaks the page, and the page and table headers bring CurY back to
		' 175.
		Print_CheckNewPage(index)
		Dim H1 As Integer = 20
		If Params.IsInsurance Then
			RepSys.AddLine(LnX1, LnX1, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX2, LnX2, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX3, LnX3, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX4, LnX4, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX5, LnX5, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX6, LnX6, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX7, LnX7, CurY, CurY + H1, "1")
			' The row's bottom border sits at CurY + 20, matching H1.
			RepSys.AddLine(LnX1, LnX7, CurY + 20, CurY + 20, "1")
			RepSys.AddText(DnX1, DnX1 + 60, CurY, Col1, "L", "5")
			RepSys.AddText(DnX2, DnX2 + 60, CurY, Col3, "R", "5")
			RepSys.AddText(DnX3, DnX3 + 60, CurY, Col4, "R", "5")
			RepSys.AddText(DnX4, DnX4 + 80, CurY, Col5, "R", "5")
			RepSys.AddText(DnX5, DnX5 + 80, CurY, Col6, "R", "5")
			RepSys.AddText(DnX6, DnX6 + 80, CurY, Col7, "R", "5")
		End If
		If Params.IsProcedure Then
			RepSys.AddLine(LnX1, LnX1, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX2, LnX2, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX3, LnX3, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX4, LnX4, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX5, LnX5, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX6, LnX6, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX7, LnX7, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX8, LnX8, CurY, CurY + H1, "1")
			RepSys.AddLine(LnX1, LnX8, CurY + 20, CurY + 20, "1")
			RepSys.AddText(DnX1, DnX1 + 60, CurY, Col1, "L", "5")
			RepSys.AddText(DnX2, DnX2 + 60, CurY, Col2, "L", "5")
			RepSys.AddText(DnX3, DnX3 + 60, CurY, Col3, "R", "5")
			RepSys.AddText(DnX4, DnX4 + 60, CurY, Col4, "R", "5")
			RepSys.AddText(DnX5, DnX5 + 80, CurY, Col5, "R", "5")
			RepSys.AddText(DnX6, DnX6 + 80, CurY, Col6, "R", "5")
			RepSys.AddText(DnX7, DnX7 + 80, CurY, Col7, "R", "5")
		End If
		CurY += H1
	End Sub
	Private Sub Print_TableTotal()
	End Sub
	''' <summary>
	''' Starts a new page once CurY passes 950. An index of -1 skips the table header; any other
	''' index reprints that item's table header.
	''' </summary>
	Private Sub Print_CheckNewPage(ByVal index As Integer)
		If CurY <= 950 Then Exit Sub
		CurPage += 1
		RepSys.AddPage()
		Print_PageHeader(CurPage)
		If Not index = -1 Then
			Print_TableHeader(index)
		End If
	End Sub
	'Data
	Public Class rwProcData
		''' <summary>
		''' One aggregated table row: ProcedureUsed counts lines, Units and Amount sum UNITSDAYS and
		''' UNITSCHARG, and Paid and Adj sum payment groups. IdTran holds the line that opened the
		''' row, which CheckProc uses when there is no insurer.
		''' </summary>
		Public IdTran As Integer = 0
		Public IdProcedure As Integer = 0
		Public ProcedureCode As String = ""
		Public ProcedureUsed As Integer = 0
		Public IdInsurance As Integer = 0
		Public InsurCode As String = ""
		Public InsurName As String = ""
		Public Units As Decimal = 0
		Public Amount As Decimal = 0
		Public Paid As Decimal = 0
		Public Adj As Decimal = 0
	End Class
	''' <summary>
	''' Orders rows by procedure code, ignoring case; used for insurance tables.
	''' </summary>
	Public Class ProcedureCodeComparer
		Implements IComparer
		Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
		Implements IComparer.Compare
			Dim A As String = CType(x, rwProcData).ProcedureCode
			Dim B As String = CType(y, rwProcData).ProcedureCode
			Return (New CaseInsensitiveComparer()).Compare(A, B)
		End Function 'IComparer.Compare
	End Class 'ProcedureCodeComparer
	''' <summary>
	''' Orders rows by insurer code, ignoring case; used for procedure tables.
	''' </summary>
	Public Class InsurCodeComparer
		Implements IComparer
		Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
		Implements IComparer.Compare
			Dim A As String = CType(x, rwProcData).InsurCode
			Dim B As String = CType(y, rwProcData).InsurCode
			Return (New CaseInsensitiveComparer()).Compare(A, B)
		End Function 'IComparer.Compare
	End Class
	Private Sub SortData()
		If Params.IsInsurance Then
			Dim oComparer As New ProcedureCodeComparer()
			arData.Sort(oComparer)
		End If
		If Params.IsProcedure Then
			Dim oComparer As New InsurCodeComparer()
			arData.Sort(oComparer)
		End If
	End Sub
	''' <summary>
	''' A fresh list per item, so each table shows only that item's rows.
	''' </summary>
	Private Sub CreateEmptyData()
		arData = Nothing
		arData = New ArrayList
	End Sub
End Class
