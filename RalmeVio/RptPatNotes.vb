''' <summary>
''' Builds two printable reports on a RepSys page model and opens them in preview. RptPatNotes
''' prints one page group per entry in the note list: a company and physician header, patient and
''' insurance details, a diagnosis and procedure table from the claim's transactions, and the note
''' text wrapped to width. RptPatEditNote prints one patient's free-text file notes under a
''' page-numbered header. In both, RunReport calls CreateReportImage, which sets column positions,
''' creates RepSys and adds pages. CurY is the shared vertical cursor each print step advances, and
''' any overflow past 950 adds a page and redraws the header.
''' </summary>
Public Class RptPatNotes
  Implements IDisposable

  Public Class RptParams
    Implements IDisposable
    Public RepType As String = "PATNOTES"
    Public IdPatient As Integer
    Public PatFullName As String
    Public Notes As arNotes

    Public Sub Dispose() Implements IDisposable.Dispose
      Dispose(True)
      GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)

    End Sub
  End Class

  ''' <summary>
  ''' Created by Print_Init, which must run before any AddPage or AddText call.
  ''' </summary>
  Public WithEvents RepSys As RepSys
  Private Params As RptParams
  Private CurPage As Integer = 0
  Private CurY As Integer
  Private LnX1 As Integer
  Private LnX2 As Integer
  Private LnX3 As Integer
  Private DnX1 As Integer
  Private DnX2 As Integer

  Public Sub New(ByVal oParams As RptParams)
    Params = oParams
  End Sub
  ''' <summary>
  ''' CreateReportImage always returns True, so the preview and Dispose always follow it.
  ''' </summary>
  Public Sub RunReport()
    If CreateReportImage() Then
      ShowReport()
      Dispose()
    End If
  End Sub
  ''' <summary>
  ''' Draws the header box from y 25 to 100, with the physician found through the patient's
  ''' IDPHYSPROV, then resets CurY to 110 so content starts below the box.
  ''' </summary>
  Private Sub Print_PageHeader(ByVal IndexNote As Integer)
    Dim drPat As DataRow = Main.DM.Patient.GetRowById2(Params.IdPatient)
    Dim PhysName As String = Main.DM.Phys.GetFullNameById(CInt(drPat("IDPHYSPROV")))
    RepSys.AddRectangle(50, 800, 25, 100, "1")
    RepSys.AddText(60, 600, 30, Main.SI.Company, "L", "3")
    RepSys.AddText(700, 790, 30, Main.PrintDate, "R", "3")
    RepSys.AddText(60, 700, 75, PhysName, "L", "3")
    CurY = 110
  End Sub
  Private Sub Print_PatientData(ByVal IndexNote As Integer)
    Dim drPat As DataRow = Main.DM.Patient.GetRowById1(Params.IdPatient)
    Dim drPatAdd As DataRow = Main.DM.Patient.GetRowById2(Params.IdPatient)
    Dim drClaim As DataRow = Main.DM.Claims.GetRowById(Params.Notes(IndexNote).IdClaim)
    ' The claim id is concatenated straight into the query, and rows are ordered by ID so
    ' procedures print in transaction order.
    Dim drEvents As DataView = Main.DM.GetData("select * from TRANSACT where IDCLAIMS=" & Params.Notes(IndexNote).IdClaim.ToString & " order by ID")
    Dim DiagList As arDiagCodes
    RepSys.AddText(DnX1, 700, CurY, "Name:", "L", "2")
    RepSys.AddText(DnX1 + 120, 700, CurY, Main.DM.Patient.GetFullName(drPat), "L", "3")
    RepSys.AddText(400, 700, CurY, "Primary:", "L", "2")
    RepSys.AddText(495, 700, CurY, rwStr(Main.DM.Patient.GetPrimaryInsurById(Params.IdPatient), "NAME"), "L", "3")
    CurY += 20
    RepSys.AddText(DnX1, 700, CurY, "PAN:", "L", "2")
    RepSys.AddText(DnX1 + 120, 700, CurY, CStr(drPat("PAN")), "L", "3")
    RepSys.AddText(400, 700, CurY, "Secondary:", "L", "2")
    RepSys.AddText(495, 700, CurY, rwStr(Main.DM.Patient.GetSecondaryInsurById(Params.IdPatient), "NAME"), "L", "3")
    RepSys.AddText(400, 700, CurY + 20, "Date of Birth:", "L", "2")
    RepSys.AddText(505, 700, CurY + 20, CDate(drPatAdd("DOB")).ToShortDateString, "L", "3")
    CurY += 20
    RepSys.AddText(DnX1, 700, CurY, "Date of Service:", "L", "2")
    RepSys.AddText(DnX1 + 120, 700, CurY, Main.GetDateAsString224(Params.Notes(IndexNote).DOS), "L", "3")
    CurY += 30
    RepSys.AddText(DnX1, 700, CurY, "Diagnosis", "L", "2")
    RepSys.AddText(DnX2, 700, CurY, "Procedures", "L", "2")
    CurY += 20
    DiagList = New arDiagCodes
    Dim index As Integer
    ' Each of the six diagnosis columns of every transaction is passed to CheckAddDiagnosis, so
    ' the diagnosis column is built from all of them.
    For index = 0 To (drEvents.Count - 1)
      DiagList.CheckAddDiagnosis(CInt(drEvents(index)("IDDIAGNOS")))
      DiagList.CheckAddDiagnosis(CInt(drEvents(index)("IDDIAGNOS2")))
      DiagList.CheckAddDiagnosis(CInt(drEvents(index)("IDDIAGNOS3")))
      DiagList.CheckAddDiagnosis(CInt(drEvents(index)("IDDIAGNOS4")))
      DiagList.CheckAddDiagnosis(CInt(drEvents(index)("IDDIAGNOS5")))
      DiagList.CheckAddDiagnosis(CInt(drEvents(index)("IDDIAGNOS6")))
    Next
    ' Both columns start at tmpY: diagnoses fill the left half first, then CurY is rewound so
    ' procedures share the same rows, each row redrawn as a full-width box split at LnX2.
    Dim tmpY As Integer = CurY
    For index = 0 To DiagList.Count - 1
      RepSys.AddRectangle(50, 800, CurY, CurY + 20, "1")
      RepSys.AddLineVer(LnX2, CurY, CurY + 20, "1")
      RepSys.AddText(DnX1, 700, CurY, DiagList(index).Code & " " & DiagList(index).Name, "L", "3")
      CurY += 20
    Next
    CurY = tmpY
    For index = 0 To drEvents.Count - 1
      Dim IdProc As Integer = CInt(drEvents(index)("IDPROCCODE"))
      Dim ProcCode As String = Main.DM.ProcCode.GetCodeNameById(IdProc)
      RepSys.AddRectangle(50, 800, CurY, CurY + 20, "1")
      RepSys.AddLineVer(LnX2, CurY, CurY + 20, "1")
      ' Procedure text runs from DnX2 (430) to LnX3 - 5 (795), inside the right half of the box.
      RepSys.AddText(DnX2, LnX3 - 5, CurY, ProcCode, "L", "3")
      CurY += 20
    Next
    ' Moves the cursor below the taller column plus a 10 gap; for example, 3 diagnoses and 5
    ' procedures give tmpY + 100 + 10.
    CurY = tmpY + (Main.Max(DiagList.Count, drEvents.Count) * 20) + 10
  End Sub
  Private Sub Print_Template(ByVal IndexNote As Integer)
    Dim index As Integer
    Dim Str1 As String
    For index = 0 To Main.GetLinesCount(Params.Notes(IndexNote).TextLines) - 1
      Str1 = Main.GetLine(Params.Notes(IndexNote).TextLines, index)
      Print_LongLine(Str1, IndexNote)
    Next
  End Sub
  ''' <summary>
  ''' Repeatedly takes the prefix that GetStringForPrint fits into width 700, prints it at x 50 and
  ''' cuts it from the remainder. The loop ends once the prefix is the whole remainder, and the
  ''' trailing space added first gives the last word a break point.
  ''' </summary>
  Private Sub Print_LongLine(ByVal Str1 As String, ByVal IndexNote As Integer)
    Dim Str2 As String = ""
    Str1 &= " "
    Do While Str1.Length > 0
      Str2 = GetStringForPrint(Str1, Main.FN.FnArial10, 700, True)
      If Str2.Length = Str1.Length Then
        Str1 = ""
      Else
        Str1 = Str1.Substring(Str2.Length)
      End If
      RepSys.AddText(50, 850, CurY, Str2, "L", "3")
      CurY += 20
      ' A line that crosses 950 starts a new page whose header sets CurY back to 110, so the
      ' following text continues there.
      If CurY > 950 Then
        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader(IndexNote)
      End If
    Loop
  End Sub
  Private Sub Print_Init()
    RepSys = New RepSys("PatNotes")
  End Sub
  ''' <summary>
  ''' Column positions are LnX1 50, LnX2 425, LnX3 800, DnX1 55 and DnX2 430; each note begins on a
  ''' fresh page with its own header, patient block and text.
  ''' </summary>
  Private Function CreateReportImage() As Boolean
    WaitShow()
    LnX1 = 50
    LnX2 = LnX1 + 375
    LnX3 = 800
    DnX1 = LnX1 + 5
    DnX2 = LnX2 + 5

    Print_Init()
    Dim index As Integer
    For index = 0 To Params.Notes.Count - 1
      CurPage += 1
      RepSys.AddPage()
      Print_PageHeader(index)
      Print_PatientData(index)
      Print_Template(index)
    Next
    Return True
  End Function
  Private Function ShowReport() As Boolean
    WaitDelete()
    RepSys.PreviewReport()
    Return True
  End Function

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub
  Protected Overridable Sub Dispose(ByVal disposing As Boolean)

  End Sub
