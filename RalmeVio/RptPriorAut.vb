' Builds a prior-authorization report grouped by patient, lays it out in RepSys and then previews
' it. RunReport calls CreateReportImage, which sets the column positions, creates the RepSys and
' starts page one. It then passes each id in Params.PriorAut, in list order, to Print_OnePriorAut.
' A change of patient closes the previous table and prints the patient's details and a fresh table
' header. The fields CurY, CurYOld1, OldPatient and IsLastTable carry layout state between these
' calls, so Params must be filled before RunReport, and rows for one patient must sit next to each
' other to share a table.
#Region " Imports "

Public Class RptPriorAut
    Implements IDisposable

#End Region

    '***************************************
    Private RepSys As RepSys        ' Report System (all printing goes in this)
    Private CurPage As Integer = 0  ' Current Page Counter
    Private CurY As Integer         ' Current Print Y position on page
    Dim rwPriorAut As DataRow       ' Current PriorAut
    Dim rwPatient As DataRow        ' Current Patient
    ''' <summary>
    ''' Holds -1 until the first row prints, so Print_CheckNewPage knows there is no earlier table
    ''' to close.
    ''' </summary>
    Dim OldPatient As Integer = -1  ' Patient of prior line
    ''' <summary>
    ''' Top Y of the open table's body; Print_ClosedTable draws the column lines and frame from here
    ''' down to CurY.
    ''' </summary>
    Dim CurYOld1 As Integer = 0     ' Y Position  
    Dim CurYOld2 As Integer = 0     ' Y Position  
    Dim IsLastItem As Boolean = False
    ''' <summary>
    ''' Set when a page break splits a table, so the part on the new page is framed from Y 125
    ''' instead of the old page's top.
    ''' </summary>
    Dim IsLastTable As Boolean = False
    '***************************************

    Dim LnX1 As Integer             ' Lines X
    Dim LnX2 As Integer
    Dim LnX3 As Integer
    Dim DnX1 As Integer             ' Data X 
    Dim DnX2 As Integer
    Dim DnX3 As Integer

    '***************************************
    Public Params As New RptParams
    Public CurInt As Integer = 0
    '***************************************

    Private disposedValue As Boolean = False ' To detect redundant calls

        ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Public Sub RunReport()
        If CreateReportImage() Then
            If ShowReport() Then WaitDelete()
        End If
    End Sub

    Private Function CreateReportImage() As Boolean
        WaitShow()
        CurY = 130
        ' Worked values: LnX1=50, DnX1=200, LnX2=400, DnX2=550, LnX3=650, DnX3=750;
        ' Print_PatientInfo uses them for its label and value columns.
        LnX1 = 50 : DnX1 = LnX1 + 150
        LnX2 = DnX1 + 200 : DnX2 = LnX2 + 150
        LnX3 = DnX2 + 100 : DnX3 = LnX3 + 100
        '
        Call Print_Init()
        Dim x As Integer = 0
        CurPage += 1
        RepSys.AddPage()
        CurY = 130
        Call Print_PageHeader(CurPage)
        '
        ' Loop on collections
        '
        For x = 0 To Params.PriorAut.Count - 1
            ' Only the final index sets this flag, so only the last row closes its table. An empty
            ' list prints just the page header.
            If x = Params.PriorAut.Count - 1 Then IsLastItem = True
            Call Print_OnePriorAut(Params.PriorAut(x), IsLastItem)
        Next
        '
        Return True
    End Function

    '
    ' Print One Prior Authorization
    '
    Private Sub Print_OnePriorAut(ByVal nIdPriorAut As Integer, ByRef LastItem As Boolean)
        Dim wIdPriorAut As Integer = nIdPriorAut
        rwPriorAut = Main.DM.PriorAut.GetRowById(wIdPriorAut)
        Dim wIdPatient As Integer = rwPriorAut("IDPATIENT")
        ' A new patient (or the first row) starts a new block with patient details and a header;
        ' otherwise only a separator line is drawn.
        If OldPatient <> wIdPatient Then
            Call Print_CheckNewPage(1)          ' New Page ?
            Call Print_PatientInfo(wIdPatient)  ' Patient Info
            CurY += 25                          ' Skip a line
            ' Print table header
            CurYOld1 = CurY + 40
            Call Print_TableHeader()
            CurY += 15
        Else
            RepSys.AddLineHor(LnX1, 800, CurY, "1")
        End If
        '
        Call Print_CheckNewPage(2)
        ' Data fields
        CurY += 10
        RepSys.AddText(LnX1 + 5, 220, CurY, rwPriorAut("CODE"), "C", "3")
        ' DESCRP is split into two 30-character lines; anything past character 60 is not printed,
        ' and a short value leaves the second line empty.
        RepSys.AddText(230, 510, CurY, Mid(CStr(rwPriorAut("DESCRP")), 1, 30), "C", "3")
        RepSys.AddText(230, 510, CurY + 20, Mid(CStr(rwPriorAut("DESCRP")), 31, 30), "C", "3")
        RepSys.AddText(510, 600, CurY, rwPriorAut("VISITED"), "C", "3")
        ' A value equal to 12/30/1899, the zero OLE Automation date, is treated as "no expiry" and
        ' left blank.
        If CDate(rwPriorAut("MAXDATE")) <> #12/30/1899# Then RepSys.AddText(610, 700, CurY, CType(rwPriorAut("MAXDATE"), Date).ToShortDateString(), "C", "3")
        If CType(rwPriorAut("ISDISABLED"), Boolean) Then RepSys.AddText(710, 800, CurY, "DISABLED", "C", "3")
        '
        CurY += 45
        ' Without this call the final table would have no column lines or closing frame.
        If LastItem Then Call Print_ClosedTable()
        OldPatient = rwPriorAut("IDPATIENT")
    End Sub

    '
    ' Table header and closing
    '
    Private Sub Print_TableHeader()

        RepSys.AddRectangle(LnX1, 800, CurY, CurYOld1, "1")
        RepSys.AddBox(LnX1, 800, CurY, CurYOld1, "2")
        RepSys.AddLineVer(220, CurY, CurYOld1, "1")
        RepSys.AddLineVer(510, CurY, CurYOld1, "1")
        RepSys.AddLineVer(600, CurY, CurYOld1, "1")
        RepSys.AddLineVer(700, CurY, CurYOld1, "1")
        RepSys.AddText(LnX1, 220, CurY + 10, "AuthorCode", "C", "2")
        RepSys.AddText(230, 510, CurY + 10, "Description", "C", "2")
        RepSys.AddText(510, 600, CurY + 10, "Visits#", "C", "2")
        RepSys.AddText(610, 700, CurY + 10, "Expires", "C", "2")
        RepSys.AddText(710, 800, CurY + 10, "Status", "C", "2")
        CurY += 25
    End Sub

    ''' <summary>
    ''' Frames the current table from CurYOld1 to CurY. After a page break it starts at 125, just
    ''' below the header box that ends at 100.
    ''' </summary>
    Private Sub Print_ClosedTable()

        If IsLastTable Then
            CurYOld1 = 125
            IsLastTable = False
        End If
        RepSys.AddLineVer(220, CurYOld1, CurY, "1")
        RepSys.AddLineVer(510, CurYOld1, CurY, "1")
        RepSys.AddLineVer(600, CurYOld1, CurY, "1")
        RepSys.AddLineVer(700, CurYOld1, CurY, "1")
        RepSys.AddRectangle(LnX1, 800, CurYOld1, CurY, "1")

    End Sub

    '
    ' Patient Info (New Page or New Patient)
    '
    Private Sub Print_PatientInfo(ByVal nIdPatient As Integer)
        rwPatient = Main.DM.Patient.GetRowById1(nIdPatient)
        RepSys.AddText(LnX1, DnX1, CurY, "PAN:", "L", "2")
        RepSys.AddText(DnX1, 700, CurY, rwPatient("PAN"), "L", "3")
        '
        CurY += 20
        RepSys.AddText(LnX1, DnX1, CurY, "Last Name:", "L", "2")
        RepSys.AddText(DnX1, LnX2, CurY, rwPatient("LASTNAME"), "L", "3")
        RepSys.AddText(LnX2, DnX2, CurY, "First Name:", "L", "2")
        RepSys.AddText(DnX2, LnX3, CurY, rwPatient("FIRSTNAME"), "L", "3")
        RepSys.AddText(LnX3 + 50, LnX3 + 70, CurY, "MI:", "L", "2")
        RepSys.AddText(LnX3 + 75, 800, CurY, rwPatient("MIDDLENAME"), "L", "3")
    End Sub

    '
    ' Show the Report
    '
    Private Function ShowReport() As Boolean
        Call WaitDelete()
        RepSys.PreviewReport()
        Return True
    End Function

    '----------------------------------------------------------------------------
    '                               P R I N T   H E A D E R S
    '----------------------------------------------------------------------------
    '
    ' Initial Report Printing
    '
    Private Sub Print_Init()
        RepSys = New RepSys("Prior Authorizations Report")
        CurPage = 0
        Exit Sub
    End Sub

    '
    '   Check New Page
    ' 1 = Patient headings
    ' 2 = Paments Header
    '
    Private Sub Print_CheckNewPage(ByVal i As Integer)
        ' Mode 1 runs before a patient block: it closes the previous table, adds a 30-unit gap and
        ' breaks the page past Y 900. Mode 2 runs before each row: past Y 900 it closes the table
        ' on the old page and continues on a new page without repeating the table header.
        Select Case i
            Case 1
                If OldPatient <> -1 Then Call Print_ClosedTable()
                If OldPatient <> -1 Then CurY += 30
                If CurY > 900 Then
                    CurPage += 1
                    RepSys.AddPage()
                    Print_PageHeader(CurPage)
                    CurY = 130
                End If
            Case 2
                If CurY > 900 Then
                    Call Print_ClosedTable()
                    CurPage += 1
                    RepSys.AddPage()
                    Print_PageHeader(CurPage)
                    CurY = 130
                    IsLastTable = True
                End If
        End Select
    End Sub

    '
    ' Page ?? of ?? with type of report
    '
    Private Sub Print_PageHeader(ByVal nPage As Integer)
        ' Every page gets this box from Y 25 to 100, which is why content restarts at Y 130.
        RepSys.AddRectangle(LnX1, 800, 25, 100, "1")
        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString(), "R", "2")
        RepSys.AddText(60, 500, 75, Main.PrintDate(), "L", "3")
        RepSys.AddText(200, 700, 30, "Prior Authorizations Report", "C", "1")
    End Sub

    '***************************************
    '
    ' FUNCTIONS HERE
    '
    '***************************************


#Region " Params "

    ''' <summary>
    ''' RunReport reads only PriorAut from these parameters.
    ''' </summary>
    Public Class RptParams : Implements IDisposable
        '-1- Required Fields
        Public RepType As String = "PriorAutRep"
        Public Providers As New arProviders
        '=2= Optional Collections
        Public Patients As New arPatients
        ''' <summary>
        ''' Each element is passed to Print_OnePriorAut as an Integer authorization id, so each one
        ''' must convert to Integer.
        ''' </summary>
        Public PriorAut As New ArrayList
        '
        '-end- Clean-up code
        '
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        End Sub

    End Class

#End Region

End Class
