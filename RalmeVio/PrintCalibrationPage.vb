' Prints a one-page calibration sheet for the 1500 or UB-04 form, chosen by report type 1008 or
' 1024, with titles, a frame and two scales of numbered markers for reading vertical and
' horizontal displacement. Print opens a modal preview that draws through PrintPage and
' BeginPrint, and the preview's print button leads to PrintToPrinter, which runs a print dialog
' and a PrintDocument wired to the same PrintPage. The drawing helpers share the Graphics field,
' which PrintPage sets from each page event before drawing, so they work only inside a page
' callback.
Imports System.Drawing.Printing
Imports RalmeVioClasses
Imports Telerik.Reporting
Imports System.Drawing
Public Class PrintCalibrationPage
    Implements IDisposable
    ''' <summary>
    ''' Taken from the current page event in PrintPage; it is Nothing until the first page is drawn,
    ''' and every Draw helper relies on it.
    ''' </summary>
    Dim Graphics As System.Drawing.Graphics
    Private RptType As Integer
    Private RptName As String
    Private IsPreview As Boolean, IsPrint As Boolean
    ''' <summary>
    ''' Single-page settings passed to the preview; BeginPrint puts PageCurrent back to 1 before
    ''' each preview pass.
    ''' </summary>
    Private CurRepSet As spReportSettings

    Public Sub New(ByVal oRpt As Integer)
        RptType = oRpt
        CurRepSet = New spReportSettings
        CurRepSet.SetDefault()
        CurRepSet.PageCurrent = 1
        CurRepSet.PagesCount = 1
        ' Any other report type leaves RptName unset, and PrintPage then draws nothing on the
        ' page.
        Select Case RptType
            Case 1008 : RptName = CS_1500FORM
            Case 1024 : RptName = CS_UB04FORM
        End Select
    End Sub

    Public Sub Print()
        PrintToPreview()
    End Sub

    Public Sub PrintToPreview()
        IsPreview = True : IsPrint = False
        Dim FrPrv As FrPreview = Nothing
        Try
            FrPrv = New FrPreview
            ' The preview renders through this object's PrintPage and BeginPrint, using the shared
            ' settings and a page count of 1.
            FrPrv.SetPrintSub(AddressOf Me.PrintPage, AddressOf Me.BeginPrint, CurRepSet, "Preview: " & RptName, 1)
            ' Attached only while the modal preview is open, so its print button can send the same
            ' page to the printer.
            AddHandler FrPrv.OnPrintToPrinter, AddressOf PreviewPrintClicked
            RF.RunModal(FrPrv)
            RemoveHandler FrPrv.OnPrintToPrinter, AddressOf PreviewPrintClicked
        Catch oError As Exception
            mse("Er341:" & FrPrv.Name & vbCr & oError.ToString)
        End Try
        FrPrv.Dispose() : FrPrv = Nothing
    End Sub

    Public Sub PrintToPrinter()
        IsPreview = False : IsPrint = True
        Dim PrintDoc As New System.Drawing.Printing.PrintDocument
        Dim PrintDialog1 As New System.Windows.Forms.PrintDialog
        PrintDialog1.Document = PrintDoc
        PrintDialog1.PrinterSettings.PrinterName = SI.DefPrinterName
        ' The paper size is taken by index from the printer's list, so SI.DefPrinterPage must be a
        ' valid index for the printer named on the line before.
        PrintDialog1.PrinterSettings.DefaultPageSettings.PaperSize = PrintDialog1.PrinterSettings.PaperSizes(SI.DefPrinterPage)
        PrintDialog1.UseEXDialog = True
        ' Printing happens only when the dialog is accepted; the page is forced to portrait with a
        ' range of 1 to 1, and the PrintPage handler is attached just for this one Print call.
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            PrintInit()
            AddHandler PrintDoc.PrintPage, AddressOf PrintPage
            PrintDoc.DefaultPageSettings.Landscape = False
            PrintDoc.PrinterSettings.FromPage = 1
            PrintDoc.PrinterSettings.MaximumPage = 1
            PrintDoc.PrinterSettings.ToPage = 1
            PrintDoc.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.AllPages
            PrintDoc.Print()
            RemoveHandler PrintDoc.PrintPage, AddressOf PrintPage
        Else
            If IsDev Then MsgBox(PrintDialog1.ShowDialog())
        End If
        PrintDialog1.Dispose() : PrintDialog1 = Nothing
    End Sub

    Private Sub BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        CurRepSet.PageCurrent = 1
    End Sub

    ''' <summary>
    ''' Raised from the preview while it is still shown modally; it switches the mode flags and runs
    ''' the printer path with its own dialog.
    ''' </summary>
    Private Sub PreviewPrintClicked()
        IsPreview = False : IsPrint = True
        PrintToPrinter()
    End Sub

    Private Sub PrintInit()

    End Sub

    ''' <summary>
    ''' Draws the whole sheet in one call and always reports no further pages. The helpers take Y
    ''' before X, the reverse of Graphics.DrawString, so DrawString(30, 400, ...) puts the title 400
    ''' units across and 30 down.
    ''' </summary>
    Private Sub PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Graphics = e.Graphics
        Select Case RptType
            Case 1008
                DrawString(30, 400, "1500 form Calibrating Page", FN.FnCourier16Bold)

                DrawString(150, 260, "--- Vertical displacement ---", FN.FnCourier12Bold)
                DrawString(170, 150, "Use top horizontal line of 1500 form for calculate displacement", FN.FnCourier10Bold)

                DrawString(340, 60, "--- Horizontal displacement ---", FN.FnCourier12Bold)
                DrawString(360, 60, "Use left vertical line of 1500 form for calculate displacement", FN.FnCourier10Bold)

                Graphics.DrawRectangle(Pens.Black, 6, 118, 789, 914)

                ' With these offsets, the vertical marker labelled 0 (iVM 6) sits at x 6 and the
                ' horizontal one labelled 0 (iHM 28) sits at y 118. These are the frame's left and
                ' top edges, so each label reads as the marker's offset from that edge.
                PrintVerticalMarkers(170, 0, 6)
                PrintHorizontalMarkers(90, 2, 28)

            Case 1024
                DrawString(190, 260, "UB-04 form Calibrating Page", FN.FnCourier16Bold)

                DrawString(50, 260, "--- Vertical displacement ---", FN.FnCourier12Bold)
                DrawString(70, 150, "Use top horizontal line of UB-04 form for calculate displacement", FN.FnCourier10Bold)

                DrawString(340, 60, "--- Horizontal displacement ---", FN.FnCourier12Bold)
                DrawString(360, 60, "Use left vertical line of UB-04 form for calculate displacement", FN.FnCourier10Bold)

                Graphics.DrawRectangle(Pens.Black, 0, 12, 789, 1055)

                ' Here each vertical label equals its marker's x, so label 0 falls on the frame's
                ' left edge at x 0; each horizontal label equals its marker's y.
                PrintVerticalMarkers(170, -6, 6)
                PrintHorizontalMarkers(-28, 10, 28)
        End Select
        e.HasMorePages = False
    End Sub

#Region "util print"
    ''' <summary>
    ''' Draws 31 markers for iVM 0, 2, ..., 60, each 25 units lower and 2 units further right than
    ''' the last. A label is iVM minus smVM, that is, the marker's x minus (X + smVM). With Y 170,
    ''' the last marker lands at y 920.
    ''' </summary>
    Private Sub PrintVerticalMarkers(ByVal Y As Integer, ByVal X As Integer, ByVal smVM As Integer)
        Dim iVM As Integer
        iVM = 0
        Do
            PrintOneVM(CInt(Y + iVM / 2 * 25), X + iVM, CStr(iVM - smVM).Trim)
            iVM = iVM + 2
        Loop While iVM <= 60
    End Sub

    ''' <summary>
    ''' Mirror of the vertical scale: 31 markers stepping 25 units right and 2 down, each labelled
    ''' with its y minus (Y + smHM).
    ''' </summary>
    Private Sub PrintHorizontalMarkers(ByVal Y As Integer, ByVal X As Integer, ByVal smHM As Integer)
        Dim iHM As Integer
        iHM = 0
        Do
            PrintOneHM(Y + iHM, CInt(X + iHM / 2 * 25), CStr(iHM - smHM).Trim)
            iHM = iHM + 2
        Loop While iHM <= 60
    End Sub

    ''' <summary>
    ''' A 25-unit horizontal bar with a 10-unit tick down from its middle and the label below; the
    ''' bar's y is the position the label measures.
    ''' </summary>
    Private Sub PrintOneHM(ByVal Y As Integer, ByVal X As Integer, ByVal sText As String)
        DrawLineH(Y, X, X + 25)
        DrawLineV(Y, Y + 10, X + 12)
        DrawString(Y + 12, X + 5, sText)
    End Sub

    ''' <summary>
    ''' A 25-unit vertical bar with a 10-unit tick to the right at its middle and the label beside
    ''' the tick; the bar's x is the position the label measures.
    ''' </summary>
    Private Sub PrintOneVM(ByVal Y As Integer, ByVal X As Integer, ByVal sText As String)
        DrawLineV(Y, Y + 25, X)
        DrawLineH(Y + 12, X, X + 10)
        DrawString(Y + 8, X + 11, sText)
    End Sub

    ''' <summary>
    ''' Uses FN.FnCourier8Bold; the overload below takes an explicit font, and both take Y first.
    ''' </summary>
    Private Sub DrawString(ByVal Y As Integer, ByVal X As Integer, ByVal sText As String)
        Graphics.DrawString(sText, FN.FnCourier8Bold, Brushes.Black, X, Y)
    End Sub
    Private Sub DrawString(ByVal Y As Integer, ByVal X As Integer, ByVal CText As String, ByVal cFont As System.Drawing.Font)
        Graphics.DrawString(CText, cFont, Brushes.Black, X, Y)
    End Sub
    Private Sub DrawLineH(ByVal Y As Integer, ByVal X1 As Integer, ByVal X2 As Integer)
        Graphics.DrawLine(PN.PnBlack, X1, Y, X2, Y)
    End Sub
    Private Sub DrawLineV(ByVal Y1 As Integer, ByVal Y2 As Integer, ByVal X As Integer)
        Graphics.DrawLine(PN.PnBlack, X, Y1, X, Y2)
    End Sub
#End Region
#Region "IDisposable Support"
    ''' <summary>
    ''' Nothing is released here: the Graphics field belongs to the print event that supplied it,
    ''' and Dispose(Boolean) has no body.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    End Sub
#End Region

End Class
