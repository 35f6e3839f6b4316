''' <summary>
''' Builds a one-page receipt for the last payment in an arPayments collection and shows it in a
''' RepSys preview. The constructor keeps the payments and loads a states DataView used to print
''' state names. RunReport checks for installed printers before building the page. CreateReportImage
''' sets the column grid, registers fonts, brushes and pen, and looks up patient and provider rows
''' from the last payment's patient id. It then draws the header, table header and detail lines,
''' each advancing CurY from where the previous one left it.
''' </summary>
Public Class RptReceiptPayment
  Implements IDisposable


  Public Class RptParams
    Implements IDisposable

    Public RepType As String = "RECEIPTPAYMENTS"

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
      Dispose(True)
      GC.SuppressFinalize(Me)
    End Sub

    ' For more details see the Dispose pattern at:
    ' http://msdn.microsoft.com/en-us/library/Orm9f0se.aspx

    ' It is possible to change the generated code for the disposal
    ' of this class by adding or removing the "Overloads"
    ' keyword in front of the "Sub Dispose(Boolean)" declaration.
    Protected Overridable Overloads Sub Dispose(disposing As Boolean)
    End Sub


  End Class
  Private Payments As arPayments

  Public Sub New(oPayments As arPayments)
    Payments = oPayments
    dvState = Main.DM.States.GetDataView()
  End Sub

  ''' <summary>
  ''' If IsInstalledPrinters returns False, neither the page nor the preview is created.
  ''' </summary>
  Public Sub RunReport()
    If IsInstalledPrinters() Then
      If CreateReportImage() Then
        ShowReport()
      End If
    End If
  End Sub

  Private Function CreateReportImage() As Boolean
    WaitShow()
    ' The columns are date 100..210, procedure 210..680 and charges 680..750, with right-aligned
    ' amounts ending at 745; the DnX values give a 5-unit left inset.
    LnX1 = 100
    LnX2 = 210
    LnX3 = 680
    LnX4 = 750

    DnX1 = LnX1 + 5
    DnX2 = LnX2 + 5
    DnX3 = LnX3 + 5

    Print_Init()

    ' All three rows key on the patient of Payments.ItemLast, so the receipt covers only that last
    ' payment; rwPatient1 supplies name and PAN, and rwPatient2 the address.
    rwPatient1 = Main.DM.Patient.GetRowById1(Payments.ItemLast.IdPatient)
    rwPatient2 = Main.DM.Patient.GetRowById2(Payments.ItemLast.IdPatient)
    rwProvider = Main.DM.Phys.GetRowPhysByIdPatient(Payments.ItemLast.IdPatient)

    ' start new page, add image to current page
    CurPage = CurPage + 1
    RepSys.AddPage()
    Print_PageHeader(CurPage)
    Print_TableHeader()
    Print_TableDetails()

    Return True
  End Function

  ''' <summary>
  ''' Stacks the provider name, address, city line and phone centered over 30..810 at y 50, 70, 90
  ''' and 110, and skips to 160. It prints the patient address on the left at 160, 180 and 200, with
  ''' date, patient name and account number on the right at the same heights, leaving CurY at 240.
  ''' </summary>
  Private Sub Print_PageHeader(nPage As Integer)
    CurY = 50
    Dim NextY As Integer = CurY
    RepSys.AddText(30, 810, NextY, (CStr(rwProvider("FIRSTNAME")).Trim & " " & CStr(rwProvider("LASTNAME")).Trim & " " & CStr(rwProvider("TITLE")).Trim), "C", "1")
    NextY += 20
    RepSys.AddText(30, 810, NextY, (CStr(rwProvider("ADDRESS1")).Trim), "C", "1")
    NextY += 20
    ' The state id is resolved through dvState, which is why the constructor loads it before any
    ' report is built.
    RepSys.AddText(30, 810, NextY, (CStr(rwProvider("CITY")).Trim & ", " & Main._GetStateByID(CInt(rwProvider("IDSTATE")), dvState).ToUpper &
                                    " " & GetZipText(rwProvider, "ZIP", "ZIPEXT")), "C", "1")
    NextY += 20
    RepSys.AddText(30, 810, NextY, GetPhoneForReport(Main.RemovePhoneExt(CStr(rwProvider("PHONE")).Trim)), "C", "1")
    NextY += 20
    NextY += 30

    RepSys.AddText(100, 500, NextY, CStr(rwPatient1("FIRSTNAME")).Trim & " " & CStr(rwPatient1("LASTNAME")).Trim, "L", "1")
    RepSys.AddText(100, 500, NextY + 20, (CStr(rwPatient2("ADDRESS1")).Trim & " " & CStr(rwPatient2("ADDRESS2")).Trim), "L", "1")
    RepSys.AddText(100, 500, NextY + 40, (CStr(rwPatient2("CITY")).Trim & ", " & Main._GetStateByID(CInt(rwPatient2("IDSTATE")), dvState).ToUpper &
                                          " " & GetZipText(rwPatient2, "ZIPCODE", "ZIPEXT")), "L", "1")

    RepSys.AddText(200, 750, NextY, Date.Now.Date.ToShortDateString.Trim, "R", "1")
    NextY += 20

    RepSys.AddText(200, 750, NextY, "Patient: " & CStr(rwPatient1("FIRSTNAME")).Trim & " " & CStr(rwPatient1("LASTNAME")).Trim, "R", "1")
    NextY += 20

    RepSys.AddText(200, 750, NextY, "Account # " & CStr(rwPatient1("PAN")).Trim, "R", "1")
    NextY += 20

    CurY = NextY + 20
  End Sub

  ''' <summary>
  ''' The title sits at CurY + 5 and the labels 40 lower; with CurY at 240 from the page header,
  ''' labels land at 285 and detail rows start at 310.
  ''' </summary>
  Private Sub Print_TableHeader()
    Dim HgtRow As Integer = 30

    RepSys.AddText(100, 750, CurY + 5, "Receipt", "C", "3")
    CurY = CurY + 40

    RepSys.AddText(LnX1 + 5, LnX2, CurY + 5, "Date", "L", "4")
    RepSys.AddText(LnX2 + 5, LnX3, CurY + 5, "Procedure", "L", "4")
    RepSys.AddText(LnX3, LnX4 - 5, CurY + 5, "Charges", "R", "4")

    CurY = CurY + HgtRow
  End Sub

  Private Sub Print_TableDetails()


    ' The claim id's text is concatenated into the query, and every TRANSACT row of that claim
    ' becomes one line.
    Dim dv As DataView = Main.DM.GetData("select * from TRANSACT where IDCLAIMS=" & Payments.ItemLast.IdClaim.ToString)
    Dim rwClaim As DataRow = Main.DM.Claims.GetRowById2(Payments.ItemLast.IdClaim)

    Dim i As Integer
    Dim bRowColor As Boolean = True
    Dim rw As DataRowView
    Dim sTemp As String

    Dim HgtRow As Integer = 20

    For i = 0 To dv.Count - 1
      rw = dv(i)

      RepSys.AddText(DnX1, 500, CurY + 2, CStr(rw("SERVFROM")), "L", "5")
      RepSys.AddText(DnX2, LnX3 - 5, CurY + 2, Main.DM.ProcCode.GetCodeNameById(CInt(rw("IDPROCCODE"))).Trim, "L", "5")
      ' The claim's total charge is printed once, on the first line, rather than per transaction;
      ' if the claim has no transactions, no charge appears.
      If i = 0 Then RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, CDec(rwClaim("TOTALCHARG")).ToString, "R", "5")

      ' Even-indexed lines (0, 2, 4, ...) get a shaded box spanning 90..755, slightly wider than
      ' the table columns.
      If bRowColor Then
        RepSys.AddBox(90, 755, CurY, CurY + 20, "1")
      End If

      CurY = CurY + HgtRow
      bRowColor = Not bRowColor
    Next i

    ' The payment line reads e.g. "Pmnt-Check" with the check number beside it; an empty type name
    ' leaves just "Pmnt".
    sTemp = "Pmnt"
    If Payments.ItemLast.PmTypeName <> "" Then sTemp = sTemp & "-" & Payments.ItemLast.PmTypeName

    RepSys.AddText(LnX2 + 5, 320, CurY + 10, sTemp, "L", "4")

    If Payments.ItemLast.PmTypeName = "Check" Then
      RepSys.AddText(330, 750, CurY + 10, (Payments.ItemLast.PmTypeCheckNo), "L", "5")
    End If
    ' Only patient and lawyer payers get a date and payer label; any other IdPayer reports Er430
    ' through Main.mse and prints no payer text, while the amount is still printed.
    Select Case Payments.ItemLast.IdPayer
      Case Main.CN_PATIENT_3
        RepSys.AddText(530, 750, CurY + 10, (Main.GetDateAsString(Payments.ItemLast.PaymDate) & " Patient"), "L", "5")
      Case Main.CN_LAWYER_4
        RepSys.AddText(530, 750, CurY + 10, (Main.GetDateAsString(Payments.ItemLast.PaymDate) & " Lawyer"), "L", "5")
      Case Else
        Main.mse("Er430")
    End Select

    RepSys.AddText(LnX3, LnX4 - 5, CurY + 10, Payments.ItemLast.Amount.ToString, "R", "5")
    CurY = CurY + HgtRow

    ' The per-call DataView's table is emptied and the view disposed once all lines are drawn.
    dv.Table.Clear()
    dv.Dispose()
    dv = Nothing
    rwClaim = Nothing
    rw = Nothing
  End Sub

  Private Function ShowReport() As Boolean
    WaitDelete()
    RepSys.PreviewReport()
    Return True
  End Function

  ''' <summary>
  ''' Fonts, brushes and the pen are registered under the keys that the Print_ methods pass, so this
  ''' must run before any drawing.
  ''' </summary>
  Private Sub Print_Init()
    RepSys = New RepSys("Receipt")
    RepSys.SetFont("1", New Font("COURIER NEW", 12, FontStyle.Regular))
    RepSys.SetFont("3", New Font("COURIER NEW", 14, FontStyle.Bold))
    RepSys.SetFont("4", New Font("COURIER NEW", 10, FontStyle.Bold))
    RepSys.SetFont("5", New Font("COURIER NEW", 10, FontStyle.Regular))

    RepSys.SetBrush("1", New SolidBrush(Color.FromArgb(235, 235, 235)))
    RepSys.SetBrush("2", Brushes.Gainsboro)
    RepSys.SetBrush("3", Brushes.Silver)

    RepSys.SetPen("1", PN.PnBlack)
  End Sub

  Private RepSys As RepSys
  Private CurPage As Integer = 0
  Private CurY As Integer
  Private LnX1, LnX2, LnX3, LnX4 As Integer
  Private DnX1, DnX2, DnX3 As Integer

  Private rwPatient1, rwPatient2, rwProvider As DataRow
  Private dvState As DataView

#Region "IDisposable Support"
  Public Overloads Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

  ' For more details see the Dispose pattern at:
  ' http://msdn.microsoft.com/en-us/library/Orm9f0se.aspx

  ' It is possible to change the generated code for the disposal
  ' of this class by adding or removing the "Overloads"
  ' keyword in front of the "Sub Dispose(Boolean)" declaration.
  Protected Overridable Overloads Sub Dispose(disposing As Boolean)
    ' The states table is cleared as well as the view disposed; Print_PageHeader needs dvState, so
    ' no report can be built after Dispose.
    If disposing Then
      dvState.Table.Clear()
      dvState.Dispose()
      dvState = Nothing
    End If
  End Sub

#End Region

End Class
