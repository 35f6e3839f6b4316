' Builds a report as a list of pages holding positioned texts, lines, filled boxes and images,
' then replays those pages onto a Graphics for on-screen preview or for printing. Callers start a
' page with AddPage or AddPageSavePrev and draw onto CurrentPage through AddText, AddLine, AddBox
' and AddImage. Those methods turn one-character codes into the fonts, pens and brushes stored by
' SetFont, SetPen and SetBrush. PreviewReport and PrintReport both call PrintInit to load
' oRepSysInfo from the page list, then hook RenderPage to a PrintDocument's PrintPage event.
' RenderPage draws one page per event, moving CurrentPageNumberForRender forward until it reaches
' ENDPage.
Option Strict Off
Option Explicit On

Public Class RepSys
        Implements IDisposable

    ''' <summary>
    ''' Raised from FrPreview_HandleDestroyed, so it fires when the preview form's window is torn
    ''' down.
    ''' </summary>
    Public Event PreviewClosed()
    ''' <summary>
    ''' Copied onto the document's default page settings in both PreviewReport and PrintReport.
    ''' </summary>
    Public LandScape As Boolean = False
    ''' <summary>
    ''' Holds RepSysPage objects in order; page number n is stored at index n - 1, which is how
    ''' SelectPage and RenderPage index it.
    ''' </summary>
    Public Pages As ArrayList
    ''' <summary>
    ''' Every AddText, AddLine, AddBox and AddImage call draws onto this page. AddPage,
    ''' AddPageSavePrev, SelectPage, GoToPrevPage and GoToCurrentPage can repoint it.
    ''' </summary>
    Public CurrentPage As RepSysPage
    ''' <summary>
    ''' Set True by PreviewReport and False by PrintReport; RenderPage applies SetMonoPrintScale
    ''' only when this is False.
    ''' </summary>
    Public IsPreview As Boolean
    Public FootDefA As String
    Public FootDefB As String
    Public FootDefC As String
    Public Foot30DaysA As String
    Public Foot30DaysB As String
    Public Foot30DaysC As String
    Public Foot60DaysA As String
    Public Foot60DaysB As String
    Public Foot60DaysC As String
    Public Foot90DaysA As String
    Public Foot90DaysB As String
    Public Foot90DaysC As String
    ''' <summary>
    ''' Passed to the preview form, and used trimmed in the printed document's name.
    ''' </summary>
    Public PreviewTitle As String = ""
    ''' <summary>
    ''' PageWidth, PageHeight and PageType are filled by SetPageSize from the default printer's
    ''' paper.
    ''' </summary>
    Public PageWidth As Integer
    Public PageHeight As Integer
    Public PageType As String
    ''' <summary>
    ''' Set True when Document.Print returns without throwing and False when it throws. A modal
    ''' preview also sets it True when its form reports IsPrinted.
    ''' </summary>
    Public IsPrinted As Boolean
    ''' <summary>
    ''' When True, the six-argument AddText adds a shaded box (brush 3) behind every text field it
    ''' places.
    ''' </summary>
    Public IsShowFields As Boolean = False
    ''' <summary>
    ''' Declared WithEvents so that FrPreview_HandleDestroyed can raise PreviewClosed.
    ''' </summary>
    Private WithEvents FrPreview As FrPreviewRepSys

    Private Font1 As Font
    Private Font2 As Font
    Private Font3 As Font
    Private Font4 As Font
    Private Font5 As Font
    Private Font6 As Font
    Private Font7 As Font
    Private Font8 As Font
    Private Font9 As Font
    Private FontDev As Font

    Private Brush1 As Brush
    Private Brush2 As Brush
    Private Brush3 As Brush
    Private Brush4 As Brush
    Private Brush5 As Brush

    Private Pen1 As Pen
    Private Pen2 As Pen
    Private Pen3 As Pen
    Private Pen4 As Pen
    Private Pen5 As Pen
    Private Pen6 As Pen

    ''' <summary>
    ''' Offsets (LX, LY) and scale factors (KX, KY) used by _DrawField. The constructor sets them to
    ''' 0 and 1, which leaves coordinates unchanged.
    ''' </summary>
    Private CurRepSetLX As Integer
    Private CurRepSetLY As Integer
    Private CurRepSetKX As Decimal
    Private CurRepSetKY As Decimal

    ''' <summary>
    ''' The preview's PrintDocument, kept so Dispose can release it. PrintReport uses its own local
    ''' variable of the same name.
    ''' </summary>
    Private Document As System.Drawing.Printing.PrintDocument
    Private CurRepSet As spReportSettings
    ''' <summary>
    ''' Shared with the preview form; PrintInit resets its first page, current page and page count
    ''' before each preview or print.
    ''' </summary>
    Private oRepSysInfo As RepSysInfo
    ''' <summary>
    ''' 1-based number of the next page RenderPage will draw.
    ''' </summary>
    Private CurrentPageNumberForRender As Integer
    ''' <summary>
    ''' STPage is the first page of the print range and ENDPage the last. RenderPage stops the job
    ''' after drawing ENDPage.
    ''' </summary>
    Private STPage As Integer = 1
    Private ENDPage As Integer = 1

    ''' <summary>
    ''' Bookmarks that let a caller go back to an earlier page, add more content to it, and then
    ''' return with GoToCurrentPage.
    ''' </summary>
    Public PreviousPage As RepSysPage
    Public SaveCurrentPage As RepSysPage
    ''' <summary>
    ''' CurrentPage starts as a page that is not in Pages, so anything drawn before the first
    ''' AddPage is never rendered. Font codes 8 and D and pen codes 4 to 6 get no object here;
    ''' callers must assign them with SetFont or SetPen before using those codes.
    ''' </summary>
    Sub New(sTitle As String)
        PreviewTitle = sTitle
        Pages = New ArrayList
        CurRepSetLX = 0
        CurRepSetLY = 0
        CurRepSetKX = 1
        CurRepSetKY = 1
        oRepSysInfo = New RepSysInfo
        CurrentPage = New RepSysPage
        PreviousPage = New RepSysPage
        SaveCurrentPage = New RepSysPage
        SetFont("1", FN.FnMsTrebuchet16Bold)
        SetFont("2", FN.FnMsTrebuchet10Bold)
        SetFont("3", FN.FnMsTrebuchet10)
        SetFont("4", FN.FnMsTrebuchet8Bold)
        SetFont("5", FN.FnMsTrebuchet8)
        SetFont("6", FN.FnWingdings14Bold)
        SetFont("7", FN.FnMsSansSerif6)
        SetFont("9", FN.FnMsTrebuchet10Bold_UnderLine)


        SetPen("1", PN.PnGray)
        SetPen("2", PN.PnGray3)
        SetPen("3", PN.PnBlack3)

        SetBrush("1", Brushes.Black)
        SetBrush("2", Brushes.LightGray)
        SetBrush("3", Brushes.Gainsboro)
        SetPageSize()
    End Sub
    ''' <summary>
    ''' Points all three page references at the new page, so IsCurrASPrevPage returns True right
    ''' after this call.
    ''' </summary>
    Public Sub AddPage()
        CurrentPage = New RepSysPage()
        PreviousPage = CurrentPage
        SaveCurrentPage = CurrentPage
        Pages.Add(CurrentPage)
    End Sub

    ''' <summary>
    ''' Remembers the outgoing CurrentPage as PreviousPage before creating the new page.
    ''' GoToPrevPage can then send drawing back to it, and GoToCurrentPage returns to the new page.
    ''' </summary>
    Public Sub AddPageSavePrev()
        PreviousPage = CurrentPage
        CurrentPage = New RepSysPage()
        SaveCurrentPage = CurrentPage
        Pages.Add(CurrentPage)
    End Sub

    ''' <summary>
    ''' Moves the drawing target only; Pages and SaveCurrentPage are left as they are.
    ''' </summary>
    Public Sub GoToPrevPage()
        CurrentPage = PreviousPage
    End Sub
    Public Sub GoToCurrentPage()
        CurrentPage = SaveCurrentPage
    End Sub
    ''' <summary>
    ''' True after AddPage, which assigns the same object to both fields; after AddPageSavePrev they
    ''' hold different pages.
    ''' </summary>
    Public Function IsCurrASPrevPage() As Boolean
        Return PreviousPage.Equals(SaveCurrentPage)
    End Function
    ''' <summary>
    ''' Every font code gives a field 20 units tall, so nY1 = 100 places the text between Y 100 and
    ''' Y 120. An unknown code is reported and falls back to Font1.
    ''' </summary>
    Public Sub AddText(nX1 As Integer,
                        nX2 As Integer,
                        nY1 As Integer,
                        cText As String,
                        cAlign As String,
                        cFontType As String,
                        lIsShowField As Boolean)

        Dim loFont As Font
        Dim nHeight As Integer

        Select Case cFontType

            Case "1"
                loFont = Font1
                nHeight = 20
            Case "2"
                loFont = Font2
                nHeight = 20
            Case "3"
                loFont = Font3
                nHeight = 20
            Case "4"
                loFont = Font4
                nHeight = 20
            Case "5"
                loFont = Font5
                nHeight = 20
            Case "6"
                loFont = Font6
                nHeight = 20
            Case "7"
                loFont = Font7
                nHeight = 20
            Case "8"
                loFont = Font8
                nHeight = 20
            Case "9"
                loFont = Font9
                nHeight = 20
            Case "D"
                loFont = FontDev
                nHeight = 20
            Case Else
                loFont = Font1
                nHeight = 20
                Main.mse("Er674")
        End Select

        CurrentPage.AddText(nX1, nX2, nY1, nY1 + nHeight, cText, cAlign, loFont)
        loFont = Nothing

        ' The box is added after the text, but _RenderCurrentPage draws all boxes before any text,
        ' so the box still appears beneath it.
        If lIsShowField Then
            AddBox(nX1, nX2, nY1, nY1 + nHeight, "3")
        End If

    End Sub

    ''' <summary>
    ''' Chooses whether to draw the field box from the class-wide IsShowFields flag.
    ''' </summary>
    Public Sub AddText(nX1 As Integer, nX2 As Integer, nY1 As Integer, cText As String, cAlign As String, cFontType As String)

        If IsShowFields Then
            AddText(nX1, nX2, nY1, cText, cAlign, cFontType, True)
        Else
            AddText(nX1, nX2, nY1, cText, cAlign, cFontType, False)
        End If

    End Sub

    ''' <summary>
    ''' Changes the caller's bitmap in place before adding it unscaled at (x, y) on CurrentPage.
    ''' </summary>
    Public Sub DrawWatermark(watermark_bm As Bitmap, x As Integer, y As Integer)

        Dim h As Integer = watermark_bm.Height - 1
        Dim x0, y0 As Integer
        For y0 = 0 To h
            For x0 = 0 To watermark_bm.Width - 1
                Dim c = watermark_bm.GetPixel(x0, y0)
                ' Keeps each pixel's red, green and blue values but sets its alpha to 128, making
                ' the whole image half transparent.
                watermark_bm.SetPixel(x0, y0, Color.FromArgb(128, CInt(c.R), CInt(c.G), CInt(c.B)))
            Next
        Next

        ' The top-left pixel is read after the loop, so its alpha is already 128. Every pixel with
        ' that same colour becomes fully transparent.
        watermark_bm.MakeTransparent(watermark_bm.GetPixel(0, 0))
        CurrentPage.AddImage(x, y, watermark_bm)

    End Sub

    Public Sub AddLineHor(nX1 As Integer, nX2 As Integer, nY As Integer, cPenType As String)
        AddLine(nX1, nX2, nY, nY, cPenType)
    End Sub

    Public Sub AddLineVer(nX As Integer, nY1 As Integer, nY2 As Integer, cPenType As String)
        AddLine(nX, nX, nY1, nY2, cPenType)
    End Sub

    ''' <summary>
    ''' Accepts pen codes 1 to 6; any other code is reported and drawn with Pen1.
    ''' </summary>
    Public Sub AddLine(nX1 As Integer, nX2 As Integer, nY1 As Integer, nY2 As Integer, cPenType As String)

        Dim loPen As Pen

        Select Case cPenType
            Case "1"
                loPen = Pen1
            Case "2"
                loPen = Pen2
            Case "3"
                loPen = Pen3
            Case "4"
                loPen = Pen4
            Case "5"
                loPen = Pen5
            Case "6"
                loPen = Pen6
            Case Else
                loPen = Pen1
                Main.mse("Pen?")
        End Select

        CurrentPage.AddLine(nX1, nX2, nY1, nY2, loPen)
        loPen = Nothing

    End Sub

    ''' <summary>
    ''' Outlines the rectangle with four lines. For example, (10, 50, 20, 40) gives a top edge at Y
    ''' 20, a bottom edge at Y 40, a left edge at X 10 and a right edge at X 50.
    ''' </summary>
    Public Sub AddRectangle(nX1 As Integer, nX2 As Integer, nY1 As Integer, nY2 As Integer, cPenType As String)

        AddLine(nX1, nX2, nY1, nY1, cPenType)
        AddLine(nX1, nX2, nY2, nY2, cPenType)
        AddLine(nX1, nX1, nY1, nY2, cPenType)
        AddLine(nX2, nX2, nY1, nY2, cPenType)

    End Sub

    Public Sub AddImage(nX1 As Integer, nY1 As Integer, oImage As Image)
        CurrentPage.AddImage(nX1, nY1, oImage)
    End Sub

    ''' <summary>
    ''' When rendered, the drawn width is nX2 - nX1 and the height follows the image's aspect ratio,
    ''' so nY2 does not affect the drawn size.
    ''' </summary>
    Public Sub AddImageScaled(nX1 As Integer, nX2 As Integer, nY1 As Integer, nY2 As Integer, oImage As Image)
        CurrentPage.AddImageScalled(nX1, nX2, nY1, nY2, oImage)
    End Sub

    ''' <summary>
    ''' Accepts brush codes 1 to 3; any other code is reported and filled with Brush1.
    ''' </summary>
    Public Sub AddBox(nX1 As Integer, nX2 As Integer, nY1 As Integer, nY2 As Integer, cBrushType As String)

        Dim loBrush As Brush

        Select Case cBrushType
            Case "1"
                loBrush = Brush1
            Case "2"
                loBrush = Brush2
            Case "3"
                loBrush = Brush3
            Case Else
                loBrush = Brush1
                Main.mse("Er127")
        End Select

        CurrentPage.AddBox(nX1, nX2, nY1, nY2, loBrush)
        loBrush = Nothing

    End Sub

    Public Sub PreviewReport()
        PreviewReport(False)
    End Sub

    ''' <summary>
    ''' The print dialog is never shown here; it only carries the default printer name and paper
    ''' size to the document. The paper comes from the printer's PaperSizes list, indexed by
    ''' Main.SI.DefPrinterPage.
    ''' </summary>
    Public Sub PreviewReport(IsModal As Boolean)


        ' With no pages there is nothing to render, so no form or document is created.
        If Pages.Count = 0 Then
            Exit Sub
        End If

        Document = New System.Drawing.Printing.PrintDocument
        Dim PrintDialog As New PrintDialog

        PrintDialog.Document = Document
        PrintDialog.PrinterSettings.PrinterName = Main.SI.DefPrinterName
        PrintDialog.PrinterSettings.DefaultPageSettings.PaperSize = Document.PrinterSettings.PaperSizes(Main.SI.DefPrinterPage)
        PrintDialog.UseEXDialog = True

        IsPreview = True

        PrintInit()

        Document.DefaultPageSettings.PaperSize = PrintDialog.PrinterSettings.DefaultPageSettings.PaperSize
        Document.DefaultPageSettings.Landscape = Me.LandScape

        ' A PreviewPrintController sends RenderPage's output to preview images instead of to the
        ' printer.
        Dim loPrintController = New PreviewPrintController()
        Document.PrintController = loPrintController


        Me.FrPreview = New FrPreviewRepSys(Document, oRepSysInfo, PreviewTitle, Me, Document)
        ' Rendering always starts at page 1 and ends at the last page, whatever STPage a previous
        ' print left behind.
        CurrentPageNumberForRender = 1
        AddHandler Document.PrintPage, AddressOf RenderPage


        ENDPage = oRepSysInfo.PagesCount


        ' A modal preview can only set IsPrinted to True; it never clears a True value from an
        ' earlier print.
        If IsModal Then
            Me.FrPreview.Top = 49
            Me.FrPreview.Left = 88
            Main.RF.RunModal(Me.FrPreview)
            If Me.FrPreview.IsPrinted Then
                Me.IsPrinted = True
            End If
        Else
            Main.RF.Run(Me.FrPreview)
        End If

        PrintDialog.Dispose()
        PrintDialog = Nothing

    End Sub

    ''' <summary>
    ''' CurPageNO is used only when the user picks Selection in the dialog, which prints that single
    ''' page.
    ''' </summary>
    Public Sub PrintReport(CurPageNO As Integer)

        IsPreview = False

        ' PrintInit runs before the dialog, so PagesCount is already current when the AllPages
        ' case reads it.
        PrintInit()

        Dim PrintDialog As New PrintDialog
        Dim Document As System.Drawing.Printing.PrintDocument = New System.Drawing.Printing.PrintDocument

        PrintDialog.Document = Document
        PrintDialog.AllowSomePages = True
        PrintDialog.AllowSelection = True

        PrintDialog.PrinterSettings.PrinterName = Main.SI.DefPrinterName
        PrintDialog.PrinterSettings.DefaultPageSettings.PaperSize = Document.PrinterSettings.PaperSizes(Main.SI.DefPrinterPage)
        PrintDialog.UseEXDialog = True

        ' If the dialog is cancelled, nothing is printed and IsPrinted keeps its previous value.
        If PrintDialog.ShowDialog() = DialogResult.OK Then
            AddHandler Document.PrintPage, AddressOf RenderPage
            Document.DefaultPageSettings.Landscape = Me.LandScape

            Document.PrinterSettings.PrintRange = PrintDialog.PrinterSettings.PrintRange

            ' For example, choosing SomePages 3 to 5 gives STPage 3 and ENDPage 5. RenderPage then
            ' starts at page 3 and stops after page 5. If no case matches, the document keeps its
            ' own FromPage and ToPage.
            Select Case Document.PrinterSettings.PrintRange
                Case Printing.PrintRange.AllPages
                    Document.PrinterSettings.FromPage = 1
                    Document.PrinterSettings.ToPage = oRepSysInfo.PagesCount
                Case Printing.PrintRange.SomePages
                    Document.PrinterSettings.FromPage = PrintDialog.PrinterSettings.FromPage
                    Document.PrinterSettings.ToPage = PrintDialog.PrinterSettings.ToPage
                Case Printing.PrintRange.Selection
                    Document.PrinterSettings.FromPage = CurPageNO
                    Document.PrinterSettings.ToPage = CurPageNO
                Case Else

            End Select

            STPage = Document.PrinterSettings.FromPage
            ENDPage = Document.PrinterSettings.ToPage

            ' The number of pages in the range; for pages 3 to 5 this is 3.
            Document.PrinterSettings.MaximumPage = ENDPage - STPage + 1
            CurrentPageNumberForRender = STPage
            Document.DocumentName = C_ZENTEVEL & ": " & PreviewTitle.Trim

            Document.DefaultPageSettings.PaperSize = PrintDialog.PrinterSettings.DefaultPageSettings.PaperSize

            Try
                Document.Print()
                IsPrinted = True
            Catch ex As Exception
                MsgBox(ex.Message.ToString())
                IsPrinted = False
            End Try
            ' Runs whether Print succeeded or threw, because the exception is caught above.
            RemoveHandler Document.PrintPage, AddressOf RenderPage

        End If
        PrintDialog.Dispose()
        PrintDialog = Nothing

    End Sub

    ''' <summary>
    ''' Classifies the default printer's paper by the first two characters of its name, trimmed and
    ''' upper-cased. "A4" gives a height of 1000, and every other name is treated as LETTER with a
    ''' height of 980. The width always comes from the paper size itself.
    ''' </summary>
    Public Sub SetPageSize()

        Dim loDocument As System.Drawing.Printing.PrintDocument = New System.Drawing.Printing.PrintDocument
        Dim sPageType As String = loDocument.DefaultPageSettings.PaperSize.PaperName.Substring(0, 2).Trim.ToUpper

        Select Case sPageType
            Case "A4"
                PageWidth = loDocument.DefaultPageSettings.PaperSize.Width
                PageHeight = 1000
                PageType = "A4"

            Case Else
                PageWidth = loDocument.DefaultPageSettings.PaperSize.Width
                PageHeight = 980
                PageType = "LETTER"

        End Select

    End Sub

    ''' <summary>
    ''' Takes a 1-based number. A number greater than the page count is reported and falls back to
    ''' page 1. Both branches keep oRepSysInfo.CurrentPageNumber in step.
    ''' </summary>
    Public Sub SelectPage(lnPageNumber As Integer)

        If lnPageNumber > Pages.Count Then
            Mse("Er122")
            CurrentPage = Pages(0)
            oRepSysInfo.CurrentPageNumber = 1
        Else
            CurrentPage = Pages(lnPageNumber - 1)
            oRepSysInfo.CurrentPageNumber = lnPageNumber
        End If

    End Sub

    ''' <summary>
    ''' An unknown code is reported and no font is changed.
    ''' </summary>
    Public Sub SetFont(cFontType As String, loFont As Font)

        Select Case cFontType
            Case "1"
                Font1 = loFont
            Case "2"
                Font2 = loFont
            Case "3"
                Font3 = loFont
            Case "4"
                Font4 = loFont
            Case "5"
                Font5 = loFont
            Case "6"
                Font6 = loFont
            Case "7"
                Font7 = loFont
            Case "8"
                Font8 = loFont
            Case "9"
                Font9 = loFont
            Case "D"
                FontDev = loFont
            Case Else
                Mse("Er578")
        End Select

    End Sub

    ''' <summary>
    ''' An unknown code is reported and no pen is changed.
    ''' </summary>
    Public Sub SetPen(cPenType As String, loPen As Pen)

        Select Case cPenType
            Case "1"
                Pen1 = loPen
            Case "2"
                Pen2 = loPen
            Case "3"
                Pen3 = loPen
            Case "4"
                Pen4 = loPen
            Case "5"
                Pen5 = loPen
            Case "6"
                Pen6 = loPen
            Case Else
                Mse("Er586")
        End Select

    End Sub

    ''' <summary>
    ''' Returns the same Font object that AddText would use for the same code.
    ''' </summary>
    Public Function GetFont(cFontType As String) As Font

        Dim loFont As Font

        ' This accepts codes 1 to 9 and "D". Any other code reports Er438 and returns Font1.
        Select Case cFontType
            Case "1"
                loFont = Font1
            Case "2"
                loFont = Font2
            Case "3"
                loFont = Font3
            Case "4"
                loFont = Font4
            Case "5"
                loFont = Font5
            Case "6"
                loFont = Font6
            Case "7"
                loFont = Font7
            Case "8"
                loFont = Font8
            Case "9"
                loFont = Font9
            Case "D"
                loFont = FontDev
            Case Else
                Main.mse("Er438")
                loFont = Font1
        End Select

        Return loFont

    End Function

    ''' <summary>
    ''' Only codes 1 to 3 can be set; Brush4 and Brush5 are never assigned or selected here.
    ''' </summary>
    Public Sub SetBrush(cBrushType As String, loBrush As Brush)
        Select Case cBrushType
            Case "1"
                Brush1 = loBrush
            Case "2"
                Brush2 = loBrush
            Case "3"
                Brush3 = loBrush
            Case Else
                Main.mse("Er785")
        End Select
    End Sub

    ''' <summary>
    ''' Stores the settings object; Dispose clears it again.
    ''' </summary>
    Public Sub SetCurRepSet(loNewCurRepSet As spReportSettings)
        CurRepSet = loNewCurRepSet
    End Sub


    ''' <summary>
    ''' Splits text into at most three lines that fit nLength using GetArrayStringForPrint; anything
    ''' beyond the third line is dropped. Text that is empty after trimming leaves all three outputs
    ''' empty. For example, "Alpha" CR LF "Beta" with both parts fitting gives StrA "Alpha", StrB
    ''' "Beta" and StrC empty.
    ''' </summary>
    Public Sub Get3StringsFromOne(lsStr As String,
                                        cFont As Font,
                                        nLength As Integer,
                                        ByRef StrA As String,
                                        ByRef StrB As String,
                                        ByRef StrC As String)

        Dim ls As String = lsStr.Trim
        StrA = ""
        StrB = ""
        StrC = ""
        If ls.Length = 0 Then
            Exit Sub
        End If
        Dim lFileS As String
        Dim lrArrls As ArrayList

        ' A CR marks a line break. The "+ 2" skips the CR and the one character after it, so lines
        ' are expected to end in CR LF.
        If ls.IndexOf(ControlChars.Cr) > 0 Then
            StrA = ls.Substring(0, ls.IndexOf(ControlChars.Cr))
            ls = ls.Substring(ls.IndexOf(ControlChars.Cr) + 2)
            lrArrls = GetArrayStringForPrint(StrA, cFont, nLength)
            ' If the first line fits whole, StrA keeps the raw segment. If it wraps to three or
            ' more pieces, those pieces fill all three outputs and the rest of the text is
            ' ignored.
            Select Case lrArrls.Count
                Case 1
                Case 2
                    StrA = lrArrls.Item(0)
                    StrB = lrArrls.Item(1)
                Case Else
                    StrA = lrArrls.Item(0)
                    StrB = lrArrls.Item(1)
                    StrC = lrArrls.Item(2)
                    Exit Sub
            End Select

            ' A second line break exists, so the middle segment fills whichever of StrB and StrC
            ' is still empty, and the last segment can only reach StrC.
            If ls.IndexOf(ControlChars.Cr) > 0 Then
                lFileS = ls.Substring(0, ls.IndexOf(ControlChars.Cr))
                ls = ls.Substring(ls.IndexOf(ControlChars.Cr) + 2)
                lrArrls = GetArrayStringForPrint(lFileS, cFont, nLength)
                Select Case lrArrls.Count
                    Case 1
                        If StrB.Length = 0 Then
                            StrB = lFileS
                        Else
                            StrC = lFileS
                            Exit Sub
                        End If
                    Case Else
                        If StrB.Length = 0 Then
                            StrB = lrArrls.Item(0)
                            StrC = lrArrls.Item(1)
                        Else
                            StrC = lrArrls.Item(0)
                        End If
                        Exit Sub
                End Select

                ' Only the first wrapped piece of the remaining text is kept, as StrC.
                lrArrls = GetArrayStringForPrint(ls, cFont, nLength)
                Select Case lrArrls.Count
                    Case 1
                        StrC = ls
                        Exit Sub
                    Case Else
                        StrC = lrArrls.Item(0)
                        Exit Sub
                End Select
            Else
                ' No further break: the remaining text fills StrB and StrC if StrB is empty, or
                ' only StrC if the first line already used StrB.
                lrArrls = GetArrayStringForPrint(ls, cFont, nLength)
                Select Case lrArrls.Count
                    Case 1
                        If StrB.Length = 0 Then
                            StrB = lrArrls.Item(0)
                        Else
                            StrC = lrArrls.Item(0)
                        End If
                    Case Else
                        If StrB.Length = 0 Then
                            StrB = lrArrls.Item(0)
                            StrC = lrArrls.Item(1)
                        Else
                            StrC = lrArrls.Item(0)
                        End If
                End Select
            End If
            Exit Sub
        End If

        ' Without any CR, the whole text is wrapped and its first three pieces become StrA, StrB
        ' and StrC.
        lrArrls = GetArrayStringForPrint(ls, cFont, nLength)
        StrA = lrArrls.Item(0)
        If lrArrls.Count > 1 Then
            StrB = lrArrls.Item(1)
        End If
        If lrArrls.Count > 2 Then
            StrC = lrArrls.Item(2)
        End If

    End Sub
    ''' <summary>
    ''' Groups consecutive pages into runs, each starting at a page whose SubPageNumber is 1, and
    ''' sets every page in a run to the run's length. For example, sub-page numbers 1, 2, 3, 1 give
    ''' SubPagesCount values of 3, 3, 3, 1.
    ''' </summary>
    Public Sub ReCalcSubPages()

        Dim STSubPage As Integer
        Dim FSubPage As Integer

        Dim CSubPage As Integer = 0
        Dim CSubPages As Integer

        For FPage As Integer = 1 To Pages.Count
            Dim loCurrentPage As RepSysPage = Pages(FPage - 1)
            If loCurrentPage.SubPageNumber = 1 Then
                CSubPage = 1
                STSubPage = FPage
                CSubPages = 1
                loCurrentPage.SubPagesCount = 1
            Else
                CSubPage = CSubPage + 1
                CSubPages = CSubPages + 1

                ' Rewrites the whole run so far each time it grows, so earlier pages end up with
                ' the final count.
                For Spage As Integer = STSubPage To FPage
                    DirectCast(Me.Pages(Spage - 1), RepSysPage).SubPagesCount = CSubPages
                Next
            End If

        Next

    End Sub
    ''' <summary>
    ''' Must run before rendering, because RenderPage returns to FirstPageNumber after the last
    ''' page.
    ''' </summary>
    Private Sub PrintInit()

        oRepSysInfo.FirstPageNumber = 1
        oRepSysInfo.CurrentPageNumber = 1
        oRepSysInfo.PagesCount = Pages.Count

    End Sub

    ''' <summary>
    ''' Sets a printed page's Graphics to draw 1/100 inch under Mono, whose libgdiplus loses text laid
    ''' out in a printer's Display unit, ignores PageScale and draws every page on the same Graphics:
    ''' in points, each page sets anew the world transform that scales 1/100 inch to 0.72 pt, and the
    ''' fonts print at the preview's size. Elsewhere the Graphics is left as it is.
    ''' </summary>
    Friend Shared Sub SetMonoPrintScale(ByVal oGraphics As Graphics)
        If Type.GetType("Mono.Runtime") Is Nothing Then Exit Sub
        oGraphics.PageUnit = GraphicsUnit.Point : oGraphics.ResetTransform() : oGraphics.ScaleTransform(0.72F, 0.72F)
    End Sub

    ''' <summary>
    ''' Draws the page at CurrentPageNumberForRender on each PrintPage event. After ENDPage it
    ''' resets the counter to the first page, so a later run of the same document starts over. If an
    ''' exception is shown in the message box, HasMorePages stays at its default of False and the
    ''' job ends.
    ''' </summary>
    Private Sub RenderPage(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
        Try
            Dim page As RepSysPage
            page = Pages(CurrentPageNumberForRender - 1)
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
            If Not IsPreview Then SetMonoPrintScale(e.Graphics)
            _RenderCurrentPage(e.Graphics, page)

            If CurrentPageNumberForRender = ENDPage Then
                CurrentPageNumberForRender = oRepSysInfo.FirstPageNumber
                e.HasMorePages = False
                e.Graphics.Flush()
            Else
                CurrentPageNumberForRender = CurrentPageNumberForRender + 1
                e.HasMorePages = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Draws boxes first, then texts, then lines, then images, so fills sit under text, and lines
    ''' and images sit on top of both.
    ''' </summary>
    Private Sub _RenderCurrentPage(loGraphics As System.Drawing.Graphics, loPage As RepSysPage)

        Dim lnC As Integer
        Dim loCurrentText As RepSysText
        Dim loCurrentLine As RepSysLine
        Dim loCurrentBox As RepSysBox
        Dim loCurrentImage As RepSysImage

        For lnC = 0 To loPage.Boxes.Count - 1
            loCurrentBox = loPage.Boxes(lnC)
            _DrawBox(loGraphics, loCurrentBox.X1, loCurrentBox.X2, loCurrentBox.Y1, loCurrentBox.Y2, loCurrentBox.Brush)
        Next lnC

        For lnC = 0 To loPage.Texts.Count - 1
            loCurrentText = loPage.Texts(lnC)
            _DrawField(loGraphics, loCurrentText.X1, loCurrentText.X2, loCurrentText.Y1, loCurrentText.Y2, loCurrentText.Text, loCurrentText.Align, loCurrentText.Font)
        Next lnC

        For lnC = 0 To loPage.Lines.Count - 1
            loCurrentLine = loPage.Lines(lnC)
            _DrawLine(loGraphics, loCurrentLine.X1, loCurrentLine.X2, loCurrentLine.Y1, loCurrentLine.Y2, loCurrentLine.Pen)
        Next lnC

        If loPage.Images.Count > 0 Then
            loGraphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            loGraphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        End If

        For lnC = 0 To loPage.Images.Count - 1
            loCurrentImage = loPage.Images(lnC)

            ' The whole source image is mapped to the target width while keeping its ratio. For
            ' example, a 200 × 100 image with X1 10 and X2 110 is drawn 100 wide and 100 × (100 /
            ' 200) = 50 high.
            If loCurrentImage.IsScalled Then

                Dim rect1 As New Rectangle
                Dim rect2 As New Rectangle

                rect1.X = 0
                rect1.Y = 0
                rect1.Width = loCurrentImage.MyImage.Width
                rect1.Height = loCurrentImage.MyImage.Height

                rect2.X = loCurrentImage.X1
                rect2.Y = loCurrentImage.Y1
                rect2.Width = loCurrentImage.X2 - loCurrentImage.X1
                rect2.Height = CInt(loCurrentImage.MyImage.Height * (CDbl(rect2.Width) / CDbl(loCurrentImage.MyImage.Width)))

                loGraphics.DrawImage(loCurrentImage.MyImage, rect2, rect1, GraphicsUnit.Pixel)

            Else
                ' Drawn at the image's own size, with its top-left corner at X1, Y1.
                loGraphics.DrawImageUnscaled(loCurrentImage.MyImage, loCurrentImage.X1, loCurrentImage.Y1)
            End If
        Next lnC

        loCurrentText = Nothing
        loCurrentLine = Nothing
        loCurrentBox = Nothing
        loCurrentImage = Nothing
    End Sub

    ''' <summary>
    ''' Builds the layout rectangle from the alignment's vertical part. The extra offset is
    ''' (LineSpacing - InternalLeading) × size / em height. For example, em 2048, InternalLeading
    ''' 1800, LineSpacing 2300 and size 10 give 500 × 10 / 2048 ≈ 2.44.
    ''' </summary>
    Private Sub _DrawField(loGraphics As System.Drawing.Graphics, nX1 As Single, nX2 As Integer, nY1 As Single, nY2 As Integer, cText As String, loTextAlign As System.Drawing.ContentAlignment, loFont As Font)

        Dim InternalLeading As Integer = loFont.FontFamily.GetCellAscent(loFont.Style)
        Dim ExternalLeading As Integer = loFont.FontFamily.GetCellDescent(loFont.Style)
        Dim LineSpacing As Integer = loFont.FontFamily.GetLineSpacing(loFont.Style)

        Dim lnMarginX As Integer
        Dim loRect As RectangleF
        Dim loIntRect As Rectangle
        Dim loIntRect2 As Rectangle
        Dim loStringFormat As StringFormat
        Dim loFillBrush As Brush
        Dim lnExtraY As Single

        loFillBrush = Brushes.Black

        loRect.X = nX1
        If (loTextAlign = ContentAlignment.BottomCenter Or loTextAlign = ContentAlignment.BottomLeft Or loTextAlign = ContentAlignment.BottomRight) Then
            lnExtraY = (LineSpacing - InternalLeading) * loFont.Size / loFont.FontFamily.GetEmHeight(loFont.Style)
            ' Bottom alignment puts the font's height just above nY2, lowered by the extra offset.
            ' The check below pushes the top down again if that would start the text above the
            ' field.
            loRect.Y = ((nY2 * CurRepSetKY) + CurRepSetLY - (loFont.Height)) + lnExtraY
            If loRect.Y + lnExtraY < nY1 * CurRepSetKY + CurRepSetLY Then
                loRect.Y = nY1 * CurRepSetKY + CurRepSetLY - lnExtraY
            End If
            loRect.Height = ((nY2 * CurRepSetKY) + CurRepSetLY) - loRect.Y

        ElseIf (loTextAlign = ContentAlignment.MiddleCenter Or loTextAlign = ContentAlignment.MiddleLeft Or loTextAlign = ContentAlignment.MiddleRight) Then
            ' Middle alignment centres one font height on the field. For example, nY1 100, nY2 120
            ' and a font height of 16 give Y 102 and height 16.
            loRect.Y = (((nY2 + nY1) * CurRepSetKY) / 2) + CurRepSetLY - (loFont.Height / 2)
            loRect.Height = loFont.Height
        Else
            lnExtraY = (LineSpacing - InternalLeading) * loFont.Size / loFont.FontFamily.GetEmHeight(loFont.Style)
            ' Top alignment raises the rectangle by the extra offset and makes it taller by the
            ' same amount.
            loRect.Y = (nY1 * CurRepSetKY) + CurRepSetLY - lnExtraY
            loRect.Height = ((nY2 - nY1) * CurRepSetKY) + lnExtraY
        End If
        loRect.Width = (nX2 - nX1) * CurRepSetKX

        loIntRect.X = CType((nX1 * CurRepSetKX) + CurRepSetLX, Integer)
        loIntRect.Y = CType((nY1 * CurRepSetKY) + CurRepSetLY, Integer)
        loIntRect.Height = CType((nY2 - nY1) * CurRepSetKY, Integer)
        loIntRect.Width = CType((nX2 - nX1) * CurRepSetKX, Integer)


        loIntRect2.X = loRect.X
        loIntRect2.Y = loRect.Y
        loIntRect2.Height = loRect.Height
        loIntRect2.Width = loRect.Width

        ' A clone is changed and then disposed, so the shared GenericTypographic format is never
        ' modified. Right alignments map to Far, centre alignments to Center, and every other
        ' value to Near.
        loStringFormat = StringFormat.GenericTypographic.Clone
        If loTextAlign = ContentAlignment.BottomRight Or loTextAlign = ContentAlignment.MiddleRight Or loTextAlign = ContentAlignment.TopRight Then

            loStringFormat.Alignment = StringAlignment.Far

        ElseIf loTextAlign = ContentAlignment.BottomCenter Or loTextAlign = ContentAlignment.MiddleCenter Or loTextAlign = ContentAlignment.TopCenter Then

            loStringFormat.Alignment = StringAlignment.Center

        Else

            loStringFormat.Alignment = StringAlignment.Near

        End If


        ' Assigning the flags replaces GenericTypographic's own flags, including NoClip. Text is
        ' therefore kept to one line and cut off at the field's edge.
        loStringFormat.FormatFlags = StringFormatFlags.NoWrap

        ' Tab characters in the text advance to stops 50 units apart, starting from the
        ' rectangle's left edge.
        Dim at As Single() = New Single() {50.0F, 50.0F, 50.0F, 50.0F, 50.0F, 50.0F}
        loStringFormat.SetTabStops(0.0F, at)

        loGraphics.DrawString(cText, loFont, loFillBrush, loRect, loStringFormat)
        loStringFormat.Dispose()

        loFillBrush = Nothing

    End Sub

    Private Sub _DrawLine(loGraphics As System.Drawing.Graphics, nX1 As Single, nX2 As Single, nY1 As Single, nY2 As Single, nPen As Pen)
        loGraphics.DrawLine(nPen, nX1, nY1, nX2, nY2)
    End Sub

    Private Sub _DrawBox(loGraphics As System.Drawing.Graphics, nX1 As Single, nX2 As Single, nY1 As Single, nY2 As Single, nBrush As Brush)
        ' Converts the two corners into the width and height that FillRectangle expects.
        loGraphics.FillRectangle(nBrush, nX1, nY1, nX2 - nX1, nY2 - nY1)
    End Sub

    ''' <summary>
    ''' Releases the preview form and the preview's PrintDocument and drops the settings and info
    ''' objects. The page list is left as it is.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not Me.FrPreview Is Nothing Then
                Me.FrPreview.Dispose()
                Me.FrPreview = Nothing
            End If
            If Not Document Is Nothing Then
                Document.Dispose()
                Document = Nothing
            End If
            If Not Me.FrPreview Is Nothing Then
                Me.FrPreview.Dispose()
                Me.FrPreview = Nothing
            End If
            CurRepSet = Nothing
            oRepSysInfo = Nothing
        End If
        ' Add code here to dispose any unmanaged resources, if any.
    End Sub
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Fires when the preview window's handle is destroyed, which lets owners react to the preview
    ''' closing.
    ''' </summary>
    Private Sub FrPreview_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles FrPreview.HandleDestroyed
        RaiseEvent PreviewClosed()
    End Sub

End Class
