''' <summary>
''' Builds a printable users list and previews it. Each user in the users data view gets one row,
''' ordered by login ID, with a column for each of seven permission flags. RunReport first collects
''' user IDs into Params.IdUsers, then CreateReportImage draws onto a RepSys document, and
''' ShowReport previews it. CurY carries the vertical drawing position from the page header to the
''' table header to each detail row, and CurPage counts pages. Print_Init must run before any
''' drawing call because it creates RepSys.
''' </summary>
Public Class RptUsers : Implements IDisposable
  Private Params As RptParams
  Private RepSys As RepSys
  Private CurPage As Integer = 0
  Private CurY As Integer
  ''' <summary>
  ''' Vertical grid-line positions. LnX1 and LnX10 are the outer table edges, and each adjacent pair
  ''' bounds one column.
  ''' </summary>
  Private LnX1, LnX2, LnX3, LnX4, LnX5, LnX6, LnX7, LnX8, LnX9, LnX10 As Integer
  ''' <summary>
  ''' Text start positions, 5 units right of the matching grid line, used for the left-aligned
  ''' cells.
  ''' </summary>
  Private DnX1, DnX2, DnX3, DnX4, DnX5, DnX6, DnX7, DnX8, DnX9 As Integer

  Sub New()
    Params = Main.RP.LoadRptUsersParams()
  End Sub


  Public Sub RunReport()
    ' AndAlso stops at the first False, so the report is previewed only when both steps return
    ' True.
    If (GetUsers() AndAlso CreateReportImage()) Then
      ShowReport()
    End If
  End Sub
  Private Function GetUsers() As Boolean
    ' A new list replaces any IDs the loaded parameters held, so running the report again does not
    ' duplicate rows.
    Params.IdUsers = New ArrayList
    Dim dv As DataView = Main.DM.Users.GetDataView
    ' Sorting here fixes the row order, because IDs are stored in the order the sorted view
    ' returns them.
    dv.Sort = "[LOGINID]"
    For i As Integer = 0 To dv.Count - 1
      Params.IdUsers.Add(CInt(dv(i)("ID")))
    Next
    Return True
  End Function
  Private Function CreateReportImage() As Boolean
    ' Name spans 50–280 and login spans 280–380. Seven 60-wide flag columns then run from 380 to
    ' 800.
    LnX1 = 50
    LnX2 = 280
    LnX3 = 380
    LnX4 = 440
    LnX5 = 500
    LnX6 = 560
    LnX7 = 620
    LnX8 = 680
    LnX9 = 740
    LnX10 = 800
    DnX1 = LnX1 + 5
    DnX2 = LnX2 + 5
    DnX3 = LnX3 + 5
    DnX4 = LnX4 + 5
    DnX5 = LnX5 + 5
    DnX6 = LnX6 + 5
    DnX7 = LnX7 + 5
    DnX8 = LnX8 + 5
    DnX9 = LnX9 + 5



    Print_Init()
    CurPage = 0
    CurPage += 1
    RepSys.AddPage()
    Print_PageHeader(CurPage)
    Print_TableHeader()
    ' With no users, the message sits 20 below the table header, at y 160.
    If (Params.IdUsers.Count > 0) Then
      Dim ID As Integer
      For i As Integer = 0 To Params.IdUsers.Count - 1
        ID = CInt(Params.IdUsers(i))
        Print_TableDetails(ID)
      Next
    Else
      RepSys.AddText(DnX1, 500, CurY + 20, "There are no users found!", "L", "5")
    End If
    Return True
  End Function
  Private Function ShowReport() As Boolean
    Main.WaitDelete()
    RepSys.PreviewReport()
    Return True
  End Function

  Private Sub Print_Init()
    RepSys = New RepSys("Users List")
  End Sub
  Private Sub Print_PageHeader(ByVal nPage As Integer)
    RepSys.AddRectangle(50, 800, 25, 100, "1")
    RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")
    RepSys.AddText(60, 200, 75, Main.PrintDate(), "L", "3")
    RepSys.AddText(200, 700, 30, "Users List", "C", "1")
    ' The page header box covers y 25–100, so the table begins just below it.
    CurY = 110
  End Sub
  Private Sub Print_TableHeader()

    ' The start is reset here, so the header is always placed at 110 whatever CurY held before.
    CurY = 110
    Dim DY As Integer = 30
    RepSys.AddRectangle(LnX1, LnX10, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX4, LnX4, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX5, LnX5, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX6, LnX6, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX7, LnX7, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX8, LnX8, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX9, LnX9, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX10, LnX10, CurY, CurY + DY, "1")

    RepSys.AddText(DnX1, DnX1 + 200, CurY + 5, "User Name", "L", "4")
    RepSys.AddText(DnX2, DnX2 + 200, CurY + 5, "Login ID", "L", "4")
    RepSys.AddText(LnX3, LnX4, CurY + 5, "Super", "C", "4")
    RepSys.AddText(LnX4, LnX5, CurY + 5, "Claims", "C", "4")
    RepSys.AddText(LnX5, LnX6, CurY + 5, "Schedule", "C", "4")
    RepSys.AddText(LnX6, LnX7, CurY + 5, "Patients", "C", "4")
    RepSys.AddText(LnX7, LnX8, CurY + 5, "Pay & Adj", "C", "4")
    RepSys.AddText(LnX8, LnX9, CurY + 5, "Setup", "C", "4")
    RepSys.AddText(LnX9, LnX10, CurY + 5, "Reports", "C", "4")


    ' This advance by the header height makes the first detail row start at 140.
    CurY += DY
  End Sub
  Private Sub Print_TableDetails(ByVal nIdUser As Integer)
    ' The check runs before drawing, and rows start at 140, 160, …. A row at 940 still prints,
    ' while the next one at 960 starts a new page, giving 41 rows per page.
    If (CurY > 950) Then
      CurPage += 1
      RepSys.AddPage()
      Print_PageHeader(CurPage)
      Print_TableHeader()
    End If
    Dim dr As DataRow = Main.DM.Users.GetRowById(nIdUser)

    Dim DY As Integer = 20
    RepSys.AddRectangle(LnX1, LnX10, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX4, LnX4, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX5, LnX5, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX6, LnX6, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX7, LnX7, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX8, LnX8, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX9, LnX9, CurY, CurY + DY, "1")
    RepSys.AddLine(LnX10, LnX10, CurY, CurY + DY, "1")

    ' The name and login text boxes reach x 500, past their own column edges.
    RepSys.AddText(DnX1, 500, CurY + 1, Main.DM.Patient.GetFullName(dr), "L", "5")
    RepSys.AddText(DnX2, 500, CurY + 1, CStr(dr("LOGINID")), "L", "5")
    If (CBool(dr("ENSUPER"))) Then
      ' The mark is drawn in style "6" only when the flag is true. A false flag leaves the cell
      ' empty.
      RepSys.AddText(LnX3, LnX4, CurY + 1, "ü", "C", "6")
    End If
    If (CBool(dr("ENCLAIM"))) Then
      RepSys.AddText(LnX4, LnX5, CurY + 1, "ü", "C", "6")
    End If
    If (CBool(dr("ENSCH"))) Then
      RepSys.AddText(LnX5, LnX6, CurY + 1, "ü", "C", "6")
    End If
    If (CBool(dr("ENPATIENT"))) Then
      RepSys.AddText(LnX6, LnX7, CurY + 1, "ü", "C", "6")
    End If
    If (CBool(dr("ENPAYNADJ"))) Then
      RepSys.AddText(LnX7, LnX8, CurY + 1, "ü", "C", "6")
    End If
    If (CBool(dr("ENSETUP"))) Then
      RepSys.AddText(LnX8, LnX9, CurY + 1, "ü", "C", "6")
    End If
    If (CBool(dr("ENREPORT"))) Then
      RepSys.AddText(LnX9, LnX10, CurY + 1, "ü", "C", "6")
    End If


    CurY += DY

  End Sub

#Region "IDisposable Support"
  Protected Overridable Sub Dispose(disposing As Boolean)
  End Sub
  Public Sub Dispose() Implements IDisposable.Dispose
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub
#End Region
  ''' <summary>
  ''' Holds the report type tag and the ordered list of user IDs that the report reads.
  ''' </summary>
  Public Class RptParams : Implements IDisposable
    Public RepType As String = "USERS"
    Public IdUsers As ArrayList = New ArrayList

#Region "IDisposable Support"
    Protected Overridable Sub Dispose(disposing As Boolean)
      If (disposing) Then
        ' Clearing and dropping the list on explicit disposal releases the stored IDs.
        IdUsers.Clear()
        IdUsers = Nothing
      End If
    End Sub
    Public Sub Dispose() Implements IDisposable.Dispose
      Dispose(True)
      GC.SuppressFinalize(Me)
    End Sub
#End Region
  End Class
End Class