End Class

Public Class RptPatEditNote
  Implements IDisposable

  Public Class RptParams
    Implements IDisposable
    Public RepType As String = "PATEXT"
    Public PAN As String
    Public FirstName As String
    Public LastName As String
    Public Notes As String
    Public MI As String

    Public Sub Dispose() Implements IDisposable.Dispose
      Dispose(True)
      GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)

    End Sub
  End Class

  Public WithEvents RepSys As RepSys
  Private Params As RptParams
  Private CurPage As Integer = 0
  Private CurY As Integer
  Private LnX1 As Integer
  Private LnX2 As Integer
  Private LnX3 As Integer
  Private DnX1 As Integer
  Private DnX2 As Integer

  Public Sub New(ByVal oParams As RptParams)
    Params = oParams
  End Sub
  Public Sub RunReport()
    If CreateReportImage() Then
      ShowReport()
      Dispose()
    End If
  End Sub
  ''' <summary>
  ''' Unlike RptPatNotes, the header shows CurPage, which callers increment before adding each page,
  ''' and content starts lower at 120.
  ''' </summary>
  Private Sub Print_PageHeader()
    RepSys.AddRectangle(50, 800, 25, 100, "1")
    RepSys.AddText(650, 790, 30, "Page: " & CurPage.ToString, "R", "2")
    RepSys.AddText(60, 200, 75, Main.PrintDate, "L", "3")
    RepSys.AddText(200, 700, 30, "Patient Notes", "C", "1")
    CurY = 120
  End Sub
  ''' <summary>
  ''' Prints name and PAN fields in label and value pairs using the columns set by
  ''' CreateReportImage, then wraps the notes at width 650 starting from x 70.
  ''' </summary>
  Private Sub Print_FileNotes()
    RepSys.AddText(LnX1, DnX1, CurY, "Last Name:", "L", "2")
    RepSys.AddText(DnX1 + 10, LnX2, CurY, Params.LastName, "L", "3")
    RepSys.AddText(LnX2, DnX2, CurY, "First Name:", "L", "2")
    RepSys.AddText(DnX2 + 10, LnX3, CurY, Params.FirstName, "L", "3")
    RepSys.AddText(LnX3 + 50, LnX3 + 70, CurY, "MI:", "L", "2")
    RepSys.AddText(LnX3 + 75, 800, CurY, Params.MI, "L", "3")
    CurY += 20
    RepSys.AddText(LnX1, DnX1, CurY, "PAN:", "L", "2")
    RepSys.AddText(DnX1 + 10, 700, CurY, Params.PAN, "L", "3")
    CurY += 80
    RepSys.AddText(LnX1, DnX1 + 50, CurY, "FILE NOTES AS OF", "C", "2")
    RepSys.AddText(DnX1 + 60, 700, CurY, Main.PrintDate, "L", "3")
    CurY += 30
    Dim Str2 As String = ""
    Dim Str1 As String = Params.Notes
    Str1 &= " "
    Do While Str1.Length > 0
      Str2 = GetStringForPrint(Str1, Main.FN.FnArial10, 650, True)
      If Str2.Length = Str1.Length Then
        Str1 = ""
      Else
        Str1 = Str1.Substring(Str2.Length)
      End If
      ' Only the text before the first line feed in a chunk is printed; the rest is pushed back in
      ' front of the remainder. For example, the chunk "abc" LF "def " prints "abc", and the next
      ' pass starts with "def ".
      If Str2.Contains(vbLf) Then
        Dim indx As Integer = Str2.IndexOf(vbLf)
        Dim Strtmp As String = Str2.Substring(indx + 1)
        Dim NewLine As String = Str2.Substring(0, indx)
        Str1 = Strtmp & Str1
        RepSys.AddText(70, 800, CurY, NewLine, "L", "3")
      Else
        RepSys.AddText(70, 900, CurY, Str2, "L", "3")
      End If
      CurY += 20
      ' On overflow the header is redrawn with the new page number and CurY resets to 120.
      If CurY > 950 Then
        CurPage += 1
        RepSys.AddPage()
        Print_PageHeader()
      End If
    Loop
  End Sub
  Private Sub Print_Init()
    RepSys = New RepSys("PatEditNotes")
  End Sub
  ''' <summary>
  ''' Resulting positions are LnX1 50, DnX1 125, LnX2 295, DnX2 370 and LnX3 540, so the MI label
  ''' sits at 590 to 610 and its value starts at 615.
  ''' </summary>
  Private Function CreateReportImage() As Boolean
    WaitShow()

    LnX1 = 50
    DnX1 = LnX1 + 75
    LnX2 = DnX1 + 170
    DnX2 = LnX2 + 75
    LnX3 = DnX2 + 170

    Print_Init()
    ' CurPage must become 1 before Print_PageHeader so the first page shows "Page: 1".
    CurPage += 1
    RepSys.AddPage()
    Print_PageHeader()
    Print_FileNotes()
    Return True
  End Function
  Private Function ShowReport() As Boolean
    WaitDelete()
    RepSys.PreviewReport()
    Return True
  End Function

  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub
  Protected Overridable Sub Dispose(ByVal disposing As Boolean)

  End Sub
End Class
