' Builds and previews a referrals report with one section per provider, listing each referring
' doctor and the number of referrals in the date range. RunReport works in order: GetProviders
' expands the chosen provider into Params.IdProviders, CreateReportImage sets the column positions
' and creates RepSys before printing each provider, and ShowReport previews the result. The Print_
' routines share CurPage, CurY and the column fields, so they depend on that setup having run
' first.
Imports System.Data
Imports RalmeVio.Reports

Public Class RptReferrals : Implements IDisposable

    Public Class RptParams
        Implements IDisposable
        Public RepType As String = "REFERRALS"
        Public ReportFrom As Date = Date.Today
        Public ReportTo As Date = Date.Today
        Public IdProvider As Integer = 0
        Public IsAllProvidders As Boolean = False

        Public IdProviders As ArrayList
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        End Sub
    End Class

    Private Params As RptParams
    Private RepSys As RepSys
    ''' <summary>
    ''' CurPage is never reset between providers, so page numbers run through the whole report. The
    ''' Ln values are x positions of column borders, and the Dn values are text start positions 5
    ''' units inside them.
    ''' </summary>
    Private CurPage, CurY, LnX1, LnX2, LnX3, DnX1, DnX2 As Integer


    Public Sub New(ByVal oParams As RptParams)
        Params = oParams
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)

    End Sub

#Region " Sub for main tasks "
    Public Sub RunReport()
        If Not GetProviders() Then Exit Sub
        If Not CreateReportImage() Then Exit Sub
        ShowReport()
    End Sub

    Private Function GetProviders() As Boolean
        Dim oTable As Data.DataView
        Params.IdProviders = New ArrayList
        ' For the all-providers choice, every PHYS row flagged as a provider and passing SC's user
        ' filter is taken, ordered by name; otherwise only the chosen id is used. An empty result
        ' leaves an empty list, and no provider pages are printed.
        If Params.IdProvider = C_ID_ALLPROVIDERS Then
            Params.IdProviders = New ArrayList
            oTable = DM.GetData("select * from PHYS where PROVIDER and ID" & SC.GetUserFilterIn & "order by LASTNAME,FIRSTNAME")
            If Not oTable Is Nothing AndAlso oTable.Count > 0 Then
                Dim oRow As DataRowView
                For i As Integer = 0 To oTable.Count - 1
                    oRow = oTable.Item(i)
                    Params.IdProviders.Add(CType(oRow.Item("ID"), Integer))
                Next
            End If
            If Not oTable Is Nothing Then oTable.Dispose()
            oTable = Nothing
        Else
            Params.IdProviders.Add(Params.IdProvider)
        End If
        Return True
    End Function

    Private Function CreateReportImage() As Boolean
        '-------------------------------------------------
        ' Create new report image
        '-------------------------------------------------
        WaitShow()

        ' Name text runs from 55 to 335, the divider is at 340, and the count is right-aligned to
        ' end at 395 inside the border at 400.
        LnX1 = 50 : LnX2 = 340 : LnX3 = 400
        DnX1 = LnX1 + 5 : DnX2 = LnX2 + 5

        Me.Print_Init()
        For i As Integer = 0 To Params.IdProviders.Count - 1
            Dim IdProvider As Integer = CType(Params.IdProviders.Item(i), Integer)
            Me.Print_OneProvider(IdProvider)
        Next

        Return True
    End Function
#End Region

#Region " Prints "

    Private Sub Print_OneProvider(ByVal IdProvider As Integer)
        CurPage += 1
        RepSys.AddPage()

        Dim rwProv As DataRow = DM.Phys.GetRowById2(IdProvider)
        Call Print_PageHeader(rwProv, CurPage)
        Call Print_TableHeader()

        ' Takes this provider's PATIENT2 rows in the inclusive date range, joined to the referring
        ' doctor in PHYS and sorted by that doctor's name; the loop below counts runs of
        ' consecutive equal IDPHYSREF.
        Dim dv As DataView = DM.GetData("select PATIENT2.ID, PATIENT2.IDPHYSREF, PATIENT2.DATE, PHYS.LASTNAME,PHYS.FIRSTNAME from PATIENT2,PHYS where IDPHYSPROV=" & IdProvider.ToString & " and DATE>=" & DtoC(Params.ReportFrom) & " and DATE<=" & DtoC(Params.ReportTo) & " and PATIENT2.IDPHYSREF = PHYS.ID order by PHYS.LASTNAME,PHYS.FIRSTNAME")

        Dim drv As DataRowView
        Dim i, nProv, nCount As Integer
        Dim sName As String = ""
        ' An nProv of 0 means no group has started. Each change of IDPHYSREF prints the finished
        ' group and starts a new count: IDPHYSREF 7, 7, 9 prints 7's name with 2, and then 9's
        ' name with 1 after the loop.
        nCount = Nothing : nProv = Nothing
        For i = 0 To dv.Count - 1
            drv = dv.Item(i)
            If nProv <> CType(drv("IDPHYSREF"), Integer) Then
                If nProv <> Nothing Then
                    Call Print_TableOneLine(rwProv, sName, nCount)
                End If
                nProv = CType(drv("IDPHYSREF"), Integer)
                sName = DM.Patient.GetFullName(drv)
                nCount = 1
            Else
                nCount += 1
            End If
        Next
        ' Prints the last group, which no later change of IDPHYSREF would flush; with no rows,
        ' only the headers appear.
        If nProv <> Nothing Then
            Call Print_TableOneLine(rwProv, sName, nCount)
        End If
        dv.Dispose()
        dv = Nothing
    End Sub

    Private Function ShowReport() As Boolean
        WaitDelete()
        RepSys.PreviewReport()
        Return True
    End Function

    Private Sub Print_Init()
        RepSys = New RepSys("Referrals")
    End Sub

    Private Sub Print_PageHeader(ByVal rwProvider As DataRow, ByVal nPage As Integer)
        RepSys.AddRectangle(50, 800, 25, 100, "1")
        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")

        RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")

        RepSys.AddText(200, 700, 30, "Referrals", "C", "1")
        RepSys.AddText(200, 700, 55, FieldDateToString(Params.ReportFrom) & " - " & FieldDateToString(Params.ReportTo), "C", "2")
        RepSys.AddText(200, 700, 75, DM.Patient.GetFullName(rwProvider), "C", "2")

        CurY = 110
    End Sub


    Private Sub Print_TableHeader()
        Dim nHeightLn As Integer = 30
        RepSys.AddRectangle(LnX1, LnX3, CurY, CurY + nHeightLn, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + nHeightLn, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + nHeightLn, "1")

        RepSys.AddText(DnX1, DnX1 + 200, CurY + 5, "Referring Doctor", "L", "4")
        RepSys.AddText(DnX2, LnX3 - 5, CurY + 5, "#", "R", "4")

        CurY = CurY + nHeightLn
    End Sub


    Private Sub Print_TableOneLine(ByVal rwProvider As DataRow, ByVal sName As String, ByVal nCount As Integer)
        ' The page counts as full once CurY passes 950. The first row starts at 140 and each row
        ' takes 20, so 41 rows fit, with the last drawn from 940 to 960; the 42nd row starts a new
        ' page and repeats the headers for the same provider.
        If CurY > 950 Then
            CurPage += 1
            RepSys.AddPage()
            Call Print_PageHeader(rwProvider, CurPage)
            Call Print_TableHeader()
        End If

        Dim nHeightLn As Integer = 20
        RepSys.AddRectangle(LnX1, LnX3, CurY, CurY + nHeightLn, "1")
        RepSys.AddLine(LnX2, LnX2, CurY, CurY + nHeightLn, "1")
        RepSys.AddLine(LnX3, LnX3, CurY, CurY + nHeightLn, "1")

        RepSys.AddText(DnX1, LnX2 - 5, CurY + 2, sName, "L", "5")
        RepSys.AddText(DnX2, LnX3 - 5, CurY + 2, nCount.ToString, "R", "5")

        CurY = CurY + nHeightLn
    End Sub


#End Region

End Class
