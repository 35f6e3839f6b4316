''' <summary>
''' Builds an aging report grouped by insurer, plus a separate list of patient-owed balances.
''' GetInsurPats first finds each insurer that has open-balance claims for the provider, then loads
''' those claims per insurer. It keeps a claim only when its last transaction is a billing, and it
''' routes claims last billed to the patient into the shared PatPay list instead of the insurer's
''' patient list. GetClaimsPatientPay then adds claims that have no insurer to the same PatPay list.
''' Because both methods use PatPay's duplicate check, a patient appears there once even if both
''' methods find their claims.
''' </summary>
Public Class RptAgingInsurData
  Private MyParent As RptAging
  ''' <summary>
  ''' Created only in the constructor and filled by both methods. Nothing here clears it, so
  ''' repeated calls on one instance keep adding to the same list.
  ''' </summary>
  Public PatPay As arUniRecs
  Public Sub New(oParent As RptAging)
    MyParent = oParent
    PatPay = New arUniRecs
  End Sub
  Public Function GetInsurPats(IdProvider As Integer, IsDOS As Boolean, DOSFROM As Date, DOSTO As Date, Optional IdInsur As Integer = 0) As arInsurs
    Dim oInsurs As New arInsurs
    ' The inner query picks distinct insurers with nonzero-balance claims for the provider but
    ' applies no DOS filter. When IsDOS excludes all of an insurer's claims, the insurer still
    ' appears with an empty patient list. IdInsur 0 means all insurers.
    Dim RowsIn As DataView = Main.DM.GetData("select I.id, I.code, I.name, I.Phone FROM Insur I join (select Ins.Id FROM Claims C JOIN INSURDETAILS INSDET ON C.IdInsurDet = INSDET.Id JOIN Insur Ins ON Ins.Id = INSDET.IdInsur JOIN PATIENT2 P ON P.ID= INSDET.IDpatient WHERE C.Balance <> 0 AND P.IDPHYSPROV= " & IdProvider.ToString() & " GROUP BY Ins.Id)  innerQ where(I.id = innerQ.Id) " & IIf(IdInsur = 0,
                                                                                          "",
                                                                                          " AND I.ID = " & IdInsur) & " ORDER by Code ")
    For Each drIn As DataRowView In RowsIn
      Dim IdIn As Integer = drIn("id")
      Dim Code As String = CStr(drIn("code")).Trim
      Dim name As String = CStr(drIn("name")).Trim
      Dim Phone As String = CStr(drIn("Phone")).Trim
      oInsurs.AddInsur(IdIn, Code, name)
      oInsurs.ItemLast.Phone = Phone
      oInsurs.ItemLast.Patients = New arPatients
      ' Claims are matched to the insurer through INSURDETAILS.IdInsur, and the DOS window applies
      ' here only.
      Dim RowsPat As DataView = Main.DM.GetData("select P1.Id, P1.lastname, p1.firstName, p1.pan, p2.Homephone, p2.WorkPhone, InsDet.INSTYPE, InsDet.IDNO, InsDet.GROUPNO," &
                                              " C.ID as IdClaim,C.DOS,C.BALANCE,C.TOTALCHARG FROM Claims C join INSURDETAILS INSDET ON C.IdInsurDet = INSDET.Id" &
                                              " JOIN Insur Ins ON Ins.Id = INSDET.IdInsur JOIN PATIENT2 P2 ON P2.ID= INSDET.IDpatient JOIN PATIENT1 P1 ON P1.ID = P2.ID  " &
                                              "WHERE C.Balance <> 0 AND P2.IDPHYSPROV= " & IdProvider.ToString() & " and InsDet.IdInsur = " & IdIn.ToString & " " & IIf(IsDOS,
                                                                                          " AND C.DOS >= " & Main.DtoC(DOSFROM) & " AND C.DOS <= " & Main.DtoC(DOSTO),
                          "") & " ORDER BY P1.LASTNAME, P1.FIRSTNAME")
      For Each drPat As DataRowView In RowsPat
        Dim IdPat As Integer = drPat("id")
        Dim LNAme As String = CStr(drPat("lastname")).Trim
        Dim FName As String = CStr(drPat("firstName")).Trim
        Dim PAN As String = CStr(drPat("pan")).Trim
        Dim HomePhone As String = CStr(drPat("Homephone")).Trim
        Dim WorkPhone As String = CStr(drPat("WorkPhone")).Trim
        Dim INSTYPE As String = drPat("INSTYPE")
        Dim IDNO As String = CStr(drPat("IDNO")).Trim
        Dim GROUPNO As String = CStr(drPat("GROUPNO")).Trim
        Dim IdClaim As Integer = drPat("IdClaim")
        Dim Balance As Decimal = drPat("BALANCE")
        Dim ClaimDOS As Date = drPat("DOS")
        Dim drPatient As New arPatients.drPatient(IdPat, LNAme, FName, PAN)
        drPatient.FullName = drPatient.LastName & ", " & drPatient.FirstName
        drPatient.HomePhone = HomePhone
        drPatient.WorkPhone = WorkPhone
        drPatient.DOSClaim = ClaimDOS
        ' Only PRIMARY and INDEPENDENT coverage types are recognized, and case and spacing are
        ' ignored. Any other type leaves both InsurPri and InsurInd unset. Independent coverage
        ' does not copy IDNO or GROUPNO.
        Select Case True
          Case INSTYPE.Trim.ToUpper.Equals("PRIMARY")
            drPatient.InsurPri = New arInsurs.drInsur(IdIn)
            drPatient.InsurInd = New arInsurs.drInsur(0)
            drPatient.InsuranceIdPri = IDNO
            drPatient.GroupPri = GROUPNO
          Case INSTYPE.Trim.ToUpper.Equals("INDEPENDENT")
            drPatient.InsurPri = New arInsurs.drInsur(0)
            drPatient.InsurInd = New arInsurs.drInsur(IdIn)
        End Select
        Dim PayStatus As PaynAdjStatus = Main.DM.GetPaynAdjStatus(IdClaim)
        ' GetDays runs for every claim, including claims skipped below.
        Dim Days As ArrayList = MyParent.GetDays(IdClaim, ClaimDOS, Balance, IdPat)
        drPatient.TotBalance = Days(0)
        drPatient.Bal1Days = Days(1)
        drPatient.Bal30Days = Days(2)
        drPatient.Bal60Days = Days(3)
        drPatient.Bal90Days = Days(4)
        Dim IsExits As Boolean = False
        ' Claims whose last transaction is not a billing are not added anywhere.
        If PayStatus.Is_BILLED_2 AndAlso PayStatus.LastTransactionType = Main.CN_BILLED_2 Then
          ' The first set flag wins. A billed claim with none of these flags still reaches the
          ' insurer list with Ownes left unassigned.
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
              ' The buckets and DoS come from the first claim that passes IsExists for a given
              ' patient. Later claims for that patient are not added again.
              If PatPay.IsExists(drPatient) = False Then
                PatPay.AddNew()
                PatPay.ItemLast.PAN = drPatient.PAN
                PatPay.ItemLast.FullName = drPatient.FullName
                PatPay.ItemLast.HomePhone = drPatient.HomePhone
                PatPay.ItemLast.WorkPhone = drPatient.WorkPhone
                PatPay.ItemLast.DoS = ClaimDOS
                PatPay.ItemLast.Bal1Days = drPatient.Bal1Days
                PatPay.ItemLast.Bal30Days = drPatient.Bal30Days
                PatPay.ItemLast.Bal60Days = drPatient.Bal60Days
                PatPay.ItemLast.Bal90Days = drPatient.Bal90Days
              End If
              ' Marks the claim as patient-owed so it stays out of the insurer's list.
              IsExits = True
          End Select
          If IsExits = False Then oInsurs.ItemLast.Patients.Add(drPatient)
        End If
      Next
    Next

    ' Must run after the insurer loop so that patients already placed in PatPay are deduplicated.
    ' The return value is ignored because the results land in the shared PatPay field. The IdInsur
    ' filter is not passed, so this list covers all insurers.
    GetClaimsPatientPay(IdProvider, IsDOS, DOSFROM, DOSTO)

    Return oInsurs
  End Function
  ''' <summary>
  ''' Collects open-balance claims with IdInsur = 0 for the provider, within the optional DOS
  ''' window, into PatPay and returns that same shared list.
  ''' </summary>
  Public Function GetClaimsPatientPay(IdProvider As Integer, IsDOS As Boolean, DOSFROM As Date, DOSTO As Date) As arUniRecs
    Dim RowsPat As DataView = Main.DM.GetData("select P1.Id, P1.lastname, p1.firstName, p1.pan, p2.Homephone, p2.WorkPhone, C.ID as IdClaim,C.DOS,C.BALANCE,C.TOTALCHARG " &
                                              "FROM Claims C JOIN PATIENT2 P2 ON P2.ID= C.IDpatient JOIN PATIENT1 P1 ON P1.ID = P2.ID  " &
                                              "WHERE C.Balance <> 0 AND P2.IDPHYSPROV= " & IdProvider.ToString() & " and C.IdInsur = 0 " & IIf(IsDOS, " AND C.DOS >= " & Main.DtoC(DOSFROM) & " AND C.DOS <= " & Main.DtoC(DOSTO), "") & " ORDER BY P1.LASTNAME, P1.FIRSTNAME")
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
      ' Requires a billing whose last target was the patient. Only then does it compute aging, so
      ' skipped claims never call GetDays.
      If PayStatus.Is_BILLED_2 AndAlso PayStatus.IsLast_BILLED_PATIENT_23 Then
        Dim Days As ArrayList = MyParent.GetDays(IdClaim, ClaimDOS, Balance, IdPat)
        drPatient.TotBalance = Days(0)
        drPatient.Bal1Days = Days(1)
        drPatient.Bal30Days = Days(2)
        drPatient.Bal60Days = Days(3)
        drPatient.Bal90Days = Days(4)
        ' This duplicate check also covers entries already added by GetInsurPats, so a patient
        ' found in both places is listed once, with the first values stored.
        If PatPay.IsExists(drPatient) = False Then
          PatPay.AddNew()
          PatPay.ItemLast.PAN = drPatient.PAN
          PatPay.ItemLast.FullName = drPatient.FullName
          PatPay.ItemLast.HomePhone = drPatient.HomePhone
          PatPay.ItemLast.WorkPhone = drPatient.WorkPhone
          PatPay.ItemLast.DoS = ClaimDOS
          PatPay.ItemLast.Bal1Days = drPatient.Bal1Days
          PatPay.ItemLast.Bal30Days = drPatient.Bal30Days
          PatPay.ItemLast.Bal60Days = drPatient.Bal60Days
          PatPay.ItemLast.Bal90Days = drPatient.Bal90Days
        End If
      End If
    Next
    Return PatPay
  End Function
End Class
