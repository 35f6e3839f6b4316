''' <summary>
''' Builds and previews a paged list of the claims in Params.Claims whose IsError is set, one
''' 20-high row each. A row holds the PAN, patient name, service date and first error. RunReport
''' calls CreateReportImage, which sets the column positions and opens page one with its heading and
''' a single column header. It then adds the rows, and ShowReport previews the RepSys. CurY is the
''' shared cursor, and CheckNewPage starts a new page once it passes 850.
''' </summary>
Public Class RptEPaymentsErrors : Implements IDisposable
    Public Params As New RptParams
    Dim RepSys As RepSys
    Dim CurPage As Integer = 0
    Dim CurY As Integer
    Dim PayerName As String

    ''' <summary>
    ''' Boundaries 50, 120, 255, 310 and 800, leaving a wide error description column.
    ''' </summary>
    Dim LnX1 As Integer, LnX2 As Integer, LnX3 As Integer, LnX4 As Integer, LnX5 As Integer
    Dim DnX1 As Integer, DnX2 As Integer, DnX3 As Integer, DnX4 As Integer, DnX5 As Integer

    Public Sub New()
    End Sub

    Public Sub New(ByVal oParams As RptParams, ByVal Payer As String)
        Params = oParams
        PayerName = Payer
    End Sub

    Private Sub Print_Init()
        RepSys = New RepSys("Electronic Payment Errors")
    End Sub

    Private Sub Print_PageHeader(ByVal nPage As Integer, ByVal sStr1 As String)
        RepSys.AddRectangle(50, 800, 25, 100, "1")
        RepSys.AddText(650, 790, 30, "Page: " & nPage.ToString, "R", "2")
        RepSys.AddText(60, 200, 75, PrintDate(), "L", "3")
        RepSys.AddText(200, 700, 30, "Electronic Payment Errors", "C", "1")
        RepSys.AddText(200, 700, 55, sStr1, "C", "2")
        CurY = 110
    End Sub
    Private Sub Print_TableHeader()
        Dim wDet As Integer = 30
        RepSys.AddRectangle(LnX1, LnX5, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX2, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX3, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX4, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX5, CurY, CurY + wDet, "1")
        RepSys.AddText(DnX1, LnX2, CurY + 5, "PAN", "L", "4")
        RepSys.AddText(DnX2, LnX3, CurY + 5, "Patient", "L", "4")
        RepSys.AddText(DnX3, LnX4, CurY, "Date of", "L", "4")
        RepSys.AddText(DnX3, LnX4, CurY + 11, "Service", "L", "4")
        RepSys.AddText(DnX4, LnX5, CurY + 5, "Error Description", "L", "4")
        CurY = CurY + wDet
    End Sub
    ''' <summary>
    ''' Reads ErrorsList(0), so a flagged claim needs at least one entry; later entries are not
    ''' printed.
    ''' </summary>
    Private Sub Print_TableDetails(ByVal eClaim As epClaim.drClaim)
        Dim wDet As Integer = 20
        RepSys.AddRectangle(LnX1, LnX5, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX2, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX3, CurY, CurY + wDet, "1")
        RepSys.AddLineVer(LnX4, CurY, CurY + wDet, "1")
        RepSys.AddText(DnX1, LnX2, CurY + 1, eClaim.PatPAN, "L", "5")
        RepSys.AddText(DnX2, LnX3, CurY + 1, DM.Patient.GetFullName(eClaim.IdPat), "L", "5")
        RepSys.AddText(DnX3, LnX4, CurY + 1, GetDateAsString(eClaim.DOS), "L", "5")
        RepSys.AddText(DnX4, LnX5, CurY + 1, eClaim.ErrorsList(0).ToString, "L", "5")
        CurY = CurY + wDet

    End Sub

    ''' <summary>
    ''' The threshold is 850 here rather than 900. After a break, rows resume at 110 right under the
    ''' page heading with no column header, whatever the parameters.
    ''' </summary>
    Private Sub CheckNewPage(ByVal IsTableHeader As Boolean, ByVal eClaim As epClaim.drClaim)
        If CurY > 850 Then
            CurPage = CurPage + 1
            RepSys.AddPage()
            Print_PageHeader(CurPage, PayerName)
        End If
    End Sub
    Private Function CreateReportImage() As Boolean
        Dim eClaim As New epClaim
        LnX1 = 50
        LnX2 = LnX1 + 70
        LnX3 = LnX2 + 135
        LnX4 = LnX3 + 55
        LnX5 = 800

        DnX1 = LnX1 + 5
        DnX2 = LnX2 + 5
        DnX3 = LnX3 + 5
        DnX4 = LnX4 + 5
        DnX5 = LnX5 + 5

        Print_Init()
        CurPage = CurPage + 1
        RepSys.AddPage()
        Print_PageHeader(CurPage, PayerName)
        Print_TableHeader()
        ' Unflagged claims get neither a row nor a break check; if none are flagged, the page
        ' holds only the headings.
        For x As Integer = 0 To Params.Claims.Count - 1
            If Params.Claims(x).IsError Then
                Call CheckNewPage(False, Params.Claims(x))
                Call Print_TableDetails(Params.Claims(x))
            End If
        Next

        Return True
    End Function

    Private Function ShowReport() As Boolean
        WaitDelete()
        RepSys.PreviewReport()
        Return True
    End Function
    Public Sub RunReport()
        If CreateReportImage() Then
            ShowReport()
        End If
    End Sub


#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Holds only the claims and loads no reason table, so constructing it reads no file.
    ''' </summary>
    Public Class RptParams : Implements IDisposable
        Public RepType As String = "EPAYMENTSERRORS"
        Public Claims As epClaim
#Region " IDisposable Support "
        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
            End If
        End Sub
#End Region
    End Class


End Class
