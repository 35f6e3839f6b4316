''' <summary>
''' Lets the user pick providers and then builds and previews a "Credit Balance" report of their
''' copay records that still have a positive balance. The form loads the physician table into a
''' view, adds an unbound "_SELECT" check column, filters to rows whose PROVIDER flag is true, sorts
''' by CODE and binds it to a read-only grid. OK copies each checked row's ID, code and names into
''' RptCreditBlance.Params.Providers and calls RunReport. The report then creates a RepSys and walks
''' the provider list in order, drawing a table header, one line per copay and a totals box for
''' each. All drawing shares the fields CurY (vertical cursor), CurPage, SumAmt/SumBalance and the
''' column positions, and these are set in CreateReportImage before any Print_ method runs.
''' </summary>
Public Class FrRptCreditBalance
  Private dvPhys As DataView

#Region " Form fuctions "
  '--------------------------------------------------------------------------
  Public Sub New()
    ' This call is required by the Windows Form Designer.
    InitializeComponent()
    FormNew()
  End Sub
  '-------------------------------------------------------------------------
  Private Sub FormNew()
    ' The wait cursor set here is only restored in FormShown, so it stays on while the data loads
    ' and the grid is built.
    Me.Cursor = Cursors.WaitCursor
    SuspendLayout()
    Text = "Floating Credit Report"

    Me.Left += GetRandPos()
    Me.Top += GetRandPos()

    ' The grid is only configured and bound when LoadData reports success.
    If LoadData() Then GridInit()
    RePos()
    WaitDelete()
    ResumeLayout(False)
  End Sub
  '-------------------------------------------------------------------------
  Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    ' Once the form is visible, the current cell moves to column 1 of the current row, but only
    ' when the grid has a current row.
    If Grid1.CurrentRowIndex >= 0 Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
    Me.Cursor = Cursors.Default
    Grid1.Focus()
  End Sub
  '-------------------------------------------------------------------------
  Private Function LoadData() As Boolean
    dvPhys = DM.Phys.GetDataView(True)
    dvPhys.Table.TableName = "PHYS"

    ' The check column is added to the underlying table, so every row gets it, including rows the
    ' PROVIDER filter hides.
    dvPhys.Table.Columns.Add("_SELECT", GetType(Boolean))
    If dvPhys Is Nothing Then Return False
    For Each dr As DataRow In dvPhys.Table.Rows
      ' Every row starts unchecked so that CBool in BtOk_Click reads False instead of DBNull,
      ' which CBool cannot convert.
      dr("_SELECT") = False
    Next

    ' From here on the view exposes only provider rows in CODE order, and BtOk_Click walks this
    ' same filtered, sorted view.
    dvPhys.RowFilter = "[PROVIDER]=TRUE"
    dvPhys.Sort = "[CODE]"
    Return True
  End Function
  '-------------------------------------------------------------------------
  Private Sub GridInit()
    '-----------------------------------------------------------------------
    Grid1.TableStyles(0).MappingName = "PHYS"
    Grid1.AddBoolColumn("_SELECT", "", 20, False)
    ' ID is mapped with width 0, so it takes no visible space but is still in the bound row for
    ' BtOk_Click to read.
    Grid1.AddTextColumn("ID", "Id", 0)
    Grid1.AddTextColumn("CODE", "Code", 65)
    Grid1.AddTextColumn("FIRSTNAME", "First Name", 150, 350)
    Grid1.AddTextColumn("LASTNAME", "Last Name", 150, 1000)

    Grid1.IsUseShiftSelectMode = True
    Grid1.IsUseSelectMode = True

    Grid1.ReadOnly = True
    dvPhys.Sort = "[CODE]"
    dvPhys.AllowNew = False
    dvPhys.AllowDelete = False
    Grid1.DataSource = dvPhys

    Grid1.SelectRow(0)
    '-----------------------------------------------------------------------    
  End Sub
