''' <summary>
''' Fills in a UB-04 institutional claim form by drawing the values of one RptUB04Data record at
''' fixed page coordinates through the owning FrRpt1500 form's DrawStr, DrawField and DrawWatermark
''' methods. The constructor stores that form, and PrintClaimsDataUB04 then works down the page in
''' one pass: the provider blocks, patient and admission data, occurrence codes, the payer address
''' box, value codes, up to 22 service lines, totals, per-payer rows, diagnoses, procedures,
''' providers, remarks and code qualifiers. The two private helpers turn value-code entries into
''' text and leave a slot blank when its id or amount is zero or less. The code keeps no state
''' between calls except the parent form, so the same instance can print any number of records.
''' </summary>
Public Class PrintRptUB04


    ''' <summary>
    ''' Every draw call goes through this form, and the constructor is the only place that sets it.
    ''' If the constructor receives Nothing, the first draw in PrintClaimsDataUB04 raises a
    ''' NullReferenceException.
    ''' </summary>
    Private MyParent As FrRpt1500

    Sub New(ByVal oMyparent As FrRpt1500)
        MyParent = oMyparent
    End Sub


    ''' <summary>
    ''' Draws one claim page from data. The parameter is ByRef, but only its members are read here.
    ''' In these calls DrawStr takes the vertical position first and the horizontal position second.
    ''' DrawField takes the left edge, the vertical position, the right edge, the alignment, the
    ''' text and optionally a font. int_Span is reused as the current block's top row and is
    ''' reassigned before each section. int_Bl, int_Bl2 and int_Bl3 are the offsets of a block's
    ''' second, third and fourth text lines.
    ''' </summary>
    Public Sub PrintClaimsDataUB04(ByRef data As RptUB04Data)
        Dim oService As RptUB04Data.Service
        Dim ix, x, y, imargin As Integer
        ' The first block starts at row 8, so its later lines fall at 8+17=25, 8+34=42 and
        ' 8+50=58. Row 58 is also the row hard-coded for the facility phone and fax.
        Dim int_Span As Integer = 8
        Dim int_Bl As Integer = 17
        Dim int_Bl2 As Integer = 34
        Dim int_Bl3 As Integer = 50
        Dim b_IsBillingProvider As Boolean = True
        ' Left margin used for the first column of several blocks. It is lowered by 5 to 7 before
        ' the remarks block near the bottom of the page.
        x = 12

        ' The student watermark image is drawn at 20,20 before any field is drawn on the page.
        If IsStudentVersion Then
            MyParent.DrawWatermark(New Bitmap(RM.GetImage("studentonly.tiff")), 20, 20)
        End If

        ' IsFacName decides whether the top-left block shows the facility record or the provider's
        ' own name and address. The same flag drives the second block and the tax id below.
        If data.IsFacName Then
            'FACILITY
            MyParent.DrawField(x, int_Span, 240, ContentAlignment.MiddleLeft, data.Facility.Trim, FN.FnCourier10)
            MyParent.DrawField(x, int_Span + int_Bl, x + 240, ContentAlignment.MiddleLeft, data.FacAddress.Trim, FN.FnCourier10)
            MyParent.DrawStr(int_Span + int_Bl2, x, data.FacCity.Trim)
            MyParent.DrawStr(int_Span + int_Bl2, 186, data.FacState.Trim)
            MyParent.DrawField(208, int_Span + int_Bl2, 255, ContentAlignment.MiddleLeft, data.FacZipCode.Trim, FN.FnCourier10)
            ' Phone text is reshaped before printing: "(555) 123-4567" becomes "(555  123-4567"
            ' after the first Replace, and after RemovePhoneExtAlways the "(" is removed, giving
            ' "555  123-4567". The two spaces keep the digits where the parenthesis and space
            ' were. A fax number is printed only in this facility branch.
            MyParent.DrawStr(58, 11, RemovePhoneExtAlways(data.FacPhone.Replace(") ", "  ")).Replace("(", "")) 'Facility Phone
            MyParent.DrawStr(58, 127, RemovePhoneExtAlways(data.FacFax.Replace(") ", "  ")).Replace("(", "")) 'Facility fax.
        Else
            'FACILITY
            With data
                ' The name is assembled from trimmed parts joined by single spaces. A blank middle
                ' name therefore leaves two spaces, for example "Ann  Lee MD".
                MyParent.DrawField(x, int_Span, x + 240, ContentAlignment.MiddleLeft, .ProvFirstname.Trim + " " + .ProvMiddlename.Trim + " " + .ProvLastname.Trim + " " + .ProvTitle.Trim, FN.FnCourier10)
                MyParent.DrawField(x, int_Span + int_Bl, x + 240, ContentAlignment.MiddleLeft, .ProvAddress.Trim, FN.FnCourier10)
                MyParent.DrawStr(int_Span + int_Bl2, x, .ProvCity.Trim)
                MyParent.DrawStr(int_Span + int_Bl2, 186, .ProvState.Trim)
                MyParent.DrawField(208, int_Span + int_Bl2, 255, ContentAlignment.MiddleLeft, .ProvZipCode.Trim, FN.FnCourier10)
                MyParent.DrawStr(int_Span + int_Bl3, x, RemovePhoneExtAlways(.ProvPhone.Replace(") ", "  ")).Replace("(", "")) 'Facility Phone
            End With
        End If


        ' Second column, spanning 263 to 503, holding name, address, city/state/zip, and a
        ' qualifier plus NPI on the fourth line. The literal "XX" qualifier and the NPI are drawn
        ' only when the NPI is non-blank. FacPNPI and ProvNPI must not be Nothing because Trim is
        ' called on them directly.
        If data.IsFacName Then

            MyParent.DrawField(263, int_Span, 503, ContentAlignment.MiddleLeft, data.FacPName, FN.FnCourier10)
            MyParent.DrawField(263, int_Span + int_Bl, 503, ContentAlignment.MiddleLeft, data.FacPAddress, FN.FnCourier10)
            MyParent.DrawField(263, int_Span + int_Bl2, 433, ContentAlignment.MiddleLeft, data.FacPCity, FN.FnCourier10)
            MyParent.DrawField(436, int_Span + int_Bl2, 452, ContentAlignment.MiddleLeft, data.FacPState, FN.FnCourier10)
            MyParent.DrawField(456, int_Span + int_Bl2, 503, ContentAlignment.MiddleLeft, data.FacPZip, FN.FnCourier10)
            If data.FacPNPI.Trim <> "" Then
                MyParent.DrawField(263, int_Span + int_Bl3, 318, ContentAlignment.MiddleLeft, "XX", FN.FnCourier10)
                MyParent.DrawField(286, int_Span + int_Bl3, 501, ContentAlignment.MiddleLeft, data.FacPNPI, FN.FnCourier10)
            End If

        Else
            MyParent.DrawField(263, int_Span, 503, ContentAlignment.MiddleLeft, data.ProvName33, FN.FnCourier10)
            ' The two address lines are joined on one printed line. When ProvAddress2 is empty,
            ' this leaves a trailing space.
            MyParent.DrawField(263, int_Span + int_Bl, 503, ContentAlignment.MiddleLeft, data.ProvAddress + " " + data.ProvAddress2, FN.FnCourier10)
            MyParent.DrawField(263, int_Span + int_Bl2, 433, ContentAlignment.MiddleLeft, data.ProvCity, FN.FnCourier10)
            MyParent.DrawField(436, int_Span + int_Bl2, 452, ContentAlignment.MiddleLeft, data.ProvState, FN.FnCourier10)
            MyParent.DrawField(456, int_Span + int_Bl2, 503, ContentAlignment.MiddleLeft, data.ProvZipCode, FN.FnCourier10)
            If data.ProvNPI.Trim <> "" Then
                MyParent.DrawField(263, int_Span + int_Bl3, 318, ContentAlignment.MiddleLeft, "XX", FN.FnCourier10)
                MyParent.DrawField(286, int_Span + int_Bl3, 501, ContentAlignment.MiddleLeft, data.ProvNPI, FN.FnCourier10)
            End If
        End If
        ' cPAN is always drawn on the top row at column 539. The medical record number goes on the
        ' line below only when it is non-blank.
        If data.MedicalRecordNumber.Trim.Length > 0 Then
            MyParent.DrawStr(int_Span, 539, data.cPAN.Trim.ToString)
            MyParent.DrawStr(int_Span + int_Bl, 539, data.MedicalRecordNumber.Trim)
        Else
            MyParent.DrawStr(int_Span, 539, data.cPAN.Trim)
        End If

        ' The length test uses the trimmed value. A longer code is trimmed and its first character
        ' dropped, so "0131" prints as "131". A code of three characters or fewer is printed
        ' exactly as stored.
        If data.BillType.Trim.Length <= 3 Then
            MyParent.DrawStr(int_Span + int_Bl, 780, data.BillType)
        Else
            MyParent.DrawStr(int_Span + int_Bl, 780, data.BillType.Trim.ToString.Substring(1).ToString)
        End If


        ' Tax id selection: the facility's tax id when IsFacName is set. Otherwise
        ' ProvCommercialId is used when it is non-blank, with cProvTaxID as the fallback.
        If data.IsInstitutional Or b_IsBillingProvider = True Then
            If data.IsFacName Then
                MyParent.DrawStr(int_Span + int_Bl3, 509, data.FacPTaxId)
            Else
                If data.ProvCommercialId.Trim.Equals("") Then
                    MyParent.DrawStr(int_Span + int_Bl3, 509, data.cProvTaxID)
                Else
                    MyParent.DrawStr(int_Span + int_Bl3, 509, data.ProvCommercialId.Trim)
                End If
            End If
        Else
            MyParent.DrawStr(int_Span + int_Bl3, 509, data.cProvTaxID)
        End If


        ' Statement period: the From date is DoSFrom. For the To date, HospTo is preferred unless
        ' it holds the 1 Jan 1900 sentinel, in which case DoSTo is used.
        MyParent.DrawStr(int_Span + int_Bl3, 609, GetDateAsXX_XX_XX(data.DoSFrom, True))

        If data.HospTo <> New Date(1900, 1, 1) Then
            MyParent.DrawStr(int_Span + int_Bl3, 680, GetDateAsXX_XX_XX(data.HospTo, True))
        Else
            MyParent.DrawStr(int_Span + int_Bl3, 680, GetDateAsXX_XX_XX(data.DoSTo, True))
        End If

        ' Patient rows 75 and 92. With IsPrintPatientNameIn8B set, the whole name prints as "Last,
        ' First Middle" at row 92 and nothing goes at row 75/117. Otherwise the last name sits at
        ' row 75 and "First Middle" at row 92.
        int_Span = 75
        If Not data.IsPrintPatientNameIn8B Then
            MyParent.DrawStr(int_Span, 117, data.PatLastName)
        End If

        If data.IsPrintPatientNameIn8B Then
            MyParent.DrawStr(92, 19, data.PatLastName + ", " + data.PatFirstName + " " + data.PatMiddleName)
        Else
            MyParent.DrawStr(92, 19, data.PatFirstName + " " + data.PatMiddleName)
        End If

        MyParent.DrawStr(int_Span, 419, data.PatAddress)
        MyParent.DrawStr(92, 319, data.PatCity)
        MyParent.DrawStr(92, 648, data.PatState)
        MyParent.DrawStr(92, 690, data.PatZipCode)

        'Insured
        int_Span = 125
        ' The birth date is skipped when it equals the 1 Jan 1900 sentinel. It is the only date
        ' here printed with a four-digit-year format.
        If data.dDOB <> New Date(1900, 1, 1) Then
            MyParent.DrawStr(int_Span, x, GetDateAsXX_XX_XXXX(data.dDOB, True))
        End If

        MyParent.DrawStr(int_Span, 103, data.cSex) 'Gender

        ' The admission date is drawn in Courier 9, one size smaller than the other fields in this
        ' row. Presumably this is so it fits its 68-unit slot before the hour at column 192.
        MyParent.DrawStr(int_Span, 124, GetDateAsXX_XX_XX(data.Admission, True), FN.FnCourier9)
        MyParent.DrawStr(int_Span, 192, data.AdmHR)
        MyParent.DrawStr(int_Span, 223, data.AdmType)
        MyParent.DrawStr(int_Span, 254, data.cAdmissionCode)
        MyParent.DrawStr(int_Span, 282, data.cDischargeCode)
        MyParent.DrawStr(int_Span, 312, data.cPatientStatus)
        ' Condition codes 18 through 28 are laid out about 30 units apart on row 125, from column
        ' 342 to 640, followed by the state at 671.
        MyParent.DrawStr(int_Span, 342, data.cCondCode18)
        MyParent.DrawStr(int_Span, 371, data.cCondCode19)
        MyParent.DrawStr(int_Span, 402, data.cCondCode20)
        MyParent.DrawStr(int_Span, 431, data.cCondCode21)
        MyParent.DrawStr(int_Span, 461, data.cCondCode22)
        MyParent.DrawStr(int_Span, 491, data.cCondCode23)
        MyParent.DrawStr(int_Span, 521, data.cCondCode24)
        MyParent.DrawStr(int_Span, 551, data.cCondCode25)
        MyParent.DrawStr(int_Span, 582, data.cCondCode26)
        MyParent.DrawStr(int_Span, 611, data.cCondCode27)
        MyParent.DrawStr(int_Span, 640, data.cCondCode28)
        MyParent.DrawStr(int_Span, 671, data.State)

        'OccCode31a
        int_Span = 159
        ' Occurrence codes use row 159 for each "a" line and row 175 for each "b" line. Columns
        ' step by 100 per box (11, 111, 211, 311), and each date sits 37 units right of its code.
        ' Span boxes 35 and 36 add a To date about 70 units right of the From date.
        MyParent.DrawStr(int_Span, 11, data.OccurCode31a)
        MyParent.DrawStr(int_Span, 48, GetDateAsXX_XX_XX(data.OccurDate31a, True))

        'OccCode31b
        int_Span = 175
        MyParent.DrawStr(int_Span, 11, data.OccurCode31b)
        MyParent.DrawStr(int_Span, 48, GetDateAsXX_XX_XX(data.OccurDate31b, True))

        'OccCode32a
        int_Span = 159
        MyParent.DrawStr(int_Span, 111, data.OccurCode32a)
        MyParent.DrawStr(int_Span, 148, GetDateAsXX_XX_XX(data.OccurDate32a, True))

        'OccCode32b
        int_Span = 175
        MyParent.DrawStr(int_Span, 111, data.OccurCode32b)
        MyParent.DrawStr(int_Span, 148, GetDateAsXX_XX_XX(data.OccurDate32b, True))

        'OccCode33a
        int_Span = 159
        MyParent.DrawStr(int_Span, 211, data.OccurCode33a)
        MyParent.DrawStr(int_Span, 248, GetDateAsXX_XX_XX(data.OccurDate33a, True))

        'OccCode33b
        int_Span = 175
        MyParent.DrawStr(int_Span, 211, data.OccurCode33b)
        MyParent.DrawStr(int_Span, 248, GetDateAsXX_XX_XX(data.OccurDate33b, True))

        'OccCode34a
        int_Span = 159
        MyParent.DrawStr(int_Span, 311, data.OccurCode34a)
        MyParent.DrawStr(int_Span, 348, GetDateAsXX_XX_XX(data.OccurDate34a, True))

        'OccCode34b
        int_Span = 175
        MyParent.DrawStr(int_Span, 311, data.OccurCode34b)
        MyParent.DrawStr(int_Span, 348, GetDateAsXX_XX_XX(data.OccurDate34b, True))

        'OccSpanCode35a
        int_Span = 159
        MyParent.DrawStr(int_Span, 411, data.OccurSpanCode35a)
        MyParent.DrawStr(int_Span, 445, GetDateAsXX_XX_XX(data.OccurSpanDateFrom35a, True))
        MyParent.DrawStr(int_Span, 515, GetDateAsXX_XX_XX(data.OccurSpanDateTo35a, True))

        'OccSpanCode35b
        int_Span = 175
        MyParent.DrawStr(int_Span, 411, data.OccurSpanCode35b)
        MyParent.DrawStr(int_Span, 445, GetDateAsXX_XX_XX(data.OccurSpanDateFrom35b, True))
        MyParent.DrawStr(int_Span, 515, GetDateAsXX_XX_XX(data.OccurSpanDateTo35b, True))

        'OccSpanCode36a
        int_Span = 159
        MyParent.DrawStr(int_Span, 581, data.OccurSpanCode36a)
        MyParent.DrawStr(int_Span, 612, GetDateAsXX_XX_XX(data.OccurSpanDateFrom36a, True))
        MyParent.DrawStr(int_Span, 685, GetDateAsXX_XX_XX(data.OccurSpanDateTo36a, True))

        'OccSpanCode36b
        int_Span = 175
        MyParent.DrawStr(int_Span, 581, data.OccurSpanCode36b)
        MyParent.DrawStr(int_Span, 612, GetDateAsXX_XX_XX(data.OccurSpanDateFrom36b, True))
        MyParent.DrawStr(int_Span, 685, GetDateAsXX_XX_XX(data.OccurSpanDateTo36b, True))

        '38 INSURANCED NAME AND ADDRESS
        int_Span = 200

        ' When IsPrintInsuranceInBox38 is set, the name comes from the payer being billed, tested
        ' secondary before tertiary, so with both flags set the secondary name wins. The address
        ' lines always come from the cIns fields, whichever name is chosen. Without the flag, the
        ' insured's own name and address are printed.
        If data.IsPrintInsuranceInBox38 Then
            If data.IsBillSecondary Then
                MyParent.DrawStr(int_Span, x, data.SecInsName)
                MyParent.DrawStr(int_Span + int_Bl, x, data.cInsAddress)
                ' Only the state is trimmed in the city line, so "Springfield, IL 62701" keeps any
                ' padding stored in the city or zip.
                MyParent.DrawStr(int_Span + int_Bl2, x, data.cInsCity + ", " + data.cInsState.Trim + " " + data.cInsZipCode)
            ElseIf data.IsBillTertiary Then
                MyParent.DrawStr(int_Span, x, data.TerInsName)
                MyParent.DrawStr(int_Span + int_Bl, x, data.cInsAddress)
                MyParent.DrawStr(int_Span + int_Bl2, x, data.cInsCity + ", " + data.cInsState.Trim + " " + data.cInsZipCode)
            Else
                MyParent.DrawStr(int_Span, x, data.PriInsName)
                MyParent.DrawStr(int_Span + int_Bl, x, data.cInsAddress)
                MyParent.DrawStr(int_Span + int_Bl2, x, data.cInsCity + ", " + data.cInsState.Trim + " " + data.cInsZipCode)
            End If
        Else
            MyParent.DrawStr(int_Span, x, data.InsuredName)
            MyParent.DrawStr(int_Span + int_Bl, x, data.InsuredAddress)
            MyParent.DrawStr(int_Span + int_Bl2, x, data.InsuredCity + ", " + data.InsuredState.Trim + " " + data.InsuredZipCode)
        End If

        '39-41 VALUE CODES & AMOUNTS
        If data.rwValueCodes IsNot Nothing Then
            ' Value-code grid: rows 210, 225, 244 and 259 hold slots A through D, and columns 435,
            ' 567 and 697 hold boxes 39, 40 and 41. Each looked-up value is passed to an Integer
            ' parameter, and an id of zero or less prints blank.
            MyParent.DrawStr(210, 435, GetValueCodeById(data.rwValueCodes("CODE39A")))
            MyParent.DrawStr(225, 435, GetValueCodeById(data.rwValueCodes("CODE39B")))
            MyParent.DrawStr(244, 435, GetValueCodeById(data.rwValueCodes("CODE39C")))
            MyParent.DrawStr(259, 435, GetValueCodeById(data.rwValueCodes("CODE39D")))
            MyParent.DrawStr(210, 567, GetValueCodeById(data.rwValueCodes("CODE40A")))
            MyParent.DrawStr(225, 567, GetValueCodeById(data.rwValueCodes("CODE40B")))
            MyParent.DrawStr(244, 567, GetValueCodeById(data.rwValueCodes("CODE40C")))
            MyParent.DrawStr(259, 567, GetValueCodeById(data.rwValueCodes("CODE40D")))
            MyParent.DrawStr(210, 697, GetValueCodeById(data.rwValueCodes("CODE41A")))
            MyParent.DrawStr(225, 697, GetValueCodeById(data.rwValueCodes("CODE41B")))
            MyParent.DrawStr(244, 697, GetValueCodeById(data.rwValueCodes("CODE41C")))
            MyParent.DrawStr(259, 697, GetValueCodeById(data.rwValueCodes("CODE41D")))

            ' Amounts are split into two draws. The whole-dollar part is right-aligned in a field
            ' ending at 541, 671 or 801, and the cents are drawn separately just right of it, at
            ' 548, 677 or 806. For 125.75, GetAmount gives "125".
            MyParent.DrawField(467, 210, 541, ContentAlignment.MiddleRight, GetAmount(data.rwValueCodes("CODE39AAMT")), FN.FnCourier10)
            MyParent.DrawField(467, 225, 541, ContentAlignment.MiddleRight, GetAmount(data.rwValueCodes("CODE39BAMT")), FN.FnCourier10)
            MyParent.DrawField(467, 244, 541, ContentAlignment.MiddleRight, GetAmount(data.rwValueCodes("CODE39CAMT")), FN.FnCourier10)
            MyParent.DrawField(467, 259, 541, ContentAlignment.MiddleRight, GetAmount(data.rwValueCodes("CODE39DAMT")), FN.FnCourier10)
            MyParent.DrawField(597, 210, 671, ContentAlignment.MiddleRight, GetAmount(data.rwValueCodes("CODE40AAMT")), FN.FnCourier10)
            MyParent.DrawField(597, 225, 671, ContentAlignment.MiddleRight, GetAmount(data.rwValueCodes("CODE40BAMT")), FN.FnCourier10)
            MyParent.DrawField(597, 244, 671, ContentAlignment.MiddleRight, GetAmount(data.rwValueCodes("CODE40CAMT")), FN.FnCourier10)
            MyParent.DrawField(597, 259, 671, ContentAlignment.MiddleRight, GetAmount(data.rwValueCodes("CODE40DAMT")), FN.FnCourier10)
            MyParent.DrawField(727, 210, 801, ContentAlignment.MiddleRight, GetAmount(data.rwValueCodes("CODE41AAMT")), FN.FnCourier10)
            MyParent.DrawField(727, 225, 801, ContentAlignment.MiddleRight, GetAmount(data.rwValueCodes("CODE41BAMT")), FN.FnCourier10)
            MyParent.DrawField(727, 244, 801, ContentAlignment.MiddleRight, GetAmount(data.rwValueCodes("CODE41CAMT")), FN.FnCourier10)
            MyParent.DrawField(727, 259, 801, ContentAlignment.MiddleRight, GetAmount(data.rwValueCodes("CODE41DAMT")), FN.FnCourier10)

            ' GetCents is called for every slot, including the ones GetAmount left blank.
            MyParent.DrawStr(210, 548, GetCents(data.rwValueCodes("CODE39AAMT"), False))
            MyParent.DrawStr(225, 548, GetCents(data.rwValueCodes("CODE39BAMT"), False))
            MyParent.DrawStr(244, 548, GetCents(data.rwValueCodes("CODE39CAMT"), False))
            MyParent.DrawStr(259, 548, GetCents(data.rwValueCodes("CODE39DAMT"), False))
            MyParent.DrawStr(210, 677, GetCents(data.rwValueCodes("CODE40AAMT"), False))
            MyParent.DrawStr(225, 677, GetCents(data.rwValueCodes("CODE40BAMT"), False))
            MyParent.DrawStr(244, 677, GetCents(data.rwValueCodes("CODE40CAMT"), False))
            MyParent.DrawStr(259, 677, GetCents(data.rwValueCodes("CODE40DAMT"), False))
            MyParent.DrawStr(210, 806, GetCents(data.rwValueCodes("CODE41AAMT"), False))
            MyParent.DrawStr(225, 806, GetCents(data.rwValueCodes("CODE41BAMT"), False))
            MyParent.DrawStr(244, 806, GetCents(data.rwValueCodes("CODE41CAMT"), False))
            MyParent.DrawStr(259, 806, GetCents(data.rwValueCodes("CODE41DAMT"), False))

        End If
        'Service List: 22 item array

        Dim iServ() As Integer = {292, 308, 324, 340, 356, 373, 394, 410, 427, 444, 460, 477, 494, 511, 527, 544, 560, 577, 593, 610, 627, 642}

        ' iServ holds 22 fixed row positions, mostly 16 to 17 units apart, with a wider 21-unit
        ' gap between 373 and 394. The loop indexes iServ directly, so more than 22 services
        ' raises an IndexOutOfRangeException.
        If Not data.oServices Is Nothing Then


            For ix = 0 To data.oServices.Length - 1
                int_Span = iServ(ix)
                oService = data.oServices(ix)

                ' A numeric revenue code is printed as a four-digit integer, so "250" becomes
                ' "0250". A non-numeric code is printed unchanged. A code of Nothing leaves the
                ' slot empty.
                If Not oService.UBRev Is Nothing Then
                    If IsNumeric(oService.UBRev) Then

                        MyParent.DrawStr(int_Span, 8, CInt(oService.UBRev).ToString("0000"))

                    Else
                        MyParent.DrawStr(int_Span, 8, oService.UBRev)
                    End If
                End If


                ' This call passes no font argument, unlike most DrawField calls here, so it uses
                ' whatever DrawField does without one.
                MyParent.DrawField(56, int_Span, 300, ContentAlignment.MiddleLeft, oService.UBRevName)
                MyParent.DrawStr(int_Span, 306, oService.UBCode.ToString)
                MyParent.DrawStr(int_Span, 366, oService.cModifier1.ToString)
                MyParent.DrawStr(int_Span, 396, oService.cModifier2.ToString)
                MyParent.DrawStr(int_Span, 426, oService.cModifier3.ToString)
                MyParent.DrawStr(int_Span, 452, GetDateAsXX_XX_XX(oService.dServFrom, True))

                ' Units and charges are right-aligned against right edges 596, 670 and 774, so
                ' their digits line up. Int floors the value before formatting, giving "1,234" for
                ' 1234.56, while the cents come from GetCents at 679 or 780. A value of 0 still
                ' prints "0" because of the trailing 0 in the format.
                MyParent.DrawField(100, int_Span, 596, ContentAlignment.MiddleRight, oService.UBCodeUnits.ToString("###,##0"), FN.FnCourier10)

                MyParent.DrawField(100, int_Span, 670, ContentAlignment.MiddleRight, Int(oService.nCharges).ToString("###,##0"), FN.FnCourier10)
                MyParent.DrawStr(int_Span, 679, GetCents(oService.nCharges))

                MyParent.DrawField(100, int_Span, 774, ContentAlignment.MiddleRight, Int(oService.nNonCoveredCharges).ToString("###,##0"), FN.FnCourier10)

                MyParent.DrawStr(int_Span, 780, GetCents(oService.nNonCoveredCharges))
            Next
        End If

        ' When InsurUBRev is non-empty, the total prints at row 525 beside that revenue code.
        ' Otherwise it prints at row 657. The page number, the page count and today's date always
        ' go on the row-657/658 line.
        If data.InsurUBRev <> "" Then
            MyParent.DrawStr(525, 10, data.InsurUBRev)
            MyParent.DrawField(100, 525, 670, ContentAlignment.MiddleRight, Int(data.nTotalCharge).ToString("###,##0"), FN.FnCourier10)
            MyParent.DrawStr(525, 679, GetCents(data.nTotalCharge))

        Else
            MyParent.DrawField(100, 657, 670, ContentAlignment.MiddleRight, Int(data.nTotalCharge).ToString("###,##0"), FN.FnCourier10)
            MyParent.DrawStr(657, 679, GetCents(data.nTotalCharge))

        End If
        MyParent.DrawStr(658, 6, "0001")
        MyParent.DrawStr(658, 110, data.Page1500.ServSubPage.ToString)
        MyParent.DrawStr(658, 160, data.Page1500.ServPagesCount.ToString)

        MyParent.DrawStr(657, 452, GetDateAsXX_XX_XX(Today, True))

        '56.
        MyParent.DrawField(8, 693, 233, ContentAlignment.MiddleLeft, data.PriInsName, FN.FnCourier10)
        ' Payer rows 693, 709/710 and 726 hold primary, secondary and tertiary. The primary row is
        ' always drawn, and the other two only when IsSecondaryInsurance or IsTertiaryInsurance is
        ' set. The same three-row pattern repeats for payer id, release and assignment.
        If data.IsSecondaryInsurance Then
            MyParent.DrawField(8, 710, 233, ContentAlignment.MiddleLeft, data.SecInsName, FN.FnCourier10)
        End If

        If data.IsTertiaryInsurance Then
            MyParent.DrawField(8, 726, 233, ContentAlignment.MiddleLeft, data.TerInsName, FN.FnCourier10)
        End If

        '57.
        MyParent.DrawStr(693, 236, data.PriPayerId)
        If data.IsSecondaryInsurance Then
            MyParent.DrawStr(709, 236, data.SecPayerId)
        End If

        If data.IsTertiaryInsurance Then
            MyParent.DrawStr(726, 236, data.TerPayerId)
        End If

        '65
        MyParent.DrawStr(693, 390, data.PriInfoRelease)
        If data.IsSecondaryInsurance Then
            MyParent.DrawStr(709, 390, data.SecInfoRelease)
        End If

        If data.IsTertiaryInsurance Then
            MyParent.DrawStr(726, 390, data.TerInfoRelease)
        End If

        '66
        MyParent.DrawStr(693, 419, data.PriAcceptAssignment)
        If data.IsSecondaryInsurance Then
            MyParent.DrawStr(709, 419, data.SecAcceptAssignment)
        End If

        If data.IsTertiaryInsurance Then
            MyParent.DrawStr(726, 419, data.TerAcceptAssignment)
        End If

        '60.
        If data.IsInstitutional Or data.PriPayment > 0 Or data.IsBillSecondary Or data.IsBillTertiary Then
            ' The primary prior payment prints for institutional claims, for any positive amount,
            ' or when the secondary or tertiary payer is billed. A zero payment therefore shows as
            ' "0" in those cases and blank otherwise. The secondary and tertiary payments print
            ' only for institutional claims or positive amounts.
            MyParent.DrawField(436, 693, 514, ContentAlignment.MiddleRight, Int(data.PriPayment).ToString("###,##0"), FN.FnCourier10)
            MyParent.DrawStr(693, 517, GetCents(data.PriPayment))
        End If

        If data.IsSecondaryInsurance Then
            If data.IsInstitutional Or data.SecPayment > 0 Then
                MyParent.DrawField(436, 709, 514, ContentAlignment.MiddleRight, Int(data.SecPayment).ToString("###,##0"), FN.FnCourier10)
                MyParent.DrawStr(709, 517, GetCents(data.SecPayment))
            End If
        End If

        If data.IsTertiaryInsurance Then
            If data.IsInstitutional Or data.TerPayment > 0 Then
                MyParent.DrawField(436, 726, 514, ContentAlignment.MiddleRight, Int(data.TerPayment).ToString("###,##0"), FN.FnCourier10)
                MyParent.DrawStr(726, 517, GetCents(data.TerPayment))
            End If
        End If

        '64
        If data.IsInstitutional Then
            ' Amount due per payer is printed only for institutional claims, in the field from 537
            ' to 624 with cents at 627.
            MyParent.DrawField(537, 693, 624, ContentAlignment.MiddleRight, Int(data.PriAmountDue).ToString("###,##0"), FN.FnCourier10)
            MyParent.DrawStr(693, 627, GetCents(data.PriAmountDue))
            If data.IsSecondaryInsurance Then
                MyParent.DrawField(537, 709, 624, ContentAlignment.MiddleRight, Int(data.SecAmountDue).ToString("###,##0"), FN.FnCourier10)
                MyParent.DrawStr(709, 627, GetCents(data.SecAmountDue))
            End If

            If data.IsTertiaryInsurance Then
                MyParent.DrawField(537, 726, 624, ContentAlignment.MiddleRight, Int(data.TerAmountDue).ToString("###,##0"), FN.FnCourier10)
                MyParent.DrawStr(726, 627, GetCents(data.TerAmountDue))
            End If
        End If

        'FL76 & FL77 & FL78
        MyParent.DrawStr(675, 678, data.BillNPI)
        ' BillNPI sits on row 675, above the three payer rows. The FL57 ids follow on rows 693,
        ' 709 and 726 at about column 678.
        MyParent.DrawStr(693, 678, data.FacPriId_FL57)
        MyParent.DrawStr(709, 677, data.FacSecId_FL57)
        MyParent.DrawStr(726, 677, data.FacTerId_FL57)

        '58 - NAME OF INSURED(LAST, FIRST,MI)
        MyParent.DrawField(8, 759, 263, ContentAlignment.MiddleLeft, data.cPriLastName + ", " + data.cPriFirstName + " " + data.cPriMiddleName, FN.FnCourier10)
        ' The primary insured name is always drawn. The secondary and tertiary names are drawn
        ' only when both their last and first names are non-empty.
        If data.IsSecondaryInsurance Then
            If data.cSecLastName <> "" And data.cSecFirstName <> "" Then
                MyParent.DrawField(8, 775, 263, ContentAlignment.MiddleLeft, data.cSecLastName + ", " + data.cSecFirstName + " " + data.cSecMiddleName, FN.FnCourier10)
            End If
        End If

        If data.IsTertiaryInsurance Then
            If data.cTerLastName <> "" And data.cTerFirstName <> "" Then
                MyParent.DrawField(8, 792, 263, ContentAlignment.MiddleLeft, data.cTerLastName + ", " + data.cTerFirstName + " " + data.cTerMiddleName, FN.FnCourier10)
            End If
        End If

        '59 - PATIENT RELATIONSHIP TO INSURED
        MyParent.DrawStr(759, 266, data.PriInsRelation)
        If data.IsSecondaryInsurance Then
            MyParent.DrawStr(775, 266, data.SecInsRelation)
        End If
        If data.IsTertiaryInsurance Then
            MyParent.DrawStr(792, 266, data.TerInsRelation)
        End If

        '60 - INSURED ID NUMBER
        MyParent.DrawField(298, 759, 491, ContentAlignment.MiddleLeft, data.PriIdNo, FN.FnCourier10)
        If data.IsSecondaryInsurance Then
            MyParent.DrawField(298, 775, 491, ContentAlignment.MiddleLeft, data.SecIdNo, FN.FnCourier10)
        End If
        If data.IsTertiaryInsurance Then
            MyParent.DrawField(298, 792, 491, ContentAlignment.MiddleLeft, data.TerIdNo, FN.FnCourier10)
        End If

        '61 - INSURED GROUP NAME
        MyParent.DrawField(496, 759, 642, ContentAlignment.MiddleLeft, data.PriEmployersName.Trim, FN.FnCourier10)
        If data.IsSecondaryInsurance Then
            MyParent.DrawField(496, 775, 642, ContentAlignment.MiddleLeft, data.SecEmployersName.Trim, FN.FnCourier10)
        End If

        If data.IsTertiaryInsurance Then
            MyParent.DrawField(496, 792, 642, ContentAlignment.MiddleLeft, data.TerEmployersName.Trim, FN.FnCourier10)
        End If

        '62 - INSURED GROUP NUMBER
        MyParent.DrawStr(759, 648, data.PriPatientGroupNo.Trim)
        If data.IsSecondaryInsurance Then
            MyParent.DrawStr(775, 648, data.SecPatientGroupNo.Trim)
        End If
        If data.IsTertiaryInsurance Then
            ' Only the tertiary group number is checked for Nothing. The primary and secondary
            ' values must not be Nothing because Trim is called on them directly.
            If Not data.TerPatientGroupNo Is Nothing Then
                MyParent.DrawStr(792, 648, data.TerPatientGroupNo.Trim)
            End If
        End If

        '63 - TREATMENT AUTHORIZATION CODES
        MyParent.DrawStr(826, 7, data.PriPriorAuth)

        '64 - DOCUMENT CONTROL NUMBER (DCN)
        MyParent.DrawField(315, 826, 573, ContentAlignment.MiddleLeft, data.DCNPrimary)
        ' All three DCN rows are drawn whether or not a secondary or tertiary payer exists.
        MyParent.DrawField(315, 841, 573, ContentAlignment.MiddleLeft, data.DCNSecondary)
        MyParent.DrawField(315, 857, 573, ContentAlignment.MiddleLeft, data.DCNTertiary)

        '69 - EMPLOYER NAME ( CURRENT OR LAST)

        MyParent.DrawField(579, 827, 825, ContentAlignment.MiddleLeft, data.PriEmployersName.Trim, FN.FnCourier10)
        ' The employer names here are the same values already printed at 496 to 642. This block
        ' repeats them in the 579 to 825 column.
        If data.IsSecondaryInsurance Then
            MyParent.DrawField(579, 843, 825, ContentAlignment.MiddleLeft, data.SecEmployersName.Trim, FN.FnCourier10)

        End If

        If data.IsTertiaryInsurance Then
            MyParent.DrawField(579, 859, 825, ContentAlignment.MiddleLeft, data.TerEmployersName.Trim, FN.FnCourier10)

        End If

        '76 - DIAGNOSIS CODES: 17 items
        If data.IsICD10 Then
            ' Code-set indicator: "0" for ICD-10, "9" otherwise. It is drawn at column 5 on the
            ' second diagnosis row.
            MyParent.DrawStr(892, 5, "0")
        Else
            MyParent.DrawStr(892, 5, "9")
        End If

        ' The principal diagnosis and cDiag1 to cDiag8 use row 876, and cDiag9 to cDiag17 use row
        ' 892. Columns run about 80 apart: 16, 96, 177, 257 and so on.
        MyParent.DrawStr(876, 16, data.cPrincipalDiagnos)

        MyParent.DrawStr(876, 96, data.cDiag1)
        MyParent.DrawStr(876, 177, data.cDiag2)
        MyParent.DrawStr(876, 257, data.cDiag3)
        MyParent.DrawStr(876, 336, data.cDiag4)
        MyParent.DrawStr(876, 416, data.cDiag5)
        MyParent.DrawStr(876, 497, data.cDiag6)
        MyParent.DrawStr(876, 578, data.cDiag7)
        MyParent.DrawStr(876, 657, data.cDiag8)

        MyParent.DrawStr(892, 16, data.cDiag9)
        MyParent.DrawStr(892, 96, data.cDiag10)
        MyParent.DrawStr(892, 177, data.cDiag11)
        MyParent.DrawStr(892, 257, data.cDiag12)
        MyParent.DrawStr(892, 336, data.cDiag13)
        MyParent.DrawStr(892, 416, data.cDiag14)
        MyParent.DrawStr(892, 497, data.cDiag15)
        MyParent.DrawStr(892, 578, data.cDiag16)
        MyParent.DrawStr(892, 657, data.cDiag17)

        '77 - Present on Admission Indicator : 17 items
        MyParent.DrawStr(876, 85, data.POAPrincipalDiagnos)


        ' Each present-on-admission letter matches the diagnosis of the same position, about 69
        ' units to its right. For example, cDiag1 at 96 pairs with POACodeA at 165, and cDiag9 at
        ' 16 on row 892 pairs with POACodeI at 85.
        MyParent.DrawStr(876, 165, data.POACodeA)
        MyParent.DrawStr(876, 245, data.POACodeB)
        MyParent.DrawStr(876, 325, data.POACodeC)
        MyParent.DrawStr(876, 405, data.POACodeD)
        MyParent.DrawStr(876, 485, data.POACodeE)
        MyParent.DrawStr(876, 565, data.POACodeF)
        MyParent.DrawStr(876, 645, data.POACodeG)
        MyParent.DrawStr(876, 725, data.POACodeH)

        MyParent.DrawStr(892, 85, data.POACodeI)
        MyParent.DrawStr(892, 165, data.POACodeJ)
        MyParent.DrawStr(892, 245, data.POACodeK)
        MyParent.DrawStr(892, 325, data.POACodeL)
        MyParent.DrawStr(892, 405, data.POACodeM)
        MyParent.DrawStr(892, 485, data.POACodeN)
        MyParent.DrawStr(892, 565, data.POACodeO)
        MyParent.DrawStr(892, 645, data.POACodeP)
        MyParent.DrawStr(892, 725, data.POACodeQ)

        '79 - External Cause of Injury Code(ECI)
        MyParent.DrawStr(910, 50, data.cAdmitDX) 'ADMITING diagnosis

        ' The admitting diagnosis, three patient reason codes and the PPS code share rows 909 and
        ' 910.
        MyParent.DrawStr(910, 170, data.cPatReason1) 'Patient reason

        MyParent.DrawStr(910, 240, data.cPatReason2) 'Patient reason
        MyParent.DrawStr(910, 310, data.cPatReason3) 'Patient reason
        MyParent.DrawStr(909, 421, data.cPPSCODE) 'PPS



        ' External cause codes sit at 493, 572 and 652. Each indicator follows 63 units to the
        ' right, at 556, 636 and 715.
        MyParent.DrawStr(909, 493, data.ECodeA)
        MyParent.DrawStr(909, 572, data.ECodeB)
        MyParent.DrawStr(909, 652, data.ECodeC)
        MyParent.DrawStr(909, 556, data.POAECodeA)
        MyParent.DrawStr(909, 636, data.POAECodeB)
        MyParent.DrawStr(909, 715, data.POAECodeC)


        '80 PRINCIPAL PROCEDURE CODE AND DATE
        MyParent.DrawStr(942, 20, data.cPrincipalProc) 'CPR CODE
        ' Procedures: the principal and codes 1–2 go on row 942, codes 3–5 on row 975. Code
        ' columns are 20, 170 and 320, and each date sits 67 units right of its code.
        MyParent.DrawStr(942, 87, GetDateAsXX_XX_XX(data.dPrincipalDate, True))

        MyParent.DrawStr(942, 170, data.cOtherProc1)
        MyParent.DrawStr(942, 237, GetDateAsXX_XX_XX(data.dOtherProcDate1, True))

        MyParent.DrawStr(942, 320, data.cOtherProc2)
        MyParent.DrawStr(942, 387, GetDateAsXX_XX_XX(data.dOtherProcDate2, True))

        MyParent.DrawStr(975, 20, data.cOtherProc3)
        MyParent.DrawStr(975, 87, GetDateAsXX_XX_XX(data.dOtherProcDate3, True))

        MyParent.DrawStr(975, 170, data.cOtherProc4)
        MyParent.DrawStr(975, 237, GetDateAsXX_XX_XX(data.dOtherProcDate4, True))

        MyParent.DrawStr(975, 320, data.cOtherProc5)
        MyParent.DrawStr(975, 387, GetDateAsXX_XX_XX(data.dOtherProcDate5, True))

        ' The attending NPI is always drawn. The qualifier and license are drawn only when the
        ' license is non-blank.
        MyParent.DrawStr(926, 591, data.AttendingProviderNPI)
        If data.AttendingProviderLicense.Trim <> "" Then
            MyParent.DrawStr(926, 717, data.AttendingProviderQualifier)
            MyParent.DrawStr(926, 740, data.AttendingProviderLicense)
        End If

        MyParent.DrawStr(942, 529, data.AttendingProviderLastName)
        MyParent.DrawStr(942, 710, data.AttendingProviderFirstName)
        MyParent.DrawStr(959, 591, data.OpProvNPI)
        ' For the operating provider, the test is on the qualifier rather than the license. This
        ' call draws the license at 717 and the qualifier at 740.
        If data.OpProvQualifier.Trim.Length > 0 Then
            MyParent.DrawStr(959, 717, data.OpProvLicense)
            MyParent.DrawStr(959, 740, data.OpProvQualifier)
        End If

        MyParent.DrawStr(973, 529, data.OpProvLastname)
        MyParent.DrawStr(973, 710, data.OpProvFirstname)

        MyParent.DrawStr(1007, 528, data.OtherProviderLastName)
        MyParent.DrawStr(1007, 711, data.OtherProviderFirstName)
        MyParent.DrawStr(991, 590, data.OtherProviderNPI)
        '80 - REMARKS
        int_Span = 1010
        ' x becomes 7 here, so the remarks lines start 5 units further left than the blocks that
        ' used x = 12.
        x = x - 5

        ' Remarks box priority: with IsPrintInsuranceInBox80 set, the primary payer's address is
        ' printed. With blank remarks, that address appears only for an institutional claim that
        ' has a secondary payer but is not billing it. Otherwise the remarks are wrapped by
        ' GetArrayStringForPrint to width 240 in Courier 10.
        If data.IsPrintInsuranceInBox80 Then
            MyParent.DrawStr(int_Span, x, data.PrimaryName)
            MyParent.DrawStr(int_Span + int_Bl, x, data.PrimaryAddress)
            MyParent.DrawStr(int_Span + int_Bl2, x, data.PrimaryCity + ", " + data.PrimaryState + " " + data.PrimaryZipCode)
        ElseIf data.Remarks.Trim = "" Then
            If data.IsBillSecondary = False And data.IsSecondaryInsurance = True And data.IsInstitutional = True Then
                MyParent.DrawStr(int_Span, x, data.PrimaryName)
                MyParent.DrawStr(int_Span + int_Bl, x, data.PrimaryAddress)
                MyParent.DrawStr(int_Span + int_Bl2, x, data.PrimaryCity + ", " + data.PrimaryState + " " + data.PrimaryZipCode)
            End If
        Else

            Dim Arr As New ArrayList

            Arr = GetArrayStringForPrint(data.Remarks, FN.FnCourier10, 240)

            ' Only wrapped results of one, two or three lines are drawn, on rows 1010, 1027 and
            ' 1044. A result with no lines, or with four or more, draws nothing.
            Select Case Arr.Count
                Case 1

                    MyParent.DrawStr(int_Span, x, CType(Arr(0), String))
                Case 2
                    MyParent.DrawStr(int_Span, x, CType(Arr(0), String))
                    MyParent.DrawStr(int_Span + int_Bl, x, CType(Arr(1), String))
                Case 3
                    MyParent.DrawStr(int_Span, x, CType(Arr(0), String))
                    MyParent.DrawStr(int_Span + int_Bl, x, CType(Arr(1), String))
                    MyParent.DrawStr(int_Span + int_Bl2, x, CType(Arr(2), String))
            End Select
        End If

        'QUALIFIER AND QUALIFIER DESCRIPTION

        MyParent.DrawField(266, 992, 283, ContentAlignment.MiddleLeft, data.UBCodeQualifierA.Trim, FN.FnCourier10)
        ' Qualifier rows A to D fall at 992, 1008, 1024 and 1040, 16 apart. Each code is drawn
        ' between 266 and 283, with its description between 286 and 384.
        MyParent.DrawField(286, 992, 384, ContentAlignment.MiddleLeft, data.UBCodeQualifierDescA.Trim, FN.FnCourier10)

        MyParent.DrawField(266, 1008, 283, ContentAlignment.MiddleLeft, data.UBCodeQualifierB.Trim, FN.FnCourier10)
        MyParent.DrawField(286, 1008, 384, ContentAlignment.MiddleLeft, data.UBCodeQualifierDescB.Trim, FN.FnCourier10)

        MyParent.DrawField(266, 1024, 283, ContentAlignment.MiddleLeft, data.UBCodeQualifierC.Trim, FN.FnCourier10)
        MyParent.DrawField(286, 1024, 384, ContentAlignment.MiddleLeft, data.UBCodeQualifierDescC.Trim, FN.FnCourier10)

        MyParent.DrawField(266, 1040, 283, ContentAlignment.MiddleLeft, data.UBCodeQualifierD.Trim, FN.FnCourier10)
        MyParent.DrawField(286, 1040, 384, ContentAlignment.MiddleLeft, data.UBCodeQualifierDescD.Trim, FN.FnCourier10)


    End Sub

#Region "UB04.Value codes, codes Amount"

    ''' <summary>
    ''' Returns the code text for a positive id from DM.UBValueCodes.GetCodeById. An id of zero or
    ''' less returns an empty string, so unused value-code slots print nothing.
    ''' </summary>
    Private Function GetValueCodeById(ByVal Id As Integer) As String

        If Id > 0 Then
            Return DM.UBValueCodes.GetCodeById(Id)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Math.Truncate drops the fraction toward zero, so 125.75 gives "125". Zero and negative
    ''' amounts give an empty string. The result uses plain ToString with no thousands separator,
    ''' unlike the "###,##0" format used for service charges.
    ''' </summary>
    Private Function GetAmount(ByVal Amt As Decimal) As String

        If Amt > 0 Then
            Return Math.Truncate(Amt).ToString
        Else
            Return ""
        End If

    End Function

#End Region

End Class
