' Manages payment checks (CHECKS rows) and their links to payment/adjustment records (CHECKSPM
' rows that pair a check ID with a PAYNADJ ID). It keeps each check's stored BALANCE equal to its
' AMOUNT minus the amounts of its linked PAYNADJ rows. Each method here that adds or removes a
' link then calls CalcBalance for the checks involved, so the stored balance stays current.
' SavePatientAmount moves a PAYNADJ row to a single check by removing its existing links before
' adding the new one. Deleting a check also deletes its linked PAYNADJ rows and updates each
' affected patient's balance.
Imports MySql.Data.MySqlClient
Public Class Checks
	Public IsLoaded As Boolean = False
	Public IsBuffered As Boolean = True
	Sub New()
		IsLoaded = False
	End Sub

	Public Function GetNewCheck() As arChecks.drCheck
		Return New arChecks.drCheck
	End Function

	''' <summary>
	''' Adds one patient entry per linked PAYNADJ row, so a patient with two payments on the check
	''' appears twice, each entry with that payment's amount, payment date and claim date of
	''' service. A check with an Id of 0 or less gives an empty list and runs no query.
	''' </summary>
	Public Function GetCheckPatients(Check As arChecks.drCheck) As arPatients
		Dim aPats As New arPatients
		If Check.Id > 0 Then
			Dim dv As DataView
			dv = DM.GetData("select PAYNADJ.AMOUNT,PAYNADJ.PNBDATE,PATIENT1.*, CLAIMS.DOS from PAYNADJ, PATIENT1, CLAIMS where PAYNADJ.ID in ( select IDPAYNADJ from CHECKSPM where ID=" + Check.Id.ToString + ") and PATIENT1.ID=PAYNADJ.IDPATIENT and CLAIMS.ID = PAYNADJ.IDCLAIMS")
			For n As Integer = 0 To dv.Count - 1
				aPats.AddPatient(CInt(dv(n)("ID")))
				aPats.ItemLast.Amount = dv(n)("AMOUNT")
				aPats.ItemLast.PAN = CStr(dv(n)("PAN")).Trim
				aPats.ItemLast.LastName = CStr(dv(n)("LASTNAME")).Trim
				aPats.ItemLast.FirstName = CStr(dv(n)("FIRSTNAME")).Trim
				' FullName is "Last, First", for example "Smith, Ann".
				aPats.ItemLast.FullName = aPats.ItemLast.LastName + ", " + aPats.ItemLast.FirstName
				aPats.ItemLast.DOSPayAdj = dv(n)("PNBDATE")
				aPats.ItemLast.DOSClaim = dv(n)("DOS")
			Next
		End If
		Return aPats
	End Function

	Public Sub SavePatientAmount(Check As arChecks.drCheck, IdPatient As Integer, IdPaynAdj As Integer, Amount As Decimal)
		If Check Is Nothing Then Exit Sub
		Dim dv As DataView
		' The existing links are read before they are deleted, so the checks that lose this
		' PAYNADJ row can have their balances recomputed afterwards.
		dv = DM.GetData("select * from CHECKSPM where IDPAYNADJ=" + IdPaynAdj.ToString)
		Dim sqlCmd As New SQL("delete from CHECKSPM where IDPAYNADJ=@IDPAYNADJ")
		sqlCmd.AddInteger("@IDPAYNADJ", IdPaynAdj)
		sqlCmd.Execute()
		For n As Integer = 0 To dv.Count - 1
			Dim nIdCheck As Integer = CInt(dv(n)("ID"))
			CalcBalance(nIdCheck)
		Next
		sqlCmd = New SQL("insert into CHECKSPM (ID,IDPAYNADJ) values (@ID,@IDPAYNADJ)")
		sqlCmd.AddInteger("@ID", Check.Id)
		sqlCmd.AddInteger("@IDPAYNADJ", IdPaynAdj)
		sqlCmd.Execute()
		' This runs after the insert so the new link's amount is subtracted from this check's
		' balance.
		CalcBalance(Check.Id)
	End Sub

	Public Function GetChecks(IsReLoad As Boolean) As arChecks
		Dim aChecks As New arChecks
		' The left outer join keeps checks that have no pay type, and IFNULL gives them an empty
		' PAYTYPE string instead of null.
		Dim dv As DataView = DM.GetData("select CHECKS.*, IFNULL(PAYTYPE.NAME,'') as PAYTYPE from CHECKS left outer join PAYTYPE on PAYTYPE.ID=CHECKS.IDPAYTYPE order by DATE")
		For Each dr As DataRow In dv.Table.Rows
			aChecks.AddCheck(dr)
		Next
		dv.Table.Clear()
		dv.Dispose()
		dv = Nothing
		Return aChecks
	End Function

	''' <summary>
	''' Returns 0 when the PAYNADJ row is linked to no check.
	''' </summary>
	Public Function GetIdCheckByIdPaynAdj(IdPaynAdj As Integer) As Integer
		Dim dr As DataRow
		dr = DM.GetDataRow("select * from CHECKSPM where IDPAYNADJ=" + IdPaynAdj.ToString)
		If dr Is Nothing Then Return 0
		Return CInt(dr("ID"))
	End Function

	Public Function GetChecks() As arChecks
		Return GetChecks(True)
	End Function

	Public Function GetChecksWithBalance() As arChecks
		Dim aChecks As New arChecks
		' Lists only checks with money left (BALANCE > 0), which depends on CalcBalance having
		' kept BALANCE current.
		Dim dv As DataView = DM.GetData("select CHECKS.*, IFNULL(PAYTYPE.NAME,'') as PAYTYPE from CHECKS left outer join PAYTYPE on PAYTYPE.ID=CHECKS.IDPAYTYPE where CHECKS.BALANCE>0 order by DATE")
		For Each dr As DataRow In dv.Table.Rows
			aChecks.AddCheck(dr)
		Next
		dv.Table.Clear()
		dv.Dispose()
		dv = Nothing
		Return aChecks
	End Function

	''' <summary>
	''' Only Id is read from the row, and the other fields stay as a new drCheck has them. When no
	''' row matches, Id is also left at its default.
	''' </summary>
	Public Function GetCheck(Id As Integer) As arChecks.drCheck
		Dim dr As DataRow = DM.GetDataRow("select * from CHECKS where ID=" + Id.ToString)
		Dim Check As New arChecks.drCheck
		If Not dr Is Nothing Then
			Check.Id = CInt(dr("ID"))
		End If
		Return Check
	End Function

	Public Function DeleteCheck(Check As arChecks.drCheck) As Boolean
		If Check.Id > 0 Then
			' The linked PAYNADJ rows are collected first. Each is deleted and its patient's
			' balance updated, and only then are the link rows and the check row removed.
			Dim dv As DataView = DM.GetData("SELECT CHECKSPM.IDPAYNADJ , IDCLAIMS, IdPatient FROM CHECKSPM INNER JOIN PAYNADJ ON PAYNADJ.ID = CHECKSPM.IDPAYNADJ WHERE checkspm.ID = " & Check.Id)
			If dv IsNot Nothing Then
				For i = 0 To dv.Count - 1
					DM.Execute("DELETE FROM PAYNADJ WHERE ID = " & dv(i)("IDPAYNADJ").ToString)
					DM.UpdatePatientBalance(dv(i)("IDPATIENT"))
				Next
			End If
			DM.Execute("delete from CHECKSPM where ID=" + Check.Id.ToString)
			DM.Execute("delete from CHECKS where ID=" + Check.Id.ToString)
			Return True
		End If
	End Function

	Public Function DeleteCheckPaynAdj(IdPaynAdj As Integer) As Boolean
		' An Id of 0 or less returns False without touching the database.
		If IdPaynAdj <= 0 Then Exit Function
		Dim dv As DataView
		dv = DM.GetData("select * from CHECKSPM where IDPAYNADJ=" + IdPaynAdj.ToString)
		DM.Execute("delete from CHECKSPM where IDPAYNADJ=" + IdPaynAdj.ToString)
		For n As Integer = 0 To dv.Count - 1
			Dim IdCheck As Integer = CInt(dv(n)("ID"))
			CalcBalance(IdCheck)
		Next
		Return True
	End Function

	''' <summary>
	''' Example: an AMOUNT of 500.00 with linked PAYNADJ amounts of 120.00 and 80.00 gives a BALANCE
	''' of 300.00. With no links the balance equals AMOUNT, and it goes negative if the linked
	''' amounts add up to more than AMOUNT.
	''' </summary>
	Public Sub CalcBalance(IdCheck As Integer)
		Dim AmountCheck As Decimal = DM.GetDataFieldDec("select AMOUNT from CHECKS where ID=" + IdCheck.ToString)
		Dim dv As DataView
		dv = DM.GetData("select * from PAYNADJ where ID in (select IDPAYNADJ from CHECKSPM where ID=" + IdCheck.ToString + ")")
		Dim added As Decimal = 0
		For n As Integer = 0 To dv.Count - 1
			added += CType(dv(n)("AMOUNT"), Decimal)
		Next
		Dim balance As Decimal
		balance = AmountCheck - added
		balance = balance
		Dim sqlCmd As New SQL("update CHECKS set BALANCE=@BALANCE where ID=@ID")
		sqlCmd.AddDecimal("@BALANCE", balance)
		sqlCmd.AddInteger("@ID", IdCheck)
		sqlCmd.Execute()

	End Sub

	Public Function SaveCheck(Check As arChecks.drCheck) As Boolean
		' An Id of 0 marks a new check, which gets a key from PK.GetNewId stored back on the
		' object. BALANCE is written as the caller supplies it and is not recomputed from the
		' links here.
		If Check.Id = 0 Then
			Check.Id = PK.GetNewId

			Dim sqlCmd As New SQL("insert into CHECKS (ID,NAME,DATE,IDPAYTYPE,BALANCE,AMOUNT) values (@ID,@NAME,@DATE,@IDPAYTYPE,@BALANCE,@AMOUNT)")
			sqlCmd.AddInteger("@ID", Check.Id)
			sqlCmd.AddString("@NAME", Check.Name)
			sqlCmd.AddDate("@DATE", Check.Datex)
			sqlCmd.AddInteger("@IDPAYTYPE", Check.IdPayType)
			sqlCmd.AddDecimal("@BALANCE", Check.Balance)
			sqlCmd.AddDecimal("@AMOUNT", Check.Amount)
			sqlCmd.Execute()
		Else
			Dim sqlCmd As New SQL("update CHECKS set NAME=@NAME,DATE=@DATE,IDPAYTYPE=@IDPAYTYPE,BALANCE=@BALANCE,AMOUNT=@AMOUNT where ID=@ID")
			sqlCmd.AddString("@NAME", Check.Name)
			sqlCmd.AddDate("@DATE", Check.Datex)
			sqlCmd.AddInteger("@IDPAYTYPE", Check.IdPayType)
			sqlCmd.AddDecimal("@BALANCE", Check.Balance)
			sqlCmd.AddDecimal("@AMOUNT", Check.Amount)
			sqlCmd.AddInteger("@ID", Check.Id)
			sqlCmd.Execute()
		End If
		Return True
	End Function
End Class
