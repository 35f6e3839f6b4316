' Builds the paged adjustments report by drawing boxes, lines and text through RepSys at fixed
' coordinates, then previewing it. RunReport picks one of two modes. For a single insurance it
' loads RptAdjustmentsData once and draws one table under a page header. For all insurances it
' walks the INSUR table in CODE order, reloads the data for each insurance, and stacks one titled
' table per insurance under a single page header. CurY is the shared vertical cursor: each Print_
' routine draws at CurY, advances it, and starts a new page with headers once CurY passes 950.
' Data tables are read by position: 0 holds the SUBTITLE row, 1 the detail rows and 2 the totals
' row.
Imports Telerik.Reporting
Imports Telerik.Reporting.Processing
Imports Telerik.ReportViewer.WinForms
Imports Telerik.Reporting.Drawing
Public Class RptAdjustments
    Implements IDisposable

    Private Params As RptParams

    Private RepSys As RepSys

    ''' <summary>
    ''' Running page count, incremented just before each RepSys.AddPage so the page header shows the
    ''' right number.
    ''' </summary>
    Private CurPage As Integer = 0
    ''' <summary>
    ''' Vertical drawing cursor in report units, set to 130 by Print_PageHeader and advanced by each
    ''' block drawn.
    ''' </summary>
    Private CurY As Integer
    ''' <summary>
    ''' Stays True until a page header has been drawn; in all-insurances mode ShowReport reads it to
    ''' tell whether any insurance returned data.
    ''' </summary>
    Dim IsFirstPageHeader As Boolean = True
    ''' <summary>
    ''' Ln* are the x positions of the table's vertical rules, and Dn* are the matching text starts,
    ''' 5 units right of each rule.
    ''' </summary>
    Dim LnX1 As Integer
    Dim LnX2 As Integer
    Dim LnX3 As Integer
    Dim LnX4 As Integer
    Dim LnX5 As Integer
    Dim LnX6 As Integer
    Dim LnX7 As Integer
    Dim LnX8 As Integer

    Dim DnX1 As Integer
    Dim DnX2 As Integer
    Dim DnX3 As Integer
    Dim DnX4 As Integer
    Dim DnX5 As Integer
    Dim DnX6 As Integer
    Dim DnX7 As Integer

    Private oData As RptAdjustmentsData

    Public Sub New(ByVal oParams As RptParams)
        Params = oParams
    End Sub 'New

    Public Sub RunReport()

        ' The column rules fall at 50, 105, 160, 245, 445, 535, 735 and 800, giving widths of 55
        ' (DOS), 55 (File Date), 85 (PAN), 200 (Patient), 90 (Charge), 200 (Type) and 65 (Amount).
        LnX1 = 50
        LnX2 = LnX1 + 55
        LnX3 = LnX2 + 55
        LnX4 = LnX3 + 85
        LnX5 = LnX4 + 200
        LnX6 = LnX5 + 90
        LnX7 = LnX6 + 200
        LnX8 = 800

        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5
        DnX6 = LnX6 + 5
        DnX7 = LnX7 + 5

        If Params.isAllInsurances = True Then

            LnX1 = 50
            LnX2 = LnX1 + 55
            LnX3 = LnX2 + 55
            LnX4 = LnX3 + 85
            LnX5 = LnX4 + 200
            LnX6 = LnX5 + 90
            LnX7 = LnX6 + 200
            LnX8 = 800

            DnX1 = LnX1 + 5
            DnX2 = LnX2 + 5
            DnX3 = LnX3 + 5
            DnX4 = LnX4 + 5
            DnX5 = LnX5 + 5
            DnX6 = LnX6 + 5
            DnX7 = LnX7 + 5

            ' RepSys must exist before any page or drawing call. One page is added up front, so a
            ' run where no insurance has data still leaves a blank page that ShowReport has to
            ' catch.
            Print_Init()

            CurPage += 1
            RepSys.AddPage()

            Dim mDV As DataView = Main.DM.GetData("select ID,NAME,CODE from INSUR order by CODE")

            If Not mDV Is Nothing AndAlso mDV.Count > 0 Then

                For i As Integer = 0 To mDV.Count - 1

                    ' Each insurance row overwrites IdInsurance and InsuranceName on the shared
                    ' Params before loading, so Params ends up holding the last insurance of the
                    ' loop.
                    Params.IdInsurance = mDV(i).Item("ID")
                    Params.InsuranceName = CStr(mDV(i).Item("NAME")).Trim + " (" + CStr(mDV(i).Item("CODE")).Trim + ")"

                    oData = New RptAdjustmentsData()

                    ' Insurances whose LoadData fails are skipped without a message. The page
                    ' header is drawn only for the first insurance that loads, using that
                    ' insurance's subtitle row.
                    If oData.LoadData(Params) Then

                        If IsFirstPageHeader Then
                            Print_PageHeader(CurPage, oData.Tables(0).Rows(0))
                        End If
                        IsFirstPageHeader = False

                        ' Each insurance section starts 10 units below the previous block with its
                        ' SUBTITLE3 line, which the page header leaves out in this mode; the table
                        ' starts 20 units lower.
                        CurY += 10
                        RepSys.AddText(LnX1, 700, CurY, oData.Tables(0).Rows(0)("SUBTITLE3"), "L", "4")
                        CurY += 20

                        If CreateReportImageOneInsur() = False Then
                            Exit Sub
                        End If

                    End If

                Next

            End If

        Else

            ' In single-insurance mode, nothing is drawn and no report is shown when LoadData
            ' fails. The wait indicator is removed here because ShowReport is not reached.
            oData = New RptAdjustmentsData()

            If oData.LoadData(Params) = False Then
                MsgBox("There is no data to print.", MsgBoxStyle.OkOnly, Main.C_MED)
                Main.WaitDelete()
                Exit Sub
            End If

            Print_Init()

            If Not CreateReportImage() Then
                Exit Sub
            End If

        End If

        ShowReport()

    End Sub

    ''' <summary>
    ''' Draws the single-insurance report on a fresh page: page header, column header and one row
    ''' per detail record. The totals box is drawn 10 units below the last row, and only when there
    ''' are detail rows.
    ''' </summary>
    Private Function CreateReportImage() As Boolean

        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(CurPage, oData.Tables(0).Rows(0))

        Print_TableHeader()

        If oData.Tables(1).Rows.Count > 0 Then

            Dim i As Integer

            Dim Rw As DataRow

            For i = 0 To oData.Tables(1).Rows.Count - 1
                Rw = oData.Tables(1).Rows(i)
                Print_TableDetails(Rw)
            Next i

            CurY += 10
            Print_Totals(oData.Tables(2).Rows(0))

        End If

        Return True

    End Function 'CreateReportImage

    ''' <summary>
    ''' Draws the same table as CreateReportImage, but at the current CurY on the current page, with
    ''' no page header and no gap before the totals, so several insurances can follow one another.
    ''' </summary>
    Private Function CreateReportImageOneInsur() As Boolean

        Print_TableHeader()

        If oData.Tables(1).Rows.Count > 0 Then

            Dim i As Integer

            Dim Rw As DataRow

            For i = 0 To oData.Tables(1).Rows.Count - 1
                Rw = oData.Tables(1).Rows(i)
                Print_TableDetails(Rw)
            Next i

            Print_Totals(oData.Tables(2).Rows(0))

        End If

        Return True

    End Function 'CreateReportImageOneInsur

    ''' <summary>
    ''' Removes the wait indicator, then previews. In all-insurances mode, a still-True
    ''' IsFirstPageHeader means no insurance loaded data, so the blank page added up front is not
    ''' previewed.
    ''' </summary>
    Private Function ShowReport() As Boolean

        Main.WaitDelete()

        If RepSys.Pages.Count = 0 Then
            MsgBox("There is no data to print.", MsgBoxStyle.OkOnly, Main.C_MED)
        End If

        If Params.isAllInsurances = True And IsFirstPageHeader = True Then
            MsgBox("There is no data to print.", MsgBoxStyle.OkOnly, Main.C_MED)
            Return False
        End If

        RepSys.PreviewReport()

        Return True

    End Function 'ShowReport

    Private Sub Print_Init()

        RepSys = New RepSys("Adjustments")

    End Sub

    ''' <summary>
    ''' Draws a totals box 150 wide and 60 tall at x 50..200: a full-width Totals row, then Charge
    ''' and Amount rows split by a rule at x 120, with values right-aligned between 130 and 195.
    ''' CurY advances 70, leaving a 10-unit gap. If CurY is past 950, the box moves to a new page
    ''' and the page and column headers are redrawn.
    ''' </summary>
    Private Sub Print_Totals(ByVal rw As DataRow)

        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage, oData.Tables(0).Rows(0))
            Print_TableHeader()
        End If

        RepSys.AddRectangle(50, 200, CurY, CurY + 60, "1")
        RepSys.AddLine(50, 200, CurY + 20, CurY + 20, "1")
        RepSys.AddLine(50, 200, CurY + 40, CurY + 40, "1")
        RepSys.AddLine(120, 120, CurY + 20, CurY + 60, "1")

        RepSys.AddText(55, 790, CurY + 2, "Totals:", "L", "4")
        RepSys.AddText(55, 790, CurY + 22, "Charge:", "L", "4")
        RepSys.AddText(55, 790, CurY + 42, "Amount:", "L", "4")

        RepSys.AddText(130, 195, CurY + 22, rw("CHARGE"), "R", "4")
        RepSys.AddText(130, 195, CurY + 42, rw("AMOUNT"), "R", "4")

        CurY += 70

    End Sub 'Print_Totals

    ''' <summary>
    ''' Draws the framed header at fixed y positions 25..120 whatever CurY is, then sets CurY to
    ''' 130, 10 units below the frame, for whatever follows.
    ''' </summary>
    Private Sub Print_PageHeader(ByVal nPage As Integer, ByVal rw As DataRow)

        RepSys.AddRectangle(50, 800, 25, 120, "1")

        RepSys.AddText(650, 790, 30, "Page: " + nPage.ToString, "R", "2")
        RepSys.AddText(60, 200, 95, Main.PrintDate, "L", "3")

        RepSys.AddText(200, 700, 30, "Adjustments", "C", "1")
        RepSys.AddText(200, 700, 55, rw("SUBTITLE1"), "C", "2")
        RepSys.AddText(200, 700, 75, rw("SUBTITLE2"), "C", "2")

        ' In all-insurances mode, RunReport prints SUBTITLE3 once per section instead.
        If Params.isAllInsurances = False Then
            RepSys.AddText(200, 700, 95, rw("SUBTITLE3"), "C", "2")
        End If

        CurY = 130

    End Sub 'Print_PageHeader

    ''' <summary>
    ''' Draws the column header band, 30 units tall. On overflow it starts a new page with only the
    ''' page header, because it draws the column header itself.
    ''' </summary>
    Private Sub Print_TableHeader()

        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage, oData.Tables(0).Rows(0))
        End If

        Dim HEI As Integer = 30

        RepSys.AddRectangle(LnX1, LnX8, CurY, CurY + HEI, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + HEI, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + HEI, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + HEI, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + HEI, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + HEI, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + HEI, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + HEI, "1")

        RepSys.AddText(DnX1, DnX1 + 200, CurY + 5, "DOS", "L", "4")
        RepSys.AddText(DnX2, DnX2 + 200, CurY + 5, "File Date", "L", "4")
        RepSys.AddText(DnX3, LnX4, CurY + 5, "PAN", "L", "4")
        RepSys.AddText((LnX4 + 5), (LnX5 - 5), CurY + 5, "Patient", "L", "4")
        RepSys.AddText(DnX5, LnX6 - 5, CurY + 5, "Charge", "R", "4")
        RepSys.AddText(LnX6 + 5, LnX7 - 5, CurY + 5, "Type of Adjustment", "L", "4")
        RepSys.AddText(LnX7 + 5, LnX8 - 5, CurY + 5, "Amount", "R", "4")

        CurY += HEI

    End Sub 'Print_TableHeader

    ''' <summary>
    ''' Draws one detail row, 20 units tall. For example, in single mode the rows begin at CurY 160
    ''' after the header band, so rows start at 160, 180, up to 940, which is 40 rows. CurY then
    ''' reaches 960, which passes 950, so the 41st row goes to a new page under fresh headers.
    ''' </summary>
    Private Sub Print_TableDetails(ByVal rw As DataRow)

        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage, oData.Tables(0).Rows(0))
            Print_TableHeader()
        End If

        Dim HEI As Integer = 20

        RepSys.AddRectangle(LnX1, LnX8, CurY, CurY + HEI, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + HEI, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + HEI, "1")
        RepSys.AddLine(LnX4, LnX4, CurY, CurY + HEI, "1")
        RepSys.AddLine(LnX5, LnX5, CurY, CurY + HEI, "1")
        RepSys.AddLine(LnX6, LnX6, CurY, CurY + HEI, "1")
        RepSys.AddLine(LnX7, LnX7, CurY, CurY + HEI, "1")
        RepSys.AddLine(LnX8, LnX8, CurY, CurY + HEI, "1")

        ' DOS and DATE go through Main.GetDateAsString; the other fields are drawn as stored, with
        ' Charge and Amount right-aligned under their headers.
        RepSys.AddText(DnX1, LnX2 - 5, CurY + 1, Main.GetDateAsString(rw("DOS")), "L", "5")
        RepSys.AddText(DnX2, LnX3 - 5, CurY + 1, Main.GetDateAsString(rw("DATE")), "L", "5")
        RepSys.AddText(DnX3, LnX4 - 5, CurY + 1, rw("PAN"), "L", "5")
        RepSys.AddText(DnX4, LnX5 - 5, CurY + 1, rw("PATIENT"), "L", "5")
        RepSys.AddText(DnX5, LnX6 - 5, CurY + 1, rw("CHARGE"), "R", "5")
        RepSys.AddText(DnX6, LnX7 - 5, CurY + 1, rw("TYPE"), "L", "5")
        ' Amount text ends at 795, 5 units inside the right rule at LnX8 = 800.
        RepSys.AddText(DnX7, 795, CurY + 1, rw("AMOUNT"), "R", "5")

        CurY += HEI

    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Clears the three data tables before disposing oData; does nothing when no data was loaded.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso oData IsNot Nothing Then
            oData.Tables(2).Clear()
            oData.Tables(1).Clear()
            oData.Tables(0).Clear()
            oData.Dispose()
            oData = Nothing
        End If
    End Sub


    Public Class RptParams
        Implements IDisposable

        Public RepType As String = "ADJUSTMENTS"

        Public IdProvider As Integer
        Public IdInsurance As Integer
        Public ReportFrom As DateTime
        Public ReportTo As DateTime
        Public isAllInsurances As Boolean = False

        Public InsuranceName As String

        ''' <summary>
        ''' Defaults are the invalid-ID marker for provider and insurance, and today for both ends
        ''' of the date range.
        ''' </summary>
        Public Sub New()
            IdProvider = Main.C_ID_INVALID
            IdInsurance = Main.C_ID_INVALID
            ReportFrom = Date.Today
            ReportTo = Date.Today
            InsuranceName = ""
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        End Sub

    End Class 'RptParams
End Class
