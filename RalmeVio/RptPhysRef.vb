''' <summary>
''' Builds and previews a printed list of referring physicians, three to a page. SaveData fills the
''' provider entry at CurInt from the physician table and moves CurInt on, so it is called once per
''' entry, in order, before the report is built. RunReport then lays out the pages through
''' CreateReportImage, which uses Print_Init, Print_PageHeader and Print_OneProvider on one RepSys,
''' and finally previews the result. CurY, LnX1, LnX2 and CurPage are layout state shared by those
''' helpers and reset at the start of each build.
''' </summary>
Public Class RptPhysRef
    Implements IDisposable
    ''' <summary>
    ''' Replaced with a new instance by Print_Init, which must run before any AddPage or AddText
    ''' call.
    ''' </summary>
    Dim RepSys As RepSys
    Dim CurPage As Integer = 0
    ''' <summary>
    ''' Vertical position of the next printed row; each helper reads it and moves it down.
    ''' </summary>
    Dim CurY As Integer
    ''' <summary>
    ''' LnX1 is the label column and LnX2 the value column; second-column pairs are placed at fixed
    ''' offsets from LnX1.
    ''' </summary>
    Dim LnX1 As Integer
    Dim LnX2 As Integer
    Public Params As RptParams
    ''' <summary>
    ''' Index of the next entry in Params.Providers that SaveData fills; it starts at 0 and nothing
    ''' in this class resets it.
    ''' </summary>
    Public CurInt As Integer = 0
    Private disposedValue As Boolean = False        ' To detect redundant calls
    Public Sub New()
        Params = New RptParams
    End Sub
    ''' <summary>
    ''' No resources are released here; the flag only records that Dispose has run.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Each step runs only when the one before returns True; both helpers here always return True,
    ''' so the chain stops only if an exception is thrown.
    ''' </summary>
    Public Sub RunReport()
        If CreateReportImage() = True Then
            If ShowReport() = True Then
                WaitDelete()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns False without moving CurInt when no physician row matches the entry's Id, so a
    ''' repeat call targets the same entry.
    ''' </summary>
    Public Function SaveData() As Boolean
        Dim drPhys As DataRow = Main.DM.Phys.GetRowById(Params.Providers(CurInt).Id)
        If drPhys Is Nothing Then Return False

        If drPhys.Table.Rows.Count <> 0 Then
            Params.Providers(CurInt).MiddleName = drPhys.Item("MIDDLENAME")
            Params.Providers(CurInt).Title = drPhys.Item("TITLE")

            ' Later checks overwrite earlier ones. A row with both LICENSE and REFLICENSE set ends
            ' up with the commercial name, and a non-zero IDLICTYPE wins over all three as "name ,
            ' code". When none match, InsuranceType keeps its earlier value.
            If CStr(drPhys.Item("LICENSE")).Trim <> "" Then
                Params.Providers(CurInt).InsuranceType = Main.DM.InsTypePB33.GetNameById(DM.InsTypePB33.IdMedicare)
            End If
            If CStr(drPhys.Item("PROVUPIN")).Trim <> "" Then
                Params.Providers(CurInt).InsuranceType = Main.DM.InsTypePB33.GetNameById(DM.InsTypePB33.IdProviderUPIN)
            End If
            If CStr(drPhys.Item("REFLICENSE")).Trim <> "" Then
                Params.Providers(CurInt).InsuranceType = Main.DM.InsTypePB33.GetNameById(DM.InsTypePB33.IdCommercial)
            End If
            If CInt(drPhys.Item("IDLICTYPE")) <> 0 Then
                Params.Providers(CurInt).InsuranceType = Main.DM.InsTypePB33.GetNameById(CInt(drPhys.Item("IDLICTYPE"))) & " , " & Main.DM.InsTypePB33.GetCodeById(CInt(drPhys.Item("IDLICTYPE")))
            End If
            ' LICENSE is copied whichever type was chosen and is printed under "Insurance ID".
            Params.Providers(CurInt).License = drPhys.Item("LICENSE")
            Params.Providers(CurInt).NPI = drPhys.Item("PROVNPI")
            Params.Providers(CurInt).Address1 = drPhys.Item("ADDRESS1")
            Params.Providers(CurInt).Address2 = drPhys.Item("ADDRESS2")
            Params.Providers(CurInt).City = drPhys.Item("CITY")
            ' The state is stored as the text from the states lookup for IDSTATE, not as the id.
            Params.Providers(CurInt).State = Main.DM.States.GetCodeNameById(CInt(drPhys.Item("IDSTATE")))
            Params.Providers(CurInt).Zip = drPhys.Item("ZIP")
            Params.Providers(CurInt).ZipExt = drPhys.Item("ZIPEXT")

            Params.Providers(CurInt).Phone = drPhys.Item("PHONE")
            Params.Providers(CurInt).Fax = drPhys.Item("FAX")
            Params.Providers(CurInt).Cell = drPhys.Item("CELL")
        End If
        ' CurInt advances even when the table has no rows, so that entry keeps its earlier values.
        CurInt = CurInt + 1
        Return True
    End Function
    ''' <summary>
    ''' nCnt counts the free slots on the current page. With 7 providers, pages break after indexes
    ''' 2 and 5, giving 3, 3 and 1 blocks. No page is added after the last provider, so 6 providers
    ''' give exactly 2 pages, and an empty list gives one page with only the header.
    ''' </summary>
    Private Function CreateReportImage() As Boolean
        Dim I As Integer
        Dim nCnt As Integer
        WaitShow()
        CurY = 130
        LnX1 = 50
        LnX2 = LnX1 + 110
        ' Print_Init resets CurPage to 0, so the increment below numbers the first page 1.
        Print_Init()
        I = 0
        nCnt = 3
        CurPage = CurPage + 1
        RepSys.AddPage()
        Print_PageHeader(CurPage)

        For I = 0 To Params.Providers.Count - 1
            Print_OneProvider(Params.Providers(I))
            nCnt = nCnt - 1
            If nCnt = 0 And I <> Params.Providers.Count - 1 Then
                RepSys.AddPage()
                CurPage = CurPage + 1
                CurY = 130
                Print_PageHeader(CurPage)
                nCnt = 3
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Each block moves CurY down by 280 (twelve steps of 20, 30 or 40). Starting at 130, three
    ''' blocks end at 970, which is why a page holds three.
    ''' </summary>
    Private Sub Print_OneProvider(phys As arProviders.drProvider)
        ' Labels and values use different style arguments, "2" and "3", and are all left-aligned.
        RepSys.AddText(LnX1, 700, CurY, "IDCode:", "L", "2")
        RepSys.AddText(LnX2, 700, CurY, phys.Code, "L", "3")
        CurY = CurY + 20

        RepSys.AddText(LnX1, 700, CurY, "Last Name:", "L", "2")
        RepSys.AddText(LnX2, 700, CurY, phys.LastName, "L", "3")
        CurY = CurY + 20

        RepSys.AddText(LnX1, 700, CurY, "First Name:", "L", "2")
        RepSys.AddText(LnX2, 700, CurY, phys.FirstName, "L", "3")

        ' CurY is not advanced, so this pair shares the First Name row in a second column at LnX1
        ' + 350.
        RepSys.AddText(LnX1 + 350, 700, CurY, "MI:", "L", "2")
        RepSys.AddText(LnX1 + 380, 700, CurY, phys.MiddleName, "L", "3")
        CurY = CurY + 30

        RepSys.AddText(LnX1, 700, CurY, "Title:", "L", "2")
        RepSys.AddText(LnX2, 700, CurY, phys.Title, "L", "3")
        CurY = CurY + 20

        RepSys.AddText(LnX1, 700, CurY, "Insurance Type:", "L", "2")
        RepSys.AddText(LnX2, 700, CurY, phys.InsuranceType, "L", "3")

        RepSys.AddText(LnX1 + 350, 700, CurY, "Insurance ID:", "L", "2")
        RepSys.AddText(LnX1 + 450, 700, CurY, phys.License, "L", "3")
        CurY = CurY + 20

        RepSys.AddText(LnX1, 700, CurY, "NPI:", "L", "2")
        RepSys.AddText(LnX2, 700, CurY, phys.NPI, "L", "3")
        CurY = CurY + 30

        RepSys.AddText(LnX1, 700, CurY, "Address:", "L", "2")
        RepSys.AddText(LnX2, 700, CurY, phys.Address1, "L", "3")
        CurY = CurY + 20
        RepSys.AddText(LnX2, 700, CurY, phys.Address2, "L", "3")
        CurY = CurY + 20
        RepSys.AddText(LnX1, 700, CurY, "ZIP:", "L", "2")
        RepSys.AddText(LnX2, 700, CurY, phys.Zip & "  " & phys.ZipExt, "L", "3")
        RepSys.AddText(LnX1 + 350, 700, CurY, "Phone:", "L", "2")
        RepSys.AddText(LnX1 + 400, 700, CurY, phys.Phone, "L", "3")
        CurY = CurY + 20
        RepSys.AddText(LnX1, 700, CurY, "City:", "L", "2")
        RepSys.AddText(LnX2, 700, CurY, phys.City, "L", "3")
        RepSys.AddText(LnX1 + 350, 700, CurY, "Fax:", "L", "2")
        RepSys.AddText(LnX1 + 400, 700, CurY, phys.Fax, "L", "3")
        CurY = CurY + 20
        RepSys.AddText(LnX1, 700, CurY, "State:", "L", "2")
        RepSys.AddText(LnX2, 700, CurY, phys.State, "L", "3")
        RepSys.AddText(LnX1 + 350, 700, CurY, "Cell:", "L", "2")
        RepSys.AddText(LnX1 + 400, 700, CurY, phys.Cell, "L", "3")
        CurY = CurY + 40
        ' A separator closes the block, followed by a 20-unit gap before the next block.
        RepSys.AddLineHor(LnX1, 800, CurY, "1")
        CurY = CurY + 20
    End Sub
    ''' <summary>
    ''' Lays out the same fields inline, with the value column at LnX1 + 100, and without WaitShow.
    ''' Breaks come after every third provider, including the last, so 6 providers give three pages
    ''' with the third empty. Pages after the first start at CurY 100 and get no header.
    ''' </summary>
    Private Function CreateReportImage2() As Boolean
        Dim I As Integer
        Dim nCnt As Integer
        CurY = 130
        LnX1 = 50
        LnX2 = LnX1 + 100
        Print_Init()
        I = 0
        nCnt = 3
        CurPage = CurPage + 1
        RepSys.AddPage()
        Print_PageHeader(CurPage)

        For I = 0 To Params.Providers.Count - 1
            RepSys.AddText(LnX1, 700, CurY, "IDCode:", "L", "2")
            RepSys.AddText(LnX2, 700, CurY, Params.Providers(I).Code, "L", "3")
            CurY = CurY + 20

            RepSys.AddText(LnX1, 700, CurY, "Last Name:", "L", "2")
            RepSys.AddText(LnX2, 700, CurY, Params.Providers(I).LastName, "L", "3")
            CurY = CurY + 20

            RepSys.AddText(LnX1, 700, CurY, "First Name:", "L", "2")
            RepSys.AddText(LnX2, 700, CurY, Params.Providers(I).FirstName, "L", "3")

            RepSys.AddText(LnX1 + 350, 700, CurY, "MI:", "L", "2")
            RepSys.AddText(LnX1 + 380, 700, CurY, Params.Providers(I).MiddleName, "L", "3")
            CurY = CurY + 30

            RepSys.AddText(LnX1, 700, CurY, "Title:", "L", "2")
            RepSys.AddText(LnX2, 700, CurY, Params.Providers(I).Title, "L", "3")
            CurY = CurY + 20

            RepSys.AddText(LnX1, 700, CurY, "Insurance Type:", "L", "2")
            RepSys.AddText(LnX2 + 10, 700, CurY, Params.Providers(I).InsuranceType, "L", "3")

            RepSys.AddText(LnX1 + 350, 700, CurY, "Insurance ID:", "L", "2")
            RepSys.AddText(LnX1 + 450, 700, CurY, Params.Providers(I).License, "L", "3")
            CurY = CurY + 20

            RepSys.AddText(LnX1, 700, CurY, "NPI:", "L", "2")
            RepSys.AddText(LnX2, 700, CurY, Params.Providers(I).NPI, "L", "3")
            CurY = CurY + 30

            RepSys.AddText(LnX1, 700, CurY, "Address:", "L", "2")
            RepSys.AddText(LnX2, 700, CurY, Params.Providers(I).Address1, "L", "3")
            CurY = CurY + 20
            RepSys.AddText(LnX2, 700, CurY, Params.Providers(I).Address2, "L", "3")
            CurY = CurY + 20
            RepSys.AddText(LnX1, 700, CurY, "ZIP:", "L", "2")
            RepSys.AddText(LnX2, 700, CurY, Params.Providers(I).Zip & "  " & Params.Providers(I).ZipExt, "L", "3")
            RepSys.AddText(LnX1 + 350, 700, CurY, "Phone:", "L", "2")
            RepSys.AddText(LnX1 + 400, 700, CurY, Params.Providers(I).Phone, "L", "3")
            CurY = CurY + 20
            RepSys.AddText(LnX1, 700, CurY, "City:", "L", "2")
            RepSys.AddText(LnX2, 700, CurY, Params.Providers(I).City, "L", "3")
            RepSys.AddText(LnX1 + 350, 700, CurY, "Fax:", "L", "2")
            RepSys.AddText(LnX1 + 400, 700, CurY, Params.Providers(I).Fax, "L", "3")
            CurY = CurY + 20
            RepSys.AddText(LnX1, 700, CurY, "State:", "L", "2")
            RepSys.AddText(LnX2, 700, CurY, Params.Providers(I).State, "L", "3")
            RepSys.AddText(LnX1 + 350, 700, CurY, "Cell:", "L", "2")
            RepSys.AddText(LnX1 + 400, 700, CurY, Params.Providers(I).Cell, "L", "3")
            CurY = CurY + 40
            RepSys.AddLineHor(LnX1, 700, CurY, "1")

            CurY = CurY + 20
            nCnt = nCnt - 1
            If nCnt = 0 Then
                RepSys.AddPage()
                CurPage = CurPage + 1
                CurY = 100
                nCnt = 3
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Removes the wait indicator before the preview opens.
    ''' </summary>
    Private Function ShowReport() As Boolean
        WaitDelete()
        RepSys.PreviewReport()
        Return True
    End Function
    ''' <summary>
    ''' A fresh RepSys per build, so pages from an earlier run are not carried over, and page
    ''' numbering restarts.
    ''' </summary>
    Private Sub Print_Init()
        RepSys = New RepSys("Referring Physician")
        CurPage = 0
    End Sub
    ''' <summary>
    ''' Every item sits at a fixed y, independent of CurY, so the header can be drawn on a new page
    ''' before or after CurY is reset.
    ''' </summary>
    Private Sub Print_PageHeader(nPage As Integer)

        RepSys.AddRectangle(50, 800, 25, 100, "1")
        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")
        RepSys.AddText(60, 500, 75, PrintDate(), "L", "3")
        RepSys.AddText(200, 700, 30, "Referring Physicians", "C", "1")

    End Sub
    ''' <summary>
    ''' Holds the report type tag and the provider list that SaveData fills and CreateReportImage
    ''' prints; its Dispose does nothing.
    ''' </summary>
    Public Class RptParams
        Implements IDisposable
        Public RepType As String = "PhysRef"
        Public Providers As arProviders
        Public Sub New()
            Providers = New arProviders
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
        End Sub

    End Class
End Class
