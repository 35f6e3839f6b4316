' Builds and previews a transaction summary report. RunReport shows the options dialog, lays out
' the pages with RepSys, then previews them, stopping if either earlier step returns False. Params
' is shared with the dialog, so the choice made there decides which branch CreateReportImage
' takes. CreateReportImage must run before any print helper because it sets the column positions
' and creates RepSys through Print_Init. The helpers move CurY down the page: Print_PageHeader
' resets it to 110, and Print_TableDetails starts a new page once it passes 950.
Imports System.Drawing.Printing
Imports Telerik.Reporting

Public Class RptTransactionSummary : Implements IDisposable

#Region " Class vars "
  Private RepSys As RepSys
  Private CurPage As Integer = 0
  ''' <summary>
  ''' Current vertical drawing position on the page, advanced by each header and row.
  ''' </summary>
  Private CurY As Integer
  ''' <summary>
  ''' LnX values are the column boundary x positions; DnX values are the same boundaries moved 5 to
  ''' the right as text starts.
  ''' </summary>
  Private LnX1, LnX2, LnX3, LnX4, LnX5, LnX6, LnX7, LnX8, LnX9, LnX10, LnX11, LnX12, LnX13 As Integer
  Private DnX1, DnX2, DnX3, DnX4, DnX5, DnX6, DnX7, DnX8, DnX9, DnX10, DnX11, DnX12 As Integer
  Private Params As RptParams
#End Region

#Region " - Constructor - "

  Public Sub New(ByVal params As RptParams)
    MyBase.New()
    Me.Params = params
  End Sub

#End Region

#Region " - General methods - "

  Public Sub RunReport()

    If Not GetData() Then Exit Sub

    If Not CreateReportImage() Then Exit Sub

    ShowReport()

  End Sub

  ''' <summary>
  ''' Returns True only when the dialog closes with OK; both paths dispose the form first.
  ''' </summary>
  Private Function GetData() As Boolean

    Dim Frm As FrRptTransactionSummary, Result As Boolean

    Main.WaitDelete()

    Frm = New FrRptTransactionSummary
    ' Hands over this same RptParams instance, so the dialog's LoadParams writes straight into
    ' this report's Params.
    Frm.params = Params
    If Frm.ShowDialog() = DialogResult.OK Then
      Frm.Dispose()
      Frm = Nothing
      Result = True
    Else
      Frm.Dispose()
      Frm = Nothing
      Main.WaitDelete()

      Result = False
    End If

    Return Result

  End Function

  Private Function CreateReportImage() As Boolean

    Main.WaitShow()

    ' Widths are chained, giving boundaries at 50, 105, 165, 285, 340, 420, 490, 545, 585, 640,
    ' 690 and 740, with the right edge fixed at 800; changing one width shifts every column to its
    ' right.
    LnX1 = 50 : LnX2 = LnX1 + 55
    LnX3 = LnX2 + 60 : LnX4 = LnX3 + 120
    LnX5 = LnX4 + 55 : LnX6 = LnX5 + 80
    LnX7 = LnX6 + 70 : LnX8 = LnX7 + 55
    LnX9 = LnX8 + 40 : LnX10 = LnX9 + 55
    LnX11 = LnX10 + 50 : LnX12 = LnX11 + 50 : LnX13 = 800

    DnX1 = LnX1 + 5 : DnX2 = LnX2 + 5 : DnX3 = LnX3 + 5 : DnX4 = LnX4 + 5
    DnX5 = LnX5 + 5 : DnX6 = LnX6 + 5 : DnX7 = LnX7 + 5 : DnX8 = LnX8 + 5
    DnX9 = LnX9 + 5 : DnX10 = LnX10 + 5 : DnX11 = LnX11 + 5
    DnX12 = LnX12 + 5

    ' Creates RepSys, which the print helpers and ShowReport depend on.
    Print_Init()

    Select Case Params.ReportSelectBy

      Case Reports.ReportSelectBy.Insurances : PrintReportByInsurances()
      Case Reports.ReportSelectBy.Providers
      Case Reports.ReportSelectBy.Specialty

    End Select

    Return True

  End Function

  Private Function ShowReport() As Boolean
    ' Pairs with the WaitShow at the start of CreateReportImage.
    Main.WaitDelete()
    RepSys.PreviewReport()
    Return True
  End Function

#End Region

#Region " - Print by insurances - "

  Private Sub PrintReportByInsurances()

  End Sub

#End Region

