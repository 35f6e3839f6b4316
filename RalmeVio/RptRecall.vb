''' <summary>
''' Builds a recall report for a set of patients on a RepSys page model and opens it in a preview,
''' as a paginated telephone table, one letter page per patient, or both in that order. RunReport
''' drives the flow. CreateReportImage fixes the column grid, creates the RepSys and loads patient
''' and provider details, then the Print_ methods draw while sharing CurY as the vertical cursor and
''' CurPage as the page counter. RptParams carries every choice, and IsLastVisit switches both the
''' heading and the date column between last visit and recall date. When the preview closes, the
''' handler offers to save each letter through the WM object.
''' </summary>
Public Class RptRecall
  Implements IDisposable


  ''' <summary>
  ''' Holds the report options and inputs; the defaults give a phone list only, keyed on last visit,
  ''' with the month and year taken from today's date when the instance is created.
  ''' </summary>
  Public Class RptParams
    Implements IDisposable

    Public RepType As String = "RECALL"

    Public IsPhoneList As Boolean = True
    Public IsLetter As Boolean = False
    Public FromMonth As Integer = Date.Today.Month
    Public FromYear As Integer = Date.Today.Year
    Public Logo As String = ""
    ''' <summary>
    ''' Patients is the list that both the table and the letters iterate; the constructor always
    ''' creates one, so it is never Nothing on a new instance.
    ''' </summary>
    Public Patients As arPatients
    Public ParText As arParTexts.drParText
    ''' <summary>
    ''' Callers need not fill ImLogo, because CreateReportImage loads it from Logo when letters are
    ''' requested and RptRecall.Dispose sets it back to Nothing.
    ''' </summary>
    Public ImLogo As Image

    Public IsLastVisit As Boolean = True
    Public IsRecall As Boolean = False
    ''' <summary>
    ''' RecallFrom and RecallTo appear in the page heading only when IsLastVisit is False; both
    ''' default to 1 January 1900.
    ''' </summary>
    Public RecallFrom As Date = New Date(1900, 1, 1)
    Public RecallTo As Date = New Date(1900, 1, 1)
    Public RecallNote As String = ""

    Public Sub New()
      Me.Patients = New arPatients()
      Me.ParText = New arParTexts.drParText(0)
    End Sub 'New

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
    End Sub


#End Region

  End Class
  Private Params As RptParams

  Public Sub New(oParams As RptParams)
    Params = oParams
  End Sub

  ''' <summary>
  ''' CreateReportImage always returns True, so the preview is always opened; Dispose then clears
  ''' Params.ImLogo.
  ''' </summary>
  Public Sub RunReport()
    If CreateReportImage() Then
      ShowReport()
      Me.Dispose()
    End If
  End Sub

  ''' <summary>
  ''' Draws one 20-unit table row and advances CurY. The page-break test runs before drawing: the
  ''' header pair leaves CurY at 140, so rows start at 140, 160, up to 940, and once CurY reaches
  ''' 960 (over 950) a new page with fresh headers starts, giving 41 rows per page.
  ''' </summary>
  Private Sub Print_TableDetails(Pat As arPatients.drPatient)
    If CurY > 950 Then
      CurPage = CurPage + 1
      RepSys.AddPage()

      Print_PageHeader()
      Print_TableHeader()
    End If

    Dim HgtRow As Integer = 20
    ' Each cell's text spans DnXk to LnX(k+1) - 5, leaving 5 units of padding inside both borders;
    ' the rectangle outlines the row and the vertical lines split it into eight columns.
    RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + HgtRow, "1")
    RepSys.AddLineVer(LnX2, CurY, CurY + HgtRow, "1")
    RepSys.AddLineVer(LnX3, CurY, CurY + HgtRow, "1")
    RepSys.AddLineVer(LnX4, CurY, CurY + HgtRow, "1")
    RepSys.AddLineVer(LnX5, CurY, CurY + HgtRow, "1")
    RepSys.AddLineVer(LnX6, CurY, CurY + HgtRow, "1")
    RepSys.AddLineVer(LnX7, CurY, CurY + HgtRow, "1")
    RepSys.AddLineVer(LnX8, CurY, CurY + HgtRow, "1")

    RepSys.AddText(DnX1, LnX2 - 5, CurY + 1, Pat.PAN, "L", "5")
    RepSys.AddText(DnX2, LnX3 - 5, CurY + 1, Pat.FullName, "L", "5")
    RepSys.AddText(DnX3, LnX4 - 5, CurY + 1, Main.GetDateAsString224(Pat.DOB), "L", "5")
    RepSys.AddText(DnX4, LnX5 - 5, CurY + 1, Pat.HomePhone, "L", "5")
    RepSys.AddText(DnX5, LnX6 - 5, CurY + 1, Pat.WorkPhone, "L", "5")
    RepSys.AddText(DnX6, LnX7 - 5, CurY + 1, Pat.CellPhone, "L", "5")

    ' The seventh column must match the label chosen in Print_TableHeader, so both test the same
    ' IsLastVisit flag.
    If Params.IsLastVisit Then
      RepSys.AddText(DnX7, LnX8 - 5, CurY + 1, Main.GetDateAsString224(Pat.LastVisit), "L", "5")
    Else
      RepSys.AddText(DnX7, LnX8 - 5, CurY + 1, Main.GetDateAsString224(Pat.ReCallDate), "L", "5")
    End If
    RepSys.AddText(DnX8, LnX9 - 5, CurY + 1, Pat.RecallNote, "L", "5")


    CurY = CurY + HgtRow
  End Sub

  ''' <summary>
  ''' Draws the framed heading block from y 25 to 100 with page number, print date, title and date
  ''' range, then places CurY at 110 just below it; callers draw the table header right after so
  ''' every page gets column labels.
  ''' </summary>
  Private Sub Print_PageHeader()

    RepSys.AddRectangle(50, 800, 25, 100, "1")
    RepSys.AddText(650, 790, 30, "Page: " & CurPage.ToString(), "R", "2")

    RepSys.AddText(60, 200, 75, Main.PrintDate(), "L", "3")
    RepSys.AddText(200, 700, 30, "Recall", "C", "1")
    If Params.IsLastVisit Then
      RepSys.AddText(200, 700, 55, "Last Visit Before: " & Main.GetDateShortest34(Params.FromYear, Params.FromMonth), "C", "2")
    Else
      RepSys.AddText(200, 700, 55, "Recall From: " & Main.GetDateAsString224(Params.RecallFrom) & " To: " & Main.GetDateAsString224(Params.RecallTo), "C", "2")
    End If
    RepSys.AddText(200, 700, 75, "Patients Telephone List", "C", "2")

    ' set the current print point
    CurY = 110
  End Sub

  ''' <summary>
  ''' Draws the 30-unit label row on the same grid as the detail rows; labels sit 5 units below the
  ''' row top, where data rows use 1.
  ''' </summary>
  Private Sub Print_TableHeader()
    Dim HgtRow As Integer = 30
    RepSys.AddRectangle(LnX1, LnX9, CurY, CurY + HgtRow, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + HgtRow, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + HgtRow, "1")
    RepSys.AddLine(LnX4, LnX4, CurY, CurY + HgtRow, "1")
    RepSys.AddLine(LnX5, LnX5, CurY, CurY + HgtRow, "1")
    RepSys.AddLine(LnX6, LnX6, CurY, CurY + HgtRow, "1")
    RepSys.AddLine(LnX7, LnX7, CurY, CurY + HgtRow, "1")
    RepSys.AddLine(LnX8, LnX8, CurY, CurY + HgtRow, "1")

    RepSys.AddText(DnX1, LnX2 - 5, CurY + 5, "PAN", "L", "5")
    RepSys.AddText(DnX2, LnX3 - 5, CurY + 5, "Patient", "L", "4")
    RepSys.AddText(DnX3, LnX4 - 5, CurY + 5, "DOB", "L", "4")
    RepSys.AddText(DnX4, LnX5 - 5, CurY + 5, "Home Phone", "L", "4")
    RepSys.AddText(DnX5, LnX6 - 5, CurY + 5, "Work Phone", "L", "4")
    RepSys.AddText(DnX6, LnX7 - 5, CurY + 5, "Cell Phone", "L", "4")
    If Params.IsLastVisit Then
      RepSys.AddText(DnX7, LnX8 - 5, CurY + 5, "Last Visit", "L", "4")
    Else
      RepSys.AddText(DnX7, LnX8 - 5, CurY + 5, "Recall Date", "L", "4")
    End If
    RepSys.AddText(DnX8, LnX9 - 5, CurY + 5, "Note", "L", "4")

    CurY = CurY + HgtRow
  End Sub

  ''' <summary>
  ''' A fresh RepSys is made per run and must exist before any Add call; because RepSys is declared
  ''' WithEvents, the PreviewClosed handler attaches to the new instance.
  ''' </summary>
  Private Sub Print_Init()
    RepSys = New RepSys("Recall")
  End Sub

  ''' <summary>
  ''' Lays out one letter per page: logo at top right, provider block, patient address block,
  ''' salutation, then every line of ParText. CurY starts at 50 and the logo does not move it, so
  ''' the provider block begins at the same height as the image.
  ''' </summary>
  Private Sub Print_OnePatientLetter(Pat As arPatients.drPatient)
    Dim i As Integer
    Dim sTemp As String

    ' start new page, add image to current page
    CurPage = CurPage + 1
    RepSys.AddPage()
    CurY = 50

    If Params.ImLogo IsNot Nothing Then
      ' Narrow logos are drawn at natural size with their right edge at 800; wider ones are scaled
      ' into the 450-unit band 350..800 keeping aspect ratio, e.g. 900 x 300 gives 450 / 900 * 300
      ' = 150 and a bottom edge of 50 + 150 = 200.
      If Params.ImLogo.Width < 450 Then
        RepSys.AddImage(800 - Params.ImLogo.Width, CurY, Params.ImLogo)
      Else
        Dim h As Integer = CInt(450 / Params.ImLogo.Width * Params.ImLogo.Height) + CurY
        RepSys.AddImageScaled(350, 800, CurY, h, Params.ImLogo)
      End If
    End If

    RepSys.AddText(50, 700, CurY, Pat.Provider.FullName, "L", "2")
    CurY = CurY + 20
    RepSys.AddText(50, 700, CurY, Pat.Provider.Address1.Trim & " " & Pat.Provider.Address2.Trim, "L", "2")
    CurY = CurY + 20
    RepSys.AddText(50, 700, CurY, Pat.Provider.City.Trim & ", " & Pat.Provider.State.Trim & " " & Main.GetZipAsString(Pat.Provider.Zip, Pat.Provider.ZipExt), "L", "2")
    CurY = CurY + 20
    ' Each three-line address block adds 3 x 20 and then a 60-unit gap, so the patient name lands
    ' at 170, 120 below the provider name at 50.
    CurY = CurY + 60

    RepSys.AddText(50, 700, CurY, Pat.FullName, "L", "2")
    CurY = CurY + 20
    RepSys.AddText(50, 700, CurY, Pat.Address1.Trim & " " & Pat.Address2.Trim, "L", "2")
    CurY = CurY + 20
    RepSys.AddText(50, 700, CurY, Pat.City.Trim & ", " & Pat.State.Trim & " " & Main.GetZipAsString(Pat.Zip, Pat.ZipExt), "L", "2")
    CurY = CurY + 20
    CurY = CurY + 60

    RepSys.AddText(50, 700, CurY, "Dear " & Pat.FirstName.Trim & " " & Pat.LastName.Trim & ",", "L", "3")
    CurY = CurY + 20

    ' GetLinesCount and GetLine walk the stored paragraph text; each line gets its own 20-unit row
    ' across 50..800.
    For i = 0 To GetLinesCount(Params.ParText.TextLines) - 1
      sTemp = GetLine(Params.ParText.TextLines, i)
      RepSys.AddText(50, 800, CurY, sTemp, "L", "3")
      CurY = CurY + 20
    Next i
  End Sub

  ''' <summary>
  ''' The grid is fixed first because every Print_ method reads LnX/DnX: columns are 60, 135, 70,
  ''' 90, 125, 90 and 70 wide from x 50, giving LnX8 = 690 and a 110-unit last column up to 800.
  ''' </summary>
  Private Function CreateReportImage() As Boolean
    WaitShow()
    LnX1 = 50
    LnX2 = LnX1 + 60
    LnX3 = LnX2 + 135
    LnX4 = LnX3 + 70
    LnX5 = LnX4 + 90
    LnX6 = LnX5 + 125
    LnX7 = LnX6 + 90
    LnX8 = LnX7 + 70
    LnX9 = 800

    DnX1 = LnX1 + 5
    DnX2 = LnX2 + 5
    DnX3 = LnX3 + 5
    DnX4 = LnX4 + 5
    DnX5 = LnX5 + 5
    DnX6 = LnX6 + 5
    DnX7 = LnX7 + 5
    DnX8 = LnX8 + 5


    Dim i As Integer

    Print_Init()
    ' Patient and provider details are filled before any drawing, since rows and letters read
    ' fields such as FullName, the phones and Provider.
    Params.Patients.FillPatientsInfo()
    Params.Patients.FillProvidersInfo()

    ' Phone list pages come first; CurPage is incremented for every page added in either section.
    If Params.IsPhoneList Then

      ' start new page, add image to current page
      CurPage = CurPage + 1
      RepSys.AddPage()

      Print_PageHeader()
      Print_TableHeader()
      For i = 0 To Params.Patients.Count - 1
        Print_TableDetails(Params.Patients(i))
      Next i

    End If

    If Params.IsLetter Then
      Dim ImLogo As Bitmap
      ' A missing logo file and one that Bitmap cannot load both leave ImLogo as Nothing, and the
      ' letters are then drawn without a logo.
      If IsFileExist(Params.Logo) Then
        Try
          ImLogo = New Bitmap(Params.Logo)
          Params.ImLogo = ImLogo
          ' The open preview draws the logo, so it is released when the preview closes.
          AddHandler RepSys.PreviewClosed, AddressOf ImLogo.Dispose
        Catch
          MsgBox("Invalid Logo file. An unintelligible format ignored.", vbInformation, C_ZENTEVEL)
          Params.ImLogo = Nothing
        End Try
      Else
        Params.ImLogo = Nothing
      End If

      For i = 0 To Params.Patients.Count - 1
        Print_OnePatientLetter(Params.Patients(i))

      Next i
      ' Only the local variable is cleared; Params.ImLogo still holds the bitmap for the preview.
      ImLogo = Nothing
    End If

    Return True
  End Function

  Private Function ShowReport() As Boolean
    WaitDelete()
    RepSys.PreviewReport()
    Return True
  End Function


  Public WithEvents RepSys As RepSys
  Private CurPage As Integer = 0
  Private CurY As Integer
  Private LnX1, LnX2, LnX3, LnX4, LnX5, LnX6, LnX7, LnX8, LnX9 As Integer
  Private DnX1, DnX2, DnX3, DnX4, DnX5, DnX6, DnX7, DnX8 As Integer

  ''' <summary>
  ''' Runs when the preview closes. For letter reports it asks once: No skips saving for every
  ''' patient, and Yes saves one attachment per patient in list order.
  ''' </summary>
  Private Sub FrPreview_HandleDestroyed() Handles RepSys.PreviewClosed
    Dim i As Integer
    Dim Answ As MsgBoxResult
    ' save attachments if exist
    If Params.IsLetter Then
      Answ = MsgBox("Do you want to save letter as attachment?",
                          MsgBoxStyle.YesNo, Main.C_ZENTEVEL)
      If Answ = vbNo Then Exit Sub
      For i = 0 To Params.Patients.Count - 1
        Save_OnePatientLetter(Params.Patients(i))
      Next i
    End If

  End Sub

  ''' <summary>
  ''' Creates and releases the WM Word object around each single letter and saves settings after
  ''' each one; if CreateWordObject returns False, that patient is skipped with no message.
  ''' </summary>
  Private Sub Save_OnePatientLetter(Pat As arPatients.drPatient)
    If WM.CreateWordObject() Then
      WM.CreatePatLetter(Params, Pat)
      WM.DisposeWordObject()
      US.SaveSettings()
    End If
  End Sub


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
    ' Only the reference is dropped here; the bitmap itself is disposed by the PreviewClosed
    ' handler added in CreateReportImage.
    If disposing Then
      Params.ImLogo = Nothing
    End If
  End Sub


#End Region

End Class
