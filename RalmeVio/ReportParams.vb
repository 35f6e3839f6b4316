''' <summary>
''' Stores and restores each report's last-used parameters per user in the REPPAR table, one row per
''' user and report type. Every Save method packs a report's RptParams into a fixed-offset character
''' string (PAR1), plus an optional second text (PAR2) and up to two integer ids, and hands them to
''' SaveDataRepParams, which updates the existing row or inserts a new one. Every Load method
''' creates a default RptParams, fetches the row through GetDataRepParams and slices PAR1 back apart
''' with GetDate, GetInt, GetBool and GetByte. Because each Load reads at the exact offsets its Save
''' wrote, changing a field's width or order in one method means changing its partner to match.
''' </summary>
Public Class ReportParams
    Implements IDisposable

    ''' <summary>
    ''' Reads back the layout written by SaveRptAdjustmentsParams: from date at 0–7, to date at
    ''' 8–15, provider id at 16–25 and insurance id at 26–35. Without a stored row, the constructor
    ''' defaults are returned unchanged.
    ''' </summary>
    Public Function LoadRptAdjustmentsParams() As RptAdjustments.RptParams
        Dim Prm As New RptAdjustments.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing And Dv.Count > 0 Then
            Dim Drv As DataRowView = Dv(0)
            ' Any exception during parsing, such as PAR1 being too short for an offset, ends the
            ' parsing early; fields assigned before the failure keep their values and the rest
            ' keep their constructor defaults.
            Try
                Dim Str As String = Drv("PAR1")
                Prm.ReportFrom = GetDate(Date.Today, Str, 0)
                Prm.ReportTo = GetDate(Date.Today, Str, 8)
                Prm.IdProvider = GetInt(0, Str, 16, 10)
                Prm.IdInsurance = GetInt(0, Str, 26, 10)
            Catch
            End Try
            Drv = Nothing
            ' The view's table is cleared and the view disposed here because this class owns the
            ' DataView returned by DM.GetData once it has read the single row it needs.
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    ''' <summary>
    ''' Each date is appended as an 8-character block and each id as a 10-character block, since the
    ''' loader slices them at offsets 0, 8, 16 and 26. Nothing goes in PAR2, and both id columns are
    ''' written as 0.
    ''' </summary>
    Public Sub SaveRptAdjustmentsParams(ByVal Params As RptAdjustments.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Str3 As String = ""
        Dim Str4 As String = ""

        Str += GetDateAs422(Params.ReportFrom)
        Str += GetDateAs422(Params.ReportTo)
        Str += ToStrLen(Params.IdProvider, 10)
        Str += ToStrLen(Params.IdInsurance, 10)

        SaveDataRepParams(Str, Str2, 0, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' The provider id comes from the IDPARTEXT1 column rather than from PAR1, while PAR1 holds
    ''' only the two flags and, from offset 2, the date-of-service range.
    ''' </summary>
    Public Function LoadRptAgingParams() As RptAging.RptParams
        Dim Prm As New RptAging.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing And Dv.Count > 0 Then
            Dim Drv As DataRowView = Dv(0)
            Try
                Dim Str As String = Drv("PAR1")
                Dim Id As Integer = Drv("IDPARTEXT1")
                Prm.IdProvider = Id
                Prm.IsGroupByInsurance = GetBool(0, Str, 0)
                Prm.IsDOS = GetBool(0, Str, 1)
                ' The date-of-service range is parsed only when the flag at offset 1 is set;
                ' otherwise DOSFROM and DOSTO keep their constructor defaults, even though Save
                ' always writes both dates.
                If Prm.IsDOS Then
                    Prm.DOSFROM = GetDate(Date.Today, Str, 2)
                    Prm.DOSTO = GetDate(Date.Today, Str, 10)
                End If

                ' The insurance value is stored whole in PAR2, so it has no fixed width and never
                ' shifts the PAR1 offsets.
                Prm.IdInsur = CStr(Drv("PAR2"))
            Catch
            End Try
            Drv = Nothing
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    ''' <summary>
    ''' Layout: grouping flag at 0, date-of-service flag at 1, then the two dates at 2–9 and 10–17.
    ''' The provider id goes into the IDPARTEXT1 integer column, which is where LoadRptAgingParams
    ''' reads it from.
    ''' </summary>
    Public Sub SaveRptAgingParams(ByVal Params As RptAging.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Str3 As String = ""

        ' IIf returns Object, so each "1" or "0" is joined into the string as a single character.
        Str += IIf(Params.IsGroupByInsurance, "1", "0")
        Str += IIf(Params.IsDOS, "1", "0")
        Str += GetDateAs422(Params.DOSFROM)
        Str += GetDateAs422(Params.DOSTO)

        Str2 += CStr(Params.IdInsur)

        SaveDataRepParams(Str, Str2, Params.IdProvider, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' Year occupies PAR1 offsets 0–9 and month 10–19. When a slice fails to parse, GetInt returns
    ''' the default passed here instead of throwing. The provider comes from IDPARTEXT1.
    ''' </summary>
    Public Function LoadRptAgingPaymentsParams() As RptAgingPayments.RptParams
        Dim Prm As New RptAgingPayments.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing And Dv.Count > 0 Then
            Dim Drv As DataRowView = Dv(0)
            Try
                Dim Str As String = Drv("PAR1")
                Dim Id As Integer = Drv("IDPARTEXT1")
                Prm.Year = GetInt(2008, Str, 0, 10)
                Prm.Month = GetInt(1, Str, 10, 10)
                Prm.IdProvider = Id
            Catch
            End Try
            Drv = Nothing
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    Public Sub SaveRptAgingPaymentsParams(ByVal Params As RptAgingPayments.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Str3 As String = ""

        Str += ToStrLen(Params.Year, 10)
        Str += ToStrLen(Params.Month, 10)

        SaveDataRepParams(Str, Str2, Params.IdProvider, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' Four 10-character integer fields at 0, 10, 20 and 30. A slice that does not parse falls back
    ''' to day 1 or 31 or to the current month, so an unreadable field still yields a usable
    ''' day/month range.
    ''' </summary>
    Public Function LoadRptBirthdaysParams() As RptBirthdays.RptParams
        Dim Prm As New RptBirthdays.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing And Dv.Count > 0 Then
            Dim Drv As DataRowView = Dv(0)
            Try
                Dim Str As String = Drv("PAR1")
                Prm.FromDay = GetInt(1, Str, 0, 10)
                Prm.FromMonth = GetInt(Date.Today.Month, Str, 10, 10)
                Prm.ToDay = GetInt(31, Str, 20, 10)
                Prm.ToMonth = GetInt(Date.Today.Month, Str, 30, 10)
            Catch
            End Try
            Drv = Nothing
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    Public Sub SaveRptBirthdaysParams(ByVal Params As RptBirthdays.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Str3 As String = ""

        Str += ToStrLen(Params.FromDay, 10)
        Str += ToStrLen(Params.FromMonth, 10)
        Str += ToStrLen(Params.ToDay, 10)
        Str += ToStrLen(Params.ToMonth, 10)

        SaveDataRepParams(Str, Str2, 0, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' No stored parameters are read for this report; callers always get a freshly constructed
    ''' RptParams.
    ''' </summary>
    Public Function LoadRptChecksParams() As RptChecks.RptParams
        Dim Prm As New RptChecks.RptParams
        Return Prm
    End Function

    ''' <summary>
    ''' PAR1 layout shared with SaveRptChargesParams: dates 0–15, select-by code at 16, provider
    ''' 17–26, patient group 27–36, procedures flag 37, file-date flag 38, facility 39–48,
    ''' actual-cost flag 49. PAR2 carries the insurance id.
    ''' </summary>
    Public Function LoadRptChargesParams() As RptCharges.RptParams
        Dim Prm As New RptCharges.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing And Dv.Count > 0 Then
            Dim Drv As DataRowView = Dv(0)
            Try
                Dim Str As String = Drv("PAR1")
                Dim Str2 As String = Drv("PAR2")
                ' Save writes nothing to PAR2 when the insurance id is 0 or less, so an empty PAR2
                ' is turned back into "0" here before it is assigned to IdInsur.
                If Str2.Trim.Length = 0 Then Str2 = "0"

                Prm.ReportFrom = GetDate(Date.Today, Str, 0)
                Prm.ReportTo = GetDate(Date.Today, Str, 8)
                ' The select-by mode is a single digit: 1 restores Providers, 2 restores
                ' PatGroups, and any other digit, or a non-digit for which GetByte returns its
                ' default of 1, is handled by the cases above, with everything else becoming
                ' Facilities.
                Select Case GetByte(1, Str, 16)
                    Case 1 : Prm.ReportSelectBy = Reports.ReportSelectBy.Providers
                    Case 2 : Prm.ReportSelectBy = Reports.ReportSelectBy.PatGroups
                    Case Else : Prm.ReportSelectBy = Reports.ReportSelectBy.Facilities
                End Select
                Prm.IdProvider = GetInt(1, Str, 17, 10)
                Prm.IdPatGroup = GetInt(1, Str, 27, 10)

                Prm.IsProcedures = GetBool(0, Str, 37)
                Prm.IsFileDate = GetBool(0, Str, 38)
                Prm.IdFacility = GetInt(1, Str, 39, 10)

                Prm.IsActualCost = GetBool(0, Str, 49)

                Prm.IdInsur = Str2
            Catch
            End Try
            Drv = Nothing
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    Public Sub SaveRptChargesParams(ByVal Params As RptCharges.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Str3 As String = ""
        Dim Id As Integer = 0

        Str += GetDateAs422(Params.ReportFrom)
        Str += GetDateAs422(Params.ReportTo)
        ' The enum's numeric value is written as text with no padding, so the loader's
        ' single-character read at offset 16 only lines up while that value has one digit; a
        ' longer value would shift every later field by its extra characters.
        Str += CInt(Params.ReportSelectBy).ToString.Trim
        Str += ToStrLen(Params.IdProvider, 10)
        Str += ToStrLen(Params.IdPatGroup, 10)

        If Params.IsProcedures Then Str += "1" Else Str += "0"
        If Params.IsFileDate Then Str += "1" Else Str += "0"

        Str += ToStrLen(Params.IdFacility, 10)

        If Params.IsActualCost Then Str += "1" Else Str += "0"

        ' For example, an insurance id of 12 gives PAR2 "12", while an id of 0 leaves PAR2 empty,
        ' which the loader reads back as "0".
        If Params.IdInsur > 0 Then Str2 += CStr(Params.IdInsur)

        SaveDataRepParams(Str, Str2, Id, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' Layout: all-claims flag 0, range flag 1, dates 2–17, select-by flag 18 (1 means PatGroups,
    ''' anything else Providers), provider 19–28, patient group 29–38, open-only flag 39 and
    ''' visit-type code 40.
    ''' </summary>
    Public Function LoadRptClaimsStatusParams() As RptClaimsStatus.RptParams
        Dim Prm As New RptClaimsStatus.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing And Dv.Count > 0 Then
            Dim Drv As DataRowView = Dv(0)
            Try
                Dim Str As String = Drv("PAR1")

                ' The one-character strings are assigned to Boolean properties through VB's
                ' implicit string-to-Boolean conversion, in which "1" becomes True and "0" False;
                ' any other text throws and ends parsing in the Catch below.
                Prm.IsAllClaims = Str.Substring(0, 1)
                Prm.IsRange = Str.Substring(1, 1)
                Prm.ReportFrom = GetDate(Date.Today, Str, 2)
                Prm.ReportTo = GetDate(Date.Today, Str, 10)
                If GetBool(0, Str, 18) Then Prm.ReportSelectBy = Reports.ReportSelectBy.PatGroups Else Prm.ReportSelectBy = Reports.ReportSelectBy.Providers
                Prm.IdProvider = GetInt(1, Str, 19, 10)
                Prm.IdPatGroup = GetInt(1, Str, 29, 10)
                Prm.IsOpenClaimsOnly = GetBool(0, Str, 39)
                ' A one-character slice is parsed as the visit-type code; 1 and 2 map to the two
                ' filter names that the saver encodes, and anything else, including an unparsable
                ' character, clears the filter.
                Select Case GetInt(0, Str, 40, 1)
                    Case 1 : Prm.VisitTypeFilter = "OFFICE"
                    Case 2 : Prm.VisitTypeFilter = "TELEHEALTH"
                    Case Else : Prm.VisitTypeFilter = ""
                End Select

            Catch
            End Try
            Drv = Nothing
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    Public Sub SaveRptClaimsStatusParams(ByVal Params As RptClaimsStatus.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Str3 As String = ""
        Dim Id As Integer = 0

        If Params.IsAllClaims = True Then Str += "1" Else Str += "0"
        If Params.IsRange = True Then Str += "1" Else Str += "0"
        Str += GetDateAs422(Params.ReportFrom)
        Str += GetDateAs422(Params.ReportTo)
        If Params.ReportSelectBy = Reports.ReportSelectBy.PatGroups Then Str += "1" Else Str += "0"
        Str += ToStrLen(Params.IdProvider, 10)
        Str += ToStrLen(Params.IdPatGroup, 10)
        If Params.IsOpenClaimsOnly Then Str += "1" Else Str += "0"
        ' The filter is compared trimmed and upper-cased, so a value such as " office " is still
        ' stored as code 1; any unrecognised text is saved as 0 and comes back as an empty filter.
        If Params.VisitTypeFilter.Trim.ToUpper = "OFFICE" Then
            Str += "1"
        ElseIf Params.VisitTypeFilter.Trim.ToUpper = "TELEHEALTH" Then
            Str += "2"
        Else
            Str += "0"
        End If

        SaveDataRepParams(Str, Str2, Id, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' Five 10-character integers at offsets 0, 10, 20, 30 and 40, in the same order
    ''' SaveRptInsuranceParams writes them; each falls back to 1 if its slice does not parse.
    ''' </summary>
    Public Function LoadRptInsuranceParams() As RptInsurance.RptParams
        Dim Prm As New RptInsurance.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing And Dv.Count > 0 Then
            Dim Drv As DataRowView = Dv(0)
            Try
                Dim Str As String = Drv("PAR1")

                Prm.IdProvider = GetInt(1, Str, 0, 10)
                Prm.FromMonth = GetInt(1, Str, 10, 10)
                Prm.FromYear = GetInt(1, Str, 20, 10)
                Prm.ToMonth = GetInt(1, Str, 30, 10)
                Prm.ToYear = GetInt(1, Str, 40, 10)

            Catch
            End Try
            Drv = Nothing
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    Public Sub SaveRptInsuranceParams(ByVal Params As RptInsurance.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Str3 As String = ""
        Dim Id As Integer = 0

        Str += ToStrLen(Params.IdProvider, 10)
        Str += ToStrLen(Params.FromMonth, 10)
        Str += ToStrLen(Params.FromYear, 10)
        Str += ToStrLen(Params.ToMonth, 10)
        Str += ToStrLen(Params.ToYear, 10)

        SaveDataRepParams(Str, Str2, Id, 0, Params.RepType)
    End Sub

    Public Function LoadRptInsuredParams() As RptInsured.RptParams
        Dim Prm As New RptInsured.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        ' Unlike some loaders above, this one checks Nothing and Count separately, so the view is
        ' released whenever it exists, even when it has no rows.
        If Dv IsNot Nothing Then
            If Dv.Count > 0 Then
                Dim Drv As DataRowView = Dv(0)
                Try
                    Dim Str As String = Drv("PAR1")

                    ' The insurance id occupies the first 10 characters; an unparsable slice gives
                    ' 0.
                    Prm.IdInsur = GetInt(0, Str, 0, 10)

                Catch
                End Try
                Drv = Nothing
            End If
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    Public Sub SaveRptInsuredParams(ByVal Params As RptInsured.RptParams)
        ' PAR1 holds only the 10-character insurance id; PAR2 is written empty and both id columns
        ' are 0.
        Dim Str As String = ToStrLen(Params.IdInsur, 10)

        SaveDataRepParams(Str, "", 0, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' The months and years use narrow fixed widths (2 and 4 characters) rather than the
    ''' 10-character id blocks. Offsets 12–15 are padding that is never read; the eleven flags start
    ''' at 16, followed by provider 27–36, patient group 37–46 and the select-by flag at 47.
    ''' </summary>
    Public Function LoadRptMonthlySumParams() As RptMonthlySum.RptParams
        Dim Prm As New RptMonthlySum.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing Then
            If Dv.Count > 0 Then
                Dim Drv As DataRowView = Dv(0)
                Try
                    Dim Str As String = Drv("PAR1")
                    ' For example, a stored prefix "07" plus a 4-digit year parses as month 7 from
                    ' offset 0 and the year from offsets 2–5; if either slice does not parse, the
                    ' defaults 1 and 2000 are used.
                    Prm.MonthFrom = GetInt(1, Str, 0, 2)
                    Prm.YearFrom = GetInt(2000, Str, 2, 4)
                    Prm.MonthYTD = GetInt(1, Str, 6, 2)
                    Prm.YearYTD = GetInt(2000, Str, 8, 4)

                    Prm.PrimaryPayments = GetBool(0, Str, 16)
                    Prm.SecondaryPayments = GetBool(0, Str, 17)
                    Prm.TertiaryPayments = GetBool(0, Str, 18)
                    Prm.PatientPay = GetBool(0, Str, 19)
                    Prm.Adjustments = GetBool(0, Str, 20)
                    Prm.CoPay = GetBool(0, Str, 21)
                    Prm.Refund = GetBool(0, Str, 22)
                    Prm.DeductibleBilled = GetBool(0, Str, 23)
                    Prm.DeductiblePaid = GetBool(0, Str, 24)
                    Prm.Visits = GetBool(0, Str, 25)
                    Prm.NewPatients = GetBool(0, Str, 26)

                    Prm.IdProvider = GetInt(1, Str, 27, 10)
                    Prm.IdPatGroup = GetInt(1, Str, 37, 10)
                    If GetBool(0, Str, 47) Then
                        Prm.ReportSelectBy = Reports.ReportSelectBy.PatGroups
                    Else
                        Prm.ReportSelectBy = Reports.ReportSelectBy.Providers
                    End If
                Catch
                End Try
                Drv = Nothing
            End If
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    Public Sub SaveRptMonthlySumParams(ByVal Params As RptMonthlySum.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Id As Integer = 0

        ' "D2" and "D4" pad with leading zeros to a minimum width, so month 7 becomes "07". A
        ' value that needs more digits than the format gives is written longer, which would move
        ' every later offset the loader depends on.
        Str += Params.MonthFrom.ToString("D2")
        Str += Params.YearFrom.ToString("D4")
        Str += Params.MonthYTD.ToString("D2")
        Str += Params.YearYTD.ToString("D4")
        ' These four characters keep the flag block starting at offset 16, where
        ' LoadRptMonthlySumParams expects the first payment flag.
        Str += "    " 'Spaces for Radio  Buttons

        If Params.PrimaryPayments Then Str += "1" Else Str += "0"
        If Params.SecondaryPayments Then Str += "1" Else Str += "0"
        If Params.TertiaryPayments Then Str += "1" Else Str += "0"
        If Params.PatientPay Then Str += "1" Else Str += "0"
        If Params.Adjustments Then Str += "1" Else Str += "0"
        If Params.CoPay Then Str += "1" Else Str += "0"
        If Params.Refund Then Str += "1" Else Str += "0"
        If Params.DeductibleBilled Then Str += "1" Else Str += "0"
        If Params.DeductiblePaid Then Str += "1" Else Str += "0"
        If Params.Visits Then Str += "1" Else Str += "0"
        If Params.NewPatients Then Str += "1" Else Str += "0"
        Str += ToStrLen(Params.IdProvider, 10)
        Str += ToStrLen(Params.IdPatGroup, 10)
        If Params.ReportSelectBy = Reports.ReportSelectBy.PatGroups Then Str += "1" Else Str += "0"

        SaveDataRepParams(Str, Str2, Id, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' Only the two 8-character dates at offsets 0 and 8 are stored for this report.
    ''' </summary>
    Public Function LoadRptPatientLedgerParams() As RptPatientLedger.RptParams
        Dim Prm As New RptPatientLedger.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing And Dv.Count > 0 Then
            Dim Drv As DataRowView = Dv(0)
            Try
                Dim Str As String = Drv("PAR1")
                Prm.ReportFrom = GetDate(Date.Today, Str, 0)
                Prm.ReportTo = GetDate(Date.Today, Str, 8)
            Catch
            End Try
            Drv = Nothing
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    Public Sub SaveRptPatientLedgerParams(ByVal Params As RptPatientLedger.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Id As Integer = 0

        Str += GetDateAs422(Params.ReportFrom)
        Str += GetDateAs422(Params.ReportTo)

        SaveDataRepParams(Str, Str2, Id, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' Same PAR1 layout as Charges up to offset 38 (dates, select-by digit at 16, provider, patient
    ''' group, file-date flag at 37), then the include-YTD flag at 38 and facility at 39–48.
    ''' </summary>
    Public Function LoadRptPaymentsParams() As RptPayments.RptParams
        Dim Prm As New RptPayments.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing Then
            If Dv.Count > 0 Then
                Dim Drv As DataRowView = Dv(0)
                Try
                    Dim Str As String = Drv("PAR1")
                    Prm.ReportFrom = GetDate(Date.Today, Str, 0)
                    Prm.ReportTo = GetDate(Date.Today, Str, 8)
                    ' YTD is not stored; it is rebuilt on every load as the first of January of
                    ' the current year, and only when a stored row was parsed as far as this line.
                    Prm.YTD = New Date(Now.Year, 1, 1)
                    Select Case GetByte(1, Str, 16)
                        Case 1 : Prm.ReportSelectBy = Reports.ReportSelectBy.Providers
                        Case 2 : Prm.ReportSelectBy = Reports.ReportSelectBy.PatGroups
                        Case Else : Prm.ReportSelectBy = Reports.ReportSelectBy.Facilities
                    End Select
                    Prm.IdProvider = GetInt(1, Str, 17, 10)
                    Prm.IdPatGroup = GetInt(1, Str, 27, 10)
                    Prm.IsFileDate = GetBool(0, Str, 37)
                    Prm.IsIncludeYTD = GetBool(0, Str, 38)
                    Prm.IdFacility = GetInt(1, Str, 39, 10)
                Catch
                End Try
                Drv = Nothing
            End If
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    ''' <summary>
    ''' The select-by enum is written as its unpadded numeric text, the same way
    ''' SaveRptChargesParams writes it, so the loader's one-character read at offset 16 matches it.
    ''' </summary>
    Public Sub SaveRptPaymentsParams(ByVal Params As RptPayments.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Id As Integer = 0

        Str += GetDateAs422(Params.ReportFrom)
        Str += GetDateAs422(Params.ReportTo)
        Str += CInt(Params.ReportSelectBy).ToString.Trim
        Str += ToStrLen(Params.IdProvider, 10)
        Str += ToStrLen(Params.IdPatGroup, 10)

        If Params.IsFileDate Then Str += "1" Else Str += "0"
        If Params.IsIncludeYTD Then Str += "1" Else Str += "0"

        Str += ToStrLen(Params.IdFacility, 10)

        SaveDataRepParams(Str, Str2, Id, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' One flag at offset 16 chooses between two mutually exclusive modes: "1" sets insurance mode,
    ''' anything else sets procedure mode, so exactly one of the two properties ends up True after a
    ''' successful parse.
    ''' </summary>
    Public Function LoadRptProceduresParams() As RptProcedures.RptParams
        Dim Prm As New RptProcedures.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing And Dv.Count > 0 Then
            Dim Drv As DataRowView = Dv(0)
            Try
                Dim Str As String = Drv("PAR1")

                Prm.ReportFrom = GetDate(Date.Today, Str, 0)
                Prm.ReportTo = GetDate(Date.Today, Str, 8)
                If GetBool(False, Str, 16) Then
                    Prm.IsInsurance = True
                    Prm.IsProcedure = False
                Else
                    Prm.IsInsurance = False
                    Prm.IsProcedure = True
                End If

            Catch
            End Try
            Drv = Nothing
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    Public Sub SaveRptProceduresParams(ByVal Params As RptProcedures.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Id As Integer = 0

        Str += GetDateAs422(Params.ReportFrom)
        Str += GetDateAs422(Params.ReportTo)
        ' Only IsInsurance is stored; IsProcedure is not written because the loader derives it as
        ' the opposite of this flag.
        If Params.IsInsurance Then Str += "1" Else Str += "0"

        SaveDataRepParams(Str, Str2, Id, 0, Params.RepType)
    End Sub


    ''' <summary>
    ''' Flag at offset 0 picks phone list or letter (exactly one of the two ends up True); month at
    ''' 1–10 and year at 11–20. The logo text comes from PAR2 and the paragraph text is fetched
    ''' through DM.GetParText using the id in IDPARTEXT1.
    ''' </summary>
    Public Function LoadRptRecallParams() As RptRecall.RptParams
        Dim Prm As New RptRecall.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing Then
            If Dv.Count > 0 Then
                Dim Drv As DataRowView = Dv(0)
                Try
                    Dim Str As String = Drv("PAR1")
                    If GetBool(0, Str, 0) Then
                        Prm.IsPhoneList = True
                        Prm.IsLetter = False
                    Else
                        Prm.IsPhoneList = False
                        Prm.IsLetter = True
                    End If
                    Prm.FromMonth = GetInt(1, Str, 1, 10)
                    Prm.FromYear = GetInt(1, Str, 11, 10)
                    Prm.Logo = CStr(Drv("PAR2")).Trim
                    Prm.ParText = DM.GetParText(Drv("IDPARTEXT1"))
                Catch
                End Try
                Drv = Nothing
            End If
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    ''' <summary>
    ''' Logo text goes into PAR2 trimmed, and the paragraph text is stored separately through DM,
    ''' with only its id kept in the REPPAR row.
    ''' </summary>
    Public Sub SaveRptRecallParams(ByVal Params As RptRecall.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = Params.Logo.Trim
        Dim Str3 As String = ""
        Dim Id As Integer = 0

        ' The text must be saved before its Id is read on the next line, so that the id stored in
        ' IDPARTEXT1 is whatever id the paragraph object holds after SaveParText has run.
        DM.SaveParText(Params.ParText)
        Id = Params.ParText.Id

        If Params.IsPhoneList Then Str += "1" Else Str += "0"
        Str += ToStrLen(Params.FromMonth, 10)
        Str += ToStrLen(Params.FromYear, 10)

        SaveDataRepParams(Str, Str2, Id, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' Two dates at 0–15 and a 10-character provider id at 16–25; an unparsable provider slice
    ''' gives 1.
    ''' </summary>
    Public Function LoadRptReferralsParams() As RptReferrals.RptParams
        Dim Prm As New RptReferrals.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing Then
            If Dv.Count > 0 Then
                Dim Drv As DataRowView = Dv(0)
                Try
                    Dim Str As String = Drv("PAR1")
                    Prm.ReportFrom = GetDate(Date.Today, Str, 0)
                    Prm.ReportTo = GetDate(Date.Today, Str, 8)
                    Prm.IdProvider = GetInt(1, Str, 16, 10)
                Catch
                End Try
                Drv = Nothing
            End If
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    Public Sub SaveRptReferralsParams(ByVal Params As RptReferrals.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Id As Integer = 0

        Str += GetDateAs422(Params.ReportFrom)
        Str += GetDateAs422(Params.ReportTo)
        Str += ToStrLen(Params.IdProvider, 10)

        SaveDataRepParams(Str, Str2, 0, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' Dates 0–15, provider 16–25 and the file-date flag at 26.
    ''' </summary>
    Public Function LoadRptSalesTaxParams() As RptSalesTax.RptParams
        Dim Prm As New RptSalesTax.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing And Dv.Count > 0 Then
            Dim Drv As DataRowView = Dv(0)
            Try
                Dim Str As String = Drv("PAR1")
                Prm.ReportFrom = GetDate(Date.Today, Str, 0)
                Prm.ReportTo = GetDate(Date.Today, Str, 8)
                Prm.IdProvider = GetInt(1, Str, 16, 10)
                Prm.IsFileDate = GetBool(0, Str, 26)
            Catch
            End Try
            Drv = Nothing
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    Public Sub SaveRptSalesTaxParams(ByVal Params As RptSalesTax.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Id As Integer = 0

        Str += GetDateAs422(Params.ReportFrom)
        Str += GetDateAs422(Params.ReportTo)
        Str += ToStrLen(Params.IdProvider, 10)
        If Params.IsFileDate Then Str += "1" Else Str += "0"

        SaveDataRepParams(Str, Str2, 0, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' Layout: three dates at 0, 8 and 16, provider at 24–33, day flag 34, visit-type code 35 and
    ''' phone-type code 36.
    ''' </summary>
    Public Function LoadRptSchedulesParams() As RptSchedules.RptParams
        Dim Prm As New RptSchedules.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing Then
            If Dv.Count > 0 Then
                Dim Drv As DataRowView = Dv(0)
                Try
                    Dim Str As String = Drv("PAR1")
                    Prm.ReportFrom = GetDate(Date.Today, Str, 0)
                    Prm.ReportTo = GetDate(Date.Today, Str, 8)
                    Prm.DayDate = GetDate(Date.Today, Str, 16)
                    Prm.IdProvider = GetInt(1, Str, 24, 10)
                    Prm.IsDay = GetBool(1, Str, 34)

                    Select Case GetInt(0, Str, 35, 1)
                        Case 1 : Prm.VisitTypeFilter = "OFFICE"
                        Case 2 : Prm.VisitTypeFilter = "TELEHEALTH"
                        Case Else : Prm.VisitTypeFilter = ""
                    End Select

                    ' Only code 1 selects the cell number; every other code, including an
                    ' unparsable character, falls back to the home number.
                    Select Case GetInt(0, Str, 36, 1)
                        Case 1 : Prm.SchedulePhoneType = "CELL"
                        Case Else : Prm.SchedulePhoneType = "HOME"
                    End Select


                    ' Week mode is not stored; it is always the opposite of the day flag read at
                    ' offset 34.
                    Prm.IsWeek = Not Prm.IsDay
                Catch
                End Try
                Drv = Nothing
            End If
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    ''' <summary>
    ''' The visit-type and phone-type texts are compared trimmed and upper-cased and reduced to
    ''' single-digit codes; unrecognised text is saved as 0, which loads back as no visit filter and
    ''' the home phone respectively.
    ''' </summary>
    Public Sub SaveRptSchedulesParams(ByVal Params As RptSchedules.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Id As Integer = 0

        Str += GetDateAs422(Params.ReportFrom)
        Str += GetDateAs422(Params.ReportTo)
        Str += GetDateAs422(Params.DayDate)
        Str += ToStrLen(Params.IdProvider, 10)
        Str += IIf(Params.IsDay, "1", "0")

        If Params.VisitTypeFilter.Trim.ToUpper = "OFFICE" Then
            Str += "1"
        ElseIf Params.VisitTypeFilter.Trim.ToUpper = "TELEHEALTH" Then
            Str += "2"
        Else
            Str += "0"
        End If

        If Params.SchedulePhoneType.Trim.ToUpper = "CELL" Then
            Str += "1"
        Else
            Str += "0"
        End If

        SaveDataRepParams(Str, Str2, 0, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' Two dates at 0–15 and provider at 16–25, the same layout used by the referrals report but
    ''' stored under this report's own REPTYPE.
    ''' </summary>
    Public Function LoadRptSchedulesPatParams() As RptSchedulesPat.RptParams
        Dim Prm As New RptSchedulesPat.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing Then
            If Dv.Count > 0 Then
                Dim Drv As DataRowView = Dv(0)
                Try
                    Dim Str As String = Drv("PAR1")
                    Prm.DateFr = GetDate(Date.Today, Str, 0)
                    Prm.DateTo = GetDate(Date.Today, Str, 8)
                    Prm.IdProvider = GetInt(1, Str, 16, 10)
                Catch
                End Try
                Drv = Nothing
            End If
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    Public Sub SaveRptSchedulesPatParams(ByVal Params As RptSchedulesPat.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""

        Str += GetDateAs422(Params.DateFr)
        Str += GetDateAs422(Params.DateTo)
        Str += ToStrLen(Params.IdProvider, 10)

        SaveDataRepParams(Str, Str2, 0, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' The diagnosis and procedure selections are stored as separate id lists whose ids sit in
    ''' IDPARTEXT1 and IDPARTEXT2; PAR1 holds eight one-character flags at offsets 0–7.
    ''' </summary>
    Public Function LoadRptSuperBillParams() As RptSuperBill.RptParams
        Dim Prm As New RptSuperBill.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing Then
            If Dv.Count > 0 Then
                Dim Drv As DataRowView = Dv(0)
                Try
                    Dim Str As String = Drv("PAR1")
                    Dim IdDiags As Integer = Drv("IDPARTEXT1")
                    Dim IdProcs As Integer = Drv("IDPARTEXT2")
                    ' Both id lists are loaded before any PAR1 flag is parsed, so a short PAR1
                    ' that throws later still leaves the selections restored.
                    Prm.SelectedIdsDiags = DM.GetParIds(IdDiags)
                    Prm.SelectedIdsProcs = DM.GetParIds(IdProcs)
                    Prm.IsProviderInfo = GetBool(1, Str, 0)
                    ' Company info and printing all prior visits are not stored; each is derived
                    ' as the opposite of the flag read just before it.
                    Prm.IsCompanyInfo = Not Prm.IsProviderInfo
                    Prm.IsNewPatient = GetBool(0, Str, 1)
                    Prm.IsLastVisit = GetBool(1, Str, 2)
                    Prm.IsPrintLastVisit = GetBool(1, Str, 3)
                    Prm.IsPrintAllPriorVisits = Not Prm.IsPrintLastVisit
                    Prm.IsPrintPatientBalanceDue = GetBool(1, Str, 4)
                    Prm.IsGroups = GetBool(1, Str, 5)
                    Prm.IsSelected = GetBool(1, Str, 6)
                    Prm.IsPrintVisits = GetBool(1, Str, 7)
                Catch
                End Try
                Drv = Nothing
            End If
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    Public Sub SaveRptSuperBillParams(ByVal Params As RptSuperBill.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Id As Integer = 0

        Str += IIf(Params.IsProviderInfo, "1", "0")
        Str += IIf(Params.IsNewPatient, "1", "0")
        Str += IIf(Params.IsLastVisit, "1", "0")
        Str += IIf(Params.IsPrintLastVisit, "1", "0")
        Str += IIf(Params.IsPrintPatientBalanceDue, "1", "0")
        Str += IIf(Params.IsGroups, "1", "0")
        Str += IIf(Params.IsSelected, "1", "0")
        Str += IIf(Params.IsPrintVisits, "1", "0")

        ' Both id lists are saved first so that the Id values read on the next call are the ones
        ' each list holds after being saved; the loader fetches them back from these two id
        ' columns.
        DM.SaveParIds(Params.SelectedIdsDiags)
        DM.SaveParIds(Params.SelectedIdsProcs)

        SaveDataRepParams(Str, Str2, Params.SelectedIdsDiags.Id, Params.SelectedIdsProcs.Id, Params.RepType)
    End Sub

    ''' <summary>
    ''' Three dates at 0, 8 and 16 and the day flag at 24; week mode is derived as its opposite.
    ''' </summary>
    Public Function LoadRptToDoListParams() As RptToDoList.RptParams
        Dim Prm As New RptToDoList.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing Then
            If Dv.Count > 0 Then
                Dim Drv As DataRowView = Dv(0)
                Try
                    Dim Str As String = Drv("PAR1")
                    Prm.ReportFrom = GetDate(Date.Today, Str, 0)
                    Prm.ReportTo = GetDate(Date.Today, Str, 8)
                    Prm.DayDate = GetDate(Date.Today, Str, 16)
                    Prm.IsDay = GetBool(1, Str, 24)
                    Prm.IsWeek = Not Prm.IsDay
                Catch
                End Try
                Drv = Nothing
            End If
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    Public Sub SaveRptToDoListParams(ByVal Params As RptToDoList.RptParams)
        Dim Str As String = ""
        Dim Str2 As String = ""

        Str += GetDateAs422(Params.ReportFrom)
        Str += GetDateAs422(Params.ReportTo)
        Str += GetDateAs422(Params.DayDate)
        Str += IIf(Params.IsDay, "1", "0")

        SaveDataRepParams(Str, Str2, 0, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' Layout: dates 0–15, an unused character at 16, provider 17–26, patient group 27–36,
    ''' file-date flag 37, include-YTD flag 38, summary flag 39, facility 40–49 and insurer 50–59.
    ''' </summary>
    Public Function LoadRptTransactionsParams() As RptTransactions.RptParams
        Dim Prm As New RptTransactions.RptParams
        Dim Dv As DataView = GetDataRepParams(Prm.RepType)
        If Dv IsNot Nothing Then
            If Dv.Count > 0 Then
                Dim Drv As DataRowView = Dv(0)
                Try
                    Dim Str As String = Drv("PAR1")
                    Prm.ReportFrom = GetDate(Date.Today, Str, 0)
                    Prm.ReportTo = GetDate(Date.Today, Str, 8)
                    Prm.YTD = New Date(Now.Year, 1, 1)
                    Prm.IdProvider = GetInt(1, Str, 17, 10)
                    Prm.IdPatGroup = GetInt(1, Str, 27, 10)
                    Prm.IsFileDate = GetBool(0, Str, 37)

                    Prm.IsIncludeYTD = GetBool(0, Str, 38)
                    ' A "1" at offset 39 selects the summary layout and any other character the
                    ' detail layout.
                    If GetBool(0, Str, 39) Then Prm.ReportType = Reports.ReportType.Summary Else Prm.ReportType = Reports.ReportType.Detail
                    Prm.IdFacility = GetInt(1, Str, 40, 10)
                    Prm.IdInsur = GetInt(1, Str, 50, 10)
                Catch
                End Try
                Drv = Nothing
            End If
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        Return Prm
    End Function

    Public Sub SaveRptTransactionsParams(ByVal Params As RptTransactions.RptParams)

        Dim Str As String = ""
        Dim Str2 As String = ""
        Dim Id As Integer = 0

        Str += GetDateAs422(Params.ReportFrom)
        Str += GetDateAs422(Params.ReportTo)
        ' This placeholder fills offset 16 so that the provider block starts at 17, the offset the
        ' Charges and Payments layouts also use; removing it would shift every later field by one
        ' and break loading of existing rows.
        Str += "0" ''dummy
        Str += ToStrLen(Params.IdProvider, 10)
        Str += ToStrLen(Params.IdPatGroup, 10)
        If Params.IsFileDate Then Str += "1" Else Str += "0"

        If Params.IsIncludeYTD Then Str += "1" Else Str += "0"
        If Params.ReportType = Reports.ReportType.Summary Then Str += "1" Else Str += "0"
        Str += ToStrLen(Params.IdFacility, 10)
        Str += ToStrLen(Params.IdInsur, 10)

        SaveDataRepParams(Str, Str2, Id, 0, Params.RepType)
    End Sub

    ''' <summary>
    ''' No stored parameters are read for this report; a new default RptParams is always returned.
    ''' </summary>
    Public Function LoadRptUsersParams() As RptUsers.RptParams
        Dim Prm As New RptUsers.RptParams
        Return Prm
    End Function

    ''' <summary>
    ''' Selects the current user's rows for one report type. REPTYPE is compared after trimming, so
    ''' stored values padded with spaces still match. Callers use only the first row returned.
    ''' </summary>
    Private Function GetDataRepParams(ByVal sRepType As String) As DataView
        Return DM.GetData("select * from REPPAR where IDUSER=" & IdUser.ToString & " and trim(REPTYPE)='" & SqlText(sRepType) & "'")
    End Function

    ''' <summary>
    ''' Upserts the parameter row for the current user and report type: a lookup decides between an
    ''' UPDATE of every parameter column and an INSERT with a new primary key from PK.GetNewId. Both
    ''' statements are built as SQL text, so every string value passes through SqlText first.
    ''' </summary>
    Private Sub SaveDataRepParams(ByVal sParam1 As String, ByVal sParam2 As String, ByVal nIdParam1 As Integer, ByVal nIdParam2 As Integer, ByVal sRepType As String)
        Dim bIsAlreadyExists As Boolean = False
        Dim Dv As DataView = DM.GetData("select * from REPPAR where IDUSER=" & IdUser.ToString & " and trim(REPTYPE)='" & SqlText(sRepType) & "'")
        If Dv IsNot Nothing Then
            ' The lookup view is only used to learn whether a row exists, so it is released
            ' immediately, before the write statement runs.
            If Dv.Count > 0 Then bIsAlreadyExists = True
            Dv.Table.Clear() : Dv.Dispose() : Dv = Nothing
        End If
        If bIsAlreadyExists Then
            ' The UPDATE overwrites PAR1, PAR2 and both id columns, so a report that passes 0 for
            ' an id clears any id previously stored there.
            DM.Execute("update REPPAR set PAR1='" & SqlText(sParam1) & "',PAR2='" & SqlText(sParam2) & "',IDPARTEXT1=" & nIdParam1.ToString & ",IDPARTEXT2=" & nIdParam2.ToString & " where IDUSER=" & IdUser.ToString & " and trim(REPTYPE)='" & SqlText(sRepType) & "'")

        Else
            Dim Id As Integer = PK.GetNewId
            DM.Execute("insert into REPPAR (ID,IDUSER,REPTYPE,PAR1,PAR2,IDPARTEXT1,IDPARTEXT2) values (" & Id.ToString & "," & IdUser.ToString & ",'" & SqlText(sRepType) & "','" & SqlText(sParam1) & "','" & SqlText(sParam2) & "'," & nIdParam1.ToString & "," & nIdParam2.ToString & ")")
        End If
    End Sub

    ''' <summary>
    ''' Prepares a string for embedding inside single quotes in SQL: each backslash is doubled and
    ''' each single quote doubled, so "O'Brien" becomes "O''Brien". A Nothing value becomes an empty
    ''' literal.
    ''' </summary>
    Private Function SqlText(ByVal Value As String) As String
        If Value Is Nothing Then Return ""
        Return Value.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' The result depends only on the single character at nStart: "1" gives True and anything else
    ''' False. The Substring call is outside any Try, so a PAR1 shorter than nStart + 1 throws to
    ''' the loader's own Catch, which stops further parsing.
    ''' </summary>
    Private Function GetBool(ByVal DefValue As Boolean, ByVal Str As String, ByVal nStart As Integer) As Boolean
        Dim ReturnValue As Boolean = DefValue
        Dim Str2 As String = Str.Substring(nStart, 1)

        If Str2 = "1" Then
            ReturnValue = True
        Else
            ReturnValue = False
        End If
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Parses one character as an integer and returns DefValue when it is not a digit. As in
    ''' GetBool, an out-of-range nStart throws from Substring before the Try and so reaches the
    ''' caller.
    ''' </summary>
    Private Function GetByte(ByVal DefValue As Integer, ByVal Str As String, ByVal nStart As Integer) As Integer
        Dim ReturnValue As Integer = DefValue
        Dim Str2 As String = Str.Substring(nStart, 1)
        Try
            ReturnValue = Integer.Parse(Str2)
        Catch ex As Exception
            ReturnValue = DefValue
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Passes the 8-character block starting at nStart to GetDateFromString422, the counterpart of
    ''' the GetDateAs422 used by the Save methods. A string too short for the block throws to the
    ''' caller's Catch.
    ''' </summary>
    Private Function GetDate(ByVal DefValue As Date, ByVal Str As String, ByVal nStart As Integer) As Date
        Dim ReturnValue As Date = GetDateFromString422(Str.Substring(nStart, 8))
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Both the slice and the parse sit inside the Try, so a string that is too short or a slice
    ''' that is not a number yields nDefValue. Integer.Parse accepts leading and trailing spaces and
    ''' a sign, so a 10-character block padded with spaces parses, while "12ab" falls back to the
    ''' default.
    ''' </summary>
    Private Function GetInt(ByVal nDefValue As Integer, ByVal Str As String, ByVal nStart As Integer, ByVal nLength As Integer) As Integer
        Dim ReturnValue As Integer = nDefValue
        Try
            ReturnValue = Integer.Parse(Str.Substring(nStart, nLength))
        Catch ex As Exception
            ReturnValue = nDefValue
        End Try
        Return ReturnValue
    End Function

#Region "IDisposable Support"
    ''' <summary>
    ''' The standard IDisposable pattern: Dispose(True) runs the overridable cleanup, and
    ''' SuppressFinalize tells the garbage collector that no finalizer run is needed for this
    ''' instance.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
    End Sub


#End Region

End Class