#Region " - Print methods - "

  ''' <summary>
  ''' Draws a box from 50 to 800 across and 25 to 100 down, the page number right-aligned, the print
  ''' date and three centred titles, then sets CurY to 110 so the table starts below the box.
  ''' </summary>
  Private Sub Print_PageHeader(ByVal nPage As Integer, ByVal sTitle1 As String, ByVal sTitle2 As String)

    RepSys.AddRectangle(50, 800, 25, 100, "1")
    RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")

    RepSys.AddText(60, 200, 75, Main.PrintDate(), "L", "3")

    RepSys.AddText(200, 700, 30, "Transaction Summary Report", "C", "1")
    RepSys.AddText(200, 700, 55, sTitle1, "C", "2")
    RepSys.AddText(200, 700, 75, sTitle2, "C", "2")

    CurY = 110

  End Sub

  Private Sub Print_TableHeader()

    ' The 30 pixel height leaves room for two-line captions, whose second line is placed 11 below
    ' the first.
    Dim Hg As Integer = 30

    RepSys.AddRectangle(LnX1, LnX13, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX2, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX3, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX4, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX5, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX6, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX7, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX8, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX9, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX10, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX11, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX12, CurY, CurY + Hg, "1")

    RepSys.AddText(DnX1, DnX1 + 200, CurY + 5, "File Date", "L", "4")
    RepSys.AddText(DnX2, DnX2 + 200, CurY + 5, "PAN", "L", "4")
    RepSys.AddText(DnX3, LnX4, CurY + 5, "Patient", "L", "4")
    RepSys.AddText(LnX4 + 5, LnX5 - 5, CurY, "Date of", "L", "4")
    RepSys.AddText(LnX4 + 5, LnX5 - 5, CurY + 11, "Service", "L", "4")
    RepSys.AddText(DnX5, LnX6, CurY + 5, "Transaction", "L", "4")
    RepSys.AddText(DnX6, LnX7 - 5, CurY + 5, "Payer", "L", "4")
    RepSys.AddText(DnX7, LnX8 - 5, CurY, "Total", "L", "4")
    RepSys.AddText(DnX7, LnX8 - 5, CurY + 11, "Charge", "L", "4")
    RepSys.AddText(LnX8 + 5, LnX9 - 5, CurY + 5, "Units", "R", "4")
    RepSys.AddText(DnX9, LnX10 - 5, CurY + 5, "Paid", "R", "4")
    RepSys.AddText(DnX10, LnX11 - 5, CurY + 5, "Adj", "R", "4")
    RepSys.AddText(LnX11 + 5, LnX12 - 5, CurY + 5, "Refund", "R", "4")
    RepSys.AddText(LnX12 + 5, LnX13 - 5, CurY, "Balance", "R", "4")
    RepSys.AddText(LnX12 + 5, LnX13 - 5, CurY + 11, "Due", "R", "4")

    ' With the page header at 110, data rows start at 140.
    CurY = CurY + Hg

  End Sub

  Private Sub Print_TableDetails(ByVal rw As DataRow)

    ' The check happens before drawing, so a row starting at exactly 950 still goes on this page
    ' and ends at 970; at 960 a new page is added, the headers are drawn, and the row lands at
    ' 140.
    If CurY > 950 Then
      CurPage = CurPage + 1
      RepSys.AddPage()

      Print_PageHeader(CurPage, "", "")
      Print_TableHeader()
    End If

    Dim Hg As Integer = 20

    RepSys.AddRectangle(LnX1, LnX13, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX2, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX3, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX4, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX5, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX6, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX7, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX8, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX9, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX10, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX11, CurY, CurY + Hg, "1")
    RepSys.AddLineVer(LnX12, CurY, CurY + Hg, "1")

    ' Each field is read by column name and converted with CDate or CStr; a DBNull value makes
    ' that conversion throw.
    RepSys.AddText(DnX1, 500, CurY, Main.GetDateAsString(CDate(rw("FILEDATE"))), "L", "5")
    RepSys.AddText(DnX2, 500, CurY, CStr(rw("PAN")), "L", "5")
    RepSys.AddText(DnX3, 500, CurY, CStr(rw("PATIENT")), "L", "5")
    RepSys.AddText(LnX4, LnX5, CurY, CStr(rw("DOS")), "C", "5")
    RepSys.AddText(DnX5, 800, CurY, CStr(rw("TRANSACTION")), "L", "5")
    RepSys.AddText(DnX6, 800, CurY, CStr(rw("INSURANCEID")), "L", "5")
    ' Amounts are right-aligned to end 5 pixels before the next column boundary.
    RepSys.AddText(LnX7, LnX8 - 5, CurY, CStr(rw("TOTALCHARG")), "R", "5")
    RepSys.AddText(LnX8, LnX9 - 5, CurY, CStr(rw("UNITS")), "R", "5")
    RepSys.AddText(LnX9, LnX10 - 5, CurY, CStr(rw("PAID")), "R", "5")
    RepSys.AddText(LnX10, LnX11 - 5, CurY, CStr(rw("ADJUSTMENT")), "R", "5")
    RepSys.AddText(LnX11, LnX12 - 5, CurY, CStr(rw("REFUND")), "R", "5")
    RepSys.AddText(LnX12, LnX13 - 5, CurY, CStr(rw("BALANCE")), "R", "5")

    CurY = CurY + Hg

  End Sub

#End Region

#Region " - IDisposable Members - "

  Private Sub Print_Init()
    RepSys = New RepSys("TransactionSummary")
  End Sub

  Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

  ''' <summary>
  ''' Only drops the reference to Params when called from Dispose.
  ''' </summary>
  Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      Params = Nothing
    End If
  End Sub

#End Region

#Region "    Class RptParams    "
  ''' <summary>
  ''' Carries the report options between the dialog and the report; both dates default to now and
  ''' the selection defaults to Providers.
  ''' </summary>
  Public Class RptParams : Implements IDisposable

    Public RepType As String = "TRANSACTSUMMARY"
    Public ReportFrom As Date = Date.Now
    Public ReportTo As Date = Date.Now
    Public ReportSelectBy As Reports.ReportSelectBy = Reports.ReportSelectBy.Providers

#Region " - IDisposable Members - "
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
      Dispose(True)
      GC.SuppressFinalize(Me)
    End Sub
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
    End Sub
#End Region


  End Class
#End Region

End Class
