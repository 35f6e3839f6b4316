''' <summary>
''' Builds a provider report with one page per provider. SaveData fills the Params.Providers entry
''' at CurInt from its PHYS row and PHYSIDS rows, then advances CurInt, so repeated calls walk the
''' list in order. RunReport lays out every entry and then opens the preview. CreateReportImage sets
''' the column positions (LnX for labels, DnX for data) that Print_OneProvider reuses, and CurY
''' carries the running vertical position down each page. Entries must be filled by SaveData before
''' RunReport, because the page layout reads the fields and code lists that SaveData sets.
''' </summary>
Public Class RptProviders
  Implements IDisposable

  Private RepSys As RepSys
  ''' <summary>
  ''' Page counter: reset by Print_Init, raised once per provider and printed in the page header.
  ''' </summary>
  Private CurPage As Integer = 0
  ''' <summary>
  ''' Running vertical position on the current page; each printed row moves it down.
  ''' </summary>
  Private CurY As Integer
  Private rwPhys As DataRow
  Private dvPhysIDs As DataView
  Private LnX1 As Integer
  Private LnX2 As Integer
  Private LnX3 As Integer
  Private DnX1 As Integer
  Private DnX2 As Integer
  Private DnX3 As Integer

  Public Params As RptParams = New RptParams()
  ''' <summary>
  ''' Index of the provider entry that the next SaveData call fills.
  ''' </summary>
  Public CurInt As Integer = 0

  Public Sub RunReport()
    ' AndAlso means the preview is attempted only after the page images are built.
    If CreateReportImage() AndAlso ShowReport() Then WaitDelete()
  End Sub

  ''' <summary>
  ''' Carries the report type and the provider list shared by SaveData and the page layout; its
  ''' Dispose releases nothing.
  ''' </summary>
  Public Class RptParams
    Implements IDisposable

    Public RepType As String = "ProvRep"

    Public Providers As arProviders = New arProviders()

    Public Sub Dispose() Implements IDisposable.Dispose
      Dispose(True)
      GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(disposing As Boolean)

    End Sub
  End Class

  Public Function SaveData() As Boolean
    Dim PhysId As Integer = Params.Providers(CurInt).Id
    rwPhys = DM.Phys.GetRowById(PhysId)
    dvPhysIDs = DM.GetData("select * from PHYSIDS where IDPHYS=" & PhysId.ToString)
    ' Returns False without advancing CurInt, so a later call works on the same entry again.
    If rwPhys Is Nothing Then Return False
    ' If the row's table is empty, this entry is skipped but CurInt still advances, leaving its
    ' fields unset.
    If rwPhys.Table.Rows.Count = 0 Then
      CurInt += 1
      Return True
    End If
    Params.Providers(CurInt).MiddleName = rwPhys("MIDDLENAME")
    Params.Providers(CurInt).Title = rwPhys("TITLE")
    Params.Providers(CurInt).License = rwPhys("LICENSE")
    Params.Providers(CurInt).TaxID = rwPhys("TAXID")
    Params.Providers(CurInt).Taxonomy = rwPhys("TAXONOMY")
    Params.Providers(CurInt).UPIN = rwPhys("PROVUPIN")
    Params.Providers(CurInt).NPI = rwPhys("PROVNPI")
    Params.Providers(CurInt).Address1 = rwPhys("ADDRESS1")
    Params.Providers(CurInt).Address2 = rwPhys("ADDRESS2")
    Params.Providers(CurInt).City = rwPhys("CITY")
    ' The state is stored as the name looked up from IDSTATE, not the raw ID.
    Params.Providers(CurInt).State = DM.States.GetCodeNameById(rwPhys("IDSTATE"))
    Params.Providers(CurInt).Zip = rwPhys("ZIP")
    Params.Providers(CurInt).ZipExt = rwPhys("ZIPEXT")
    Params.Providers(CurInt).Phone = rwPhys("PHONE")
    Params.Providers(CurInt).Fax = rwPhys("FAX")
    Params.Providers(CurInt).Cell = rwPhys("CELL")


      ' Each PHYSIDS row adds exactly one item to each of the four lists, keeping them parallel by
      ' index for the table in Print_OneProvider.
      If dvPhysIDs.Table.Rows.Count <> 0 Then
        For i As Integer = 0 To dvPhysIDs.Table.Rows.Count - 1
          ' If the type lookup gives an empty name, the insurance code is shown instead.
          If DM.InsTypePB33.GetNameById(dvPhysIDs(i)("IDTYPE")) = "" Then
            Params.Providers(CurInt).InsuranceIDType.Add(DM.Insur.GetCodeById(dvPhysIDs(i)("IDINSUR")))
          Else
            Params.Providers(CurInt).InsuranceIDType.Add(DM.InsTypePB33.GetNameById(dvPhysIDs(i)("IDTYPE")))
          End If
          Params.Providers(CurInt).CODE24K.Add(CStr(dvPhysIDs(i)("CODE24K")))
          Params.Providers(CurInt).CODE33.Add(CStr(dvPhysIDs(i)("CODE33")))
          Params.Providers(CurInt).CODEEREF.Add(CStr(dvPhysIDs(i)("CODEEREF")))
        Next
      End If
    CurInt += 1
    Return True
  End Function

  Private Function CreateReportImage() As Boolean
    WaitShow()

    CurY = 130

    ' Worked positions: LnX1=50, DnX1=200, LnX2=400, DnX2=550, LnX3=650, DnX3=750.
    LnX1 = 50
    DnX1 = LnX1 + 150
    LnX2 = DnX1 + 200
    DnX2 = LnX2 + 150
    LnX3 = DnX2 + 100
    DnX3 = LnX3 + 100

    Print_Init()
    ' With no providers, only Print_Init runs and the report has no pages.
    For i As Integer = 0 To Params.Providers.Count - 1
      CurPage += 1
      RepSys.AddPage()
      ' Each page starts its body at 130, below the header box that spans 25 to 100.
      CurY = 130
      Print_PageHeader(CurPage)
      Print_OneProvider(Params.Providers(i))
    Next

    Return True
  End Function

  ''' <summary>
  ''' Labels use style "2" and values use style "3". Rows step CurY down by 20 to 30, and the
  ''' insurance table follows the address block.
  ''' </summary>
  Private Sub Print_OneProvider(phys As arProviders.drProvider)
    'Code
    RepSys.AddText(LnX1, DnX1, CurY, "IDCode:", "L", "2")
    RepSys.AddText(DnX1, 350, CurY, phys.Code, "L", "3")
    'No. of Patients
    RepSys.AddText(LnX2, DnX2, CurY, "No. of Patients:", "L", "2")
    RepSys.AddText(DnX2, DnX2 + 150, CurY, phys.GetPatientCount().ToString(), "L", "3")
    CurY += 20
    'Last Name
    RepSys.AddText(LnX1, DnX1, CurY, "Last Name:", "L", "2")
    RepSys.AddText(DnX1, LnX2, CurY, phys.LastName, "L", "3")
    'First Name
    RepSys.AddText(LnX2, DnX2, CurY, "First Name:", "L", "2")
    RepSys.AddText(DnX2, LnX3, CurY, phys.FirstName, "L", "3")
    'MI
    RepSys.AddText(LnX3 + 50, LnX3 + 70, CurY, "MI:", "L", "2")
    RepSys.AddText(LnX3 + 75, 800, CurY, phys.MiddleName, "L", "3")
    CurY += 30
    ' Title
    RepSys.AddText(LnX1, DnX1, CurY, "Title:", "L", "2")
    RepSys.AddText(DnX1, LnX2, CurY, phys.Title, "L", "3")
    'Tax ID Number
    RepSys.AddText(LnX2, DnX2, CurY, "Tax ID Number:", "L", "2")
    RepSys.AddText(DnX2, 800, CurY, phys.TaxID, "L", "3")
    CurY += 25
    ' Taxonomy Number
    RepSys.AddText(LnX1, DnX1, CurY, "Taxonomy Number:", "L", "2")
    RepSys.AddText(DnX1, LnX2, CurY, phys.Taxonomy, "L", "3")
    'NPI:
    RepSys.AddText(LnX2, DnX2, CurY, "NPI:", "L", "2")
    RepSys.AddText(DnX2, 800, CurY, phys.NPI, "L", "3")
    CurY += 25
    'Licence Number
    RepSys.AddText(LnX1, DnX1, CurY, "License Number :", "L", "2")
    RepSys.AddText(DnX1, LnX2, CurY, phys.License, "L", "3")
    'UPIN Number
    RepSys.AddText(LnX2, DnX2, CurY, "UPIN Number:", "L", "2")
    RepSys.AddText(DnX2, 800, CurY, phys.UPIN, "L", "3")
    CurY += 25
    'Address1
    RepSys.AddText(LnX1, DnX1, CurY, "Address:", "L", "2")
    RepSys.AddText(DnX1, LnX2, CurY, phys.Address1, "L", "3")
    CurY += 20
    'Address2
    RepSys.AddText(DnX1, LnX2, CurY, phys.Address2, "L", "3")

    CurY += 30
    'ZIP
    RepSys.AddText(LnX1, DnX1, CurY, "ZIP:", "L", "2")
    RepSys.AddText(DnX1, LnX2, CurY, phys.Zip & "  " & phys.ZipExt, "L", "3")
    'Phone
    RepSys.AddText(LnX2, DnX2, CurY, "Phone:", "L", "2")
    RepSys.AddText(DnX2, 800, CurY, phys.Phone, "L", "3")
    CurY += 25
    'City
    RepSys.AddText(LnX1, DnX1, CurY, "City:", "L", "2")
    RepSys.AddText(DnX1, LnX2, CurY, phys.City, "L", "3")
    'Fax
    RepSys.AddText(LnX2, DnX2, CurY, "Fax:", "L", "2")
    RepSys.AddText(DnX2, 800, CurY, phys.Fax, "L", "3")
    CurY += 25
    'State
    RepSys.AddText(LnX1, DnX1, CurY, "State:", "L", "2")
    RepSys.AddText(DnX1, LnX2, CurY, phys.State, "L", "3")
    'Cell
    RepSys.AddText(LnX2, DnX2, CurY, "Cell:", "L", "2")
    RepSys.AddText(DnX2, 800, CurY, phys.Cell, "L", "3")

    CurY += 60

    ' EndY marks the bottom of the 40-high table header, where the grid of data rows begins.
    Dim EndY As Integer = CurY + 40

    RepSys.AddRectangle(LnX1, 800, CurY, CurY + 40, "1")
    RepSys.AddBox(LnX1, 800, CurY, CurY + 40, "2")

    RepSys.AddLineVer(250, CurY, CurY + 40, "1")
    RepSys.AddLineVer(450, CurY, CurY + 40, "1")
    RepSys.AddLineVer(650, CurY, CurY + 40, "1")

    RepSys.AddText(50, 250, CurY + 10, "Insurance ID Type", "C", "2")
    RepSys.AddText(260, 450, CurY + 10, "24J/Electronic", "C", "2")
    RepSys.AddText(460, 650, CurY + 10, "33", "C", "2")
    RepSys.AddText(660, 800, CurY + 10, "Group", "C", "2")
    CurY += 60
    ' Only InsuranceIDType's count bounds the loop; the other three lists are read at the same
    ' index.
    For i As Integer = 0 To phys.InsuranceIDType.Count - 1

      RepSys.AddText(50, 250, CurY, phys.InsuranceIDType(i).ToString(), "C", "3")
      RepSys.AddText(260, 450, CurY, phys.CODE24K(i).ToString(), "C", "3")
      RepSys.AddText(460, 650, CurY, phys.CODE33(i).ToString(), "C", "3")
      RepSys.AddText(660, 800, CurY, phys.CODEEREF(i).ToString(), "C", "3")
      ' Each row takes 30 and a 10 gap after its rule. For two rows starting at c, rules fall at
      ' c+30 and c+70, and CurY ends at c+80, so CurY-10 is the last rule.
      CurY += 30
      RepSys.AddLineHor(LnX1, 800, CurY, "1")

      CurY += 10
    Next
    ' Column lines run from EndY down to the last row rule. With no rows they stop 10 below EndY.
    RepSys.AddLineVer(250, EndY, CurY - 10, "1")
    RepSys.AddLineVer(450, EndY, CurY - 10, "1")
    RepSys.AddLineVer(650, EndY, CurY - 10, "1")

    RepSys.AddRectangle(LnX1, 800, EndY, CurY - 10, "1")

  End Sub

  Private Function ShowReport() As Boolean
    ' The wait indicator is removed before the preview opens.
    WaitDelete()
    RepSys.PreviewReport()
    Return True
  End Function

  ' #####################################################################
  ' #####  ВЫВОД ОТЧЕТА #################################################
  ' #####################################################################

  Private Sub Print_Init()
    ' A fresh RepSys is created for each run, so earlier pages are not carried over.
    RepSys = New RepSys("Providers Report")
    CurPage = 0
  End Sub

  Private Sub Print_PageHeader(ByVal nPage As Integer)
    RepSys.AddRectangle(50, 800, 25, 100, "1")
    RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")
    RepSys.AddText(60, 500, 75, PrintDate, "L", "3")

    RepSys.AddText(200, 700, 30, "Providers Report", "C", "1")
  End Sub

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

  ' IDisposable
  Protected Overridable Sub Dispose(disposing As Boolean)
    ' Nothing is released here; the flag only marks the object as disposed.
    If Not Me.disposedValue Then
      If disposing Then

      End If
    End If
    Me.disposedValue = True
  End Sub

  Private disposedValue As Boolean
End Class
