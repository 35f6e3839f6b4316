''' <summary>
''' Prints one CMS-1500 claim onto a pre-printed form, placing text and tick marks through the
''' owning FrRpt1500 form at fixed page coordinates; nearly every value comes from a RptCMS1500Data
''' object filled elsewhere. PrintClaimsData1500 walks the form from top to bottom: payer header,
''' patient and insured boxes, condition and date boxes, diagnoses, the service-line grid, then the
''' provider boxes at the foot. In most boxes it picks its source from the primary, secondary,
''' tertiary and independent billing flags, and a Select Case True block takes the first flag that
''' is set. Box 32b calls GetBox32Taxonomy, which can query the PHYS table, and each print run calls
''' LogBox32bDebug once. The parent form must be passed to the constructor first, because every draw
''' call goes through it.
''' </summary>
Public Class PrintRptCMS1500
    ''' <summary>
    ''' Drawing target for every DrawField, DrawTickMark, DrawStr and DrawWatermark call in this
    ''' class. It is set only by the constructor, so it must be a live form before
    ''' PrintClaimsData1500 runs.
    ''' </summary>
    Dim MyParent As FrRpt1500

    ''' <summary>
    ''' Keeps the report form that owns the page. All later coordinates are positions on that form's
    ''' page.
    ''' </summary>
    Public Sub New(ByVal oMyparent As FrRpt1500)
        MyParent = oMyparent
    End Sub

    ''' <summary>
    ''' Finds the taxonomy code for box 32b. It tries the claim's physician taxonomy first, then the
    ''' billing taxonomy, and only when both are blank does it ask the database for a physician
    ''' whose NPI matches the facility NPI. It can still return an empty string, and the caller
    ''' prints nothing in that case.
    ''' </summary>
    Private Function GetBox32Taxonomy(ByVal data As RptCMS1500Data) As String
        ' Trimmed so that a value made only of spaces counts as missing and moves on to the next
        ' fallback.
        Dim sTaxonomy As String = data.PhysTaxonomy.Trim

        ' Second choice is the billing taxonomy. It is used only when the rendering physician's
        ' taxonomy is blank.
        If sTaxonomy.Length = 0 Then
            sTaxonomy = data.PhysBillTaxonomy.Trim
        End If

        ' The database lookup runs only when both taxonomies are blank and a facility NPI is
        ' available to search on. Without an NPI, the result stays empty.
        If sTaxonomy.Length = 0 AndAlso data.FacNPI.Trim.Length > 0 Then
            ' Backslashes and single quotes are doubled so the NPI text stays inside the quoted
            ' SQL literals it is pasted into below.
            Dim sFacNPI As String = data.FacNPI.Trim.Replace("\", "\\").Replace("'", "''")
            ' Matches the facility NPI against either the provider NPI or the billing NPI column,
            ' and skips rows with a null or empty taxonomy. LIMIT 1 returns at most one row; with
            ' no ORDER BY, any one of several matching physicians may be chosen.
            sTaxonomy = Main.DM.GetDataFieldString("SELECT IFNULL(TAXONOMY,'') FROM PHYS WHERE (PROVNPI = '" & sFacNPI & "' OR BILLNPI = '" & sFacNPI & "') AND IFNULL(TAXONOMY,'') <> '' LIMIT 1").Trim
        End If

        Return sTaxonomy
    End Function

    ''' <summary>
    ''' Appends a timestamped block to a text file beside the executable. The block records the
    ''' flags, IDs and taxonomy values that decided box 32b, plus the text actually printed there.
    ''' It is called on both branches of box 32b, once per claim printed.
    ''' </summary>
    Private Sub LogBox32bDebug(ByVal data As RptCMS1500Data, ByVal sFinalBox32bText As String)
        ' The empty Catch swallows any failure to build or write the log, such as a locked or
        ' read-only file, so logging can never stop the claim from printing.
        Try
            Dim sLogPath As String = IO.Path.Combine(Application.StartupPath, "cms1500_box32b_debug.log")
            ' Each entry starts with a dashed header line with the time, has one line per value,
            ' and ends with a blank line, so that appended entries stay apart in the file.
            Dim sMsg As String = "----- " & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & " PrintRptCMS1500.PrintClaimsData1500 Box 32b -----" & Environment.NewLine & _
                "ClaimID=" & data.DebugClaimId.ToString & Environment.NewLine & _
                "InsuranceID=" & data.DebugInsuranceId.ToString & Environment.NewLine & _
                "INSUR.ISPRINTTAXONOMY32B=" & data.DebugInsurance32B.ToString & Environment.NewLine & _
                "Final IsPrintTaxonomyIn32B=" & data.IsPrintTaxonomyIn32B.ToString & Environment.NewLine & _
                "RenderingProviderID=" & data.DebugRenderingProviderId.ToString & Environment.NewLine & _
                "FacilityID=" & data.DebugFacilityId.ToString & Environment.NewLine & _
                "Box32aSource=" & data.DebugBox32aSource & Environment.NewLine & _
                "Box32a FacNPI=" & data.FacNPI & Environment.NewLine & _
                "PHYS.TAXONOMY/final PhysTaxonomy=" & data.PhysTaxonomy & Environment.NewLine & _
                "PHYS.BILLTAX/final PhysBillTaxonomy=" & data.PhysBillTaxonomy & Environment.NewLine & _
                "Final Box32b Text=" & sFinalBox32bText & Environment.NewLine & Environment.NewLine

            IO.File.AppendAllText(sLogPath, sMsg)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Draws every box of the form for one claim page. There is no return value; all output goes
    ''' through MyParent. Coordinates are absolute, so moving a field means editing its numbers
    ''' here. The value #1/1/1900# is treated as "no date" throughout, and the box is left blank
    ''' when a date equals it.
    ''' </summary>
    Public Sub PrintClaimsData1500(ByRef data As RptCMS1500Data)
        Dim i As Integer
        Dim oServiceLine As RptCMS1500Data.Service
        ' bSecondary starts True and is cleared below when the claim has no secondary insurance,
        ' which blanks boxes 9 and 9a-9b. bSecondPage starts False and is not assigned again in
        ' this method, so every check of it follows the first-page path.
        Dim CurrentFont As Font, bSecondPage As Boolean = False, bSecondary As Boolean = True
        Dim nProcVOffsetGrow As Integer = 0
        Dim nLineSpacing As Integer
        Dim nUnitHOffsetShrink As Integer
        ' nY is reused for three unrelated jobs: the row under the payer address for the claim
        ' banner, the height of each service-line cell, and finally the row shared by boxes 32a
        ' and 32b.
        Dim nY As Integer, nFontXOffsetGrow As Integer
        Dim cProcName As String, sTaxonomyCode As String
        Dim OrigNPI As String
        Dim sCombinedCityState As String

        ' Default font for the totals in boxes 28-29. It drops to Courier 10 further down when any
        ' amount is too wide to fit.
        CurrentFont = Main.FN.FnCourier12

        If Main.IsStudentVersion Then
            ' The student-only image is drawn before any field, so the form text prints over it.
            MyParent.DrawWatermark(New Bitmap(Main.RM.GetImage("studentonly.tiff")), 20, 20)
        End If

        'New Align All Medical Insurance
        If Not data.IsTopBlank AndAlso Not data.IsSecondaryMediCal Then 'MEDI-CAL Is pre-printed And SHOULD Not include Zeros Or any other printing In the upper left corner Of form
            ' The payer name and address block at the top right is skipped when the top must stay
            ' blank and for the IsSecondaryMediCal form, whose header area is pre-printed.
            MyParent.DrawField(400, 30, 797, 50, ContentAlignment.MiddleLeft, data.cInsName)
            MyParent.DrawField(400, 45, 797, 65, ContentAlignment.MiddleLeft, data.cInsAddress)

            ' With a second address line, the city line moves down one row. nY records the row
            ' under the last address line so the banner below sits directly beneath it: 95 with
            ' two address lines, 80 with one.
            If data.cInsAddress2.Trim.Length > 0 Then
                MyParent.DrawField(400, 60, 797, 80, ContentAlignment.MiddleLeft, data.cInsAddress2)
                MyParent.DrawField(400, 75, 797, 95, ContentAlignment.MiddleLeft, data.cInsCity & ", " & data.cInsState & " " & data.cInsZipCode)
                nY = 95
            Else
                MyParent.DrawField(400, 60, 797, 80, ContentAlignment.MiddleLeft, data.cInsCity & ", " & data.cInsState & " " & data.cInsZipCode)
                nY = 80
            End If

            ' Only secondary, tertiary and independent claims get a banner; primary claims get
            ' none. The Hide1500ClaimHeader setting suppresses all three banners while the address
            ' still prints.
            If data.IsBillSecondary Then
                If Not Main.SI.Hide1500ClaimHeader Then MyParent.DrawField(400, nY, 797, nY + 20, ContentAlignment.MiddleLeft, "***Secondary Claim***")
            ElseIf data.IsBillTertiary Then
                If Not Main.SI.Hide1500ClaimHeader Then MyParent.DrawField(400, nY, 797, nY + 20, ContentAlignment.MiddleLeft, "***Tertiary Claim***")
            ElseIf data.IsBillIndependent Then
                If Not Main.SI.Hide1500ClaimHeader Then MyParent.DrawField(400, nY, 797, nY + 20, ContentAlignment.MiddleLeft, "***Independent Claim***")
            End If
        End If

        ' For IsSecondaryMediCal, two plan boxes are ticked at once, positions 12 and 79, instead
        ' of the single box picked from nInsType below.
        If data.IsSecondaryMediCal Then
            MyParent.DrawTickMark(12, 135)
            MyParent.DrawTickMark(79, 135)
        Else
            ' One tick per insurance type, all in the same row. A type not listed here gets no
            ' tick.
            Select Case data.nInsType
                Case RptCMS1500Data.InsuranceType.MEDICARE
                    MyParent.DrawTickMark(10, 135)
                Case RptCMS1500Data.InsuranceType.MEDICAID
                    MyParent.DrawTickMark(79, 135)
                Case RptCMS1500Data.InsuranceType.CHAMPUS
                    MyParent.DrawTickMark(150, 135)
                Case RptCMS1500Data.InsuranceType.CHAMPVA
                    MyParent.DrawTickMark(238, 135)
                Case RptCMS1500Data.InsuranceType.GROUP_HEALTH_PLAN
                    MyParent.DrawTickMark(306, 135)
                Case RptCMS1500Data.InsuranceType.FECA_BLK_LUNG
                    MyParent.DrawTickMark(387, 135)
                Case RptCMS1500Data.InsuranceType.OTHER
                    MyParent.DrawTickMark(448, 135)
                ' BLUE_CROSS_SHIELD uses the same position as OTHER, so the two cannot be told
                ' apart on paper.
                Case RptCMS1500Data.InsuranceType.BLUE_CROSS_SHIELD
                    MyParent.DrawTickMark(448, 135)
            End Select
        End If

        '1A INSURED'S I.D. NUMBER
        Select Case True
            ' Select Case True runs the first case whose flag is True. The order of the cases
            ' therefore decides which ID prints when more than one billing flag is set.
            Case data.IsBillPrimary, data.IsBillIndependent
                MyParent.DrawField(504, 134, 797, ContentAlignment.MiddleLeft, data.PriIdNo)
            Case data.IsBillSecondary
                ' For an IsSecondaryMediCal secondary claim, box 1a still shows the primary ID,
                ' unlike other secondary claims, which show SecIdNo.
                If data.IsSecondaryMediCal Then 'MEDI-CAL
                    MyParent.DrawField(504, 134, 797, ContentAlignment.MiddleLeft, data.PriIdNo)
                Else
                    MyParent.DrawField(504, 134, 797, ContentAlignment.MiddleLeft, data.SecIdNo)
                End If
            Case data.IsBillTertiary
                MyParent.DrawField(504, 134, 797, ContentAlignment.MiddleLeft, data.SecIdNo)
        End Select

        '#2 PATIENT'S NAME LAST,  FIRST MIDDLE
        MyParent.DrawField(15, 168, 293, ContentAlignment.MiddleLeft, data.PatLastName & ", " & data.PatFirstName & " " & data.PatMiddleName)

        '3 PATIENT BITTHDATE AND SEX
        If data.dDOB <> #1/1/1900# Then
            ' Month and day are padded to two digits; for example, 3 prints as "03". The year goes
            ' through GetFourDigitYearAsString with the claim's YrFmt4Dgt setting.
            MyParent.DrawField(311, 169, 331, ContentAlignment.MiddleLeft, data.dDOB.Month.ToString("00"))
            MyParent.DrawField(342, 169, 360, ContentAlignment.MiddleLeft, data.dDOB.Day.ToString("00"))
            MyParent.DrawField(367, 169, 416, ContentAlignment.MiddleLeft, Main.GetFourDigitYearAsString(data.dDOB.Year, data.YrFmt4Dgt))
        End If

        'PATIENT'S SEX
        If data.cSex = "M" Then
            ' Only "M" and "F" tick a box. Any other value, including lowercase or blank, leaves
            ' both sex boxes empty.
            MyParent.DrawTickMark(420, 168)
        ElseIf data.cSex = "F" Then
            MyParent.DrawTickMark(470, 168)
        End If

        '#4 INSURED NAME
        If data.IsICD10 Then
            ' ICD-10 claims pick box 4 by billing level. Primary and secondary claims print the
            ' employer name, or "SAME" if it is blank, when the insured is the patient; otherwise
            ' they print the insured's name.
            If data.IsBillPrimary Then
                If data.IsAsSameFirst Then
                    If data.InsPriEmployerName.Trim.Length > 0 Then
                        MyParent.DrawField(504, 168, 797, ContentAlignment.MiddleLeft, data.InsPriEmployerName)
                    Else
                        MyParent.DrawField(504, 168, 797, ContentAlignment.MiddleLeft, "SAME")
                    End If
                Else
                    MyParent.DrawField(504, 168, 797, ContentAlignment.MiddleLeft, data.cILastname & ", " & data.cIFirstname & " " & data.cIMiddlename)
                End If
            ElseIf data.IsBillSecondary Then
                If data.IsAsSameFirst Then
                    If data.InsSecEmployerName.Trim.Length > 0 Then
                        MyParent.DrawField(504, 168, 797, ContentAlignment.MiddleLeft, data.InsSecEmployerName)
                    Else
                        MyParent.DrawField(504, 168, 797, ContentAlignment.MiddleLeft, "SAME")
                    End If
                Else
                    MyParent.DrawField(504, 168, 797, ContentAlignment.MiddleLeft, data.cILastname & ", " & data.cIFirstname & " " & data.cIMiddlename)
                End If
            ElseIf data.IsBillTertiary Then
                ' Tertiary claims test IsAsSameSec rather than IsAsSameFirst, and print the
                ' secondary insured's name instead of cILastname.
                If data.IsAsSameSec Then
                    MyParent.DrawField(504, 168, 797, ContentAlignment.MiddleLeft, "SAME")
                Else
                    MyParent.DrawField(504, 168, 797, ContentAlignment.MiddleLeft, data.InsSecLastName & ", " & data.InsSecFirstName & " " & data.InsSecMiddleName)
                End If

            End If
        Else
            ' Non-ICD-10 claims use cI names for tertiary claims every time. All other claims
            ' print "SAME" or the insured name, based on IsAsSameFirst.
            If data.IsBillTertiary Then
                MyParent.DrawField(504, 168, 797, ContentAlignment.MiddleLeft, data.cILastname & ", " & data.cIFirstname & " " & data.cIMiddlename)
            Else
                If data.IsAsSameFirst Then
                    MyParent.DrawField(504, 168, 797, ContentAlignment.MiddleLeft, "SAME")
                Else
                    MyParent.DrawField(504, 168, 797, ContentAlignment.MiddleLeft, data.cILastname & ", " & data.cIFirstname & " " & data.cIMiddlename)
                End If
            End If
        End If


        '5 PATIENTS ADDRESS
        MyParent.DrawField(15, 195, 293, 216, ContentAlignment.MiddleLeft, data.PatAddress)
        ' City and state get separate cells, and the state is centred. The phone number is split
        ' into area code and local number by the two Main helpers, each in its own cell.
        MyParent.DrawField(15, 227, 257, 248, ContentAlignment.MiddleLeft, data.PatCity)
        MyParent.DrawField(259, 227, 293, 248, ContentAlignment.MiddleCenter, data.PatState)
        MyParent.DrawField(15, 264, 135, 285, ContentAlignment.MiddleLeft, data.PatZipCode)
        MyParent.DrawField(151, 264, 183, 285, ContentAlignment.MiddleCenter, Main.GetPhoneCityCode(data.PatPhone))
        MyParent.DrawField(190, 264, 295, 285, ContentAlignment.MiddleLeft, Main.GetPhoneLocalNumbers(data.PatPhone))

        '6 PATIENT RELATIONSHIP TO INSURED
        If data.IsBillSecondary Then
            ' Secondary claims tick box 6 from RelationShipSec, at positions a couple of units up
            ' and left of the primary ones. The position table must change together with the form
            ' variant.
            Select Case data.RelationShipSec
                Case RptCMS1500Data.Relationship.SELF : MyParent.DrawTickMark(330, 201)
                Case RptCMS1500Data.Relationship.SPOUSE : MyParent.DrawTickMark(381, 201)
                Case RptCMS1500Data.Relationship.CHILD : MyParent.DrawTickMark(421, 201)
                Case RptCMS1500Data.Relationship.OTHER : MyParent.DrawTickMark(472, 201)
            End Select
        Else
            ' All non-secondary claims use the primary relationship.
            Select Case data.RelationShipPri
                Case RptCMS1500Data.Relationship.SELF : MyParent.DrawTickMark(328, 203)
                Case RptCMS1500Data.Relationship.SPOUSE : MyParent.DrawTickMark(379, 203)
                Case RptCMS1500Data.Relationship.CHILD : MyParent.DrawTickMark(419, 203)
                Case RptCMS1500Data.Relationship.OTHER : MyParent.DrawTickMark(470, 203)
            End Select
        End If

        ' Tertiary claims print the insured address block only when cIAddress is non-blank.
        If data.IsBillTertiary Then
            If data.cIAddress.Trim.Length > 0 Then
                MyParent.DrawField(504, 195, 797, 216, ContentAlignment.MiddleLeft, data.cIAddress)
                MyParent.DrawField(504, 227, 731, 248, ContentAlignment.MiddleLeft, data.cICity)
                MyParent.DrawField(733, 227, 770, 248, ContentAlignment.MiddleCenter, data.cIState)
                MyParent.DrawField(504, 264, 623, 285, ContentAlignment.MiddleLeft, data.cIZipCode)
                MyParent.DrawField(649, 264, 681, 285, ContentAlignment.MiddleCenter, Main.GetPhoneCityCode(data.cIPhone))
                MyParent.DrawField(687, 264, 797, 285, ContentAlignment.MiddleLeft, Main.GetPhoneLocalNumbers(data.cIPhone))
            End If
        End If

        ' When the insured is not the patient, box 7 gets the insured's address. It uses the same
        ' cells as the tertiary block above, so both can write to them on one claim.
        If Not data.IsAsSameFirst Then
            MyParent.DrawField(504, 195, 797, 216, ContentAlignment.MiddleLeft, data.cIAddress)
            MyParent.DrawField(504, 227, 731, 248, ContentAlignment.MiddleLeft, data.cICity)
            MyParent.DrawField(733, 227, 770, 248, ContentAlignment.MiddleCenter, data.cIState)
            MyParent.DrawField(504, 264, 623, 285, ContentAlignment.MiddleLeft, data.cIZipCode)
            MyParent.DrawField(649, 264, 681, 285, ContentAlignment.MiddleCenter, Main.GetPhoneCityCode(data.cIPhone))
            MyParent.DrawField(687, 264, 797, 285, ContentAlignment.MiddleLeft, Main.GetPhoneLocalNumbers(data.cIPhone))
        End If


        'IF HAS NO SECONDARY INSURANCE THEN DO NOT PRINT IN BOXES 9 10 11 Employee Information
        If Not data.IsSecondaryInsurance Then
            ' Without secondary insurance, the other-insured name, ID and plan fields below are
            ' all left blank.
            bSecondary = False
        End If

        '#7 INSURED’S PRIMARY ADDRESS
        If Not bSecondPage Then
            ' Fills the other-insured name row at y 295. On secondary claims it shows the primary
            ' insured, except when nInsType is MEDICARE, where it stays blank.
            If bSecondary Then
                If data.IsBillSecondary Then
                    If data.nInsType <> RptCMS1500Data.InsuranceType.MEDICARE Then
                        MyParent.DrawField(15, 295, 293, 316, ContentAlignment.MiddleLeft, data.InsPriLastName & ", " & data.InsPriFirstName & " " & data.InsPriMiddleName)
                    End If
                ElseIf data.IsBillTertiary Then
                    ' Tertiary claims print "SAME" here only when cILastname is blank; otherwise
                    ' nothing prints in this row.
                    If data.cILastname.Trim.Length <= 0 Then
                        MyParent.DrawField(15, 295, 293, 316, ContentAlignment.MiddleLeft, "SAME")
                    End If
                ElseIf data.IsSecondaryInsurance Then
                    ' A primary claim with secondary coverage names the secondary insured; any
                    ' remaining claim names the primary insured.
                    MyParent.DrawField(15, 295, 293, 316, ContentAlignment.MiddleLeft, data.InsSecLastName & ", " & data.InsSecFirstName & " " & data.InsSecMiddleName)
                Else
                    MyParent.DrawField(15, 295, 293, 316, ContentAlignment.MiddleLeft, data.InsPriLastName & ", " & data.InsPriFirstName & " " & data.InsPriMiddleName)
                End If
            End If
        End If



        '#9A OTHER INSURANCED NAME
        If Not bSecondPage Then
            If bSecondary Then
                Select Case True
                    Case data.IsBillPrimary
                        ' Primary claims show the other plan's ID in box 9a. They take the member
                        ' ID if there is one and fall back to the group number. With secondary
                        ' coverage that is the secondary plan; otherwise it is the primary plan's
                        ' own values.
                        If data.IsSecondaryInsurance Then
                            'IF INSURANCE TAXONOMY IS IN USE THEN USE ID IN BOX 9A OTHER I.D. NUMBER
                            If data.SecIdNo.Trim.Length <> 0 Then
                                MyParent.DrawField(15, 327, 293, 348, ContentAlignment.MiddleLeft, data.SecIdNo)
                            Else
                                MyParent.DrawField(15, 327, 293, 348, ContentAlignment.MiddleLeft, data.InsSecGroupNo)
                            End If
                        Else
                            If data.PriIdNo.Trim.Length <> 0 Then
                                'IF INSURANCE TAXONOMY IS IN USE THEN USE ID IN BOX 9A OTHER I.D. NUMBER
                                MyParent.DrawField(15, 327, 293, 348, ContentAlignment.MiddleLeft, data.PriIdNo)
                            Else
                                MyParent.DrawField(15, 327, 293, 348, ContentAlignment.MiddleLeft, data.InsPriGroupNo)
                            End If
                        End If
                    Case data.IsBillSecondary
                        ' On secondary claims where nInsType is MEDICARE, box 9a stays empty.
                        ' IsSecondaryMediCal shows secondary values; all other secondary claims
                        ' show primary values.
                        If data.nInsType <> RptCMS1500Data.InsuranceType.MEDICARE Then
                            If data.IsSecondaryMediCal Then

                                '#9A OTHER INSURANCED POLICY
                                'IF INSURANCE TAXONOMY IS IN USE THEN USE ID IN BOX 9A OTHER I.D. NUMBER
                                If data.SecIdNo.Trim.Length <> 0 Then
                                    MyParent.DrawField(15, 327, 293, 348, ContentAlignment.MiddleLeft, data.SecIdNo)
                                Else
                                    MyParent.DrawField(15, 327, 293, 348, ContentAlignment.MiddleLeft, data.InsSecGroupNo)
                                End If
                            Else
                                '#9A OTHER INSURANCED POLICY
                                If data.PriIdNo.Trim.Length <> 0 Then
                                    'IF INSURANCE TAXONOMY IS IN USE THEN USE ID IN BOX 9A OTHER I.D. NUMBER
                                    MyParent.DrawField(15, 327, 293, 348, ContentAlignment.MiddleLeft, data.PriIdNo)
                                Else
                                    MyParent.DrawField(15, 327, 293, 348, ContentAlignment.MiddleLeft, data.InsPriGroupNo)
                                End If
                            End If
                        End If
                    Case data.IsBillTertiary
                        '#9A OTHER INSURANCED POLICY
                        If data.PriIdNo.Length <> 0 Then
                            ' This test is on untrimmed PriIdNo, unlike the trimmed tests above,
                            ' so an ID made only of spaces still prints instead of the group
                            ' number.
                            MyParent.DrawField(15, 327, 293, 348, ContentAlignment.MiddleLeft, data.PriIdNo)
                        Else
                            MyParent.DrawField(15, 327, 293, 348, ContentAlignment.MiddleLeft, data.InsPriGroupNo)
                        End If
                End Select
            End If
        End If

        '#9B INSURANCED AGENT NAME
        If Not bSecondPage Then
            If bSecondary Then
                ' Box 9b plan name at y 429. Primary claims name the secondary plan when there is
                ' one; secondary (except MEDICARE) and tertiary claims name the primary plan.
                Select Case True
                    Case data.IsBillPrimary
                        '9B INSURANCED NAME
                        If data.IsSecondaryInsurance Then
                            MyParent.DrawField(15, 429, 293, 450, ContentAlignment.MiddleLeft, data.InsSecName)
                        Else
                            MyParent.DrawField(15, 429, 293, 450, ContentAlignment.MiddleLeft, data.InsPriName)
                        End If
                    Case data.IsBillSecondary
                        ' As in box 9a, secondary claims where nInsType is MEDICARE leave this
                        ' field blank.
                        If data.nInsType <> RptCMS1500Data.InsuranceType.MEDICARE Then
                            '9B INSURANCED NAME
                            MyParent.DrawField(15, 429, 293, 450, ContentAlignment.MiddleLeft, data.InsPriName)
                        End If
                    Case data.IsBillTertiary
                        '9B INSURANCED NAME
                        MyParent.DrawField(15, 429, 293, 450, ContentAlignment.MiddleLeft, data.InsPriName)
                End Select

            End If
        End If

        'BOTTOM HALF OF PAGE LEFT SIDE

        '#10A TRUE OR FALSE BREAKDOWN

        Select Case data.nCondition

            ' Each of the three condition rows, at y 336, 369 and 402, gets exactly one tick.
            ' Column 347 marks the row that matches nCondition, and column 408 goes on the other
            ' rows. The IDs come from Main.DM.Clacon, so nCondition must hold one of those IDs to
            ' match.
            Case Main.DM.Clacon.oEmployment.ID

                MyParent.DrawTickMark(347, 336)
                MyParent.DrawTickMark(408, 369)
                MyParent.DrawTickMark(408, 402)

            Case Main.DM.Clacon.oAutoAccident.ID

                MyParent.DrawTickMark(408, 336)
                MyParent.DrawTickMark(347, 369)
                MyParent.DrawTickMark(408, 402)

            Case Main.DM.Clacon.oOtherAccident.ID

                MyParent.DrawTickMark(408, 336)
                MyParent.DrawTickMark(408, 369)
                MyParent.DrawTickMark(347, 402)

            ' oAnotherParty ticks column 408 on all three rows, exactly as the Case Else does for
            ' unknown or zero conditions.
            Case Main.DM.Clacon.oAnotherParty.ID

                MyParent.DrawTickMark(408, 336)
                MyParent.DrawTickMark(408, 369)
                MyParent.DrawTickMark(408, 402)

            Case Else

                MyParent.DrawTickMark(408, 336)
                MyParent.DrawTickMark(408, 369)
                MyParent.DrawTickMark(408, 402)

        End Select

        '10D STATE
        MyParent.DrawField(452, 364, 476, 380, ContentAlignment.BottomCenter, data.MeState)

        '#11 INSURED’S POLICY OR GROUP NUMBER
        MyParent.DrawField(300, 429, 500, 450, ContentAlignment.MiddleLeft, data.LocalUse)

        '11  INSURED’S POLICY OR GROUP NUMBER
        If Not data.Is11Blank Then
            ' Box 11 is drawn only when Is11Blank is off. The cases are checked in order: primary,
            ' then secondary or tertiary, then independent.
            Select Case True
                Case data.IsBillPrimary
                    ' An empty patient group number prints the literal "NONE", so box 11 is never
                    ' left blank on a primary claim.
                    If data.cPatientGroupNo.Length = 0 Then
                        MyParent.DrawField(504, 295, 797, 316, ContentAlignment.MiddleLeft, "NONE")
                    Else
                        MyParent.DrawField(504, 295, 797, 316, ContentAlignment.MiddleLeft, data.cPatientGroupNo)
                    End If

                Case data.IsBillSecondary, data.IsBillTertiary
                    ' When nInsType is MEDICARE, secondary and tertiary claims use the primary ID,
                    ' or the primary group number when the ID is blank.
                    If data.nInsType = RptCMS1500Data.InsuranceType.MEDICARE Then
                        If data.PriIdNo.Trim.Length <> 0 Then 'IF INSURANCE TAXONOMY IS IN USE, THEN USE ID IN BOX 11 OF POLICY NO
                            MyParent.DrawField(504, 295, 797, 316, ContentAlignment.MiddleLeft, data.PriIdNo)
                        Else
                            MyParent.DrawField(504, 295, 797, 316, ContentAlignment.MiddleLeft, data.InsPriGroupNo)
                        End If
                    Else
                        'IF INSURANCE TAXONOMY IS IN USE, THEN USE ID IN BOX 11 OF POLICY NO
                        If data.IsPrintPriIDinBox11 AndAlso data.PriIdNo.Trim <> "" Then
                            ' For other payers, the primary ID goes in box 11 only when
                            ' IsPrintPriIDinBox11 is on and the ID is non-blank.
                            MyParent.DrawField(504, 295, 797, 316, ContentAlignment.MiddleLeft, data.PriIdNo.ToString)
                        Else
                            If bSecondPage Then
                                If data.cPatientGroupNo.Length = 0 Then
                                    MyParent.DrawField(504, 295, 797, 316, ContentAlignment.MiddleLeft, "NONE")
                                Else
                                    MyParent.DrawField(504, 295, 797, 316, ContentAlignment.MiddleLeft, data.cPatientGroupNo)
                                End If
                            Else
                                ' Otherwise the secondary group number prints, and only when it is
                                ' non-blank, so the box can stay empty.
                                If data.InsSecGroupNo.Trim <> "" Then MyParent.DrawField(504, 295, 797, 316, ContentAlignment.MiddleLeft, data.InsSecGroupNo)
                            End If
                        End If
                    End If
                ' Independent claims follow the same rule, but fall back to the primary group
                ' number rather than the secondary one.
                Case data.IsBillIndependent
                    'IS PRINT ID NUMBER AND NF ACTIVATED
                    If data.IsPrintPriIDinBox11 AndAlso data.PriIdNo.Trim <> "" Then
                        MyParent.DrawField(504, 295, 797, 316, ContentAlignment.MiddleLeft, data.PriIdNo.ToString)
                    Else
                        If bSecondPage Then
                            If data.cPatientGroupNo.Length = 0 Then
                                MyParent.DrawField(504, 295, 797, 316, ContentAlignment.MiddleLeft, "NONE")
                            Else
                                MyParent.DrawField(504, 295, 797, 316, ContentAlignment.MiddleLeft, data.cPatientGroupNo)
                            End If
                        Else
                            If data.InsPriGroupNo.Trim <> "" Then MyParent.DrawField(504, 295, 797, 316, ContentAlignment.MiddleLeft, data.InsPriGroupNo)
                        End If
                    End If
            End Select
        End If

        '11A I.D. NUMBER OF INSURED
        If Not data.Is11BranchesBlank Then
            ' On the first-page path, the insured's date of birth and sex come from the billing
            ' level: primary uses dIDOB and cISex; secondary and tertiary use InsSecDOB and sISex.
            If bSecondPage Then
                If data.IsSecondaryInsurance Then
                    If data.InsSecDOB <> #1/1/1900# Then
                        MyParent.DrawField(531, 336, 555, ContentAlignment.MiddleLeft, data.InsSecDOB.Month.ToString("00"))
                        MyParent.DrawField(561, 336, 584, ContentAlignment.MiddleLeft, data.InsSecDOB.Day.ToString("00"))
                        MyParent.DrawField(602, 336, 644, ContentAlignment.MiddleLeft, Main.GetFourDigitYearAsString(data.InsSecDOB.Year, data.YrFmt4Dgt))
                    End If
                    If data.SexSec = "M" Then
                        MyParent.DrawTickMark(679, 335)
                    ElseIf data.SexSec = "F" Then
                        MyParent.DrawTickMark(751, 335)
                    End If
                End If
            Else
                Select Case True
                    Case data.IsBillPrimary 'PRIMARY
                        ' Same sentinel rule as the patient birth date: #1/1/1900# leaves the date
                        ' cells empty while the sex tick can still print.
                        If data.dIDOB <> #1/1/1900# Then
                            MyParent.DrawField(531, 336, 559, ContentAlignment.MiddleLeft, data.dIDOB.Month.ToString("00"))
                            MyParent.DrawField(561, 336, 588, ContentAlignment.MiddleLeft, data.dIDOB.Day.ToString("00"))
                            MyParent.DrawField(602, 336, 647, ContentAlignment.MiddleLeft, Main.GetFourDigitYearAsString(data.dIDOB.Year, data.YrFmt4Dgt))
                        End If
                        If data.cISex = "M" Then
                            MyParent.DrawTickMark(679, 335)
                        ElseIf data.cISex = "F" Then
                            MyParent.DrawTickMark(751, 335)
                        End If
                    ' Secondary and tertiary share one branch. Both read the secondary insured's
                    ' birth date but the sISex field, not SexSec.
                    Case data.IsBillSecondary, data.IsBillTertiary
                        If data.InsSecDOB <> #1/1/1900# Then
                            MyParent.DrawField(531, 336, 559, ContentAlignment.MiddleLeft, data.InsSecDOB.Month.ToString("00"))
                            MyParent.DrawField(561, 336, 588, ContentAlignment.MiddleLeft, data.InsSecDOB.Day.ToString("00"))
                            MyParent.DrawField(602, 336, 647, ContentAlignment.MiddleLeft, Main.GetFourDigitYearAsString(data.InsSecDOB.Year, data.YrFmt4Dgt))
                        End If
                        If data.sISex = "M" Then
                            MyParent.DrawTickMark(679, 335)
                        ElseIf data.sISex = "F" Then
                            MyParent.DrawTickMark(751, 335)
                        End If
                End Select
            End If
        End If

        '11B CASUALITY NUMBER
        If Not data.Is11BranchesBlank Then
            ' The casualty number prints with the "Y4" qualifier in front. It is skipped when the
            ' value is exactly "0" or blank after trimming. " 0 " is not equal to "0" and is not
            ' blank, so it prints.
            If Not (data.CasualityNumber.Equals("0") Or data.CasualityNumber.Trim.Equals("")) Then
                MyParent.DrawField(498, 370, 797, 379, ContentAlignment.MiddleLeft, "Y4")
                MyParent.DrawField(523, 370, 797, 379, ContentAlignment.MiddleLeft, data.CasualityNumber)
            End If
        End If

        ' Boxes 11c and 11d share the Is11BranchesBlank switch with boxes 11a and 11b.
        If Not data.Is11BranchesBlank Then
            If bSecondPage Then
                If data.IsSecondaryInsurance Then
                    MyParent.DrawField(504, 395, 797, 416, ContentAlignment.MiddleLeft, data.cInsuranceName)
                End If

            Else
                '11C INSURANCE NAME OR PROGRAM
                Select Case True
                    Case data.IsBillPrimary
                        MyParent.DrawField(504, 395, 797, 416, ContentAlignment.MiddleLeft, data.cInsuranceName)
                    Case data.IsBillSecondary
                        ' IsSecondaryMediCal claims print the primary carrier code, not a plan
                        ' name.
                        If data.IsSecondaryMediCal Then 'MEDI-CAL
                            MyParent.DrawField(504, 395, 797, 416, ContentAlignment.MiddleLeft, data.PriCarrierCode)
                        Else
                            ' When nInsSecondaryType equals 1, the primary payer's name prints
                            ' here; any other value prints the secondary payer's name.
                            If data.nInsSecondaryType = 1 Then  'MEDICARE, 1st is MEDICAID
                                MyParent.DrawField(504, 395, 797, 416, ContentAlignment.MiddleLeft, data.InsPriName)
                            Else
                                MyParent.DrawField(504, 395, 797, 416, ContentAlignment.MiddleLeft, data.InsSecName)
                            End If
                        End If
                    Case data.IsBillTertiary
                        MyParent.DrawField(504, 395, 797, 416, ContentAlignment.MiddleLeft, data.InsSecName)
                End Select
            End If
            '11D INSURANCE PLAN OR PROGRAM NAME
            If bSecondPage = False Then
                ' Box 11d, the other-plan question. When nInsType is MEDICARE, a tick at 518, y
                ' 436, is drawn only with secondary coverage, and otherwise nothing. For other
                ' payers, 518 is ticked when there is secondary coverage or the claim is tertiary,
                ' and 568 in every other case, so one box is always marked.
                If data.nInsType = RptCMS1500Data.InsuranceType.MEDICARE Then
                    If data.IsSecondaryInsurance Then
                        MyParent.DrawTickMark(518, 436)
                    End If
                Else
                    If data.IsSecondaryInsurance Or data.IsBillTertiary Then
                        MyParent.DrawTickMark(518, 434)
                    Else
                        MyParent.DrawTickMark(568, 434)
                    End If
                End If
            End If
        End If

        'BOTTOM HALF OF PAGE RIGHT SIDE

        '#12 PATIENT'S SIGNATURE DATE FOR SIGN ON FILE
        If data.lSignature12 Then
            ' The patient signature line prints "SIGNATURE ON FILE" with the date from
            ' GetDateAsString, and only when lSignature12 is set.
            MyParent.DrawField(55, 492, 300, 511, ContentAlignment.MiddleCenter, "SIGNATURE ON FILE")
            MyParent.DrawField(370, 492, 490, 511, ContentAlignment.MiddleLeft, Main.GetDateAsString(data.dSignature12Date))
        End If
        '#13 PROVIDER'S SIGNATURE FOR SIGN ON FILE
        If data.lSignature13 Then
            ' The insured signature box carries no date, only the on-file text.
            MyParent.DrawField(585, 492, 797, 511, ContentAlignment.MiddleLeft, "SIGNATURE ON FILE")
        End If

        'BOTTOM HALF OF PAGE FROM SERVICE TO DIAGNOSIS
        '14 DATE OF CURRENT ILLNESS, INJURY OR PREG
        If data.dCurrIllness <> #1/1/1900# Then
            ' Box 14 uses two-digit years from GetYearAsString00. The qualifier is drawn further
            ' right in the same row, and only when the date is present.
            MyParent.DrawField(18, 536, 39, 548, ContentAlignment.MiddleRight, data.dCurrIllness.Month.ToString("00"))
            MyParent.DrawField(50, 536, 71, 548, ContentAlignment.MiddleCenter, data.dCurrIllness.Day.ToString("00"))
            MyParent.DrawField(91, 536, 121, 548, ContentAlignment.MiddleLeft, Main.GetYearAsString00(data.dCurrIllness.Year))
            MyParent.DrawField(170, 536, 221, 548, ContentAlignment.MiddleLeft, data.CurrIllnessQualifier)
        End If

        '15 DATE FIRST CONSULTATION OR OTHER DATE  FOR PATIENT
        If data.dFirstDate <> #1/1/1900# Then
            ' Box 15 draws its qualifier to the left of the date, the reverse of box 14.
            MyParent.DrawField(371, 536, 391, 548, ContentAlignment.MiddleRight, data.dFirstDate.Month.ToString("00"))
            MyParent.DrawField(400, 536, 420, 548, ContentAlignment.MiddleCenter, data.dFirstDate.Day.ToString("00"))
            MyParent.DrawField(440, 536, 470, 548, ContentAlignment.MiddleLeft, Main.GetYearAsString00(data.dFirstDate.Year))
            MyParent.DrawField(305, 536, 370, 548, ContentAlignment.MiddleLeft, data.OtherDateQualifier)
        End If

        '16 DATES PATIENT UNABLE TO WORK FROM  AND TO
        If data.dUnFrom <> #1/1/1900# Then
            ' The from and to dates in boxes 16 and 18 are checked separately, so either one can
            ' print alone.
            MyParent.DrawField(537, 536, 557, 548, ContentAlignment.MiddleRight, data.dUnFrom.Month.ToString("00"))
            MyParent.DrawField(567, 536, 590, 548, ContentAlignment.MiddleCenter, data.dUnFrom.Day.ToString("00"))
            MyParent.DrawField(612, 536, 642, 548, ContentAlignment.MiddleLeft, Main.GetYearAsString00(data.dUnFrom.Year))
        End If

        If data.dUnTo <> #1/1/1900# Then
            MyParent.DrawField(679, 536, 699, 548, ContentAlignment.MiddleRight, data.dUnTo.Month.ToString("00"))
            MyParent.DrawField(709, 536, 728, 548, ContentAlignment.MiddleCenter, data.dUnTo.Day.ToString("00"))
            MyParent.DrawField(750, 536, 778, 548, ContentAlignment.MiddleLeft, Main.GetYearAsString00(data.dUnTo.Year))
        End If

        '17 NAME OF REFERRING PROVIDER OR OTHER SOURCE
        MyParent.DrawField(15, 560, 274, 582, ContentAlignment.MiddleLeft, data.ProviderQualifierBox17.Trim)
        ' The referring name is printed first middle last title, with single spaces. A blank
        ' middle name leaves two spaces. The name starts at x 40 so the box 17 qualifier at x 15
        ' can sit in front of it.
        MyParent.DrawField(40, 560, 274, 582, ContentAlignment.MiddleLeft, data.cRFirstname & " " & data.cRMiddlename & " " & data.cRLastname & " " & data.cRTitle)

        '17A NATIONAL PROVIDER ID NUMBER
        If Not data.RefIdInBox23 AndAlso data.RLicense.Trim <> "" Then
            ' The qualifier and license go in the upper half of 17a in the smaller font. This is
            ' skipped when the referring ID is sent to box 23 instead, or the license is blank.
            MyParent.DrawField(301, 547, 590, 570, ContentAlignment.MiddleLeft, data.ReffUPINCode, Main.FN.FnCourier10) 'BOX 17 CODE
            MyParent.DrawField(327, 547, 590, 570, ContentAlignment.MiddleLeft, data.RLicense, Main.FN.FnCourier10)  ' BOX17 UPIN
        End If
        ' The 17a NPI row shows the referring NPI; when that is blank it shows the supervising
        ' provider's NPI.
        If data.ReffNPI.Trim.Length = 0 Then
            MyParent.DrawField(327, 563, 590, 586, ContentAlignment.MiddleLeft, data.SupervisingProviderNPI, Main.FN.FnCourier10) ' BOX17A NPI
        Else
            MyParent.DrawField(327, 563, 590, 586, ContentAlignment.MiddleLeft, data.ReffNPI, Main.FN.FnCourier10) ' BOX17A NPI
        End If

        '18  HOSPITALIZATION DATES RELATED TO CURRENT SERVICES
        If data.dHospFrom <> #1/1/1900# Then
            MyParent.DrawField(537, 569, 557, 582, ContentAlignment.MiddleRight, data.dHospFrom.Month.ToString("00"))
            MyParent.DrawField(567, 569, 590, 582, ContentAlignment.MiddleCenter, data.dHospFrom.Day.ToString("00"))
            MyParent.DrawField(612, 569, 642, 582, ContentAlignment.MiddleLeft, Main.GetYearAsString00(data.dHospFrom.Year))
        End If

        If data.dHospTo <> #1/1/1900# Then
            MyParent.DrawField(679, 569, 699, 582, ContentAlignment.MiddleRight, data.dHospTo.Month.ToString("00"))
            MyParent.DrawField(709, 569, 728, 582, ContentAlignment.MiddleCenter, data.dHospTo.Day.ToString("00"))
            MyParent.DrawField(750, 569, 778, 582, ContentAlignment.MiddleLeft, Main.GetYearAsString00(data.dHospTo.Year))
        End If


        '19 ADDITIONAL INFORMATION
        If data.dAcuteMan = #1/1/1900# Then
            ' Box 19 shows "COND M" plus dAcuteMan when that date is set. Otherwise the loop
            ' checks whether the patient was 100 or older on any service date, and stops at the
            ' first such line.
            Dim bOver100 As Boolean = False
            For i = 0 To data.oServices.Length - 1
                If data.dDOB <> CDATE_EMPTY AndAlso Main.GetYearsBetweenDates(data.dDOB, data.oServices(i).dServFrom) >= 100 Then
                    bOver100 = True
                    Exit For
                End If
            Next
            ' Only IsSecondaryMediCal claims with a patient of 100 or more get the birth year in
            ' front. For example, born 1920 with Box19 "ABC" prints "1920, ABC"; with a blank
            ' Box19 it prints just "1920".
            If data.IsSecondaryMediCal And bOver100 Then
                Dim sDash As String = ""
                If data.Box19.Trim <> "" Then
                    sDash = ", " & data.Box19
                End If
                MyParent.DrawField(15, 595, 490, 616, ContentAlignment.MiddleLeft, Year(data.dDOB).ToString & sDash)
            Else
                MyParent.DrawField(15, 595, 490, 616, ContentAlignment.MiddleLeft, data.Box19)
            End If
        Else
            MyParent.DrawField(15, 595, 490, 616, ContentAlignment.MiddleLeft, "COND M " & Main.GetDateAsString(data.dAcuteMan))
        End If


        '20 OUTSIDE LAB
        If data.lOusideLab Then
            ' Outside lab ticks the first box and prints both charge amounts right-aligned,
            ' formatted like 1,234.50.
            MyParent.DrawTickMark(520, 600)
            MyParent.DrawField(605, 595, 705, 616, ContentAlignment.MiddleRight, data.nCharges1.ToString("###,##0.00"))
            MyParent.DrawField(705, 595, 795, 616, ContentAlignment.MiddleRight, data.nCharges2.ToString("###,##0.00"))
        Else
            ' When there is no outside lab, the second box is ticked, except on the
            ' IsSecondaryMediCal form, where both boxes stay blank.
            If Not data.IsSecondaryMediCal Then
                MyParent.DrawTickMark(571, 600)
            End If
        End If

        '21 DIAGNOSES CODES INDICATOR

        If data.IsICD10 Then
            ' The ICD indicator is "0" for ICD-10 and "9" for ICD-9.
            MyParent.DrawField(419, 620, 435, 647, ContentAlignment.TopLeft, "0")
        Else 'IDC-9
            MyParent.DrawField(419, 620, 435, 647, ContentAlignment.TopLeft, "9")
        End If

        '21 DIAGNOSIS OR NATURE OF ILLNESS
        If data.IsDontPrintDxDecimal Then
            '21E ICD IND
            MyParent.DrawField(32, 625, 120, 647, ContentAlignment.BottomLeft, data.cDiagA.Replace(".", ""), Main.FN.FnCourier10)
            ' With IsDontPrintDxDecimal, every period is removed, so "A12.3" prints as "A123".
            ' Codes A-D, E-H and I-L fill three rows of four cells.
            MyParent.DrawField(160, 625, 247, 647, ContentAlignment.BottomLeft, data.cDiagB.Replace(".", ""), Main.FN.FnCourier10)
            MyParent.DrawField(290, 625, 377, 647, ContentAlignment.BottomLeft, data.cDiagC.Replace(".", ""), Main.FN.FnCourier10)
            MyParent.DrawField(419, 625, 505, 647, ContentAlignment.BottomLeft, data.cDiagD.Replace(".", ""), Main.FN.FnCourier10)
            MyParent.DrawField(32, 645, 120, 665, ContentAlignment.BottomLeft, data.cDiagE.Replace(".", ""), Main.FN.FnCourier10)
            MyParent.DrawField(160, 645, 247, 665, ContentAlignment.BottomLeft, data.cDiagF.Replace(".", ""), Main.FN.FnCourier10)
            MyParent.DrawField(290, 645, 377, 665, ContentAlignment.BottomLeft, data.cDiagG.Replace(".", ""), Main.FN.FnCourier10)
            '21J ICD IND
            MyParent.DrawField(419, 654, 505, 665, ContentAlignment.BottomLeft, data.cDiagH.Replace(".", ""), Main.FN.FnCourier10)
            MyParent.DrawField(32, 665, 120, 680, ContentAlignment.BottomLeft, data.cDiagI.Replace(".", ""), Main.FN.FnCourier10)
            MyParent.DrawField(160, 665, 247, 680, ContentAlignment.BottomLeft, data.cDiagJ.Replace(".", ""), Main.FN.FnCourier10)
            MyParent.DrawField(290, 665, 377, 680, ContentAlignment.BottomLeft, data.cDiagK.Replace(".", ""), Main.FN.FnCourier10)
            MyParent.DrawField(419, 665, 505, 680, ContentAlignment.BottomLeft, data.cDiagL.Replace(".", ""), Main.FN.FnCourier10)
        Else
            ' Without that flag, codes print exactly as stored, periods included.
            MyParent.DrawField(32, 625, 120, 647, ContentAlignment.BottomLeft, data.cDiagA, Main.FN.FnCourier10)
            MyParent.DrawField(160, 625, 247, 647, ContentAlignment.BottomLeft, data.cDiagB, Main.FN.FnCourier10)
            MyParent.DrawField(290, 625, 377, 647, ContentAlignment.BottomLeft, data.cDiagC, Main.FN.FnCourier10)
            MyParent.DrawField(419, 625, 505, 647, ContentAlignment.BottomLeft, data.cDiagD, Main.FN.FnCourier10)
            MyParent.DrawField(32, 645, 120, 665, ContentAlignment.BottomLeft, data.cDiagE, Main.FN.FnCourier10)
            MyParent.DrawField(160, 645, 247, 665, ContentAlignment.BottomLeft, data.cDiagF, Main.FN.FnCourier10)
            MyParent.DrawField(290, 645, 377, 665, ContentAlignment.BottomLeft, data.cDiagG, Main.FN.FnCourier10)
            '21J ICD IND
            MyParent.DrawField(419, 654, 505, 665, ContentAlignment.BottomLeft, data.cDiagH, Main.FN.FnCourier10)
            MyParent.DrawField(32, 665, 120, 680, ContentAlignment.BottomLeft, data.cDiagI, Main.FN.FnCourier10)
            MyParent.DrawField(160, 665, 247, 680, ContentAlignment.BottomLeft, data.cDiagJ, Main.FN.FnCourier10)
            MyParent.DrawField(290, 665, 377, 680, ContentAlignment.BottomLeft, data.cDiagK, Main.FN.FnCourier10)
            MyParent.DrawField(419, 665, 505, 680, ContentAlignment.BottomLeft, data.cDiagL, Main.FN.FnCourier10)
        End If

        '22 CLAIM STATUS CODES TO ALTER AFFECTED CLAIM IDENTIFIER

        '23 PRIOR AUTHORIZATION NUMBER for rendering Provider
        MyParent.DrawField(497, 634, 600, 649, ContentAlignment.MiddleLeft, data.cClaimStatusCode)
        ' Claim status code and original reference print side by side in the resubmission row.
        MyParent.DrawField(622, 634, 797, 649, ContentAlignment.MiddleLeft, data.cOrigRef)

        '24
        nFontXOffsetGrow = 497
        '#24J PHYSICIAN ID OR PROVIDER ID

        'SUPERVISOR NPI
        'SUPERVISOR IN BOX 24J
        If data.RefIdInBox23 = True And data.ReffUPINCode.Trim = "1D" And data.RLicense.Trim <> "" Then
            ' The top line of box 24J is filled left to right. The supervisor license (qualifier
            ' 9F), the CLIA ID and the prior authorization each start where the last one ended,
            ' because x moves 100 units after each. For example, with a supervisor license and a
            ' CLIA lab, the authorization starts at 697.
            MyParent.DrawField(nFontXOffsetGrow, 661, nFontXOffsetGrow + 300, 683, ContentAlignment.MiddleLeft, " 9F " & data.RLicense, Main.FN.FnArial8)
            nFontXOffsetGrow += 100
        End If

        'LAB PROC IN BOX24J for rendering Provider
        If data.CliaId.Trim <> "" Then '8.0.6.6
            ' The CLIA ID prints only when it is non-blank and the claim is flagged as a lab
            ' procedure.
            If data.IsLabProc Then
                MyParent.DrawField(nFontXOffsetGrow, 661, nFontXOffsetGrow + 300, 683, ContentAlignment.MiddleLeft, "CLIA: " & data.CliaId, Main.FN.FnArial8)
                nFontXOffsetGrow += 100
            End If
        End If

        If data.cAutor.Trim <> "" Then
            ' The "PA: " label is added only when the CLIA text was printed in front of it;
            ' otherwise the authorization prints bare.
            If data.CliaId.Trim <> "" AndAlso data.IsLabProc Then
                MyParent.DrawField(nFontXOffsetGrow, 661, nFontXOffsetGrow + 300, 683, ContentAlignment.MiddleLeft, "PA: " & data.cAutor, Main.FN.FnArial8)
            Else
                MyParent.DrawField(nFontXOffsetGrow, 661, nFontXOffsetGrow + 300, 683, ContentAlignment.MiddleLeft, data.cAutor, Main.FN.FnArial8)
            End If
        End If


        'DRAW SERVICES INCLUDING LAST SEEN DATE
        If data.oServices IsNot Nothing Then
            'on sec med page the first line allows more room, otherwiseseems rather tight
            nY = 13
            ' Row layout: each service line has a 13-unit-high main row at nUnitHOffsetShrink. Its
            ' shaded supplemental row sits 17 units higher, used for anesthesia times, last-seen
            ' text and 24J qualifiers. The first line starts at 735.
            nProcVOffsetGrow = 17
            nUnitHOffsetShrink = 735

            ' One pass per service line. Nothing here caps the count, so the caller must limit how
            ' many lines a page receives.
            For i = 0 To data.oServices.Length - 1 'Synth of Document H4J
                oServiceLine = data.oServices(i)
                Select Case i
                    Case 0   '
                        ' The next line starts at the spacing plus 2. Starting rows are 735, 770
                        ' (+35), 802 (+32), 836, 870 and 904 (+34 each).
                        nLineSpacing = 33
                    Case 1   '
                        nLineSpacing = 30
                    Case Else
                        nLineSpacing = 32
                End Select

                'Lab code box with KB and KJ instead of printing NOT KB and NOT KJ
                If data.nAnesMin > 0 And oServiceLine.IsAnesthesia Then
                    ' Anesthesia lines show begin time, end time and total minutes in the shaded
                    ' row, using the claim-level times. This is done only when nAnesMin is above
                    ' zero. Such a line never gets the last-seen text.
                    MyParent.DrawField(12, nUnitHOffsetShrink - nProcVOffsetGrow, 700, nUnitHOffsetShrink + nY - nProcVOffsetGrow, _
                                                      ContentAlignment.MiddleLeft, "7 Begin " & data.cAnesFromShort & " End " & data.cAnesToShort & " Time " _
                                                      & data.nAnesMin.ToString("##0") & " minutes", Main.FN.FnCourier10)
                Else
                    If data.cLastSeen.Length > 0 Then
                        ' The last-seen note prints on the first line, and on later lines only
                        ' when their from-date differs from the previous line's. Runs of same-day
                        ' services show it once.
                        If i = 0 Then
                            MyParent.DrawField(12, nUnitHOffsetShrink - nProcVOffsetGrow, 700, nUnitHOffsetShrink + nY - nProcVOffsetGrow, _
                                                           ContentAlignment.MiddleLeft, data.cLastSeen & " LAST SEEN BY REFERRING MD " & data.RLicense, Main.FN.FnCourier10)
                        Else
                            If data.oServices(i).dServFrom <> data.oServices(i - 1).dServFrom Then
                                MyParent.DrawField(12, nUnitHOffsetShrink - nProcVOffsetGrow, 700, nUnitHOffsetShrink + nY - nProcVOffsetGrow, _
                                                               ContentAlignment.MiddleLeft, data.cLastSeen & " LAST SEEN BY REFERRING MD " & data.RLicense, Main.FN.FnCourier10)
                            End If
                        End If
                    End If
                End If

                'PRINT DATES
                '24A From Date
                If oServiceLine.dServFrom <> #1/1/1900# Then
                    ' Year.ToString.Substring(2) keeps the last two digits of a four-digit year,
                    ' so 2019 prints "19".
                    MyParent.DrawField(12, nUnitHOffsetShrink, 32, nUnitHOffsetShrink + nY, _
                                       ContentAlignment.MiddleRight, oServiceLine.dServFrom.Month.ToString("00"), Main.FN.FnCourier10)
                    MyParent.DrawField(40, nUnitHOffsetShrink, 64, nUnitHOffsetShrink + nY, _
                                       ContentAlignment.MiddleCenter, oServiceLine.dServFrom.Day.ToString("00"), Main.FN.FnCourier10)
                    MyParent.DrawField(73, nUnitHOffsetShrink, 94, nUnitHOffsetShrink + nY, _
                                       ContentAlignment.MiddleLeft, oServiceLine.dServFrom.Year.ToString.Substring(2), Main.FN.FnCourier10)
                End If

                'PRINT DATES
                '24A To Date
                If oServiceLine.dServTo <> #1/1/1900# Then
                    ' The to-date is independent of the from-date, and is blank when it equals
                    ' #1/1/1900#.
                    MyParent.DrawField(102, nUnitHOffsetShrink, 122, nUnitHOffsetShrink + nY, _
                                       ContentAlignment.MiddleRight, oServiceLine.dServTo.Month.ToString("00"), Main.FN.FnCourier10)
                    MyParent.DrawField(129, nUnitHOffsetShrink, 154, nUnitHOffsetShrink + nY, _
                                       ContentAlignment.MiddleCenter, oServiceLine.dServTo.Day.ToString("00"), Main.FN.FnCourier10)
                    MyParent.DrawField(163, nUnitHOffsetShrink, 182, nUnitHOffsetShrink + nY, _
                                       ContentAlignment.MiddleLeft, oServiceLine.dServTo.Year.ToString.Substring(2), Main.FN.FnCourier10)
                End If

                'DRAW NDC
                If oServiceLine.IsNDC Then
                    Dim ndc As String
                    ' The NDC text is number, a space, then units. With a measurement code it gets
                    ' an "N4" prefix and the measurement appended with no space: number "X", units
                    ' "2", measure "UN" gives "N4X 2UN".
                    If oServiceLine.NdcMeasurements.Trim.Length = 0 Then
                        ndc = oServiceLine.NdcNumber.Trim & Space(1) & oServiceLine.NdcUnits.Trim
                    Else
                        ndc = "N4" & oServiceLine.NdcNumber.Trim & Space(1) & oServiceLine.NdcUnits.Trim & oServiceLine.NdcMeasurements.Trim
                    End If
                    ' The NDC goes 20 units above the line's top edge, in the shaded row.
                    MyParent.DrawStr(nUnitHOffsetShrink - 20, 12, ndc)
                End If

                '24B Place of service
                MyParent.DrawField(180, nUnitHOffsetShrink, 226, nUnitHOffsetShrink + nY, _
                                    ContentAlignment.MiddleCenter, oServiceLine.cServPl, Main.FN.FnCourier10)

                '24C EMG
                MyParent.DrawField(210, nUnitHOffsetShrink, 254, nUnitHOffsetShrink + nY, _
                                   ContentAlignment.MiddleCenter, oServiceLine.cEMG, Main.FN.FnCourier10)

                '24D PROCEDURES, SERVICES OR SUPPLIES

                '24D
                If oServiceLine.IsPrn1500 And Not oServiceLine.IsNDC Then
                    ' The procedure name prints only for IsPrn1500 lines without an NDC, so it
                    ' never collides with the NDC text.
                    cProcName = ""
                    ' Names longer than 26 characters are cut to their first 26, then trimmed
                    ' again so a trailing space is not printed.
                    If oServiceLine.cProcName.Trim.Length > 26 Then
                        cProcName = oServiceLine.cProcName.Trim.Substring(0, 26).Trim
                        Dim sSecLine As String = oServiceLine.cProcName.Trim.Substring(26).Trim
                    ElseIf cProcName.Length > 59 Then
                        cProcName = oServiceLine.cProcName.Trim.Substring(0, 59)
                    Else
                        cProcName = oServiceLine.cProcName.Trim
                    End If


                    ' The name box is placed around the top edge of the service row, above the
                    ' procedure code cell.
                    MyParent.DrawField(15, nUnitHOffsetShrink - 5, 495, nUnitHOffsetShrink + nY - 30, _
                                       ContentAlignment.MiddleLeft, cProcName, Main.FN.FnCourier9)

                    ' Main.Right keeps the rightmost five characters of the procedure code, so a
                    ' longer stored code loses its leading characters.
                    MyParent.DrawField(263, nUnitHOffsetShrink, 323, nUnitHOffsetShrink + nY, _
                                        ContentAlignment.MiddleLeft, Main.Right(oServiceLine.cProcCode, 5), Main.FN.FnCourier10)
                Else
                    ' Other lines print only the procedure code, again cut to five characters.
                    MyParent.DrawField(263, nUnitHOffsetShrink, 323, nUnitHOffsetShrink + nY, _
                                        ContentAlignment.MiddleLeft, Main.Right(oServiceLine.cProcCode, 5), Main.FN.FnCourier10)

                End If

                '24D MODIFIERS
                MyParent.DrawField(322, nUnitHOffsetShrink, 390, nUnitHOffsetShrink + nY, _
                                    ContentAlignment.MiddleLeft, oServiceLine.cModifier1, Main.FN.FnCourier10)
                ' The four modifier cells start at x 322, 356, 386 and 417. Each one ends well
                ' past the next start, so a long modifier can run into its neighbour.
                MyParent.DrawField(356, nUnitHOffsetShrink, 490, nUnitHOffsetShrink + nY, _
                                    ContentAlignment.MiddleLeft, oServiceLine.cModifier2, Main.FN.FnCourier10)
                MyParent.DrawField(386, nUnitHOffsetShrink, 490, nUnitHOffsetShrink + nY, _
                                    ContentAlignment.MiddleLeft, oServiceLine.cModifier3, Main.FN.FnCourier10)
                MyParent.DrawField(417, nUnitHOffsetShrink, 490, nUnitHOffsetShrink + nY, _
                                    ContentAlignment.MiddleLeft, oServiceLine.cModifier4, Main.FN.FnCourier10)

                '24E DiagPointers
                If data.IsPrintOnly1stPointer Then

                    ' With IsPrintOnly1stPointer, only the first diagnosis pointer prints, in the
                    ' normal font. Otherwise all pointers print with spaces removed, in a 6-point
                    ' font so they fit the cell.
                    MyParent.DrawField(446, nUnitHOffsetShrink, 590, nUnitHOffsetShrink + nY, _
                         ContentAlignment.MiddleLeft, oServiceLine.DiagPointer1st.Replace(" ", ""), Main.FN.FnCourier10)

                Else

                    MyParent.DrawField(446, nUnitHOffsetShrink, 590, nUnitHOffsetShrink + nY, _
                         ContentAlignment.MiddleLeft, oServiceLine.DiagPointers.Replace(" ", ""), Main.FN.FnMsSansSerif6)

                End If


                '24F CHARGES DOLLARS  CENTS
                MyParent.DrawField(501, nUnitHOffsetShrink, 560, nUnitHOffsetShrink + nY, _
                                    ContentAlignment.MiddleRight, Int(oServiceLine.nCharges).ToString("###,##0"), Main.FN.FnCourier10)
                ' Dollars and cents go in separate cells. Int drops the fraction, so 1234.56
                ' prints "1,234" here, and GetCents supplies the cents.
                MyParent.DrawField(565, nUnitHOffsetShrink, 580, nUnitHOffsetShrink + nY, _
                                   ContentAlignment.MiddleLeft, Main.GetCents(oServiceLine.nCharges), Main.FN.FnCourier10)

                '24G DAYS OR UNITS
                MyParent.DrawField(582, nUnitHOffsetShrink, 622, nUnitHOffsetShrink + nY, _
                                   ContentAlignment.MiddleCenter, Main.GetMoneyString(oServiceLine.nDaysOrMinutes, False, True), Main.FN.FnCourier10)

                '24H EMPG
                MyParent.DrawField(627, nUnitHOffsetShrink, 700, nUnitHOffsetShrink + nY, _
                                   ContentAlignment.MiddleLeft, oServiceLine.EPDSTFamilyPlan, Main.FN.FnCourier10)

                '24J PHYSICIAN ID OR PROVIDER ID
                If data.cProvTaxID.Trim.Length > 0 AndAlso data.IsPrintTaxonomyIn24J Then 'WHEN ACTIVATED ON PHYS SCREEN
                    '#24J ID
                    MyParent.DrawField(652, nUnitHOffsetShrink - nProcVOffsetGrow, 900, nUnitHOffsetShrink + nY - nProcVOffsetGrow, _
                                       ContentAlignment.MiddleLeft, "ZZ", Main.FN.FnCourier10)

                    '24J TAXONOMY NUMBER
                    MyParent.DrawField(678, nUnitHOffsetShrink - nProcVOffsetGrow, 900, nUnitHOffsetShrink + nY - nProcVOffsetGrow, _
                                                          ContentAlignment.MiddleLeft, If(oServiceLine.LinePhysTaxonomy.Trim.Length > 0, oServiceLine.LinePhysTaxonomy, data.PhysTaxonomy), Main.FN.FnCourier10)

                Else
                    ' Used when the taxonomy form of 24J is off. (When it is on, "ZZ" and the
                    ' line's taxonomy, or the claim's taxonomy, go in the shaded row.) The line's
                    ' personal provider code wins over the claim's; when either is non-blank, the
                    ' InsurNPICode qualifier and the code print in the shaded row.
                    sTaxonomyCode = If(oServiceLine.LineProvInsurCode24JPersonal.Trim.Length > 0,
                        oServiceLine.LineProvInsurCode24JPersonal,
                        data.ProvInsurCode24JPersonal)
                    If sTaxonomyCode <> "" Then '#24J ID
                        MyParent.DrawField(652, nUnitHOffsetShrink - nProcVOffsetGrow, 900, nUnitHOffsetShrink + nY - nProcVOffsetGrow, _
                                            ContentAlignment.MiddleLeft, data.InsurNPICode, Main.FN.FnCourier10)


                        '#24J QUALIFIER
                        MyParent.DrawField(678, nUnitHOffsetShrink - nProcVOffsetGrow, 900, nUnitHOffsetShrink + nY - nProcVOffsetGrow, _
                                           ContentAlignment.MiddleLeft, sTaxonomyCode, Main.FN.FnCourier10)

                    End If
                End If



                'Do not print the servicing provider NPI
                If Not data.IsNot24J Then

                    'SUPERVISOR NPI
                    If oServiceLine.IsSuperVising Then
                        ' Unless IsNot24J, the unshaded half of 24J gets an NPI. Supervising lines
                        ' print the supervisor NPI; other lines print their own provider NPI.
                        MyParent.DrawField(678, nUnitHOffsetShrink, 900, nUnitHOffsetShrink + nY, _
                         ContentAlignment.MiddleLeft, data.SvNpi, Main.FN.FnCourier10)

                    Else
                        ' A line without its own provider NPI falls back to the claim's rendering
                        ' provider NPI.
                        OrigNPI = If(oServiceLine.LineProvNPI.Trim.Length > 0,
                            oServiceLine.LineProvNPI,
                            data.ProvNPI)

                        ' The NPI cell is left empty when both NPIs are blank.
                        If OrigNPI IsNot Nothing AndAlso OrigNPI.Trim.Length > 0 Then
                            MyParent.DrawField(678, nUnitHOffsetShrink, 900, nUnitHOffsetShrink + nY, _
                                ContentAlignment.MiddleLeft, OrigNPI, Main.FN.FnCourier10)
                        End If
                    End If

                End If
                'Synth of Document END H4J
                nUnitHOffsetShrink += (nLineSpacing + 2)
            Next
        End If

        '25 FEDERAL TAX I.D. NUMBER
        MyParent.DrawField(15, 932, 160, ContentAlignment.MiddleLeft, data.cProvTaxID)


        '26 PATIENT ACCOUNT
        Select Case data.nProvTaxType
            ' The tax-ID type tick is SSN or EIN. Any other value leaves both boxes empty.
            Case RptCMS1500Data.TaxType.SSN
                MyParent.DrawTickMark(172, 933)
            Case RptCMS1500Data.TaxType.EIN
                MyParent.DrawTickMark(192, 933)
        End Select

        '27 PATIENT AUTHORIZATION NUMBER
        If data.IsBox26 = True Then
            ' IsBox26 replaces the patient account number with the configured Box26Value.
            MyParent.DrawField(230, 932, 364, ContentAlignment.MiddleLeft, data.Box26Value)
        Else
            MyParent.DrawField(230, 932, 364, ContentAlignment.MiddleLeft, data.cPAN)
        End If


        'NOTES said NOTHING ON FORM NOT PRINTED - ACCOUNT CLAIMS - NON 28 - 30

        '28 REND PROV EMPLOYER
        If data.lAssignment = True Then
            ' When assignment is accepted, the mark is a printed "Y" if IsPrintYinBox27 is on, and
            ' a tick otherwise. When it is refused, the second box is ticked.
            If data.IsPrintYinBox27 Then
                MyParent.DrawField(381, 933, 955, ContentAlignment.MiddleLeft, "Y")
            Else
                MyParent.DrawTickMark(381, 933)
            End If
        Else
            MyParent.DrawTickMark(431, 933)
        End If

        '29 AMOUNT PAID
        'FONT MUST BE CHANGED WHEN NUMBERS ARE GREAT IN AMOUNT
        If Int(data.nTotalCharge).ToString.Length > 5 Or Int(data.nTotalChargeSubPage).ToString.Length > 5 Or _
            Int(data.nPaid).ToString.Length > 5 Or Int(data.nBalance).ToString.Length > 5 Or Int(data.nBalanceSubPage).ToString.Length > 5 Then
            ' If any amount's whole part runs past five characters, all totals switch to the
            ' smaller font. For example, 123456.78 becomes "123456" (6 characters). A minus sign
            ' counts too, so -12345 also switches.
            CurrentFont = Main.FN.FnCourier10
        End If

        ' Fewer than 7 service lines on the page prints the claim total. A full page prints the
        ' per-page subtotal instead.
        If data.Page1500.ServLinesCount < 7 Then
            MyParent.DrawField(511, 932, 579, ContentAlignment.MiddleRight, Int(data.nTotalCharge).ToString("###,##0"), CurrentFont)
            MyParent.DrawField(583, 932, 606, ContentAlignment.MiddleLeft, Main.GetCents(data.nTotalCharge), CurrentFont)
        Else 'Page Maxed on Line Services 
            MyParent.DrawField(511, 932, 579, ContentAlignment.MiddleRight, Int(data.nTotalChargeSubPage).ToString("###,##0"), CurrentFont)
            MyParent.DrawField(583, 932, 606, ContentAlignment.MiddleLeft, Main.GetCents(data.nTotalChargeSubPage), CurrentFont)
        End If

        If Not data.IsSecondaryMediCal Then 'MEDI-CAL does Not have a PAID or BALANCE

            ' IsSecondaryMediCal skips the paid amount entirely. Otherwise it prints only when
            ' IsPaid, and shows zero dollars and cents unless IsInsurPaym1500 allows the real
            ' amount.
            If data.IsPaid Then
                If data.IsInsurPaym1500 Then
                    MyParent.DrawField(623, 932, 681, ContentAlignment.MiddleRight, Int(data.nPaid).ToString("###,##0"), CurrentFont)
                    MyParent.DrawField(684, 932, 702, ContentAlignment.MiddleLeft, Main.GetCents(data.nPaid), CurrentFont)
                Else
                    MyParent.DrawField(623, 932, 681, ContentAlignment.MiddleRight, Int(0).ToString("###,##0"), CurrentFont)
                    MyParent.DrawField(684, 932, 702, ContentAlignment.MiddleLeft, Main.GetCents(0), CurrentFont)
                End If
            End If

        End If


        '31 SIGNATURE
        If Not data.IsBlank31 Then
            ' The current user's name prints as "Last, Middle First". A blank middle name leaves a
            ' space after the comma.
            If data.IsPrintUserNameInBox31 Then
                MyParent.DrawField(15, 989, 220, ContentAlignment.MiddleLeft, Main.CurrentUserLastName.Trim & ", " & _
                                   Main.CurrentUserMiddleName.Trim & " " & Main.CurrentUserFirstName.Trim, Main.FN.FnCourier10)
                ' The print date goes on the second signature row, right-aligned, so it shares the
                ' row with the provider code below without overlapping it.
                If data.dPrintDate <> #1/1/1900# Then
                    MyParent.DrawField(100, 1004, 220, ContentAlignment.MiddleRight, Main.GetDateAsString(data.dPrintDate), Main.FN.FnCourier10)
                End If
            Else

                If Not data.IsNOTPrintProviderinBox31 Then
                    ' The middle name gets ". " after it only when it is non-blank. For example,
                    ' "John A. Smith, MD", or "John Smith, MD" with no middle name.
                    MyParent.DrawField(15, 989, 220, ContentAlignment.MiddleLeft, data.ProvFirstname & " " & _
                                       IIf(data.ProvMiddlename.Trim.Length > 0, data.ProvMiddlename.Trim & ". ", "").ToString _
                                       & data.ProvLastname & ", " & data.ProvTitle, Main.FN.FnCourier10)
                End If

                ' A box 31 provider code, when present, goes on the second row at the left edge.
                If data.cProvCode31.Trim.Length <> 0 Then
                    MyParent.DrawField(15, 1004, 220, ContentAlignment.MiddleLeft, data.cProvCode31, Main.FN.FnCourier10)
                End If

                If data.dPrintDate <> #1/1/1900# Then
                    MyParent.DrawField(100, 1004, 220, ContentAlignment.MiddleRight, Main.GetDateAsString(data.dPrintDate), Main.FN.FnCourier10)
                End If
            End If
        End If

        '32 PATIENT'S NAME AND ADDRESS
        If data.IsPrintPatientInBox32 Then
            ' IsPrintPatientInBox32 puts the patient's name and address in the service facility
            ' box instead of the facility's.
            MyParent.DrawField(228, 966, 490, ContentAlignment.MiddleLeft, data.PatLastName & ", " & data.PatFirstName & " " & data.PatMiddleName, Main.FN.FnCourier10)
            MyParent.DrawField(228, 981, 490, ContentAlignment.MiddleLeft, data.PatAddress, Main.FN.FnCourier10)
            MyParent.DrawField(228, 996, 490, ContentAlignment.MiddleLeft, data.PatCity & ", " & data.PatState & " " & data.PatZipCode, Main.FN.FnCourier10)
        Else
            MyParent.DrawField(228, 966, 490, ContentAlignment.MiddleLeft, data.Facility, Main.FN.FnCourier10)
            MyParent.DrawField(228, 981, 490, ContentAlignment.MiddleLeft, data.FacAddress, Main.FN.FnCourier10)
            ' The IsSecondaryMediCal form has no comma between city and state, as in "CITY ST
            ' 12345"; the normal form prints "CITY, ST 12345".
            If data.IsSecondaryMediCal Then
                MyParent.DrawField(228, 996, 490, ContentAlignment.MiddleLeft, data.FacCity & " " & data.FacState & " " & data.FacZipCode, Main.FN.FnCourier10)
            Else
                MyParent.DrawField(228, 996, 490, ContentAlignment.MiddleLeft, data.FacCity & ", " & data.FacState & " " & data.FacZipCode, Main.FN.FnCourier10)
            End If
        End If

        '32A NPI NUMBER OF FACILITY
        nY = 1018
        ' The facility NPI always prints, blank or not.
        MyParent.DrawField(236, nY, 490, ContentAlignment.MiddleLeft, data.FacNPI)

        '32B PIN OR GRP ID # OF FAC   NOT HOSPITALS
        If data.IsPrintTaxonomyIn32B Then
            ' With IsPrintTaxonomyIn32B, box 32b shows "ZZ", two spaces and the taxonomy found by
            ' GetBox32Taxonomy. When no taxonomy is found, it stays empty.
            Dim sBox32bTaxonomy As String = GetBox32Taxonomy(data)
            ' The log gets exactly the text drawn, or an empty string when nothing will print.
            LogBox32bDebug(data, IIf(sBox32bTaxonomy.Length > 0, "ZZ  " & sBox32bTaxonomy, "").ToString)
            If sBox32bTaxonomy.Length > 0 Then
                MyParent.DrawField(356, nY, 490, ContentAlignment.MiddleLeft, "ZZ  " & sBox32bTaxonomy, Main.FN.FnCourier9)
            End If
        Else
            ' Otherwise, nInsTypePB33 picks which facility ID goes in box 32b. The log records
            ' this branch by a fixed label instead of a value.
            LogBox32bDebug(data, "Existing PB33 logic")
            Select Case data.nInsTypePB33 'This was not keyed when HL7 imported fac NPI
                ' Each ID type has its own qualifier: LU for the location number, 0B for the state
                ' license, G2 for the commercial ID. Each prints only when non-blank, and any
                ' other type prints nothing.
                Case Main.DM.InsTypePB33.IdLocationNumber_LU 'original program setting was to pull the office location number for the physicians provider Code
                    If data.FacLocationNo.Trim <> "" Then MyParent.DrawField(356, nY, 490, ContentAlignment.MiddleLeft, "LU " & data.FacLocationNo, Main.FN.FnCourier9)
                Case Main.DM.InsTypePB33.IdStateLicense
                    If data.FacStateLicenseNo.Trim <> "" Then MyParent.DrawField(356, nY, 490, ContentAlignment.MiddleLeft, "0B " & data.FacStateLicenseNo, Main.FN.FnCourier9)
                Case Main.DM.InsTypePB33.IdCommercial
                    If data.FacCommercialId.Trim <> "" Then MyParent.DrawField(356, nY, 490, ContentAlignment.MiddleLeft, "G2 " & data.FacCommercialId, Main.FN.FnCourier9)
            End Select
        End If
        '33 PHYSICIAN’S, SUPPLIER’S BILLING NAME, ADDRESS, ZIP CODE AND PHONE #
        MyParent.DrawField(662, 949, 950, ContentAlignment.MiddleLeft, Main.RemovePhoneExtAlways(data.ProvPhone.Replace(") ", "  ")).Replace("(", ""), Main.FN.FnCourier10)

        ' An individual provider prints first, middle, last and title. An organisation prints
        ' ProvName33, and the same personal name only when ProvName33 is blank.
        If data.IsPerson Then
            MyParent.DrawField(500, 966, 790, ContentAlignment.MiddleLeft, data.ProvFirstname.Trim & " " & data.ProvMiddlename.Trim & " " & _
                               data.ProvLastname.Trim & " " & data.ProvTitle.Trim, Main.FN.FnCourier10)
        Else
            If data.ProvName33.Trim = "" Then '8.0.12.8 sub speciality
                MyParent.DrawField(500, 966, 790, ContentAlignment.MiddleLeft, data.ProvFirstname.Trim & " " & data.ProvMiddlename.Trim & " " & _
                               data.ProvLastname.Trim & " " & data.ProvTitle.Trim, Main.FN.FnCourier10)
            Else
                MyParent.DrawField(500, 966, 790, ContentAlignment.MiddleLeft, data.ProvName33.Trim, Main.FN.FnCourier10)
            End If
        End If


        ' 10.0.18.1 keep checking for address Transactoin Code Issues
        MyParent.DrawField(500, 981, 950, ContentAlignment.MiddleLeft, data.ProvAddress.Trim, Main.FN.FnCourier10)



        'MEDI-CAL CITY STATE ZIP
        If data.IsSecondaryMediCal Then
            ' The billing city, state and zip follow the same comma rule as box 32. The normal
            ' form has no space after the comma: "CITY,ST 12345".
            sCombinedCityState = data.ProvCity.Trim & " " & data.ProvState.Trim & " " & data.ProvZipCode.Trim
        Else
            sCombinedCityState = data.ProvCity.Trim & "," & data.ProvState.Trim & " " & data.ProvZipCode.Trim
        End If
        MyParent.DrawField(500, 996, 950, ContentAlignment.MiddleLeft, sCombinedCityState, Main.FN.FnCourier10)

        '33A NPI NUMBER OF BILLING PROVIDER  FOR X12 THIS WOULD BE THE 85 LOOP NPI NUMBER

        If data.ProvInsurCode33ANPI.Trim <> "" Then
            ' A payer-specific 33a NPI overrides the provider's billing NPI.
            MyParent.DrawField(509, 1018, 950, ContentAlignment.MiddleLeft, data.ProvInsurCode33ANPI)
        Else
            MyParent.DrawField(509, 1018, 950, ContentAlignment.MiddleLeft, data.BillNPI)
        End If

        '33B OTHER ID NUMBER  https://www.novitasbeta.com/education/provider-identifiers/
        ' License#   Taxonomy NUM


        If data.ProvInsurCode33B.Trim <> "" Then
            ' A payer-specific 33b code prints with its own qualifier, and then the taxonomy is
            ' not used.
            MyParent.DrawField(625, 1018, 950, ContentAlignment.MiddleLeft, data.ProvInsurCode33BQualifier.Trim & "  " & data.ProvInsurCode33B.Trim)
        Else

            ' With IsPrintTaxonomyIn33B, "ZZ" is followed by the billing taxonomy, or the
            ' physician taxonomy when that is blank. When both are blank, only "ZZ" prints.
            If data.IsPrintTaxonomyIn33B Then
                If data.PhysBillTaxonomy.Trim.Length > 0 Then
                    MyParent.DrawField(625, 1018, 950, ContentAlignment.MiddleLeft, "ZZ  " & data.PhysBillTaxonomy.Trim)
                Else
                    MyParent.DrawField(625, 1018, 950, ContentAlignment.MiddleLeft, "ZZ  " & data.PhysTaxonomy.Trim)
                End If
            End If
        End If

        'X-12  FOR THIS WOULD BE THE 85 LOOP NPI NUMBER (NSF ACTIVE) else practice NPI
    End Sub

End Class
