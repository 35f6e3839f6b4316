''' <summary>
''' Builds and previews a patient payment receipt: the constructor loads the patient's two data rows
''' and the state lookup view, and RunReport checks for printers, lays out the report, then opens a
''' preview. Layout runs through shared fields: Print_Init creates RepSys, CreateReportImage sets
''' the LnX/DnX column positions before any table output, and CurY holds the vertical position that
''' each Print_ method reads and advances. Rows are the patient's COPAY entries with a nonzero
''' balance, in date order, and a new page with repeated headers starts once CurY passes 950.
''' </summary>
Public Class RptReceipt : Implements IDisposable


    Public Class RptParams : Implements IDisposable

        Public RepType As String = "RECEIPT"

        Public Sub Dispose() Implements System.IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Sub Dispose(disposing As Boolean)
        End Sub

    End Class

    Private IdPatient As Integer
    Private RepSys As RepSys
    ''' <summary>
    ''' Incremented before each AddPage, so the first page is numbered 1.
    ''' </summary>
    Private CurPage As Integer = 0
    Private CurY As Integer
    ''' <summary>
    ''' Column boundaries; the DnX values are text start positions 5 units right of each boundary,
    ''' except DnX4, which is LnX4 + 130 = 590 for the check number column.
    ''' </summary>
    Private LnX1, LnX2, LnX3, LnX4 As Integer
    Private DnX1, DnX2, DnX3, DnX4 As Integer

    Private rwPatient1 As DataRow
    Private rwPatient2 As DataRow
    Private rwProvider As DataRow
    Private dvState As DataView

    Public Sub New(ByVal nIdPatient As Integer)
        IdPatient = nIdPatient
        rwPatient1 = DM.Patient.GetRowById1(IdPatient)
        rwPatient2 = DM.Patient.GetRowById2(IdPatient)
        dvState = DM.States.GetDataView
    End Sub

    ''' <summary>
    ''' Returns quietly if either step fails, so ShowReport runs only after a successful layout.
    ''' </summary>
    Public Sub RunReport()

        If Not IsInstalledPrinters() Then
            Return
        End If

        If Not CreateReportImage() Then
            Return
        End If

        ShowReport()

    End Sub

    Private Function CreateReportImage() As Boolean

        WaitShow()

        LnX1 = 100
        LnX2 = 200
        LnX3 = 350
        LnX4 = 460

        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 130

        ' Must run before AddPage because it creates the RepSys instance that all later calls use.
        Print_Init()
        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(CurPage)
        Print_TableHeader()
        Print_TableDetails(IdPatient)
        Return True

    End Function

    Private Function ShowReport() As Boolean
        WaitDelete()
        RepSys.PreviewReport()
        Return True
    End Function

    Private Sub Print_Init()

        RepSys = New RepSys("Receipt")

        RepSys.SetFont("1", New Font("COURIER NEW", 12, FontStyle.Regular))
        RepSys.SetFont("3", New Font("COURIER NEW", 14, FontStyle.Bold))
        RepSys.SetFont("4", New Font("COURIER NEW", 10, FontStyle.Bold))
        RepSys.SetFont("5", New Font("COURIER NEW", 10, FontStyle.Regular))

    End Sub

    Private Sub Print_PageHeader(ByVal nPage As Integer)

        ' Resetting to 50 makes every new page start its header at the top; the provider row is
        ' found through the patient's IDPHYSPROV.
        CurY = 50
        rwProvider = DM.Phys.GetRowById2(rwPatient2("IDPHYSPROV"))

        RepSys.AddText(30, 810, CurY, CType(rwProvider("FIRSTNAME"), String).Trim & " " & CType(rwProvider("LASTNAME"), String).Trim & " " & CType(rwProvider("TITLE"), String).Trim, "C", "1")
        CurY += 20

        RepSys.AddText(30, 810, CurY, CType(rwProvider("ADDRESS1"), String).Trim, "C", "1")
        CurY += 20

        RepSys.AddText(30, 810, CurY, CType(rwProvider("CITY"), String).Trim & ", " & _GetStateByID(CType(rwProvider("IDSTATE"), Integer), dvState).ToUpper & " " & GetZipText(rwProvider, "ZIP", "ZIPEXT"), "C", "1")
        CurY += 20

        RepSys.AddText(30, 810, CurY, GetPhoneForReport(RemovePhoneExt(CType(rwProvider("PHONE"), String).Trim)), "C", "1")
        CurY += 20

        CurY += 30

        ' The left address block is placed at CurY, +20 and +40 without advancing CurY, so it sits
        ' beside the right-hand date, patient and account lines; starting from 50 the header ends
        ' at CurY 240.
        RepSys.AddText(100, 500, CurY, CType(rwPatient1("FIRSTNAME"), String).Trim & " " & CType(rwPatient1("LASTNAME"), String).Trim, "L", "1")
        RepSys.AddText(100, 500, CurY + 20, CType(rwPatient2("ADDRESS1"), String).Trim & " " & CType(rwPatient2("ADDRESS2"), String).Trim, "L", "1")
        RepSys.AddText(100, 500, CurY + 40, CType(rwPatient2("CITY"), String).Trim & ", " & _GetStateByID(CType(rwPatient2("IDSTATE"), Integer), dvState).ToUpper & " " & GetZipText(rwPatient2, "ZIPCODE", "ZIPEXT"), "L", "1")

        RepSys.AddText(200, 750, CurY, Date.Now.Date.ToShortDateString.Trim, "R", "1")
        CurY += 20

        RepSys.AddText(200, 750, CurY, "Patient: " & CType(rwPatient1("FIRSTNAME"), String).Trim & " " & CType(rwPatient1("LASTNAME"), String).Trim, "R", "1")
        CurY += 20

        RepSys.AddText(200, 750, CurY, "Account # " & CType(rwPatient1("PAN"), String).Trim, "R", "1")
        CurY += 20

        CurY += 20

    End Sub

    Private Sub Print_TableHeader()

        Dim h As Integer = 30
        RepSys.AddText(100, 750, CurY + 5, "Receipt", "C", "3")
        ' From 240 the title sits at 245, the column headings at 285, and the first detail row at
        ' CurY 310.
        CurY += 40
        RepSys.AddText(DnX1, DnX1 + 200, CurY + 5, "Date", "L", "4")
        RepSys.AddText(LnX3, LnX4 - 5, CurY + 5, "Amount", "R", "4")
        RepSys.AddText(DnX4, 800, CurY + 5, "CHECK #", "L", "4")

        CurY += h

    End Sub

    Private Sub Print_TableDetails(ByVal nIdPatient As Integer)
        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Print_PageHeader(CurPage)
            Print_TableHeader()
        End If
        ' Only entries with a nonzero BALANCE are listed, ordered by DATE.
        Dim dv As DataView = DM.GetData("select ID, IDPATIENT, DATE, AMOUNT, BALANCE, IDPMTYPE, CHECKNO from COPAY where IDPATIENT=" & nIdPatient.ToString & " and BALANCE<>0 order by DATE")
        Dim n As Integer
        For n = 0 To dv.Count - 1
            ' Rows are 20 high, so starting at 310 the first page holds rows at 310 through 950,
            ' which is 33 rows, before CurY reaches 970 and a new page begins.
            If CurY > 950 Then
                CurPage += 1
                RepSys.AddPage()
                Print_PageHeader(CurPage)
                Print_TableHeader()
            End If
            PrintOneRow(dv(n))
        Next
    End Sub

    Private Sub PrintOneRow(ByVal rw As DataRowView)
        Dim h As Integer = 20
        RepSys.AddText(DnX1, 500, CurY + 2, CType(rw("DATE"), String), "L", "5")
        ' Any payment type other than the four known constants prints as plain "Pmnt".
        Dim n As Integer = CType(rw("IDPMTYPE"), Integer)
        Dim s As String
        Select Case n
            Case CN_CASH_1
                s = "Pmnt-Cash"
            Case CN_CHECK_2
                s = "Pmnt-Check"
            Case CN_CREDITCARD_3
                s = "Pmnt-Credit Card"
            Case CN_EFT_4
                s = "Pmnt-EFT"
            Case Else
                s = "Pmnt"
        End Select
        RepSys.AddText(DnX2, 500, CurY + 2, s, "L", "4")
        ' Right-aligned so the amount ends at LnX4 - 5 = 455.
        RepSys.AddText(DnX3, LnX4 - 5, CurY + 2, CType(rw("AMOUNT"), Decimal).ToString, "R", "5")
        ' A check number is printed only for check payments.
        If n = CN_CHECK_2 Then
            RepSys.AddText(DnX4 + 5, 800, CurY + 2, rw("CHECKNO").ToString, "L", "5")
        End If
        CurY += h
    End Sub

#Region "IDisposable"

    ''' <summary>
    ''' Calls the overridable Dispose(True), which releases nothing here, and skips finalization.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)

    End Sub

#End Region

End Class
