' Takes records from the external API, checks them and writes them into the practice database
' through Main.DM: UB code fees, copay credits, procedure lines on a patient's claim, and
' appointments in a provider's schedule grid. Outside keys (patient PAN, UB code, provider code)
' are first turned into internal IDs with trimmed, upper-cased, escaped SQL lookups, and only then
' is any row read or written. A failed step calls SetError with a numeric code and a field name or
' message, then returns False, 0, Nothing or a failure flag. The _Check functions only validate
' and never write.
Imports MySql.Data.MySqlClient

Partial Public Class ZENTEVELExtAPI
    Implements ExtAPI.ZENTEVEL.IExtAPI


#Region "Private Declarations"

    Private Function _UpdateHPPSCode(oHPPS As ExtAPI.blHPPS.drHPPS) As Boolean
        ' The CODE lookup ignores case and spaces, and a Nothing Code is searched as an empty
        ' string. A Nothing view and an empty result both report error 4 on CODE.
        Dim dv As DataView = Main.DM.GetData("select ID from UBCODES where upper(trim(CODE))='" & MySqlHelper.EscapeString(If(oHPPS.Code, "").Trim.ToUpper) & "'")
        If dv Is Nothing Then
            SetError(4, "CODE")
            _UpdateHPPSCode = False
            Exit Function
        Else
            If dv.Count > 0 Then
                ' Only the first matching row is used, so duplicate codes resolve to whichever ID
                ' the query returns first.
                oHPPS.Id = CInt(dv.Item(0).Item("ID"))
            Else
                SetError(4, "CODE")
                _UpdateHPPSCode = False
                Exit Function
            End If
        End If
        ' The lookup view is cleared and released before the UB code record is loaded by the ID
        ' just found.
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
        Dim br As New UBCodes()
        ' The stored record is fetched by ID and then overwritten with the trimmed code and
        ' shortcut, plus the fee and units, from the incoming object.
        Dim dr As arUbCodes.drUBCode = br.GetUBCode(oHPPS.Id)
        dr.Code = oHPPS.Code.Trim
        dr.SCut = oHPPS.ShortCut.Trim
        dr.Fee = oHPPS.Fee
        dr.Units = oHPPS.Units
        ' A failed SaveUbCode is reported as error 5, which keeps it apart from the lookup failure
        ' (error 4).
        If br.SaveUbCode(dr) Then
            _UpdateHPPSCode = True
        Else
            SetError(5)
            _UpdateHPPSCode = False
        End If
    End Function

    ''' <summary>
    ''' IsCheckPatient picks which identity must be present: an internal patient ID of at least 1,
    ''' or a non-blank PAN. Checks stop at the first failure, so only one error is ever set per
    ''' call.
    ''' </summary>
    Private Function _CheckClaim(oClaim As ExtAPI.blClaims.drClaim, IsCheckPatient As Boolean) As Boolean
        If oClaim Is Nothing Then
            SetError(3)
            _CheckClaim = False
            Exit Function
        End If
        If IsCheckPatient Then
            If oClaim.IdPatient < 1 Then
                SetError(4, "IdPatient")
                _CheckClaim = False
                Exit Function
            End If
        Else
            If oClaim.PAN.Trim = "" Then
                SetError(4, "PAN")
                _CheckClaim = False
                Exit Function
            End If
        End If
        ' The time-only literal equals the default Date value, so this catches a date of service
        ' that was never set.
        If oClaim.DOS = #12:00:00 AM# Then
            SetError(4, "DOS")
            _CheckClaim = False
        ElseIf oClaim.RenderingProviderCode.Trim.Equals("") Then
            SetError(4, "IDRENDPROV")
            _CheckClaim = False
        Else
            _CheckClaim = True
        End If
    End Function

    ''' <summary>
    ''' Nothing gives error 3 and a blank or space-only Code gives error 4, the same pattern as the
    ''' service place and service type checks below.
    ''' </summary>
    Private Function _CheckFacility(oFacility As ExtAPI.blFacilities.drFacility) As Boolean
        If oFacility Is Nothing Then
            SetError(3)
            _CheckFacility = False
            Exit Function
        End If
        If oFacility.Code.Trim = "" Then
            SetError(4, "Code")
            _CheckFacility = False
        Else
            _CheckFacility = True
        End If
    End Function

    Private Function _CheckServicePlace(oServicePlace As ExtAPI.blServicePlaces.drServicePlace) As Boolean
        If oServicePlace Is Nothing Then
            SetError(3)
            _CheckServicePlace = False
            Exit Function
        End If
        If oServicePlace.Code.Trim = "" Then
            SetError(4, "Code")
            _CheckServicePlace = False
        Else
            _CheckServicePlace = True
        End If
    End Function

    Private Function _CheckServiceType(oServiceType As ExtAPI.blServiceTypes.drServiceType) As Boolean
        If oServiceType Is Nothing Then
            SetError(3)
            _CheckServiceType = False
            Exit Function
        End If
        If oServiceType.Code.Trim = "" Then
            SetError(4, "Code")
            _CheckServiceType = False
        Else
            _CheckServiceType = True
        End If
    End Function


    ''' <summary>
    ''' Returns the new COPAY row ID, or 0 with no error set when either lookup fails. The provider
    ''' is not supplied by the caller; it is the patient's IDPHYSPROV in PATIENT2, so a patient
    ''' without one cannot receive a credit.
    ''' </summary>
    Private Function _AddCredit(oCredit As ExtAPI.blCredit.drCredit) As Integer
        Dim IdPat As Integer = 0, IdProv As Integer = 0
        IdPat = Main.DM.GetDataFieldInt("SELECT ID FROM PATIENT1 WHERE TRIM(UPPER(PAN)) = '" & MySqlHelper.EscapeString(oCredit.PAN.Trim.ToUpper) & "'")
        IdProv = Main.DM.GetDataFieldInt("SELECT IDPHYSPROV FROM PATIENT2 WHERE ID = " & IdPat)

        If IdPat > 0 AndAlso IdProv > 0 Then
            Dim drCoPay As DataRow = Main.DM.CoPay.GetNewRow
            drCoPay("IDPATIENT") = IdPat
            drCoPay("IDPROVIDER") = IdProv
            drCoPay("DATE") = oCredit.DateOfCredit
            drCoPay("AMOUNT") = oCredit.Amount
            ' BALANCE starts equal to AMOUNT, so a new credit shows as wholly unspent and appears
            ' in _GetCredit.
            drCoPay("BALANCE") = oCredit.Amount
            ' Pay types map to the Main constants. CHECKNO is stored only for checks, and an
            ' unknown type stores 0.
            Select Case oCredit.PayType
                Case ExtAPI.blCredit.PayType.Cash
                    drCoPay("IDPMTYPE") = Main.CN_CASH_1
                Case ExtAPI.blCredit.PayType.Check
                    drCoPay("IDPMTYPE") = Main.CN_CHECK_2
                    drCoPay("CHECKNO") = oCredit.CheckNo
                Case ExtAPI.blCredit.PayType.Credit
                    drCoPay("IDPMTYPE") = Main.CN_CREDITCARD_3
                Case ExtAPI.blCredit.PayType.EFT
                    drCoPay("IDPMTYPE") = Main.CN_EFT_4
                Case Else
                    drCoPay("IDPMTYPE") = 0
            End Select

            ' The saved row's ID is written back into oCredit so the caller sees it as well as the
            ' return value.
            oCredit.Id = Main.DM.CoPay.SaveRow(drCoPay)

            Return oCredit.Id
        Else
            Return 0
        End If


    End Function

    ''' <summary>
    ''' Returns only credits with a positive BALANCE, so fully used credits are left out. Nothing
    ''' means the PAN matched no patient.
    ''' </summary>
    Private Function _GetCredit(PAN As String) As DataView

        Dim IdPat As Integer = 0
        IdPat = Main.DM.GetDataFieldInt("SELECT ID FROM PATIENT1 WHERE TRIM(UPPER(PAN)) = '" & MySqlHelper.EscapeString(PAN.Trim.ToUpper) & "'")

        If IdPat > 0 Then
            Return Main.DM.GetData("SELECT C.ID, C.DATE,C.AMOUNT FROM COPAY C INNER JOIN PATIENT1 P ON P.ID = C.IDPATIENT WHERE C.IDPATIENT = " & IdPat.ToString & " AND C.BALANCE > 0 ")
        End If

        Return Nothing

    End Function

    Private Function _DeleteCredit(IdCredit As Integer) As Boolean

        ' A credit referenced by any PAYNADJ row through IDCOPAY cannot be deleted, and error 9 is
        ' set instead.
        If Main.DM.IsIdInUse(IdCredit, "PAYNADJ", "IDCOPAY") Then
            SetError(9, "Credit in use")
            Return False
        End If

        Main.DM.Execute("DELETE FROM COPAY WHERE ID = " & IdCredit.ToString)

        ' True is returned whenever the in-use check passes, whether or not a COPAY row with that
        ' ID existed.
        Return True

    End Function

    Private Function _UpdateCredit(IdCredit As Integer, oCredit As ExtAPI.blCredit.drCredit) As Boolean

        ' Only positive IDs that resolve to an existing row are updated. Otherwise False is
        ' returned with no error set.
        If IdCredit <= 0 Then Return False

        Dim dr As DataRow = Main.DM.CoPay.GetRowById(IdCredit)

        If dr IsNot Nothing Then

            ' Only DATE, AMOUNT and CHECKNO change. Patient, provider and pay type keep their
            ' stored values.
            dr("DATE") = oCredit.DateOfCredit
            dr("AMOUNT") = oCredit.Amount
            dr("CHECKNO") = oCredit.CheckNo

        Else
            Return False
        End If

        Main.DM.CoPay.SaveRowById(dr, IdCredit)
        ' The balance is recomputed after the save because AMOUNT may have changed under existing
        ' applications of this credit.
        Main.DM.UpdateCoPayBalance(IdCredit)

        Return True

    End Function


    Private Function _AddProcedureLine(PAN As String, oProcLine As ExtAPI.blProcedureLines.drProcedureLine, ClaimType As ExtAPI.ZENTEVEL.IExtAPI.ClaimType) As Boolean
        Dim IdClaim As Integer = 0, IdPatient As Integer = 0
        Dim IsProfessional = False
        ' Only the CMS1500 claim type sets IsProfessional. That flag controls which columns are
        ' filled below and is also stored in ISUB04.
        If ClaimType = ExtAPI.ZENTEVEL.IExtAPI.ClaimType.CMS1500 Then
            IsProfessional = True
        End If
        ''PROCEDURE CHECK
        '''PAN
        IdPatient = Main.DM.GetDataFieldInt("SELECT ID FROM PATIENT1 WHERE TRIM(UPPER(PAN)) = '" & MySqlHelper.EscapeString(PAN.Trim.ToUpper) & "'")
        ' An unknown PAN fails with E_DATANOTFOUND before any claim is read.
        If IdPatient = 0 Then
            SetError(E_DATANOTFOUND, " PAN : " & PAN.Trim & " does not exist.")
            Return False
        End If

        ''' CLAIM
        Dim drClaim As DataRow
        ' The query has no ORDER BY, so when the patient has several claims the row returned
        ' decides which claim gets the line.
        drClaim = Main.DM.GetDataRow("SELECT * FROM CLAIMS WHERE IDPATIENT = " & IdPatient.ToString.Trim)
        IdClaim = CInt(drClaim("ID"))
        If IdClaim = 0 Then
            SetError(8, " No Claims associated with PAN : " & PAN.Trim)
            Return False
        End If

        '' if the claim is professional do not save the dignoses

        Dim drTrans As DataRow = Main.DM.Transact.GetNewRow
        drTrans("IDCLAIMS") = IdClaim
        drTrans("IDPATIENT") = IdPatient

        If IsProfessional = False Then
            ' Each diagnosis pointer is copied from the claim's matching column only when the
            ' line's flag is set, and is 0 otherwise. For example, IsDiagnos1 True and IsDiagnos2
            ' False give IDDIAGNOS the claim's IDDIAGNOS1 and IDDIAGNOS2 the value 0.
            drTrans("IDDIAGNOS") = IIf(oProcLine.IsDiagnos1, CInt(drClaim("IDDIAGNOS1")), 0)
            drTrans("IDDIAGNOS2") = IIf(oProcLine.IsDiagnos2, CInt(drClaim("IDDIAGNOS2")), 0)
            drTrans("IDDIAGNOS3") = IIf(oProcLine.IsDiagnos3, CInt(drClaim("IDDIAGNOS3")), 0)
            drTrans("IDDIAGNOS4") = IIf(oProcLine.IsDiagnos4, CInt(drClaim("IDDIAGNOS4")), 0)
            drTrans("IDDIAGNOS5") = IIf(oProcLine.IsDiagnos5, CInt(drClaim("IDDIAGNOS5")), 0)
            drTrans("IDDIAGNOS6") = IIf(oProcLine.IsDiagnos6, CInt(drClaim("IDDIAGNOS6")), 0)
            drTrans("IDDIAGNOSG") = IIf(oProcLine.IsDiagnosG, CInt(drClaim("IDDIAGNOSG")), 0)
            drTrans("IDDIAGNOSH") = IIf(oProcLine.IsDiagnosH, CInt(drClaim("IDDIAGNOSH")), 0)
            drTrans("IDDIAGNOSI") = IIf(oProcLine.IsDiagnosI, CInt(drClaim("IDDIAGNOSI")), 0)
            drTrans("IDDIAGNOSJ") = IIf(oProcLine.IsDiagnosJ, CInt(drClaim("IDDIAGNOSJ")), 0)
            drTrans("IDDIAGNOSK") = IIf(oProcLine.IsDiagnosK, CInt(drClaim("IDDIAGNOSK")), 0)
            drTrans("IDDIAGNOSL") = IIf(oProcLine.IsDiagnosL, CInt(drClaim("IDDIAGNOSL")), 0)
        End If

        drTrans("SERVFROM") = oProcLine.ServiceFrom
        drTrans("SERVTO") = oProcLine.ServiceTo
        drTrans("UNITSCHARG") = oProcLine.UnitsCharge
        drTrans("UNITSDAYS") = oProcLine.UnitsDays
        drTrans("IDMODIF1") = oProcLine.IdModif1
        drTrans("IDMODIF2") = oProcLine.IdModif2
        drTrans("IDMODIF3") = oProcLine.IdModif3
        drTrans("IDMODIF4") = oProcLine.IdModif4
        ' The procedure code text is turned into its ID here. Modifiers and service place are
        ' taken as IDs already.
        drTrans("IDPROCCODE") = Main.DM.ProcCode.GetIdByCode(oProcLine.ProcCode)
        drTrans("IDSERVPL") = oProcLine.IdServicePlace
        drTrans("ISUB04") = IsProfessional
        ' The revenue and HPPS code IDs are stored only on the path where diagnoses are skipped.
        If IsProfessional Then
            drTrans("IDUBREV") = oProcLine.IdRevenueCode
            drTrans("IDUBCODE") = oProcLine.IdHPPSCode
        End If

        ' The ID returned by the save goes back into oProcLine, and True is returned without
        ' checking that value.
        oProcLine.Id = Main.DM.Transact.SaveRowById(drTrans, 0)
        Return True
    End Function

    Private Function _AddSchedulePatient(oSchedulePat As ExtAPI.blSchedulePatients.drSchedulePatient) As ExtAPI.AddSchedulePatienFlag
        Dim ProviderId As Integer = 0
        Dim IdPat As Integer = 0
        Dim retFlag As ExtAPI.AddSchedulePatienFlag = ExtAPI.AddSchedulePatienFlag.Failure_Unkown


        ''PATIENTCHECK
        IdPat = Main.DM.GetDataFieldInt("SELECT ID FROM PATIENT1 WHERE TRIM(UPPER(PAN)) = '" & MySqlHelper.EscapeString(oSchedulePat.PatientPAN.Trim.ToUpper) & "'")
        If IdPat = 0 Then
            SetError(E_DATANOTFOUND, " Patient PAN : " & oSchedulePat.PatientPAN.Trim & " does not exist.")
            retFlag = ExtAPI.AddSchedulePatienFlag.FAILURE_PATIENT_PAN_INCORRECT
            Return retFlag
        End If
        ' PROVIDERCHECK
        ProviderId = Main.DM.GetDataFieldInt("SELECT ID FROM PHYS WHERE TRIM(UPPER(CODE)) = '" & MySqlHelper.EscapeString(oSchedulePat.ProviderCode.Trim.ToUpper) & "'")
        If ProviderId = 0 Then
            SetError(E_DATANOTFOUND, " Provider code : " & oSchedulePat.ProviderCode.Trim)
            retFlag = ExtAPI.AddSchedulePatienFlag.FAILURE_PROVIDER_CODE_INCORRECT
            Return retFlag
        End If

        Dim oSched As Schedules = New Schedules()
        ' Providers must be assigned before LoadData, because the loop below walks that list.
        oSched.Providers = oSched.GetProviders()
        oSched.LoadData()
        Dim proindex As Integer = 0
        Dim ScheduledDayMinutesFrom = Main.GetMinutesFromLongTime(oSchedulePat.ScheduleFrom.ToString("hh:mm tt"))
        Dim durationInMinutes = oSchedulePat.ScheduleTo.Subtract(oSchedulePat.ScheduleFrom).Minutes
        Dim curProviderId = 0
        ' Only the provider whose id matched the code is handled. If that provider is not in the
        ' loaded list, nothing is booked and Failure_Unkown is returned.
        For proindex = 0 To oSched.Providers.Count - 1
            curProviderId = oSched.Providers(proindex).Id
            If curProviderId = ProviderId Then
                ' The provider's day grid is read for ScheduleDate, and each item of the grid is
                ' one time cell.
                Dim ProvDayInfo As SchProvDay = oSched.GetSchProvDay(curProviderId, oSchedulePat.ScheduleDate, -1)
                Dim timeAvailable = False
                If Not ProvDayInfo.IsWorkDay Then
                    SetError(E_DATAEXISTALREADY, "According to the provider's time table, the schedule time occurs in a holiday day")
                    timeAvailable = False
                    retFlag = ExtAPI.AddSchedulePatienFlag.FAILURE_Schedule_Reserved_On_Holiday_Or_Not_Working_Day

                ElseIf ProvDayInfo.IsWorkDay Then
                    Dim scheduleTimeFr = 0
                    Dim scheduleTimeTo = 0
                    ' The cell size comes from the day's first cell, so every cell of the day is
                    ' treated as that length.
                    Dim sizeOfCell = ProvDayInfo.Item(0).Duration

                    scheduleTimeFr = Main.GetMinutesFromLongTime(oSchedulePat.ScheduleFrom.ToString("hh:mm tt"))
                    scheduleTimeTo = Main.GetMinutesFromLongTime(oSchedulePat.ScheduleTo.ToString("hh:mm tt"))

                    ' The requested window is widened outward to cell boundaries. With 15-minute
                    ' cells, a From of 550 becomes 540 (550 minus 10) and a To of 590 becomes 600
                    ' (590 plus 15 minus 5).
                    scheduleTimeFr = scheduleTimeFr - (scheduleTimeFr Mod sizeOfCell)
                    If scheduleTimeTo Mod sizeOfCell > 0 Then
                        scheduleTimeTo = scheduleTimeTo + (sizeOfCell - (scheduleTimeTo Mod sizeOfCell))
                    End If

                    Dim j As Integer = 0
                    ' Cells that start before the window are skipped, and the first one ending
                    ' past the window stops the scan. Inside the window, a break or an assigned
                    ' cell fails at once with its own flag, even when earlier cells were free.
                    For j = 0 To ProvDayInfo.Count - 1

                        Dim curCell = ProvDayInfo.Item(j)
                        If curCell.TimeBlockFr >= scheduleTimeFr Then
                            If curCell.TimeBlockTo > scheduleTimeTo Then
                                Exit For
                            End If
                            If curCell.IsBreak Then
                                SetError(E_DATAEXISTALREADY, "According to the provider's time table, the schedule time conflicts with the provider break ")
                                timeAvailable = False
                                retFlag = ExtAPI.AddSchedulePatienFlag.Failure_Schedule_Time_Conflict_With_Provider_Break
                                Exit For
                            ElseIf curCell.IsAssigned Then
                                SetError(E_DATAEXISTALREADY, "According to the provider's time table, the schedule time conflicts with a previous appointment")
                                timeAvailable = False
                                retFlag = ExtAPI.AddSchedulePatienFlag.Failure_Schedule_Time_Conflict_With_Previous_Schedule
                                Exit For
                            Else
                                ' This flag becomes true only once a free cell lies inside the
                                ' window. If no cell falls inside it, the booking is refused and
                                ' retFlag stays Failure_Unkown.
                                timeAvailable = True
                            End If
                        End If
                    Next

                    ' On failure the provider loop ends and the flag set above is returned.
                    If Not timeAvailable Then
                        Exit For
                    Else
                        Dim ProvTime As SchProvDay.Cell = New SchProvDay.Cell(sizeOfCell)
                        ProvTime.IdProv = curProviderId
                        ProvTime.IdPatient = IdPat
                        ProvTime.DayDate = oSchedulePat.ScheduleFrom.Date
                        ProvTime.IsVisited = False
                        ProvTime.Details = oSchedulePat.Details
                        ProvTime.Notes = ""
                        ' The saved cell keeps the caller's unwidened From and To minutes. Its
                        ' date comes from ScheduleFrom, not from the ScheduleDate used to read the
                        ' grid.
                        ProvTime.TimeFr = Main.GetMinutesFromLongTime(oSchedulePat.ScheduleFrom.ToString("hh:mm tt"))
                        ProvTime.TimeTo = Main.GetMinutesFromLongTime(oSchedulePat.ScheduleTo.ToString("hh:mm tt"))
                        oSched.SaveProvTimeCell(ProvTime, True)
                        retFlag = ExtAPI.AddSchedulePatienFlag.Success
                        Exit For
                    End If
                End If


            End If
        Next

        ' Success is returned only when a cell was saved. Every path that books nothing returns a
        ' failure flag.
        Return retFlag

    End Function


#End Region

End Class