#End Region
#Region " Form Buttons Functions "

  '-------------------------------------------------------------------------
  Private Sub BtCheckAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCheckAll.Click
    Grid1.CheckAll()
  End Sub
  '-------------------------------------------------------------------------
  Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
    Close()
  End Sub
  '-------------------------------------------------------------------------
  Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click
    ' Nothing is built or shown unless at least one row is checked, so the report never runs with
    ' an empty provider list.
    If DM.IsSomeSelected(dvPhys) = False Then
      MessageBox.Show("Please select Provider to print.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
      Exit Sub
    End If

    Dim Param As New RptCreditBlance.RptParams
    Dim i As Integer
    Dim nId As Integer
    Dim sCode As String
    Dim sLastName As String
    Dim sFirstName As String
    Dim rpt As RptCreditBlance = New RptCreditBlance
    WaitShow()
    ' Walking the view by index visits only filtered rows in CODE order, so providers are printed
    ' in code order.
    For i = 0 To dvPhys.Count - 1
      If CBool(dvPhys.Item(i)("_SELECT")) Then
        nId = CInt(dvPhys.Item(i)("ID"))
        sCode = CStr(dvPhys.Item(i)("CODE"))
        sFirstName = CStr(dvPhys.Item(i)("FIRSTNAME"))
        sLastName = CStr(dvPhys.Item(i)("LASTNAME"))
        ' The last name is passed before the first name.
        rpt.Params.Providers.AddProvider(nId, sCode, sLastName, sFirstName)

      End If
    Next i
    ' RunReport opens the preview, and the dialog result is set to OK and the form closed only
    ' after it returns.
    rpt.RunReport()
    DialogResult = Windows.Forms.DialogResult.OK
    Close()
  End Sub
  '-----------------------------------------------------------------------
#End Region

End Class

Public Class RptCreditBlance
  Implements IDisposable

  Public Class RptParams
    Implements IDisposable
    Public RepType As String = "CreditBalance"
    Public Providers As arProviders
    Public Sub New()
      Providers = New arProviders
    End Sub


    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)

    End Sub
    Public Overloads Sub Dispose() Implements IDisposable.Dispose

      Dispose(True)
      System.GC.SuppressFinalize(Me)
    End Sub
  End Class

  ''' <summary>
  ''' Filled by the caller before RunReport; CreateReportImage prints one section per entry, in list
  ''' order.
  ''' </summary>
  Public Params As RptParams
  '--------------------------------------------------------------------------
  Private RepSys As RepSys
  Private CurPage As Integer = 0
  ''' <summary>
  ''' Vertical drawing position, read and advanced by every Print_ method; Print_CheckNewPage starts
  ''' a new page when it passes 950.
  ''' </summary>
  Private CurY As Integer

  Private SumAmt As Double
  Private SumBalance As Double

  ''' <summary>
  ''' X positions of the vertical table rules, set in CreateReportImage.
  ''' </summary>
  Private LnX1 As Integer
  Private LnX2 As Integer
  Private LnX3 As Integer
  Private LnX4 As Integer
  Private Lnx5 As Integer
  Private LnX6 As Integer
  Private Lnx7 As Integer

  ''' <summary>
  ''' Text X positions, each 5 units right of the matching rule so text clears the line.
  ''' </summary>
  Private DnX1 As Integer
  Private DnX2 As Integer
  Private DnX3 As Integer
  Private DnX4 As Integer
  Private DnX5 As Integer
  Private DnX6 As Integer
  '--------------------------------------------------------------------------
  Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)

  End Sub
  Public Overloads Sub Dispose() Implements IDisposable.Dispose

    Dispose(True)
    System.GC.SuppressFinalize(Me)

  End Sub
  '--------------------------------------------------------------------------
  Public Sub New()
    Params = New RptParams
  End Sub
  '--------------------------------------------------------------------------
  Public Sub RunReport()
    ' Both functions as shown return True, so WaitDelete runs after the preview.
    If Not Me.CreateReportImage Then Return
    If Not Me.ShowReport Then Return
    WaitDelete()
  End Sub
  '--------------------------------------------------------------------------
  Private Function CreateReportImage() As Boolean
    WaitShow()

    CurY = 130

    ' Rules fall at x = 50, 150, 400, 500, 600, 700 and 800, which gives columns 100, 250, 100,
    ' 100, 100 and 100 wide.
    LnX1 = 50
    LnX2 = LnX1 + 100
    LnX3 = LnX2 + 250
    LnX4 = LnX3 + 100
    Lnx5 = LnX4 + 100
    LnX6 = Lnx5 + 100
    Lnx7 = 800

    ' Text starts at x = 55, 155, 405, 505, 605 and 705.
    DnX1 = LnX1 + 5
    DnX2 = LnX2 + 5
    DnX3 = LnX3 + 5
    DnX4 = LnX4 + 5
    DnX5 = Lnx5 + 5
    DnX6 = LnX6 + 5

    ' Print_Init must come first: it creates RepSys and resets CurPage to 0, so the increment
    ' below makes the first page number 1.
    Print_Init()
    CurPage += 1
    RepSys.AddPage()
    Print_PageHeader(CurPage)

    For i As Integer = 0 To Params.Providers.Count - 1
      Print_OneProvider(i)
    Next i

    Return True
  End Function
  '--------------------------------------------------------------------------
  Private Sub Print_Init()

    Dim sReportName As String = "Credit Balance"
    RepSys = New RepSys(sReportName)

    CurPage = 0
  End Sub
  '--------------------------------------------------------------------------
  Private Sub Print_PageHeader(ByVal nPage As Integer)
    Dim sDos As String
    Dim sTitle As String

    ' The page frame spans y 25 to 100, and CurY is set to 110 at the end so content starts just
    ' below it.
    RepSys.AddRectangle(50, 800, 25, 100, "1")
    RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")

    sDos = Main.PrintDate
    RepSys.AddText(60, 500, 75, sDos, "L", "3")

    sTitle = "Floating Credit Report"

    RepSys.AddText(200, 700, 30, sTitle, "C", "1")
    CurY = 110
  End Sub

  '--------------------------------------------------------------------------
  Private Sub Print_OneProvider(ByVal index As Integer)
    ' Totals are reset for each provider, so each totals box covers only that provider's rows.
    SumAmt = 0
    SumBalance = 0

    Print_TableHeader(index)
    Print_TableDetails(index)
    Print_Totals(index)

  End Sub

  '--------------------------------------------------------------------------
  Private Sub Print_CheckNewPage(ByVal index As Integer)
    ' The check happens before a block is drawn, so a block that starts at CurY 950 still goes on
    ' the current page; at 951 it moves to a new page.
    If CurY <= 950 Then Return
    CurPage += 1
    RepSys.AddPage()   ' Put a new page
    Print_PageHeader(CurPage)
    ' Passing -1 gives only the page header. Print_TableHeader uses -1 because it draws its own
    ' header after the check, and a real index would make the two methods call each other without
    ' end.
    If index <> -1 Then Print_TableHeader(index)
  End Sub
  '--------------------------------------------------------------------------
  Private Sub Print_TableHeader(ByVal index As Integer)
    Print_CheckNewPage(-1)

    Dim nRowHeight As Integer = 30
    ' Starting at 110, the name prints at y 125, the header box spans y 145 to 175, and CurY ends
    ' at 175.
    CurY += 10
    RepSys.AddText(LnX1, 700, CurY + 5, Params.Providers(index).LastName.Trim & ", " & Params.Providers(index).FirstName.Trim & " (" & Params.Providers(index).Code.Trim & ")", "L", "4")
    CurY += 25

    RepSys.AddRectangle(LnX1, Lnx7, CurY, CurY + nRowHeight, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + nRowHeight, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + nRowHeight, "1")
    RepSys.AddLine(LnX4, LnX4, CurY, CurY + nRowHeight, "1")
    RepSys.AddLine(Lnx5, Lnx5, CurY, CurY + nRowHeight, "1")
    RepSys.AddLine(LnX6, LnX6, CurY, CurY + nRowHeight, "1")
    RepSys.AddLine(Lnx7, Lnx7, CurY, CurY + nRowHeight, "1")

    RepSys.AddText(DnX1, DnX1 + 100, CurY + 5, "PAN", "L", "4")
    RepSys.AddText(DnX2, DnX2 + 60, CurY + 5, "Patient", "R", "4")
    RepSys.AddText(DnX3, DnX3 + 60, CurY + 5, "Provider", "R", "4")
    RepSys.AddText(DnX4, DnX4 + 80, CurY + 5, "File Date", "R", "4")
    RepSys.AddText(DnX5, DnX5 + 80, CurY + 5, "Amount", "R", "4")
    RepSys.AddText(DnX6, DnX6 + 80, CurY + 5, "Balance", "R", "4")

    CurY += nRowHeight
  End Sub
  '--------------------------------------------------------------------------
  Private Sub Print_TableDetails(ByVal index As Integer)
    Dim DM As DataManager = Main.DM
    Dim sSetect As String = "SELECT COPAY.*,PATIENT2.IDPHYSPROV, PATIENT1.PAN, PATIENT1.LASTNAME , PATIENT1.FIRSTNAME " & _
                            "FROM COPAY LEFT JOIN PATIENT2 ON COPAY.IDPATIENT=PATIENT2.ID " & _
                            "LEFT JOIN PATIENT1 ON COPAY.IDPATIENT=PATIENT1.ID " & _
                            "WHERE COPAY.BALANCE > 0 AND PATIENT2.IDPHYSPROV="
    Dim dv As DataView
    Dim dr As DataRow
    Dim i As Integer
    Dim nPhysProv As Integer = Params.Providers(index).Id
    ' The provider id is an Integer, so the text joined into the SQL is only digits. Rows come
    ' sorted by patient last name, then first name, then largest amount first.
    dv = DM.GetData(sSetect & nPhysProv.ToString & "  ORDER BY PATIENT1.LASTNAME,PATIENT1.FIRSTNAME, COPAY.AMOUNT DESC")

    For i = 0 To dv.Count - 1
      dr = dv.Table.Rows(i)
      Print_TableDetailsOneLine(dr, index)
      dr = Nothing
    Next i

  End Sub
  '--------------------------------------------------------------------------
  Private Sub Print_TableDetailsOneLine(ByVal rwCopay As DataRow, ByVal Index As Integer)
    ' A DBNull PAN or name becomes an empty string, so a copay with no matching PATIENT1 row
    ' still prints.
    Dim sPan As String = Convert.ToString(rwCopay.Item("PAN"))
    ' Convert.ToString turns a DBNull PAN or name into an empty string.
    Dim sPat As String = Convert.ToString(rwCopay.Item("LASTNAME")).Trim & ", " & Convert.ToString(rwCopay.Item("FIRSTNAME")).Trim
    ' DATE, AMOUNT and BALANCE go through CDate and CDbl, which raise an exception on DBNull
    ' instead of printing blank.
    Dim sDate As String = CDate(rwCopay.Item("DATE")).ToShortDateString
    Dim dAmt As Double = CDbl(rwCopay.Item("AMOUNT"))
    Dim dBalance As Double = CDbl(rwCopay.Item("BALANCE"))

    ' Sums are added before any page break, so a row carried onto a new page is still counted
    ' once.
    SumAmt += dAmt
    SumBalance += dBalance

    ' Passing the index repeats the provider's table header at the top of a new page before this
    ' row.
    Print_CheckNewPage(Index)
    '--------------------------------------------------------------------------
    Dim nRowHieght As Integer = 20
    RepSys.AddLine(LnX1, LnX1, CurY, CurY + nRowHieght, "1")
    RepSys.AddLine(LnX2, LnX2, CurY, CurY + nRowHieght, "1")
    RepSys.AddLine(LnX3, LnX3, CurY, CurY + nRowHieght, "1")
    RepSys.AddLine(LnX4, LnX4, CurY, CurY + nRowHieght, "1")
    RepSys.AddLine(Lnx5, Lnx5, CurY, CurY + nRowHieght, "1")
    RepSys.AddLine(LnX6, LnX6, CurY, CurY + nRowHieght, "1")
    RepSys.AddLine(Lnx7, Lnx7, CurY, CurY + nRowHieght, "1")
    ' Only a bottom rule is drawn; the row above, or the header box, supplies the top edge.
    RepSys.AddLine(LnX1, Lnx7, CurY + nRowHieght, CurY + nRowHieght, "1")

    RepSys.AddText(DnX1, DnX1 + 60, CurY, sPan, "L", "5")
    RepSys.AddText(DnX2, DnX2 + 200, CurY, sPat, "L", "5")
    RepSys.AddText(DnX3, DnX3 + 60, CurY, Params.Providers(Index).Code.ToString, "L", "5")
    RepSys.AddText(DnX4, DnX4 + 80, CurY, sDate, "L", "5")
    ' Double.ToString uses general formatting in the current culture, so 12.5 prints as "12.5" and
    ' not "12.50".
    RepSys.AddText(DnX5, DnX5 + 80, CurY, dAmt.ToString, "R", "5")
    RepSys.AddText(DnX6, DnX6 + 80, CurY, dBalance.ToString, "R", "5")

    '-----------------------------------------------------------------------
    CurY += nRowHieght
  End Sub
  '--------------------------------------------------------------------------
  Private Sub Print_Totals(ByVal Index As Integer)
    ' If the totals box moves to a new page, the provider's table header is drawn again above it.
    Print_CheckNewPage(Index)

    ' A 60-high box spans x 50 to 200 with three 20-high rows. The divider at x 120 splits only
    ' the lower two rows into label and value.
    RepSys.AddRectangle(50, 200, CurY, CurY + 60, "1")
    RepSys.AddLine(50, 200, CurY + 20, CurY + 20, "1")
    RepSys.AddLine(50, 200, CurY + 40, CurY + 40, "1")
    RepSys.AddLine(120, 120, CurY + 20, CurY + 60, "1")

    RepSys.AddText(55, 790, CurY + 2, "Totals:", "L", "4")
    RepSys.AddText(55, 790, CurY + 22, "Amount:", "L", "4")
    RepSys.AddText(55, 790, CurY + 42, "Balance:", "L", "4")

    RepSys.AddText(130, 195, CurY + 22, SumAmt.ToString, "R", "4")
    RepSys.AddText(130, 195, CurY + 42, SumBalance.ToString, "R", "4")

    ' The box takes 60 units, so advancing 70 leaves a 10-unit gap before the next provider's
    ' header.
    CurY += 70
  End Sub

  '--------------------------------------------------------------------------
  Private Function ShowReport() As Boolean
    WaitDelete()
    RepSys.PreviewReport()
    Return True
  End Function
  '--------------------------------------------------------------------------
End Class

Public Class CreditView

End Class
