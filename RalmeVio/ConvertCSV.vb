' Reads one insurer file and one patient file character by character into DataTables, then turns
' each row into database records keyed by its first-row headers. Run drives the whole path. It
' parses the enabled files, loads the state, marital and provider views, and saves every insurer.
' Then, for each patient row, it saves the patient, links its authorization and PATDEF row, and
' writes a claim with up to two procedure lines. It ends by recomputing patient balances and
' passing on the next PAN value. GetIdState and GetIdMarital read views that Run loads, so they
' only work after that point. The code lookups (diagnosis, procedure, modifier, authorization) all
' return the ID of an existing row matched by trimmed uppercase code, or insert a new row and
' return its fresh ID.
Imports System.IO
Imports ExtAPI

''' <summary>
''' Imports insurers and patients, with a patient row's claim, from delimited text files whose first
''' line names the columns. The delimiter flags choose which characters split fields, and more than
''' one may be on at a time.
''' </summary>
Public Class ConvertCSV

	''' <summary>
	''' Source of the file paths and the provider ID, and of the GetPhone formatter that Run and
	''' SavePatient use for phone numbers.
	''' </summary>
	Public MyParent As ZENTEVELConvert
	''' <summary>
	''' Copied from the parent once, in the constructor; Run opens whatever these hold at call time.
	''' </summary>
	Public FilePatients As String
	Public FileInsurs As String
	''' <summary>
	''' Filled by Run with state ID and CODE pairs. GetIdState scans it, so it must not be called
	''' before Run has loaded it.
	''' </summary>
	Public dvState As DataView
	''' <summary>
	''' dvMarital backs GetIdMarital. dvProvs holds the provider rows that Run copies into its
	''' provider list.
	''' </summary>
	Public dvMarital, dvProvs As DataView
	''' <summary>
	''' Run parses and saves only the files whose flag is set. With the defaults, only patients are
	''' imported.
	''' </summary>
	Public IsConvertPatients As Boolean = True
	Public IsConvertInsurances As Boolean = False
	''' <summary>
	''' Delimiter switches: Palka is the vertical bar, Tab the tab character, Zapat the comma and
	''' TochZap the semicolon. Only the patient parser has a tab case, so in the insurer file a tab
	''' always stays inside the value.
	''' </summary>
	Public IsDelimiterPalka As Boolean = False
	Public IsDelimiterTab As Boolean = False
	Public IsDelimiterZapat As Boolean = True
	Public IsDelimiterTochZap As Boolean = False
	''' <summary>
	''' Loaded from PAN_KEY.P_KEY in Run. It goes up by one per insurer row and once more at the
	''' end, and that final value is passed to SaveNewPAN.
	''' </summary>
	Public PanNew As Integer
	Public IsAnotherData As Boolean = False
	''' <summary>
	''' Run overwrites IdProvider from the parent at its start, and every imported patient and claim
	''' gets that value.
	''' </summary>
	Public IdFacility, IdProvider As Integer
	''' <summary>
	''' Written unchanged into the idinsur column of every claim and the IDINSUR column of insurance
	''' details.
	''' </summary>
	Public IdInsur As Integer = 71486
	''' <summary>
	''' Set to False by SavePatient when a PAN match is found.
	''' </summary>
	Dim IsPatientNew As Boolean

	''' <summary>
	''' Takes both paths from the converter at construction time, so the parent's paths changing
	''' later has no effect on this instance.
	''' </summary>
	Public Sub New(ByVal oConv As ZENTEVELConvert)
		MyParent = oConv
		FilePatients = oConv.FileImportPatients
		FileInsurs = oConv.FileImportInsurs
	End Sub

	''' <summary>
	''' Parses the enabled files into tables, saves insurers first and then patients with their
	''' claims. Returns False when a file cannot be opened or an insurer or patient fails to save,
	''' after showing an error.
	''' </summary>
	Public Function Run() As Boolean
		' The same stream and reader variables serve first the insurer file and then the patient
		' file.
		Dim stram As FileStream = Nothing
		Dim bReader As BinaryReader = Nothing
		Dim dtInsurs As New DataTable("INSURS")
		Dim dtPatients As DataTable
		' Loop flag for the character reader. It is cleared at end of stream or on any read
		' exception.
		Dim IsDelimiterFull As Boolean = True
		' Toggled by each double quote. While it is set, enabled delimiters are kept as text.
		' Quote characters themselves are never stored, so a""b yields ab.
		Dim IsQuotes As Boolean = False
		Dim nCol, nRow As Integer
		Dim sChar, sValue As String
		Dim sKey As String
		Dim i, j, nCount As Integer
        ' Collects notes on ignored patient fields; it is reset for every insurer and patient row.
        Dim sNotes As String = ""
        ' The provider is taken fresh from the parent on every run, so a Run after a provider
        ' change uses the new one.
        IdProvider = MyParent.IdProvider
		'-------------------------------------------------------------------------------
		If IsConvertInsurances Then
			' A file that cannot be opened shows the exception and ends Run with False before
			' anything is written.
			Try
				stram = New FileStream(FileInsurs, FileMode.Open)
			Catch ex As Exception
				Main.ShowError(ex.ToString())
				Return False
			End Try
			Try
				' BinaryReader built with no encoding decodes as UTF-8, and ReadChar returns one
				' decoded character at a time.
				bReader = New BinaryReader(stram)
			Catch ex As Exception
				Main.ShowError(ex.ToString())
				Return False
			End Try
			' Parser state: nCol and nRow index the cell being filled, and sValue accumulates its
			' text.
			nCol = 0
			nRow = 0
			sChar = ""
			sValue = ""
			Do While IsDelimiterFull
				Try
					' ReadChar throws at end of stream. The catch turns that, or any other read
					' error, into an empty sChar and stops the loop.
					sChar = bReader.ReadChar()
				Catch ex As Exception
					sChar = ""
					IsDelimiterFull = False
				End Try
				' End of input flushes a pending non-empty value into the current cell. An empty
				' trailing field creates no cell and stays DBNull until the cleanup pass.
				If sChar = "" Then
					IsDelimiterFull = False
					If Not sValue = "" Then
						' Columns and rows are created lazily, columns named C0, C1 and so on. A
						' file whose first line is ICODE,INAME creates C0 and C1 and row 0 holding
						' those headers.
						If dtInsurs.Columns.Count - 1 < nCol Then
							dtInsurs.Columns.Add("C" & nCol.ToString)
						End If
						If dtInsurs.Rows.Count - 1 < nRow Then
							Dim drr As DataRow = dtInsurs.NewRow
							dtInsurs.Rows.Add(drr)
						End If
						dtInsurs.Rows(nRow).Item(nCol) = sValue
						sValue = ""
					End If
				Else
					Dim lAsc As Integer = Asc(sChar)
					Select Case lAsc
						' Carriage returns are dropped, so CRLF and LF line ends parse the same
						' way.
						Case 13	'Return - пропускаем
						Case 34	'Двойные кавычки - меняем настройку показывающую линия в кавычках или нет
							If IsQuotes Then
								IsQuotes = False
							Else
								IsQuotes = True
							End If
						' A line feed closes the row. The value is flushed only if non-empty,
						' unlike a delimiter, which stores even an empty value.
						Case 10	'EndLine
							If Not sValue = "" Then
								If dtInsurs.Columns.Count - 1 < nCol Then
									dtInsurs.Columns.Add("C" & nCol.ToString)
								End If
								If dtInsurs.Rows.Count - 1 < nRow Then
									Dim drr As DataRow = dtInsurs.NewRow
									dtInsurs.Rows.Add(drr)
								End If
								dtInsurs.Rows(nRow).Item(nCol) = sValue
								sValue = ""
							End If
							sValue = ""
							' The row index advances only when a row exists at nRow. After row 0
							' is filled nRow becomes 1, and a following blank line leaves the
							' count at 1, so 0 >= 1 fails and blank lines add no empty rows.
							If dtInsurs.Rows.Count - 1 >= nRow Then nRow += 1
							nCol = 0
							' Quote state is reset at each line end, so an unmatched quote affects
							' only its own line.
							IsQuotes = False
						' An active, unquoted comma stores the value, even an empty one, and moves
						' to the next column. A,,B gives C0 = A, C1 = empty, C2 = B.
						Case 44	'Zapatka
							If IsDelimiterZapat Then
								If IsQuotes Then
									sValue &= sChar
								Else
									If dtInsurs.Columns.Count - 1 < nCol Then
										dtInsurs.Columns.Add("C" & nCol.ToString)
									End If
									If dtInsurs.Rows.Count - 1 < nRow Then
										Dim drr As DataRow = dtInsurs.NewRow
										dtInsurs.Rows.Add(drr)
									End If
									dtInsurs.Rows(nRow).Item(nCol) = sValue
									sValue = ""
									nCol += 1
								End If
							Else
								' With the comma flag off, a comma is ordinary text in the value.
								sValue &= sChar
							End If
						' The semicolon follows the same rules as the comma, under its own flag.
						Case 59	'Точка с запятой
							If IsDelimiterTochZap Then
								If IsQuotes Then
									sValue &= sChar
								Else
									If dtInsurs.Columns.Count - 1 < nCol Then
										dtInsurs.Columns.Add("C" & nCol.ToString)
									End If
									If dtInsurs.Rows.Count - 1 < nRow Then
										Dim drr As DataRow = dtInsurs.NewRow
										dtInsurs.Rows.Add(drr)
									End If
									dtInsurs.Rows(nRow).Item(nCol) = sValue
									sValue = ""
									nCol += 1
								End If
							Else
								sValue &= sChar
							End If
						' The vertical bar follows the same rules as the comma, under its own
						' flag.
						Case 124	'|	Вертикальная черта
							If IsDelimiterPalka Then
								If IsQuotes Then
									sValue &= sChar
								Else
									If dtInsurs.Columns.Count - 1 < nCol Then
										dtInsurs.Columns.Add("C" & nCol.ToString)
									End If
									If dtInsurs.Rows.Count - 1 < nRow Then
										Dim drr As DataRow = dtInsurs.NewRow
										dtInsurs.Rows.Add(drr)
									End If
									dtInsurs.Rows(nRow).Item(nCol) = sValue
									sValue = ""
									nCol += 1
								End If
							Else
								sValue &= sChar
							End If
						' Every other character, tab included in this insurer parser, is appended
						' to the current value.
						Case Else
							sValue &= sChar
					End Select
				End If
			Loop

			' Reader and stream are closed only after the whole file has been consumed.
			bReader.Close()
			stram.Close()
			bReader = Nothing
			stram.Dispose()
			stram = Nothing

			' Cells that were never written (short lines, trailing empty fields) are set to empty
			' strings, so later Trim calls always see a string.
			For i = 0 To dtInsurs.Rows.Count - 1
				For j = 0 To dtInsurs.Columns.Count - 1
					If TypeOf dtInsurs.Rows(i).Item(j) Is DBNull Then
						dtInsurs.Rows(i).Item(j) = ""
					End If
				Next
			Next
		End If
		' Created even when patients are skipped, so the table exists for any later reference.
		dtPatients = New DataTable("PATIENTS")
		If IsConvertPatients Then
			Try
				stram = New FileStream(FilePatients, FileMode.Open)
			Catch ex As Exception
				Main.ShowError(ex.ToString())
				Return False
			End Try
			Try
				bReader = New BinaryReader(stram)
			Catch ex As Exception
				Main.ShowError(ex.ToString())
				Return False
			End Try
			' The insurer pass left these at their end-of-file values, so the second pass must
			' reset them before reading.
			IsDelimiterFull = True
			IsQuotes = False
			nCol = 0
			nRow = 0
			sChar = ""
			sValue = ""
			' The Finally closes the patient file even if parsing throws.
			Try
			Do While IsDelimiterFull
				Try
					sChar = bReader.ReadChar()
				Catch ex As Exception
					sChar = ""
					IsDelimiterFull = False
				End Try
				If sChar = "" Then
					IsDelimiterFull = False
					If Not sValue = "" Then
						If dtPatients.Columns.Count - 1 < nCol Then
							dtPatients.Columns.Add("C" & nCol.ToString)
						End If
						If dtPatients.Rows.Count - 1 < nRow Then
							Dim drr As DataRow = dtPatients.NewRow
							dtPatients.Rows.Add(drr)
						End If
						dtPatients.Rows(nRow).Item(nCol) = sValue
						sValue = ""
					End If
				Else
					Dim lAsc As Integer = Asc(sChar)
					Select Case lAsc
						Case 13	'Return - пропускаем
						Case 34	'Двойные кавычки - меняем настройку показывающую линия в кавычках или нет
							If IsQuotes Then
								IsQuotes = False
							Else
								IsQuotes = True
							End If
						' Tab splits fields only in the patient file and only when IsDelimiterTab
						' is set.
						Case 9	'Tab
							If IsDelimiterTab Then
								If IsQuotes Then
									sValue &= sChar
								Else
									If dtPatients.Columns.Count - 1 < nCol Then
										dtPatients.Columns.Add("C" & nCol.ToString)
									End If
									If dtPatients.Rows.Count - 1 < nRow Then
										Dim drr As DataRow = dtPatients.NewRow
										dtPatients.Rows.Add(drr)
									End If
									dtPatients.Rows(nRow).Item(nCol) = sValue
									sValue = ""
									nCol += 1
								End If
							Else
								sValue &= sChar
							End If
						Case 10	'EndLine
							If Not sValue = "" Then
								If dtPatients.Columns.Count - 1 < nCol Then
									dtPatients.Columns.Add("C" & nCol.ToString)
								End If
								If dtPatients.Rows.Count - 1 < nRow Then
									Dim drr As DataRow = dtPatients.NewRow
									dtPatients.Rows.Add(drr)
								End If
								dtPatients.Rows(nRow).Item(nCol) = sValue
								sValue = ""
							End If
							sValue = ""
							If dtPatients.Rows.Count - 1 >= nRow Then nRow += 1
							nCol = 0
							IsQuotes = False
						Case 44	'Zapatka
							If IsDelimiterZapat Then
								If IsQuotes Then
									sValue &= sChar
								Else
									If dtPatients.Columns.Count - 1 < nCol Then
										dtPatients.Columns.Add("C" & nCol.ToString)
									End If
									If dtPatients.Rows.Count - 1 < nRow Then
										Dim drr As DataRow = dtPatients.NewRow
										dtPatients.Rows.Add(drr)
									End If
									dtPatients.Rows(nRow).Item(nCol) = sValue
									sValue = ""
									nCol += 1
								End If
							Else
								sValue &= sChar
							End If
						Case 59	'Точка с запятой
							If IsDelimiterTochZap Then
								If IsQuotes Then
									sValue &= sChar
								Else
									If dtPatients.Columns.Count - 1 < nCol Then
										dtPatients.Columns.Add("C" & nCol.ToString)
									End If
									If dtPatients.Rows.Count - 1 < nRow Then
										Dim drr As DataRow = dtPatients.NewRow
										dtPatients.Rows.Add(drr)
									End If
									dtPatients.Rows(nRow).Item(nCol) = sValue
									sValue = ""
									nCol += 1
								End If
							Else
								sValue &= sChar
							End If
						Case 124	'|	Вертикальная черта
							If IsDelimiterPalka Then
								If IsQuotes Then
									sValue &= sChar
								Else
									If dtPatients.Columns.Count - 1 < nCol Then
										dtPatients.Columns.Add("C" & nCol.ToString)
									End If
									If dtPatients.Rows.Count - 1 < nRow Then
										Dim drr As DataRow = dtPatients.NewRow
										dtPatients.Rows.Add(drr)
									End If
									dtPatients.Rows(nRow).Item(nCol) = sValue
									sValue = ""
									nCol += 1
								End If
							Else
								sValue &= sChar
							End If

						Case Else
							sValue &= sChar
					End Select
				End If
			Loop
			Finally
			bReader.Close()
			stram.Close()
			bReader = Nothing
			stram.Dispose()
			stram = Nothing
			End Try

			' nCount is the last row index. Row 0 holds headers, so the patient loop later runs
			' from 1 to nCount.
			nCount = dtPatients.Rows.Count - 1
			My.Forms.FrConverter.ProgressBar.Maximum = nCount
			For i = 0 To nCount
				For j = 0 To dtPatients.Columns.Count - 1
					If TypeOf dtPatients.Rows(i).Item(j) Is DBNull Then
						dtPatients.Rows(i).Item(j) = ""
					End If
				Next
			Next
		End If	 'If IsConvertPatients

		' Starting PAN counter read before any records are saved.
		PanNew = DM.GetDataFieldInt("select P_KEY from PAN_KEY")
		' State and marital views are loaded here, before the save loops call GetIdState and
		' GetIdMarital.
		dvState = DM.GetData("select ID,CODE from STATES")
		dvMarital = DM.GetData("select * from MARITAL")

		' Collects each provider's ID, code and names from PHYS rows flagged PROVIDER, in code
		' order.
		Dim arProvs As New arProviders
		dvProvs = DM.GetData("select * from PHYS where PROVIDER order by CODE")
		For i = 0 To dvProvs.Count - 1
			arProvs.AddProvider(dvProvs(i)("ID"), dvProvs(i)("CODE"), dvProvs(i)("LASTNAME"), dvProvs(i)("FIRSTNAME"))
		Next

		If IsConvertInsurances Then
			Dim arInsur As New arInsurs
			' Starts at row 1 because row 0 holds the headers. Each data row appends one insurer
			' and raises PanNew by one.
			For i = 1 To dtInsurs.Rows.Count - 1
				sNotes = ""
				PanNew += 1
				arInsur.AddInsur()

				For j = 0 To dtInsurs.Columns.Count - 1
					' Headers are matched trimmed and uppercased, so a header written " icode"
					' still selects ICODE.
					sKey = dtInsurs.Rows(0).Item(j).ToString.Trim.ToUpper
					sValue = dtInsurs.Rows(i).Item(j).ToString.Trim

					Select Case sKey
						Case "ICODE"
							arInsur.ItemLast.Code = sValue
						Case "INAME"
							arInsur.ItemLast.Name = sValue
						Case "IADDR1"
							arInsur.ItemLast.Address = sValue
						Case "IADDR2"
							arInsur.ItemLast.Address2 = sValue
						Case "ICITY"
							arInsur.ItemLast.City = sValue
						Case "ISTATE"
							arInsur.ItemLast.State = sValue
							' The state text is kept and also resolved to an ID. An unknown code
							' gives 0.
							arInsur.ItemLast.IdState = GetIdState(sValue)
						Case "IZIP"
							arInsur.ItemLast.Zip = sValue
						Case "IPHONE"
							arInsur.ItemLast.Phone = MyParent.GetPhone(sValue)
                        ' These headers are recognised only so that they are not reported as
                        ' unknown.
                        Case "ICONTACT"	 'не используется
                        Case "ITYPE"	'не используется
                        Case "ICSZ"	'не используется
                        Case "INAME2"	'не используется

                        ' An unrecognised insurer header is passed to tr and skipped; the row
                        ' still imports.
                        Case Else
                            tr("Insurance Import - Unknown field: " & sKey)
                    End Select
				Next
			Next
			' Insurers are saved only after all rows are built. The first failing save ends Run
			' with False; insurers saved before it stay, and patients are not processed.
			For i = 0 To arInsur.Count - 1
				If Not SaveInsur(arInsur(i)) Then Return False
			Next
		End If	'If IsConvertInsurances

		Dim arPat As New arPatients

		If IsConvertPatients Then
			' Each patient data row becomes one patient, an optional authorization, and at most
			' one claim with up to two lines.
			For i = 1 To nCount
				' A fresh claim per row. The two procedure lines are created only when one of
				' their columns appears, and a null line is not saved.
				Dim drClaim As New ExtAPI.blClaims.drClaim
				Dim drlPrim As blProcedureLines.drProcedureLine = Nothing
				Dim drlSec As blProcedureLines.drProcedureLine = Nothing
				sNotes = ""
				' The new patient is always reached through ItemLast, which assumes AddPatient
				' appends at the end.
				arPat.AddPatient(0)
				arPat.ItemLast.IdProvider = IdProvider

				For j = 0 To dtPatients.Columns.Count - 1
					sKey = dtPatients.Rows(0).Item(j).ToString.Trim.ToUpper
					sValue = dtPatients.Rows(i).Item(j).ToString.Trim

					' The first blank header ends the column scan for the row. With headers
					' PAN,,LASTNAME, the LASTNAME column is never read.
					If sKey.Length = 0 Then Exit For

					Select Case sKey
						Case "PAN"
							arPat.ItemLast.PAN = sValue
						Case "FIRSTNAME"
							arPat.ItemLast.FirstName = sValue
						Case "MIDDLEINITIAL"
							arPat.ItemLast.MiddleName = sValue
						Case "LASTNAME"
							arPat.ItemLast.LastName = sValue
						Case "ADDRESS1"
							arPat.ItemLast.Address1 = sValue
						Case "ADDRESS2"
							arPat.ItemLast.Address2 = sValue
						Case "CITY"
							arPat.ItemLast.City = sValue
						Case "STATE"
							arPat.ItemLast.State = sValue
							arPat.ItemLast.IdState = GetIdState(sValue)
						Case "ZIPCODE"
							arPat.ItemLast.Zip = sValue
						' DOB is first converted with the current culture and the time part is
						' dropped. If that fails, an 8-digit number is read as year, month and
						' day, so 19800215 becomes 15 Feb 1980. Other lengths get the fixed
						' tick-count date, and an 8-character non-numeric value leaves DOB as it
						' was.
						Case "DOB"
							Try
								Dim dt As Date = sValue
								arPat.ItemLast.DOB = New Date(dt.Year, dt.Month, dt.Day)
							Catch ex As Exception
								If sValue.Length = 8 Then
									If IsNumeric(sValue) Then
										arPat.ItemLast.DOB = New Date(CInt(sValue.Substring(0, 4)), CInt(sValue.Substring(4, 2)), CInt(sValue.Substring(6, 2)), 0, 0, 0)
									End If
								Else
									arPat.ItemLast.DOB = New Date(599264352000000000)
								End If
							End Try
						Case "SEX"
							arPat.ItemLast.Sex = sValue
						Case "MARITAL"
							arPat.ItemLast.Marital = sValue
						Case "INSURANCEID"
							arPat.ItemLast.InsurIdNo = sValue
						' An unparsable service date gets the fixed tick-count date, which the
						' check after saving treats as no claim.
						Case "DATEOFSERVICE"
							Try
								Dim dt As Date = sValue
								drClaim.DOS = New Date(dt.Year, dt.Month, dt.Day)
							Catch ex As Exception
								drClaim.DOS = New Date(599264352000000000)
							End Try
						' The diagnosis ID is found or created at once and carried on the claim
						' into both the claim and its lines.
						Case "DIAGNOSIS"
							drClaim.IdDiagnosis = GetDiag(sValue)
						' The authorization is found or created now and its ID kept on the
						' patient. The raw code stays on the claim so SaveClaim can resolve it
						' again.
						Case "AUTHORIZATIONNUMBER"
							arPat.ItemLast.IdPriorAut = GetPriorAut(sValue)
							drClaim.PriorAutorizationCode = sValue
						Case "PROCEDURE1"
							' PROCEDURE1 gives the primary line its procedure code.
							If drlPrim Is Nothing Then
								drlPrim = New blProcedureLines.drProcedureLine
							End If
							drlPrim.ProcCode = sValue
						' MODIFIER1 and MODIFIER2 fill the primary line's first and second
						' modifiers. MODIFIER3 fills the secondary line's first modifier.
						Case "MODIFIER1"
							If drlPrim Is Nothing Then
								drlPrim = New blProcedureLines.drProcedureLine
							End If
							drlPrim.IdModif1 = GetModif(sValue)
						' GetDecimal turns empty or unparsable text into 0, so a bad unit value
						' never stops the import.
						Case "UNIT1"
							If drlPrim Is Nothing Then
								drlPrim = New blProcedureLines.drProcedureLine
							End If
							drlPrim.UnitsCharge = GetDecimal(sValue)
						Case "DOLLAR1"
							If drlPrim Is Nothing Then
								drlPrim = New blProcedureLines.drProcedureLine
							End If
							drlPrim.UnitsDays = GetDecimal(sValue)
						Case "PROCEDURE2"
							If drlSec Is Nothing Then
								drlSec = New blProcedureLines.drProcedureLine
							End If
							drlSec.ProcCode = sValue
						Case "MODIFIER3"
							If drlSec Is Nothing Then
								drlSec = New blProcedureLines.drProcedureLine
							End If
							drlSec.IdModif1 = GetModif(sValue)
						Case "UNIT2"
							If drlSec Is Nothing Then
								drlSec = New blProcedureLines.drProcedureLine
							End If
							drlSec.UnitsCharge = GetDecimal(sValue)
						Case "DOLLAR2"
							If drlSec Is Nothing Then
								drlSec = New blProcedureLines.drProcedureLine
							End If
							drlSec.UnitsDays = GetDecimal(sValue)
						Case "MODIFIER2"
							If drlPrim Is Nothing Then
								drlPrim = New blProcedureLines.drProcedureLine
							End If
							drlPrim.IdModif2 = GetModif(sValue)
						' Phones are stored raw here and formatted by the parent's GetPhone inside
						' SavePatient.
						Case "HOMEPHONE"
							arPat.ItemLast.HomePhone = sValue
						Case "WORKPHONE"
							arPat.ItemLast.WorkPhone = sValue
                        Case "SSN"
                            arPat.ItemLast.SSN = sValue
                        Case "EMAIL"	'не используется
                        Case "INACTIVE"	'не используется

                        ' Unknown patient headers are passed to tr with their value and noted in
                        ' sNotes; the row continues.
                        Case Else
                            tr("Unknown field : " & sKey & " Value: " & sValue)
                            sNotes &= "Ignore field : " & sKey & " Value: " & sValue & "   "
                    End Select
				Next

				' If the patient cannot be saved, Run shows the first name and ends with False.
				' Rows saved before it stay in the database.
				If Not SavePatient(arPat.ItemLast) Then
					Main.ShowError(arPat.ItemLast.FirstName)
					Return False
				End If
				' The row's authorization is linked to the patient. A row with a service date also
				' gives a claim for the patient, with each line on it.
				CheckPriorAut(arPat.ItemLast)
				CheckPatDef(arPat.ItemLast)
				' Rows whose service date was set to the fixed tick-count date get no claim and no
				' lines.
				If drClaim.DOS <> New Date(599264352000000000) Then
					' SaveClaim sets drClaim.Id, existing or new, and SaveTransact writes it as
					' IDCLAIMS, so the claim must be saved before its lines.
					SaveClaim(drClaim, arPat.ItemLast)
					If Not drlPrim Is Nothing Then SaveTransact(drClaim, drlPrim)
					If Not drlSec Is Nothing Then SaveTransact(drClaim, drlSec)
				End If

			Next
			' Runs once after every row, so balances reflect all claims, including those just
			' added.
			UpdatePatientsBalances()
		End If	 'If IsConvertPatients

		'Save New PATIENT Pan numbers
		PanNew += 1
        Main.CV.SaveNewPAN(PanNew)

        ' Reached only when no file open and no insurer or patient save failed.
        MsgBox("Import completed")
        Return True

	End Function

	''' <summary>
	''' Finds a patient by PAN, trimmed and case-insensitive, or creates one. An existing patient is
	''' left unchanged and only its ID is copied to Pat; a new one's ID is copied too. Returns True
	''' in both cases.
	''' </summary>
	Public Function SavePatient(ByVal Pat As arPatients.drPatient) As Boolean
		' Matches on trimmed, uppercased PAN, with the value escaped before it goes into the SQL
		' text.
		Dim dvPat As DataView = DM.GetData("select * from PATIENT1 where trim(upper(PAN))='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Pat.PAN.Trim.ToUpper) & "'")
		' A match counts only for a non-blank PAN. Every row with an empty PAN creates a new
		' patient, even if a patient with an empty PAN already exists.
		If dvPat.Count > 0 AndAlso Pat.PAN.Trim <> "" Then
			' An existing patient is not updated from the file; only its ID is taken, so the claim
			' and links attach to it.
			Pat.Id = dvPat.Item(0).Item("ID")
			IsPatientNew = False
			Return True
		Else
			Dim drPat1, drPat2 As DataRow
			Dim dtOld As New DateTime(599264352000000000)
			' Two rows are fetched for ID 0 and filled with the patient's data. The value returned
			' by the save call with ID 0 becomes Pat.Id.
			drPat1 = DM.Patient.GetRowById1(0)
			drPat2 = DM.Patient.GetRowById2(0)

			'Insert
			drPat1.Item("FIRSTNAME") = Pat.FirstName
			drPat1.Item("LASTNAME") = Pat.LastName
			drPat1.Item("MIDDLENAME") = Pat.MiddleName
			drPat1.Item("PAN") = Pat.PAN

			drPat2.Item("ADDRESS1") = Pat.Address1
			drPat2.Item("ADDRESS2") = Pat.Address2
			drPat2.Item("CITY") = Pat.City
			drPat2.Item("DOB") = Pat.DOB
			drPat2.Item("HOMEPHONE") = MyParent.GetPhone(Pat.HomePhone)
			' Marital text is turned into an ID. Unknown text gives 0 after a message.
			drPat2.Item("IDMARITAL") = GetIdMarital(Pat.Marital)
			' The import provider is written as both the providing and the referring physician.
			drPat2.Item("IDPHYSPROV") = Pat.IdProvider
			drPat2.Item("IDPHYSREF") = Pat.IdProvider
			drPat2.Item("IDSTATE") = Pat.IdState
			drPat2.Item("SEX") = Pat.Sex
			drPat2.Item("SSN") = Pat.SSN
			drPat2.Item("WORKPHONE") = MyParent.GetPhone(Pat.WorkPhone)
			drPat2.Item("ZIPCODE") = Pat.Zip
			drPat2.Item("ZIPEXT") = Pat.ZipExt

			Pat.Id = DM.Patient.SaveRowById(drPat1, drPat2, 0)

			Return True
		End If
	End Function

	''' <summary>
	''' Reuses a claim with the same patient, service date and authorization ID, so importing the
	''' same row again attaches new lines to the existing claim. Otherwise it inserts a claim. It
	''' sets oClaim.Id and returns it in both cases.
	''' </summary>
	Private Function SaveClaim(ByVal oClaim As ExtAPI.blClaims.drClaim, ByVal Pat As arPatients.drPatient) As Integer
		Dim nId As Integer
		Dim sSQL As String
		Dim dvClaim As DataView
		oClaim.IdPatient = Pat.Id
		' The service date is passed through Main.DtoC into the SQL text, and the authorization ID
		' is looked up again from the code kept on the claim.
		dvClaim = DM.GetData(String.Format("SELECT * FROM CLAIMS WHERE IDPATIENT = {0} AND DOS = {1} AND IDPRIORAUT={2}", Pat.Id, Main.DtoC(oClaim.DOS), DM.PriorAut.GetIdByCode(oClaim.PriorAutorizationCode)))
		If dvClaim.Count > 0 Then
			oClaim.Id = dvClaim.Item(0).Item("ID")
			Return oClaim.Id
		Else
			oClaim.Id = PK.GetNewId()
			' Each listed column has one placeholder and one parameter added in the same order, so
			' a column added here needs both a placeholder and a parameter at the matching
			' position.
			sSQL = "insert into CLAIMS " &
			"(charges1, charges2, currillnes, eprocessed, firstdate, hospfrom, hospto, id,idclacon, idfacility, idpatient, " &
			  "idstate, localuse2, medcode, origref, outsidelab,paid, processed, unfrom, unto, filedate, lastseen, anesfrom, anesto, " &
			  "mininunits,minutcharg, totalcharg, statshow, dos, balance, ispribill, issecbill, ispatbill," &
			 "ispripaid, issecpaid, ispatpaid, ispriadj, issecadj, ispaynrec, isnotbill, patport," &
			 "islawbill, islawpaid, ispatreass, idprioraut, locdate, idadmhr, idadmtype, isub04," &
			 "idbilltype, totminutes, dateproc, idordprov, isrenaspro, idinsur, acuteman," &
			 "isterbill, isindbill, isterpaid, isindpaid, isteradj, isindadj, notbillpat, iddiagnos1," &
			 "iddiagnos2, iddiagnos3, iddiagnos4, iddiagnos5, iddiagnos6, idrefprov, idsvprov, condindex, box10d, box19, isxrays, idrendprov) " &
			 " values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
			Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sSQL, DM.GetConnection)

			cmd.Parameters.Add("@CHARGES1", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0							'charges1, 
			cmd.Parameters.Add("@CHARGES2", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0							'charges2, 
			cmd.Parameters.Add("@CURRILLNES", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)	 'currillnes, 
			cmd.Parameters.Add("@EPROCESSED", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False								'eprocessed, 
			cmd.Parameters.Add("@FIRSTDATE", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)		'firstdate, 
			cmd.Parameters.Add("@HOSPFROM", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)		 'hospfrom, 
			cmd.Parameters.Add("@HOSPTO", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)		 'hospto, 
			cmd.Parameters.Add("@ID", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = oClaim.Id													'id,
			cmd.Parameters.Add("@IDCLACON", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0												   'idclacon, 
			' The facility is resolved from the claim's FacilityCode, not from the IdFacility
			' field.
			cmd.Parameters.Add("@IDFACILITY", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = DM.Facility.GetIdByCode(oClaim.FacilityCode)		  'idfacility, 
			cmd.Parameters.Add("@IDPATIENT", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = oClaim.IdPatient										   'idpatient, 
			cmd.Parameters.Add("@IDSTATE", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0													  'idstate, 
			cmd.Parameters.Add("@LOCALUSE2", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""												  'localuse2, 
			cmd.Parameters.Add("@MEDCODE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""													'medcode, 
			cmd.Parameters.Add("@ORIGREF", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""													'origref, 
			cmd.Parameters.Add("@OUTSIDELAB", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False										   'outsidelab,
			cmd.Parameters.Add("@PAID", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False										   'paid,
			cmd.Parameters.Add("@PROCESSED", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False												 'processed, 
			cmd.Parameters.Add("@UNFROM", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)				 'unfrom, 
			cmd.Parameters.Add("@UNTO", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)			    'unto, 
			cmd.Parameters.Add("@FILEDATE", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)			 'filedate, 
			cmd.Parameters.Add("@LASTSEEN", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)			    'lastseen, 
			cmd.Parameters.Add("@ANESFROM", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""												  'anesfrom, 
			cmd.Parameters.Add("@ANESTO", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""													 'anesto, 
			cmd.Parameters.Add("@MININUNITS", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0	'mininunits,
			cmd.Parameters.Add("@MINUTCHARG", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0						  'minutcharg, 
			' The total charge comes from the claim object; the balance is inserted as 0.
			cmd.Parameters.Add("@TOTALCHARG", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = oClaim.TotalCharge							'totalcharg, 
			cmd.Parameters.Add("@STATSHOW", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False											   'statshow, 
			cmd.Parameters.Add("@DOS", MySql.Data.MySqlClient.MySqlDbType.Date).Value = oClaim.DOS													 'dos, 
			cmd.Parameters.Add("@BALANCE", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0													'balance,
			cmd.Parameters.Add("@ISPRIBILL", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False										   'ispribill, 
			cmd.Parameters.Add("@ISSECBILL", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False										  'issecbill, 
			cmd.Parameters.Add("@ISPATBILL", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False										  'ispatbill,
			cmd.Parameters.Add("@ISPRIPAID", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False										  'ispripaid, 
			cmd.Parameters.Add("@ISSECPAID", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False										  'issecpaid, 
			cmd.Parameters.Add("@ISPATPAID", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False										  'ispatpaid, 
			cmd.Parameters.Add("@ISPRIADJ", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False												'ispriadj, 
			cmd.Parameters.Add("@ISSECADJ", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False												'issecadj, 
			cmd.Parameters.Add("@ISPAYNREC", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False											  'ispaynrec, 
			cmd.Parameters.Add("@ISNOTBILL", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False											  'isnotbill, 
			cmd.Parameters.Add("@PATPORT", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0												  'patport,
			cmd.Parameters.Add("@ISLAWPAID", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False											  'islawpaid, 
			cmd.Parameters.Add("@ISLAWBILL", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False											  'islawbill, 
			cmd.Parameters.Add("@ISPATREASS", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False											 'ispatreass, 
			cmd.Parameters.Add("@IDPRIORAUT", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = DM.PriorAut.GetIdByCode(oClaim.PriorAutorizationCode)														'idprioraut, 
			cmd.Parameters.Add("@LOCDATE", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)												  'locdate, 
			cmd.Parameters.Add("@IDADMHR", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0																		  'idadmhr, 
			cmd.Parameters.Add("@IDADMTYPE", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0																	 'idadmtype, 
			cmd.Parameters.Add("@ISUB04", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False																'isub04,
			cmd.Parameters.Add("@IDBILLTYPE", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0																'idbilltype, 
			cmd.Parameters.Add("@TOTMINUTES", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0																'totminutes, 
			cmd.Parameters.Add("@DATEPROC", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)												'dateproc, 
			cmd.Parameters.Add("@IDORDPROV", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0																	  'idordprov, 
			cmd.Parameters.Add("@isrenaspro", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False																 'isrenaspro, 
			' The insurer is the class-wide IdInsur field, the same for every imported claim.
			cmd.Parameters.Add("@IdInsur", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = IdInsur																 'idinsur, 
			cmd.Parameters.Add("@acuteman", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)												 'acuteman, 
			cmd.Parameters.Add("@isterbill", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False																  'isterbill, 
			cmd.Parameters.Add("@isindbill", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False																  'isindbill, 
			cmd.Parameters.Add("@isterpaid", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False																  'isterpaid, 
			cmd.Parameters.Add("@isindpaid", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False																  'isindpaid, 
			cmd.Parameters.Add("@isteradj", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False																	'isteradj, 
			cmd.Parameters.Add("@isindadj", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False																	'isindadj, 
			cmd.Parameters.Add("@notbillpat", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False																 'notbillpat, 
			cmd.Parameters.Add("@iddiagnos1", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = oClaim.IdDiagnosis																	  'iddiagnos1, 
			cmd.Parameters.Add("@iddiagnos2", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0																	  'iddiagnos2, 
			cmd.Parameters.Add("@iddiagnos3", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0																	  'iddiagnos3, 
			cmd.Parameters.Add("@iddiagnos4", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0																	  'iddiagnos4, 
			cmd.Parameters.Add("@iddiagnos5", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0																	  'iddiagnos5, 
			cmd.Parameters.Add("@iddiagnos6", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0																	  'iddiagnos6, 
			cmd.Parameters.Add("@idrefprov", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0																	   'idrefprov, 
			cmd.Parameters.Add("@idsvprov", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0																	   'idsvprov, 
			cmd.Parameters.Add("@condindex", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0																  'condindex, 
			cmd.Parameters.Add("@box10d", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""																	   'box10d, 
			cmd.Parameters.Add("@box19", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""																	'box19, 
			cmd.Parameters.Add("@isxrays", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False																  'isxrays, 
			' The rendering provider is the provider chosen for the import, as on the patient.
			cmd.Parameters.Add("@IDRENDPROV", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = Pat.IdProvider		'idrendprov
			' A failed insert only shows a message box. The new ID is still returned and the
			' import goes on.
			Try
				cmd.ExecuteNonQuery()
			Catch ex As Exception
				MsgBox("Er342" & vbCr & ex.ToString & vbCr & "Command: " & sSQL & vbCr & ex.StackTrace)
			End Try
			' The connection is closed after each statement here and in every insert helper below.
			DM.CloseConnection()

			Return oClaim.Id
		End If

	End Function

	''' <summary>
	''' Writes one TRANSACT row per procedure line, dated from the claim's DOS for both service-from
	''' and service-to. It returns the claim ID, not the line ID.
	''' </summary>
	Private Function SaveTransact(ByVal oClaim As ExtAPI.blClaims.drClaim, ByVal Line As blProcedureLines.drProcedureLine) As Integer
		' Both are looked up before the command is made, as each lookup may close the shared connection.
		Line.Id = PK.GetNewId()
		Dim IdProcCode As Integer = GetProc(Line.ProcCode)
		Dim sSQL As String = "insert into TRANSACT " &
		"(EMG,FAMILYPLAN,ID,IDCLAIMS,IDPATIENT,IDDIAGNOS,IDDIAGNOS2,IDDIAGNOS3,IDDIAGNOS4,IDDIAGNOS5,IDDIAGNOS6, " &
		"IDMODIF1,IDMODIF2,IDMODIF3,IDMODIF4,IDPROCCODE,IDSERVPL, " &
		"SERVFROM,SERVTO,UNITSCHARG,UNITSDAYS,IDUBREV,IDUBCODE,ISUB04) " &
		"values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
		Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sSQL, DM.GetConnection)

		cmd.Parameters.Add("@EMG", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""			  'EMG, 
		cmd.Parameters.Add("@FAMILYPLAN", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""		   'FAMILYPLAN, 
		cmd.Parameters.Add("@ID", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = Line.Id			'ID, 
		cmd.Parameters.Add("@IDCLAIMS", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = oClaim.Id			'IDCLAIMS, 
		cmd.Parameters.Add("@IDPATIENT", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = oClaim.IdPatient			'IDPATIENT, 
		' The line carries the claim's single diagnosis. The other diagnosis, modifier and UB
		' columns are written as 0.
		cmd.Parameters.Add("@IDDIAGNOS", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = oClaim.IdDiagnosis		'IDDIAGNOS, 
		cmd.Parameters.Add("@IDDIAGNOS2", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0		  'IDDIAGNOS2, 
		cmd.Parameters.Add("@IDDIAGNOS3", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0		  'IDDIAGNOS3, 
		cmd.Parameters.Add("@IDDIAGNOS4", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0		  'IDDIAGNOS4, 
		cmd.Parameters.Add("@IDDIAGNOS5", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0		  'IDDIAGNOS5, 
		cmd.Parameters.Add("@IDDIAGNOS6", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0		  'IDDIAGNOS6, 
		cmd.Parameters.Add("@IDMODIF1", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = Line.IdModif1	 'IDMODIF1, 
		cmd.Parameters.Add("@IDMODIF2", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = Line.IdModif2		  'IDMODIF2, 
		cmd.Parameters.Add("@IDMODIF3", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0		  'IDMODIF3, 
		cmd.Parameters.Add("@IDMODIF4", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0		  'IDMODIF4, 
		cmd.Parameters.Add("@IDPROCCODE", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = IdProcCode		'IDPROCCODE, 
		cmd.Parameters.Add("@IDSERVPL", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0			'IDSERVPL, 
		cmd.Parameters.Add("@SERVFROM", MySql.Data.MySqlClient.MySqlDbType.Date).Value = oClaim.DOS		 'SERVFROM, 
		cmd.Parameters.Add("@SERVTO", MySql.Data.MySqlClient.MySqlDbType.Date).Value = oClaim.DOS			'SERVTO, 
		cmd.Parameters.Add("@UNITSCHARG", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = Line.UnitsDays		 'UNITSCHARG, 
		cmd.Parameters.Add("@UNITSDAYS", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = Line.UnitsCharge	  'UNITSDAYS, 
		cmd.Parameters.Add("@IDUBREV", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0		  'IDUBREV, 
		cmd.Parameters.Add("@IDUBCODE", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0		 'IDUBCODE, 
		cmd.Parameters.Add("@ISUB04", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False			 'ISUB04,
		' As with claims, a failed insert shows a message and the import continues.
		Try
			cmd.ExecuteNonQuery()
		Catch ex As Exception
			MsgBox("Er342" & vbCr & ex.ToString & vbCr & "Command: " & sSQL & vbCr & ex.StackTrace)
		End Try
		DM.CloseConnection()

		Return oClaim.Id
	End Function

	''' <summary>
	''' Inserts an active Primary insurance detail for the patient, using IdInsur and the patient's
	''' insurance ID number. The other fields are written as fixed empty or zero values. It returns
	''' False when the insert throws.
	''' </summary>
	Private Function SaveInsurDetails(Pat As arPatients.drPatient) As Boolean
		Dim bResult As Boolean
		Dim Id = PK.GetNewId()
		Dim sSQL As String = "insert into INSURDETAILS " &
		   "(ID,IDPATIENT,INSTYPE,ISACTIVE,IDINSUR,IDNO,GROUPNO, EMPLOYER, STDATE, EXPDATE,  " &
		   "COPAYIND, COPAYDOL, COPAYPER,ASSAME, LASTNAME, FIRSTNAM, ADDRESS, CITY, IDSTATE,  " &
		   "ZIPCODE, ZIPEXT, IDPATINS, ISSIGN, DOB, SEX ) " &
		   "values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
		Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sSQL, DM.GetConnection)
		cmd.Parameters.Add("@ID", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = Id					  'ID, 
		cmd.Parameters.Add("@IDPATIENT", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = Pat.Id				'IDPATIENT, 
		cmd.Parameters.Add("@INSTYPE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = "Primary"		   'INSTYPE, 
		cmd.Parameters.Add("@ISACTIVE", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = True			  'ISACTIVE, 
		cmd.Parameters.Add("@IDINSUR", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = IdInsur				 'IDINSUR, 
		cmd.Parameters.Add("@IDNO", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = Pat.InsurIdNo		   'IDNO, 
		cmd.Parameters.Add("@GROUPNO", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""				  'GROUPNO, 
		cmd.Parameters.Add("@EMPLOYER", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""				 'EMPLOYER, 
		cmd.Parameters.Add("@STDATE", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)			 'STDATE, 
		cmd.Parameters.Add("@EXPDATE", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)			  'EXPDATE, 
		cmd.Parameters.Add("@COPAYIND", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False						'COPAYIND, 
		cmd.Parameters.Add("@COPAYDOL", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0					  'COPAYDOL, 
		cmd.Parameters.Add("@COPAYPER", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0					   'COPAYPER, 
		cmd.Parameters.Add("@ASSAME", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = True							'ASSAME, 
		cmd.Parameters.Add("@LASTNAME", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""				 'LASTNAME, 
		cmd.Parameters.Add("@FIRSTNAM", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""				 'FIRSTNAM, 
		cmd.Parameters.Add("@ADDRESS", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""				 'ADDRESS, 
		cmd.Parameters.Add("@CITY", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""				 'CITY, 
		cmd.Parameters.Add("@IDSTATE", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0				 'IDSTATE, 
		cmd.Parameters.Add("@ZIPCODE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""				'ZIPCODE, 
		cmd.Parameters.Add("@ZIPEXT", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""				 'ZIPEXT, 
		cmd.Parameters.Add("@IDPATINS", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 1094				'IDPATINS, 
		cmd.Parameters.Add("@ISSIGN", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False				 'ISSIGN, 
		cmd.Parameters.Add("@DOB", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)					   'DOB, 
		cmd.Parameters.Add("@SEX", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""					  'sex
		Try
			cmd.ExecuteNonQuery()
			bResult = True
		Catch ex As Exception
			MsgBox("Er341" & vbCr & ex.ToString & vbCr & "Command: " & sSQL & vbCr & ex.StackTrace)
			bResult = False
		End Try
		DM.CloseConnection()
		Return bResult

	End Function

	''' <summary>
	''' A blank code gives 0 and writes nothing. Otherwise it matches on trimmed uppercase code. A
	''' new authorization is stored with IDPATIENT 0, filled in later by CheckPriorAut, with 10
	''' maximum visits, 1 visit used and a limit date 100 days after the import day.
	''' </summary>
	Private Function GetPriorAut(ByVal sValue As String) As Integer
		Dim dvPriorAut As DataView
		Dim nId As Integer

		If sValue.Trim = "" Then Return 0
		dvPriorAut = DM.GetData("select * from PRIORAUT where trim(upper(CODE))='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(sValue.Trim.ToUpper) & "'")
		If dvPriorAut.Count > 0 Then
			nId = dvPriorAut.Item(0).Item("ID")
		Else
			' The new ID is returned even if the insert then fails.
			nId = PK.GetNewId()
			Dim sSQL As String = "insert into PRIORAUT " &
			  "(ID, IDPATIENT, CODE,MAXVISITS, MAXDATE, VISITED, ISDISABLED , DESCRP) " &
			  "values (?,?,?,?,?,?,?,?)"
			Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sSQL, DM.GetConnection)
			cmd.Parameters.Add("@ID", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = nId					  'ID, 
			cmd.Parameters.Add("@IDPATIENT", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0				 'IDPATIENT, 
			cmd.Parameters.Add("@CODE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = sValue.Trim.ToUpper		  'CODE, 
			cmd.Parameters.Add("@MAXVISITS", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 10				 'MAXVISITS, 
			cmd.Parameters.Add("@MAXDATE", MySql.Data.MySqlClient.MySqlDbType.Date).Value = Today.AddDays(100)			'MAXDATE, 
			cmd.Parameters.Add("@VISITED", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 1				   'VISITED
			cmd.Parameters.Add("@ISDISABLED", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False				 'isdisabled
			cmd.Parameters.Add("@DESCRP", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""					 'DESCRP
			Try
				cmd.ExecuteNonQuery()
			Catch ex As Exception
				MsgBox("Er342" & vbCr & ex.ToString & vbCr & "Command: " & sSQL & vbCr & ex.StackTrace)
			End Try
			DM.CloseConnection()
		End If
		Return nId
	End Function

	''' <summary>
	''' Points the authorization at the patient just saved. When several patients share one code,
	''' the authorization ends up linked to the last of them. Returns 0 on every path.
	''' </summary>
	Private Function CheckPriorAut(ByVal Pat As arPatients.drPatient) As Integer
		Dim sSQL As String
		Dim cmd As MySql.Data.MySqlClient.MySqlCommand = Nothing

		If Pat.IdPriorAut = 0 Then Return 0

		sSQL = "update PRIORAUT set IDPATIENT=" & Pat.Id.ToString & " where ID=" & Pat.IdPriorAut.ToString
		cmd = New MySql.Data.MySqlClient.MySqlCommand(sSQL, DM.GetConnection)
		Try
			cmd.ExecuteNonQuery()
		Catch ex As Exception
			MsgBox("Er342" & vbCr & ex.ToString & vbCr & "Command: " & sSQL & vbCr & ex.StackTrace)
		End Try
		DM.CloseConnection()
		Return 0
	End Function

	''' <summary>
	''' Keeps the PATDEF row, keyed by patient ID, pointing at the patient's authorization. It
	''' updates an existing row or inserts one with zeros and fixed dates. Rows without an
	''' authorization ID of at least 1 are skipped.
	''' </summary>
	Private Function CheckPatDef(ByVal Pat As arPatients.drPatient) As Integer
		Dim sSQL As String
		Dim dvPatDef As DataView
		Dim cmd As MySql.Data.MySqlClient.MySqlCommand

		If Pat.IdPriorAut < 1 Then Return 0

		' PATDEF uses the patient ID itself as its key, so there is at most one row per patient.
		dvPatDef = DM.GetData("select * from PATDEF where ID=" & Pat.Id.ToString)
		If dvPatDef.Count > 0 Then
			Dim nId As Integer = dvPatDef.Item(0).Item("ID")
			sSQL = "update PATDEF set IDPRIORAUT=" & Pat.IdPriorAut.ToString & " where ID=" & Pat.Id.ToString
			cmd = New MySql.Data.MySqlClient.MySqlCommand(sSQL, DM.GetConnection)
			Try
				cmd.ExecuteNonQuery()
			Catch ex As Exception
				MsgBox("Er342" & vbCr & ex.ToString & vbCr & "Command: " & sSQL & vbCr & ex.StackTrace)
			End Try
			DM.CloseConnection()
		Else
			sSQL = "insert into PATDEF " &
				"(ID, IDDIAGNOS1, IDDIAGNOS2, IDDIAGNOS3, IDDIAGNOS4, LASTSEEN, CURILL, " &
				"IDCONDREL, IDSTATE, NOTBILL, IDPRIORAUT, BOX19, LOCDATE, IDDIAGNOS5, IDDIAGNOS6, CLIAID, RECALL) " &
				"values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
			cmd = New MySql.Data.MySqlClient.MySqlCommand(sSQL, DM.GetConnection)
			cmd.Parameters.Add("@ID", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = Pat.Id					 'ID, 
			cmd.Parameters.Add("@IDDIAGNOS1", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0				 'IDDIAGNOS1, 
			cmd.Parameters.Add("@IDDIAGNOS2", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0				 'IDDIAGNOS2, 
			cmd.Parameters.Add("@IDDIAGNOS3", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0				 'IDDIAGNOS3, 
			cmd.Parameters.Add("@IDDIAGNOS4", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0				 'IDDIAGNOS4, 
			cmd.Parameters.Add("@LASTSEEN", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)			'LASTSEEN, 
			cmd.Parameters.Add("@CURILL", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)				'CURILL, 
			cmd.Parameters.Add("@IDCONDREL", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0				 'IDCONDREL, 
			cmd.Parameters.Add("@IDSTATE", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0					 'IDSTATE, 
			cmd.Parameters.Add("@NOTBILL", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False				'NOTBILL, 
			cmd.Parameters.Add("@IDPRIORAUT", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = Pat.IdPriorAut	'IDPRIORAUT, 
			cmd.Parameters.Add("@BOX19", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""						'BOX19, 
			cmd.Parameters.Add("@LOCDATE", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)				 'LOCDATE, 
			cmd.Parameters.Add("@IDDIAGNOS5", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0				'IDDIAGNOS5, 
			cmd.Parameters.Add("@IDDIAGNOS6", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0				'IDDIAGNOS6, 
			cmd.Parameters.Add("@CLIAID", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""					 'CLIAID, 'Life of a CLIA ID number
			cmd.Parameters.Add("@RECALL", MySql.Data.MySqlClient.MySqlDbType.Date).Value = New DateTime(599264352000000000)				 'RECALL
			Try
				cmd.ExecuteNonQuery()
			Catch ex As Exception
				MsgBox("Er342" & vbCr & ex.ToString & vbCr & "Command: " & sSQL & vbCr & ex.StackTrace)
			End Try
			DM.CloseConnection()
		End If
		Return 0
	End Function

	''' <summary>
	''' Matches a diagnosis code trimmed and uppercased, or inserts it with that code and empty name
	''' fields. Blank input gives 0, and the new ID is returned even if the insert fails.
	''' </summary>
	Private Function GetDiag(ByVal sValue As String) As Integer
		Dim dvDiag As DataView
		Dim nId As Integer

		If sValue.Trim = "" Then Return 0
		dvDiag = DM.GetData("select * from DIAGNOS where trim(upper(CODE))= '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(sValue.Trim.ToUpper) & "'")
		If dvDiag.Count > 0 Then
			nId = dvDiag.Item(0).Item("ID")
		Else
			nId = PK.GetNewId()
			Dim sSQL As String = "insert into DIAGNOS " &
			  "(ID, CODE, INFORMAL,NAME,CSTATUS, SCUT, ISINACTIVE) " &
			  "values (?,?,?,?,?,?,?)"
			Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sSQL, DM.GetConnection)
			cmd.Parameters.Add("@ID", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = nId					'ID, 
			cmd.Parameters.Add("@CODE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = sValue.Trim.ToUpper				  'CODE, 
			cmd.Parameters.Add("@INFORMAL", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False				'INFORMAL, 
			cmd.Parameters.Add("@NAME", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""					  'NAME, 
			cmd.Parameters.Add("@CSTATUS", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""					 'CSTATUS, 
			cmd.Parameters.Add("@SCUT", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""						'SCUT, 
			cmd.Parameters.Add("@ISINACTIVE", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False				 'ISINACTIVE
			Try
				cmd.ExecuteNonQuery()
			Catch ex As Exception
				MsgBox("Er342" & vbCr & ex.ToString & vbCr & "Command: " & sSQL & vbCr & ex.StackTrace)
			End Try
			DM.CloseConnection()
		End If
		Return nId
	End Function

	''' <summary>
	''' Same find-or-insert rule as GetDiag, for PROCCODE. New procedures get zero prices and empty
	''' names.
	''' </summary>
	Private Function GetProc(ByVal sValue As String) As Integer
		Dim dvProc As DataView
		Dim nId As Integer

		If sValue.Trim = "" Then Return 0
		dvProc = DM.GetData("select * from PROCCODE where trim(upper(CODE))= '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(sValue.Trim.ToUpper) & "'")
		If dvProc.Count > 0 Then
			nId = dvProc.Item(0).Item("ID")
		Else
			nId = PK.GetNewId()
			Dim sSQL As String = "insert into PROCCODE " &
			  "(ID,CODE,COST,DOLLARS,FLATRATE,INFORMAL,ISDOLLARS," &
			 "NAME,NAME2,PERCOM,TYPE,UNIT,UNITTYPE,SCUT,ISNOTBILL,ISTAX," &
			  "TAX,IDMODIF,IDMODIF2,ISCANCELVS,ACTCOST,ISPRN1500) " &
			  "values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
			Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sSQL, DM.GetConnection)
			cmd.Parameters.Add("@ID", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = nId	   'ID, 
			cmd.Parameters.Add("@CODE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = sValue.Trim.ToUpper		'CODE, 
			cmd.Parameters.Add("@COST", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0	 'COST, 
			cmd.Parameters.Add("@DOLLARS", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0 'DOLLARS, 
			cmd.Parameters.Add("@FLATRATE", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0 'FLATRATE, 
			cmd.Parameters.Add("@INFORMAL", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False   'INFORMAL, 
			cmd.Parameters.Add("@ISDOLLARS", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False  'ISDOLLARS,
			cmd.Parameters.Add("@NAME", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""	  'NAME, 
			cmd.Parameters.Add("@NAME2", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""	   'NAME2, 
			cmd.Parameters.Add("@PERCOM", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""	 'PERCOM, 
			cmd.Parameters.Add("@TYPE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""	   'TYPE, 
			cmd.Parameters.Add("@UNIT", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0	 'UNIT, 
			cmd.Parameters.Add("@UNITTYPE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""		  'UNITTYPE, 
			cmd.Parameters.Add("@SCUT", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""	'SCUT, 
			cmd.Parameters.Add("@ISNOTBILL", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False   'ISNOTBILL, 
			cmd.Parameters.Add("@ISTAX", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False 'ISTAX,
			cmd.Parameters.Add("@TAX", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0 	'TAX, 
			cmd.Parameters.Add("@IDMODIF", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0	'IDMODIF, 
			cmd.Parameters.Add("@IDMODIF2", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = 0 	'IDMODIF2, 
			cmd.Parameters.Add("@ISCANCELVS", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False 'ISCANCELVS, 
			cmd.Parameters.Add("@ACTCOST", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0  'ACTCOST, 
			cmd.Parameters.Add("@ISPRN1500", MySql.Data.MySqlClient.MySqlDbType.Bit).Value = False   'ISPRN1500
			Try
				cmd.ExecuteNonQuery()
			Catch ex As Exception
				MsgBox("Er342" & vbCr & ex.ToString & vbCr & "Command: " & sSQL & vbCr & ex.StackTrace)
			End Try
			DM.CloseConnection()
		End If
		Return nId
	End Function

	''' <summary>
	''' Same find-or-insert rule, for MODIFIER. New modifiers get no name and zero unit adjustments.
	''' </summary>
	Private Function GetModif(ByVal sValue As String) As Integer
		Dim dvModif As DataView
		Dim nId As Integer

		If sValue.Trim = "" Then Return 0
		dvModif = DM.GetData("select * from MODIFIER where trim(upper(CODE))='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(sValue.Trim.ToUpper) & "'")
		If dvModif.Count > 0 Then
			nId = dvModif.Item(0).Item("ID")
		Else
			nId = PK.GetNewId()
			Dim sSQL As String = "insert into MODIFIER " &
			  "(ID,CODE,NAME,UNITADJ,UNITADJPER) " &
			  "values (?,?,?,?,?)"
			Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sSQL, DM.GetConnection)

			cmd.Parameters.Add("@ID", MySql.Data.MySqlClient.MySqlDbType.Int32).Value = nId					'ID, 
			cmd.Parameters.Add("@CODE", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = sValue.Trim.ToUpper			'CODE,
			cmd.Parameters.Add("@NAME", MySql.Data.MySqlClient.MySqlDbType.VarChar).Value = ""					  'NAME, 
			cmd.Parameters.Add("@UNITADJ", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0				   'UNITADJ, 
			cmd.Parameters.Add("@UNITADJPER", MySql.Data.MySqlClient.MySqlDbType.Decimal).Value = 0				'UNITADJPER
			Try
				cmd.ExecuteNonQuery()
			Catch ex As Exception
				MsgBox("Er342" & vbCr & ex.ToString & vbCr & "Command: " & sSQL & vbCr & ex.StackTrace)
			End Try
			DM.CloseConnection()
		End If
		Return nId
	End Function

	''' <summary>
	''' Returns, as text, the insurer ID of the first insurance detail whose IDNO equals the given
	''' value.
	''' </summary>
	Private Function GetIdInsur(ByVal idno As String) As String
		Dim sSQL = String.Format("SELECT idinsur FROM insurdetails WHERE idno = '{0}' ORDER BY idno limit 1", MySql.Data.MySqlClient.MySqlHelper.EscapeString(idno))
		Return DM.GetDataRow(sSQL).Item(0).ToString
	End Function

	''' <summary>
	''' Reads IDPATIENT and BALANCE for every claim in the table, not only imported ones, and hands
	''' each pair to AddBalance. Each resulting entry's Balance is then written to PATIENT2.
	''' Patients with no claims are not touched.
	''' </summary>
	Private Function UpdatePatientsBalances() As Boolean
		Dim dvClaims As DataView
		Dim oPatsBalances As New arPatsBalances
		dvClaims = DM.GetData("select IDPATIENT,BALANCE from CLAIMS")
		Dim i As Integer
		For i = 0 To dvClaims.Count - 1
			oPatsBalances.AddBalance(dvClaims(i)("IDPATIENT"), dvClaims(i)("BALANCE"))
		Next
		dvClaims.Dispose()
		dvClaims = Nothing
		For i = 0 To oPatsBalances.Count - 1
			DM.Execute("update PATIENT2 set BALANCE=" & oPatsBalances(i).Balance.ToString & " where ID=" & oPatsBalances(i).Id.ToString)
		Next
		Return True
	End Function

	''' <summary>
	''' An insurer whose trimmed uppercase code already exists keeps its stored data and only takes
	''' the ID. A new one is saved with trimmed text fields. A save result of 0 or less means
	''' failure.
	''' </summary>
	Private Function SaveInsur(Ins As arInsurs.drInsur) As Boolean
		Dim dvInsur As DataView = DM.GetData("select * from Insur where trim(upper(CODE))='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Ins.Code.Trim.ToUpper) & "'")
		If dvInsur.Count > 0 Then
			Ins.Id = dvInsur(0)("ID")
			Return True
		Else
			Dim drNew As DataRow = DM.Insur.GetNewRow
			drNew("CODE") = Ins.Code.Trim
			drNew("NAME") = Ins.Name.Trim
			drNew("ADDRESS") = Ins.Address.Trim
			drNew("ADDRESS2") = Ins.Address2.Trim
			drNew("CITY") = Ins.City.Trim
			drNew("IDSTATE") = Ins.IdState
			drNew("ZIP") = Ins.Zip
			drNew("PHONE") = Ins.Phone.Trim
			' Zip is stored as given, without trimming, unlike the other text fields.
			If DM.Insur.SaveRowById(drNew, 0) <= 0 Then Return False Else Return True
		End If
	End Function

	''' <summary>
	''' Splits "Last, First" at the first comma. "Doe , John" gives "Doe". Without a comma the whole
	''' trimmed name is returned.
	''' </summary>
	Private Function GetLastName(ByVal sName As String) As String
		sName = sName.Trim
		Dim sLast As String = ""
		If sName.IndexOf(",") > -1 Then
			sLast = sName.Substring(0, sName.IndexOf(",")).Trim
		Else
			sLast = sName.Trim
		End If
		Return sLast
	End Function

	''' <summary>
	''' The part after the first comma, trimmed. "Doe , John" gives "John", and a name without a
	''' comma gives an empty string.
	''' </summary>
	Private Function GetFirstName(ByVal sName As String) As String
		sName = sName.Trim
		Dim sLast As String = ""
		If sName.IndexOf(",") > -1 Then
			sLast = sName.Substring(sName.IndexOf(",") + 1).Trim
		Else
			sLast = ""
		End If
		Return sLast
	End Function

	''' <summary>
	''' Opens an Excel 8.0 workbook through the Jet OLE DB provider and reads sheet DATA sorted by
	''' the PATIENT LAST NAME column. Column types come from the reader. A failure during reading
	''' shows the error and returns Nothing; a failure to open is not caught here.
	''' </summary>
	Private Function GetDataExcel(ByVal sFile As String) As DataView
		Dim oConn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sFile & ";Extended Properties=Excel 8.0;")
		oConn.Open()
		Dim oCmd As New OleDb.OleDbCommand("select * from [DATA$] order by [PATIENT LAST NAME]", oConn)
		Dim oReader As OleDb.OleDbDataReader = oCmd.ExecuteReader()
		Dim i As Integer

		Dim dtData As DataTable = New DataTable("DATA")
		For i = 0 To oReader.FieldCount - 1
			dtData.Columns.Add(oReader.GetName(i), oReader.GetFieldType(i))
		Next

		Dim objValues(oReader.FieldCount - 1) As Object
		Try
			Do While oReader.Read()
				oReader.GetValues(objValues)
				dtData.Rows.Add(objValues)
			Loop
		Catch ex As Exception
			ShowError("Command failed" & en & ex.ToString & en & ex.StackTrace)
			oReader.Close()
			oConn.Close()
			Return Nothing
		End Try
		Dim dv As New DataView(dtData)
		oReader.Close()
		oConn.Close()
		Return dv
	End Function

	''' <summary>
	''' Strips hyphens, spaces and parentheses before formatting. Seven characters give "(   )
	''' 555-1234"; ten give "(212) 555-1234". Any other length is appended after an empty area code,
	''' and empty input gives the blank template. Calls in this file go to the parent's GetPhone
	''' instead.
	''' </summary>
	Private Function GetPhone(ByVal sValue As String) As String
		Dim sPhone As String = "(   )                   "

		sValue = sValue.Replace("-", "")
		sValue = sValue.Replace(" ", "")
		sValue = sValue.Replace("(", "")
		sValue = sValue.Replace(")", "").Trim
		If sValue.Length = 0 Then Return sPhone
		If sValue.Length = 7 Then
			sPhone = "(   ) " & sValue.Substring(0, 3) & "-" & sValue.Substring(3)
			Return sPhone
		End If
		If sValue.Length = 10 Then
			sPhone = "(" & sValue.Substring(0, 3) & ") " & sValue.Substring(3, 3) & "-" & sValue.Substring(6)
			Return sPhone
		End If
		sPhone = "(   ) " & sValue
		Return sPhone
	End Function

	''' <summary>
	''' Text after the first hyphen, so "12345-6789" gives "6789". A hyphen at position 0, or none,
	''' gives an empty string.
	''' </summary>
	Private Function GetZipExt(ByVal sZip As String) As String
		Dim sExt As String = ""
		If sZip.IndexOf("-") > 0 Then sExt = sZip.Substring(sZip.IndexOf("-") + 1)
		Return sExt
	End Function

	''' <summary>
	''' Text before the first hyphen, so "12345-6789" gives "12345". Values without a hyphen after
	''' position 0 are returned unchanged.
	''' </summary>
	Private Function GetZip(ByVal sZip As String) As String
		If sZip.IndexOf("-") > 0 Then sZip = sZip.Substring(0, sZip.IndexOf("-"))
		Return sZip
	End Function

	''' <summary>
	''' Date.Parse with the current culture; it throws on text it cannot read.
	''' </summary>
	Private Function GetDate(ByVal sDate As String) As Date
		Return Date.Parse(sDate)
	End Function

	''' <summary>
	''' Compares the trimmed uppercase input with each stored CODE exactly, without trimming or
	''' uppercasing the stored value. So "ny " finds a CODE stored as "NY" but not one stored as
	''' "ny". No match or Nothing gives 0.
	''' </summary>
	Private Function GetIdState(ByVal sState As String) As Integer
		If sState Is Nothing Then Return 0
		sState = sState.ToUpper.Trim
		Dim nId As Integer = 0
		Dim i As Integer
		For i = 0 To dvState.Count - 1
			If CStr(dvState.Item(i)("CODE")) = sState Then
				nId = CInt(dvState.Item(i)("ID"))
				Return nId
			End If
		Next
		Return nId
	End Function

	Private Function GetIdMarital(ByVal sMarital As String) As Integer
		Dim i As Integer

		' A single letter is expanded to a full name. The match is case-sensitive, so "m" falls to
		' Case Else and becomes empty. Letters that are padded by spaces also miss.
		If sMarital.Trim.Length = 1 Then
			Select Case sMarital
				Case "U" : sMarital = "Unknown"
				Case "S" : sMarital = "Single"
				Case "M" : sMarital = "Married"
				Case "R" : sMarital = "Registered Domestic"
				Case "P" : sMarital = "Partner"
				Case "L" : sMarital = "Legally Separated"
				Case "D" : sMarital = "Divorced"
				Case "W" : sMarital = "Widowed"
				Case Else : sMarital = ""
			End Select
		End If

		'Точное сопадение
		For i = 0 To dvMarital.Count - 1
			' First pass: exact match on the trimmed uppercase name.
			If sMarital.ToUpper.Trim = CStr(dvMarital.Item(i)("NAME")).ToUpper.Trim Then
				Return CInt(dvMarital.Item(i)("ID"))
			End If
		Next

		' Second pass after mapping WIDOW to WIDOWED. Any other text that failed the first pass
		' fails again, shows a message and returns 0.
		If sMarital.ToUpper.Trim = "WIDOW" Then sMarital = "WIDOWED"

		'Не точное сопадение
		For i = 0 To dvMarital.Count - 1
			If sMarital.ToUpper.Trim = CStr(dvMarital.Item(i)("NAME")).ToUpper.Trim Then
				Return CInt(dvMarital.Item(i)("ID"))
			End If
		Next
		Main.ms("Not found marital:" & sMarital)
		Return 0
	End Function

	''' <summary>
	''' Builds a PAN from three letters of the last name and two of the first, uppercased, plus a
	''' counter. Smith, John tries SMIJO00, SMIJO01 and so on, keeping the first that no patient
	''' has. Counter 100 gives three digits. A blank name, or every candidate taken, gives an empty
	''' string.
	''' </summary>
	Private Function CalcNewPAN(ByVal sLastName As String, ByVal sFirstName As String) As String
		Dim sPAN As String = ""
		Dim sPrePan As String
		If sLastName.Trim = "" Or sFirstName.Trim = "" Then
			Return sPAN
		End If
		sPrePan = (Main.Left(sLastName.Trim, 3) & Main.Left(sFirstName.Trim, 2)).ToUpper
		Dim i As Integer
		Dim sNewPan As String
		For i = 0 To 100
			sNewPan = sPrePan & i.ToString("D2")
			If DM.GetDataCount("select count(ID) from PATIENT1 where PAN=""" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(sNewPan) & """") = 0 Then
				sPAN = sNewPan
				Return sPAN
			End If
		Next
		Return sPAN
	End Function

	''' <summary>
	''' Sends a script built from the table name, which is concatenated as is, that opens the table
	''' exclusively and zaps it.
	''' </summary>
	Private Sub ZapDbf(ByVal sTable As String)
		DM.Execute("EXECSCRIPT([USE " & sTable & " EXCLUSIVE]+chr(13)+[ZAP])")
	End Sub

	''' <summary>
	''' Only when the text is longer than nMax, it collapses double spaces and repeats until it fits
	''' or no double space remains after position 0. "A    B" with nMax 3 becomes "A  B" and then "A
	''' B".
	''' </summary>
	Private Function CheckInternalSpace(ByVal sValue As String, ByVal nMax As Integer) As String
		Dim sNew As String = sValue
		If sNew.Length > nMax Then
			If sNew.IndexOf("  ") > 0 Then
				sNew = sNew.Replace("  ", " ")
				sNew = CheckInternalSpace(sNew, nMax)
			End If
		End If
		Return sNew
	End Function

	''' <summary>
	''' Removes every hyphen when the first one is after position 0, so "123-45-6789" gives
	''' "123456789". A value starting with a hyphen is returned unchanged.
	''' </summary>
	Private Function CheckSSN(ByVal sValue As String) As String
		Dim sNew As String = sValue
		If sNew.IndexOf("-") > 0 Then
			sNew = sNew.Replace("-", "")
		End If
		Return sNew
	End Function

	''' <summary>
	''' Decimal.Parse with the current culture. Empty text or text with a currency sign such as
	''' "$12.50" fails and gives 0.
	''' </summary>
	Private Function GetDecimal(ByVal sValue As String) As Decimal
		Try
			Return Decimal.Parse(sValue)
		Catch ex As Exception
			Return 0
		End Try
	End Function

End Class
