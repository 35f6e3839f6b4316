''' <summary>
''' Builds the provider aging list. One query pulls every claim with a nonzero balance for patients
''' whose IDPHYSPROV is IdProvider, optionally limited to a date-of-service window and to one
''' insurer, sorted by patient name and then DOS. Each row becomes its own patient record, so a
''' patient with several open claims yields several records. The aging buckets for each record come
''' from the parent report's GetDays, and the owing party comes from the claim's payment and
''' adjustment status.
''' </summary>
Public Class RptAgingData
  Private MyParent As RptAging
  Public Sub New(oParent As RptAging)
    MyParent = oParent
  End Sub
  Public Function GetClaimsProvider(IdProvider As Integer, IsDOS As Boolean, DOSFROM As Date, DOSTO As Date, Optional IdInsur As Integer = 0) As arPatients
    Dim Patients As New arPatients
    ' Passing IdInsur as 0 drops the insurer filter. With IsDOS false, both dates are ignored.
    ' Dates enter the SQL text through Main.DtoC.
    Dim RowsPat As DataView = Main.DM.GetData("select P1.Id, P1.lastname, p1.firstName, p1.pan, p2.Homephone, p2.WorkPhone, C.ID as IdClaim,C.DOS,C.BALANCE,C.TOTALCHARG " &
                                              "FROM Claims C JOIN PATIENT2 P2 ON P2.ID= C.IDpatient JOIN PATIENT1 P1 ON P1.ID = P2.ID  " &
                                              "WHERE C.Balance <> 0 AND P2.IDPHYSPROV= " & IdProvider.ToString() & IIf(IsDOS, " AND C.DOS >= " & Main.DtoC(DOSFROM) & " AND C.DOS <= " & Main.DtoC(DOSTO), "") & IIf(IdInsur = 0, "", " AND C.IDINSUR = " & IdInsur.ToString()).ToString() & " ORDER BY P1.LASTNAME, P1.FIRSTNAME, C.DOS")
    For Each drPat As DataRowView In RowsPat
      Dim IdPat As Integer = drPat("id")
      Dim LNAme As String = CStr(drPat("lastname")).Trim
      Dim FName As String = CStr(drPat("firstName")).Trim
      Dim PAN As String = CStr(drPat("pan")).Trim
      Dim HomePhone As String = CStr(drPat("Homephone")).Trim
      Dim WorkPhone As String = CStr(drPat("WorkPhone")).Trim
      Dim IdClaim As Integer = drPat("IdClaim")
      Dim Balance As Decimal = drPat("BALANCE")
      Dim ClaimDOS As Date = drPat("DOS")
      Dim drPatient As New arPatients.drPatient(IdPat, LNAme, FName, PAN)
      drPatient.FullName = drPatient.LastName & ", " & drPatient.FirstName
      drPatient.HomePhone = HomePhone
      drPatient.WorkPhone = WorkPhone
      drPatient.ClaimDOS = ClaimDOS
      Dim PayStatus As PaynAdjStatus = Main.DM.GetPaynAdjStatus(IdClaim)
      ' GetDays returns positional values: index 0 is the total balance, and indexes 1 to 4 fill
      ' the 1, 30, 60 and 90 day buckets, so this order must match GetDays.
      Dim Days As ArrayList = MyParent.GetDays(IdClaim, ClaimDOS, Balance, IdPat)
      drPatient.TotBalance = Days(0)
      drPatient.Bal1Days = Days(1)
      drPatient.Bal30Days = Days(2)
      drPatient.Bal60Days = Days(3)
      drPatient.Bal90Days = Days(4)
      Patients.Add(drPatient)
      ' Select Case True takes the first flag that is set, so primary wins over secondary,
      ' tertiary, independent and patient. With no flag set, the owner is CN_NULL_0.
      Select Case True
        Case PayStatus.IsLast_BILLED_PRIMARY_21
          drPatient.Ownes = Main.CN_PRIMARY_1
        Case PayStatus.IsLast_BILLED_SECONDARY_22
          drPatient.Ownes = Main.CN_SECONDARY_2
        Case PayStatus.IsLast_BILLED_TERTIARY_25
          drPatient.Ownes = Main.CN_TERTIARY_6
        Case PayStatus.IsLast_BILLED_INDEPENDENT_26
          drPatient.Ownes = Main.CN_INDEPENDENT_7
        Case PayStatus.IsLast_BILLED_PATIENT_23
          drPatient.Ownes = Main.CN_PATIENT_3
        Case Else
          drPatient.Ownes = Main.CN_NULL_0
      End Select
    Next
    Return Patients
  End Function
End Class
