' Loads claim data for a list of pages and renders it as CMS 1500 or UB04 claim forms, either in a
' preview window or on a printer, positioned by a saved report setting. The constructor fixes the
' claim type and billing order, then FormNew builds one data record per page with GetRep1500 and
' fills the saved-settings list. The Preview and Print paths set IsPreview/IsPrint, choose brushes
' and load form images, then hand PrintPage to FrPreview or a PrintDocument. PrintPage draws the
' optional blank-form image, passes the current page's record to PrintRptCMS1500 or PrintRptUB04,
' and advances CurRepSet.PageCurrent. Those printers call back into DrawField, DrawStr,
' DrawTickMark and the other drawing helpers, which use the Graphics that PrintPage last stored in
' CurGraphics.
Imports System.Drawing.Printing
Imports System.Windows.Forms

''' <summary>
'''  To either print or view on screen 1500 Claim Form
''' </summary>
''' <remarks></remarks>
Partial Public Class FrRpt1500
    Public AllPages As Integer = 0
    ''' <summary>
    ''' Becomes True as soon as a print is started, and is turned into DialogResult.Yes when the
    ''' form closes or its handle is destroyed.
    ''' </summary>
    Public IsPrinted As Boolean = False
    ''' <summary>
    ''' DrawField and DrawTickMark pick lBrushDataPrint when IsPrint is set and lBrushDataPreview
    ''' otherwise; PrintInit assigns all of these.
    ''' </summary>
    Private lBrushDataPreview, lBrushDataPrint, lBrushPrint As System.Drawing.Brush
    Private lBrushRules As System.Drawing.Brush
    Private lBrushDataRectangle As System.Drawing.Brush
    Private CurGraphics As Graphics
    Private dsReportData As DataSet
    ''' <summary>
    ''' Text that DrawTickMark draws for a marked box.
    ''' </summary>
    Private lcYes As String = "X"
    ''' <summary>
    ''' Holds the scales KX/KY, the offsets LX/LY and the PageCurrent counter that BeginPrint,
    ''' PrintToPrinter and PrintPage share.
    ''' </summary>
    Private CurRepSet As spReportSettings
    Private aClaimsDataCMS1500() As RptCMS1500Data
    Private aClaimsDataUB04() As RptUB04Data
    Private pr As PrintPreviewControl
    Private IdClaim As Integer
    ''' <summary>
    ''' Fixed in FormNew; Page1LX shifts the background form image horizontally in PrintPage.
    ''' </summary>
    Private Page1LX, Page2LY, Page2LX As Integer
    Private IsPreview, IsPrint As Boolean
    Private StrRectangle As RectangleF
    Public IsBillPrimary, IsBillSecondary, IsBillTertiary, IsBillIndependent As Boolean
    ''' <summary>
    ''' One entry per page to print; its count sets the page count, and each entry is read as a
    ''' Page1500 when claims are marked processed.
    ''' </summary>
    Private arPages1500 As ArrayList
    Public PatDef As arPatDefaults.drPatDefault
    Private ClaimType As Int32
    Private ReportName As String
    Private ReportType As String
    Private IsPrintUB04as1500 As Boolean
    Private typeIndex As Integer 'primary, secondary, tertiary=0,1,2 resp
    Private IsModal As Boolean = False
    Sub New()
        MyBase.New()
        _New()
    End Sub
    ''' <summary>
    ''' bIsPrintUB04as1500 forces ClaimType to 1, so the claim goes through the CMS 1500 data and
    ''' drawing path.
    ''' </summary>
    Sub New(ByVal larPages1500 As ArrayList, ByVal typeIndex As Integer, ByVal nClaimType As Int32, ByVal bIsPrintUB04as1500 As Boolean, ByVal IsModal As Boolean)
        MyBase.New()
        Me.IsModal = IsModal
        arPages1500 = larPages1500
        Me.typeIndex = typeIndex
        ClaimType = nClaimType
        IsPrintUB04as1500 = bIsPrintUB04as1500
        If IsPrintUB04as1500 Then
            ClaimType = 1
        End If
        ' Each value from 0 to 3 sets exactly one billing flag; any other value matches no case
        ' and leaves all four False.
        Select Case Me.typeIndex
            Case 0 : IsBillPrimary = True : IsBillSecondary = False : IsBillTertiary = False : IsBillIndependent = False
            Case 1 : IsBillPrimary = False : IsBillSecondary = True : IsBillTertiary = False : IsBillIndependent = False
            Case 2 : IsBillPrimary = False : IsBillSecondary = False : IsBillTertiary = True : IsBillIndependent = False
            Case 3 : IsBillPrimary = False : IsBillSecondary = False : IsBillTertiary = False : IsBillIndependent = True
        End Select
        ' Must run last, because FormNew reads ClaimType and arPages1500 to build the report data.
        _New()
    End Sub

    Private Sub _New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

        FormNew()
    End Sub

    Private Sub FormNew()
        Cursor = Cursors.WaitCursor

        ' ClaimType 1 selects the 1500 form; every other value selects UB04. ReportType is also
        ' the TYPE value used to filter REPSET rows.
        If ClaimType = 1 Then
            ReportName = Main.CS_1500FORM
            ReportType = "1500FORM"
        Else
            ReportName = Main.CS_UB04FORM
            ReportType = "UB04"
        End If
        Text = "Report " & ReportName

        CurRepSet = New spReportSettings
        Page1LX = -3 : Page2LY = 10 : Page2LX = 12
        IsPreview = False : IsPrint = False
        StrRectangle = Nothing
        ' Claim data is built before the saved settings load, so the page records exist before any
        ' print can be started.
        GetRep1500()
        LoadCmSavedSettings()

        If Main.IsDev Then
            ChPrintDataInRed.Checked = True
            ChPrintLayout.Checked = True : ChPrintLayoutOriginal.Checked = False : ChPrintFields.Checked = False
        Else
            ChPrintDataInRed.Checked = False
            ChPrintLayout.Checked = False : ChPrintLayoutOriginal.Checked = False : ChPrintFields.Checked = False

            ' Outside developer mode the form is narrowed and the buttons are moved so that the
            ' hidden developer options leave no gap.
            Me.SpBox1.Width = 285 : Me.SpBox2.Left = 400
            Me.BtPrint.Left = 105
            Me.BtClose.Left = 200
            Me.Width = 300
        End If
        Me.SetControls()
        Main.WaitDelete()
    End Sub

    Private Sub Form_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Ends the wait cursor that FormNew set at construction.
        Cursor = Cursors.Default
        Me.BtPrint.Focus()
    End Sub
    Public Sub SetControls()
        If Main.IsDev Then
            ChPrintDataInRed.Enabled = True
            ChPrintLayout.Enabled = True : ChPrintLayoutOriginal.Enabled = True : ChPrintFields.Enabled = True
            ChPrintDataInRed.Visible = True
            ChPrintLayout.Visible = True : ChPrintLayoutOriginal.Visible = True : ChPrintFields.Visible = True
            ' The original-layout option only applies while the layout image is enabled;
            ' unchecking the layout also clears and disables it.
            If ChPrintLayout.Checked Then ChPrintLayoutOriginal.Enabled = True Else ChPrintLayoutOriginal.Checked = False : ChPrintLayoutOriginal.Enabled = False
        Else
            ChPrintDataInRed.Visible = False
            ChPrintLayout.Visible = True : ChPrintLayoutOriginal.Visible = False : ChPrintFields.Visible = False
            ChPrintLayout.Left = 15 : ChPrintLayout.Top = 115
            BtSmAdd.Visible = False
            BtSmEdit.Visible = False
            BtSmDelete.Visible = False

            ChPrintDataInRed.Enabled = False
            ChPrintLayout.Enabled = True : ChPrintLayoutOriginal.Enabled = True : ChPrintFields.Enabled = False
        End If
        ' Row 1 is the Default entry with ID -1, added by LoadCmSavedSettings, so saved settings
        ' start at row 2.
        If CmSavedSettings.SelectedRow > 1 Then ' > 1 (not Default and not empty)
            BtSmEdit.Enabled = True
            BtSmDelete.Enabled = True
        Else
            BtSmEdit.Enabled = False
            BtSmDelete.Enabled = False
        End If

        BtSmAdd.Enabled = True

    End Sub
    ''' <summary>
    ''' Outside developer mode, preview always shows colored data over the original form image;
    ''' developers keep their own checkbox choices.
    ''' </summary>
    Public Sub SetOptionsPreview()
        If Not Main.IsDev Then
            ChPrintDataInRed.Checked = True
            ChPrintLayout.Checked = True : ChPrintLayoutOriginal.Checked = True : ChPrintFields.Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Outside developer mode, printing uses black data and the original image, while ChPrintLayout
    ''' stays as the user left it, so the form image is printed only if that box is checked.
    ''' </summary>
    Public Sub SetOptionsPrint()
        If Not Main.IsDev Then
            ChPrintDataInRed.Checked = False
            ChPrintLayoutOriginal.Checked = True : ChPrintFields.Checked = False
        End If
    End Sub

    Private Sub BtPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPreview.Click
        Cursor = Cursors.WaitCursor
        IsPreview = True : IsPrint = False
        ' SetOptionsPreview has to run before PrintInit, because PrintInit reads ChPrintDataInRed
        ' to pick the preview data brush.
        SetOptionsPreview()
        PrintInit()
        InitPagesImages()

        Dim fr As New FrPreview
        Try
            ' The preview renders through the same PrintPage and BeginPrint as the printer;
            ' BeginPrint resets PageCurrent so that every preview pass starts at page 1.
            fr.SetPrintSub(AddressOf PrintPage, AddressOf BeginPrint, CurRepSet, "Preview: " & ReportName, arPages1500.Count)
            If Main.IsDev Then
                fr.SetPreviewZoom("100%")
                fr.SetShowMarker(True)
            End If
            ' A print started from the preview window comes back through PreviewPrintClicked,
            ' which switches to print options first.
            AddHandler fr.OnPrintToPrinter, AddressOf Me.PreviewPrintClicked
            If IsModal Then
                fr.WindowState = FormWindowState.Maximized
                Main.RF.RunModal(fr)
            Else
                Main.RF.Run(fr)
            End If

        Catch ex As Exception
            ' On any failure the error is logged and the reports setup dialog is opened so the
            ' printer configuration can be corrected.
            Main.tr("Er341:" & fr.Name & vbCr & ex.ToString)
            Dim Fr2 As FrReportsSetup = New FrReportsSetup
            Fr2.ShowDialog()
        End Try
        ' This form closes after the preview call returns, whether the preview was modal or not.
        Close()
        Cursor = Cursors.Default
    End Sub

    Private Sub BtPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPrint.Click
        If Not SamplePracticeGuard.AssertClaimSubmissionOutputAllowed("Final claim printing") Then
            Return
        End If

        IsPreview = False : IsPrint = True
        ' Set before the printer dialog appears, so cancelling that dialog still counts as
        ' printed.
        IsPrinted = True
        SetOptionsPrint()
        InitPagesImages()
        PrintToPrinter()
    End Sub

    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        ' Clears the last-used mark on every setting of this report type, then marks the selected
        ' saved row, so LoadCmSavedSettings reselects it next time; Default (row 1) is never
        ' marked.
        Main.DM.Execute("update REPSET set ISLAST = 0 where trim(TYPE)='" & ReportType & "'")
        If Me.CmSavedSettings.SelectedRow >= 2 Then
            Main.DM.Execute("update REPSET set ISLAST = 1 where ID=" & Me.CmSavedSettings.Value)
        End If
        If IsPrinted Then Me.DialogResult = DialogResult.Yes
        Close()
    End Sub

    Private Sub CmSavedSettings_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmSavedSettings.SelectedIndexChanged
        SetCurReport()
        SetControls()
    End Sub

    Private Sub ChPrintLayout_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChPrintLayout.CheckedChanged
        SetControls()
    End Sub
    ''' <summary>
    ''' The editor receives the current ID and reports the saved ID through CurID; a positive ID
    ''' reloads the list and reselects that row, and SetCurReport then always reapplies the
    ''' selection.
    ''' </summary>
    Private Sub BtSmEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSmEdit.Click
        Dim curId As Integer = Me.CmSavedSettings.Value
        Dim fr As New FrReportSetupEdit1500Form(curId, Me.ReportType)
        fr.ShowDialog()
        curId = fr.CurID
        fr.Dispose()
        If curId > 0 Then
            LoadCmSavedSettings()
            Me.CmSavedSettings.SelectRowById(curId)
        End If
        SetCurReport()
    End Sub
    Private Sub BtSmAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSmAdd.Click
        Dim curId As Integer = 0
        ' ID 0 opens the editor for a new setting.
        Dim fr As New FrReportSetupEdit1500Form(curId, Me.ReportType)
        fr.ShowDialog()
        curId = fr.CurID
        fr.Dispose()
        If curId > 0 Then
            LoadCmSavedSettings()
            Me.CmSavedSettings.SelectRowById(curId)
        End If
        SetCurReport()
    End Sub
    Private Sub BtSmDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSmDelete.Click
        Dim curName As String = Me.CmSavedSettings.Text.Trim
        Dim curId As Integer = Me.CmSavedSettings.Value
        ' The Default entry has ID -1, so it can never be deleted; after a deletion the selection
        ' returns to Default in row 1.
        If curId > 0 Then
            If MsgBox("Delete Report: " & curName & " ?", Main.CStl(292), "Delete Settings") = Main.C_MB_YES Then
                Main.DM.RepSet.DeleteRowById(curId)
                Me.LoadCmSavedSettings()
                Me.CmSavedSettings.SelectRow(1)
            End If
        End If
        SetCurReport()
    End Sub
    ''' <summary>
    ''' Copies the selected REPSET row into CurRepSet, or restores defaults when Default (ID -1) or
    ''' nothing is selected. KX and KY pass through CInt, so the scales are whole numbers.
    ''' </summary>
    Sub SetCurReport()
        If Me.CmSavedSettings.Value < 1 Then
            Me.CurRepSet.SetDefault()
            Exit Sub
        End If
        Dim dr As DataRow = Main.DM.RepSet.GetRowById(Me.CmSavedSettings.Value)
        CurRepSet.ID = dr.Item("ID") : CurRepSet.Name = dr.Item("NAME") : CurRepSet.Type = dr.Item("TYPE")
        CurRepSet.KX = CInt(dr.Item("KX")) : CurRepSet.KY = CInt(dr.Item("KY"))
        CurRepSet.LX = CInt(dr.Item("LX")) : CurRepSet.LY = CInt(dr.Item("LY"))
    End Sub

    Public Sub PrintToPrinter()
        If Not SamplePracticeGuard.AssertClaimSubmissionOutputAllowed("Claim printer output") Then
            Return
        End If

        Dim Dialog As PrintDialog = New PrintDialog
        Dim PrintDocument1 As PrintDocument = New PrintDocument
        Dialog.Document = PrintDocument1
        ' The dialog starts on the configured default printer; the validity check below reads the
        ' same settings object through PrintDocument1.
        Dialog.PrinterSettings.PrinterName = Main.SI.DefPrinterName
        ' An invalid printer (none set: Mono throws for its paper list) or an empty paper list means
        ' no usable printer, so the reports setup form is offered first.
        If Not PrintDocument1.PrinterSettings.IsValid OrElse PrintDocument1.PrinterSettings.PaperSizes.Count = 0 Then
            Dim fr As New FrReportsSetup
            If fr.ShowDialog = DialogResult.OK Then
            Else
                Exit Sub
            End If
        End If
        ' Main.SI.DefPrinterPage is used as an index into the printer's paper-size list.
        Dialog.PrinterSettings.DefaultPageSettings.PaperSize = PrintDocument1.PrinterSettings.PaperSizes(Main.SI.DefPrinterPage)
        Dialog.UseEXDialog = True
        If Dialog.ShowDialog() = DialogResult.OK Then
            IsPrinted = True
            Cursor = Cursors.WaitCursor
            PrintInit()
            ' The handler is attached only for this print run and removed afterwards, so repeated
            ' prints never attach PrintPage twice.
            AddHandler PrintDocument1.PrintPage, AddressOf PrintPage
            PrintDocument1.DefaultPageSettings.Landscape = False
            ' No BeginPrint handler is attached on this path, so PageCurrent is reset here to
            ' start at the first page record.
            PrintDocument1.PrinterSettings.MaximumPage = arPages1500.Count : PrintDocument1.PrinterSettings.FromPage = 1 : PrintDocument1.PrinterSettings.ToPage = arPages1500.Count : CurRepSet.PageCurrent = 1
            PrintDocument1.PrinterSettings.PrintRange = PrintRange.AllPages
            PrintDocument1.DocumentName = Main.C_ZENTEVEL & ": " & ReportName
            PrintDocument1.DefaultPageSettings.PaperSize = Dialog.PrinterSettings.DefaultPageSettings.PaperSize

            PrintDocument1.Print()
            RemoveHandler PrintDocument1.PrintPage, AddressOf PrintPage
            If Not Main.IsDev Then
                ' Outside developer mode, every claim in the page list is marked processed once
                ' Print returns.
                Me.UpdateFieldProcess()
            End If
            Cursor = Cursors.Default
        End If
        Dialog.Dispose()
        Dialog = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds the settings list: Default (ID -1) in row 1, then this report type's saved rows by
    ''' NAME from row 2. The row whose ISLAST is set is selected, and if several are set the last
    ''' wins. For example, with rows A, B, C and only B marked, i = 1 gives n = 3. With none marked,
    ''' Default is selected.
    ''' </summary>
    Private Sub LoadCmSavedSettings()
        Dim i, n As Integer
        Dim dv As DataView
        dv = Main.DM.GetData("select * from REPSET where trim(TYPE)='" & Me.ReportType & "' order by NAME")
        Me.CmSavedSettings.Clear()
        Me.CmSavedSettings.Add(-1, "Default") : n = 1
        For i = 0 To dv.Table.Rows.Count - 1
            Me.CmSavedSettings.Add(dv.Table.Rows(i).Item("ID"), dv.Table.Rows(i).Item("NAME"))
            If dv.Table.Rows(i).Item("ISLAST") Then n = i + 2
        Next
        Me.CmSavedSettings.SelectRow(n)
    End Sub

    ''' <summary>
    ''' Resets the page counter and total and picks brushes; the preview data brush is Blue when
    ''' ChPrintDataInRed is checked and Black otherwise.
    ''' </summary>
    Private Sub PrintInit()
        CurRepSet.PagesCount = arPages1500.Count : CurRepSet.PageCurrent = 1
        If ChPrintDataInRed.Checked Then
            lBrushDataPreview = System.Drawing.Brushes.Blue
        Else
            lBrushDataPreview = System.Drawing.Brushes.Black
        End If
        lBrushDataPrint = System.Drawing.Brushes.Black
        lBrushPrint = System.Drawing.Brushes.Black
        lBrushRules = System.Drawing.Brushes.Blue
        lBrushDataRectangle = System.Drawing.Brushes.Aquamarine
    End Sub

    ''' <summary>
    ''' Loads the blank-form images into the shared Main.IC cache the first time they are needed;
    ''' later calls reuse the cached images.
    ''' </summary>
    Private Sub InitPagesImages()
        If ClaimType = 1 Then
            If Main.IC.Bm1500FORM_PAGE_NEW1N Is Nothing Then Main.IC.Bm1500FORM_PAGE_NEW1N = My.Resources._1500FORM_PAGE_NEW1N
            If Main.IC.Bm1500Form_Page1NDev Is Nothing Then Main.IC.Bm1500Form_Page1NDev = Main.RM.GetImage("1500FORM_PAGE1NDEV.TIF")
        Else
            If Main.IC.BmUB04_Page1 Is Nothing Then Main.IC.BmUB04_Page1 = Main.RM.GetImage("UB04_PAGE1.TIF")
            If Main.IC.BmUB04_Page1Dev Is Nothing Then Main.IC.BmUB04_Page1Dev = Main.RM.GetImage("UB04_PAGE1DEV.TIF")
        End If
    End Sub
    Private Sub BeginPrint(ByVal sender As Object, ByVal e As Printing.PrintEventArgs)
        CurRepSet.PageCurrent = 1
    End Sub

    ''' <summary>
    ''' Called once per page. It uses PageCurrent - 1 as the index into the claim records and asks
    ''' for another page until PageCurrent equals the array length. With 3 records, calls 1 and 2
    ''' advance the counter and return HasMorePages True, and call 3 ends the run.
    ''' </summary>
    Private Sub PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)
        CurGraphics = e.Graphics
        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        ' Printer-only scaling; preview keeps the raw Graphics scale.
        If IsPrint Then RepSys.SetMonoPrintScale(e.Graphics)
        If ChPrintLayout.Checked Then
            Dim Bm As Image, dLY As Integer
            If ClaimType = 1 Then
                ' dLY is a fixed vertical offset for the form image: 11 for 1500 and 3 for UB04.
                ' For 1500 both checkbox states select the same image.
                dLY = 11
                If ChPrintLayoutOriginal.Checked Then Bm = Main.IC.Bm1500FORM_PAGE_NEW1N Else Bm = Main.IC.Bm1500FORM_PAGE_NEW1N
            Else
                dLY = 3
                If ChPrintLayoutOriginal.Checked Then Bm = Main.IC.BmUB04_Page1 Else Bm = Main.IC.BmUB04_Page1Dev
            End If
            ' Drawn unscaled at the setting's LX/LY offsets, so KX and KY affect the data fields
            ' but not the background image.
            e.Graphics.DrawImageUnscaled(Bm, CurRepSet.LX + Page1LX, CurRepSet.LY + dLY)
        End If
        If ClaimType = 1 Then
            ' A new printer object is created for each page and given this form, whose drawing
            ' helpers it calls.
            Dim DP As PrintRptCMS1500 = New PrintRptCMS1500(Me)
            DP.PrintClaimsData1500(aClaimsDataCMS1500(CurRepSet.PageCurrent - 1))
            If aClaimsDataCMS1500.Length = CurRepSet.PageCurrent Then
                e.HasMorePages = False
            Else
                CurRepSet.PageCurrent = CurRepSet.PageCurrent + 1
                e.HasMorePages = True
            End If
        Else
            Dim DP As PrintRptUB04 = New PrintRptUB04(Me)
            DP.PrintClaimsDataUB04(aClaimsDataUB04(CurRepSet.PageCurrent - 1))
            If aClaimsDataUB04.Length = CurRepSet.PageCurrent Then
                e.HasMorePages = False
            Else
                CurRepSet.PageCurrent = CurRepSet.PageCurrent + 1
                e.HasMorePages = True
            End If
        End If

        ' Drawn last so that the sample watermark lies over both the form and the data.
        DrawSamplePracticeWatermark(e.Graphics)
    End Sub
    Private Sub PreviewPrintClicked()
        If Not SamplePracticeGuard.AssertClaimSubmissionOutputAllowed("Preview claim printing") Then
            Return
        End If

        ' Switches to print mode and print options, prints, then restores the preview checkbox
        ' state for the still-open preview.
        IsPreview = False
        IsPrint = True
        IsPrinted = True
        SetOptionsPrint()
        InitPagesImages()
        PrintToPrinter()
        SetOptionsPreview()
    End Sub

    ''' <summary>
    ''' Runs one UPDATE per page entry, setting PROCESSED=1 on that claim; a claim listed twice is
    ''' simply updated twice.
    ''' </summary>
    Private Sub UpdateFieldProcess()
        Dim i, iid As Integer
        For i = 0 To arPages1500.Count - 1
            iid = CType(arPages1500(i), Page1500).IdClaim
            Main.DM.Execute("update CLAIMS set PROCESSED=1 where ID=" & iid.ToString)
        Next
    End Sub


    ''' <summary>
    ''' Uses raw coordinates with no KX/KY scaling or LX/LY offset, unlike DrawField.
    ''' </summary>
    Public Sub DrawLine(ByVal nX As Single, ByVal nY As Single, ByVal nLX As Single, ByVal nLY As Single)
        CurGraphics.DrawLine(Main.PN.PnBlue, nX, nY, nLX, nLY)
    End Sub

    ''' <summary>
    ''' Takes its arguments as Y1, Y2, X1, X2. When the second value is not greater than the first,
    ''' the size is taken from the reversed difference and the pair goes to Main.Swap. For example,
    ''' Y1 = 50 and Y2 = 20 give a height of 30; equal values give a size of 0.
    ''' </summary>
    Public Sub DrawRectangle(ByVal Y1 As Integer, ByVal Y2 As Integer, ByVal X1 As Integer, ByVal X2 As Integer)
        Dim dlx, dly As Integer
        If Y2 > Y1 Then
            dly = Y2 - Y1
        Else
            dly = Y1 - Y2
            Main.Swap(Y1, Y2)
        End If
        If X2 > X1 Then
            dlx = X2 - X1
        Else
            dlx = X1 - X2
            Main.Swap(X1, X2)
        End If
        CurGraphics.DrawRectangle(Main.PN.PnRed, X1, Y1, dlx, dly)
    End Sub

    ''' <summary>
    ''' These overloads fill in the defaults: a 13-unit field height and FnCourier12.
    ''' </summary>
    Public Sub DrawField(ByVal nX As Integer, ByVal nY As Integer, ByVal nX2 As Integer, ByVal TextAlign As ContentAlignment, ByVal CText As String)
        DrawField(nX, nY, nX2, nY + 13, TextAlign, CText, Main.FN.FnCourier12)
    End Sub
    Public Sub DrawField(ByVal nX As Integer, ByVal nY As Integer, ByVal nX2 As Integer, ByVal nY2 As Integer, ByVal TextAlign As ContentAlignment, ByVal CText As String)
        DrawField(nX, nY, nX2, nY2, TextAlign, CText, Main.FN.FnCourier12)
    End Sub
    Public Sub DrawField(ByVal nX As Integer, ByVal nY As Integer, ByVal nX2 As Integer, ByVal oTextAlign As ContentAlignment, ByVal sText As String, ByVal oFont As System.Drawing.Font)
        DrawField(nX, nY, nX2, nY + 13, oTextAlign, sText, oFont)
    End Sub
    ''' <summary>
    ''' Takes Y before X; the 5000-unit width leaves the right edge open, so the left-aligned text
    ''' is bounded only by NoWrap. The default font is FnCourier10.
    ''' </summary>
    Public Sub DrawStr(ByVal Y As Integer, ByVal X As Integer, ByVal sText As String)
        DrawStr(Y, X, sText, Main.FN.FnCourier10)
    End Sub
    Public Sub DrawStr(ByVal Y As Integer, ByVal X As Integer, ByVal sText As String, ByVal oFont As System.Drawing.Font)
        DrawField(X, Y, X + 5000, Y + 13, ContentAlignment.MiddleLeft, sText, oFont)
    End Sub
    ''' <summary>
    ''' Maps form units to page units as X * KX + LX and Y * KY + LY, then positions the text box by
    ''' alignment. Bottom places the text at the field's bottom edge but never above its top. Middle
    ''' centers one font height in the field. Top starts at the field top. In both Top and Bottom,
    ''' DH, the font's line spacing minus its ascent scaled to font size, offsets the text box.
    ''' Middle example with nY = 100, nY2 = 113, KY = 1, LY = 0 and a font height of 14: 213 / 2 - 7
    ''' = 99.5, which CInt rounds to 100.
    ''' </summary>
    Public Sub DrawField(ByVal nX As Integer, ByVal nY As Integer, ByVal nX2 As Integer, ByVal nY2 As Integer, ByVal oTextAlign As ContentAlignment, ByVal sText As String, ByVal oFont As System.Drawing.Font)
        Dim nLence As RectangleF, oRec As Rectangle, oRecA As Rectangle, lStringFormat As StringFormat, lBrushData As Brush
        Dim AscH, DescH, SpacH As Integer, DH As Single
        AscH = oFont.FontFamily.GetCellAscent(oFont.Style)
        DescH = oFont.FontFamily.GetCellDescent(oFont.Style)
        SpacH = oFont.FontFamily.GetLineSpacing(oFont.Style)

        If IsPrint Then lBrushData = lBrushDataPrint Else lBrushData = lBrushDataPreview
        nLence.X = CInt(nX * CurRepSet.KX + CurRepSet.LX)
        If oTextAlign = ContentAlignment.BottomCenter Or oTextAlign = ContentAlignment.BottomLeft Or oTextAlign = ContentAlignment.BottomRight Then
            DH = (SpacH - AscH) * oFont.Size / oFont.FontFamily.GetEmHeight(oFont.Style)
            nLence.Y = CInt(nY2 * CurRepSet.KY + CurRepSet.LY - oFont.Height + DH)
            If (nLence.Y + DH) < (nY * CurRepSet.KY + CurRepSet.LY) Then
                nLence.Y = CInt(nY * CurRepSet.KY + CurRepSet.LY - DH)
            End If
            nLence.Height = CInt(nY2 * CurRepSet.KY + CurRepSet.LY - nLence.Y)
        ElseIf oTextAlign = ContentAlignment.MiddleCenter Or oTextAlign = ContentAlignment.MiddleLeft Or oTextAlign = ContentAlignment.MiddleRight Then
            nLence.Y = CInt((nY2 + nY) * CurRepSet.KY / 2 + CurRepSet.LY - (oFont.Height) / 2)
            nLence.Height = oFont.Height
        Else
            DH = (SpacH - AscH) * oFont.Size / oFont.FontFamily.GetEmHeight(oFont.Style)
            nLence.Y = CInt(nY * CurRepSet.KY + CurRepSet.LY - DH)
            nLence.Height = CInt((nY2 - nY) * CurRepSet.KY + DH)
        End If
        nLence.Width = CInt((nX2 - nX) * CurRepSet.KX)

        oRec.X = nX * CurRepSet.KX + CurRepSet.LX : oRec.Y = nY * CurRepSet.KY + CurRepSet.LY
        oRec.Height = (nY2 - nY) * CurRepSet.KY : oRec.Width = (nX2 - nX) * CurRepSet.KX

        oRecA.X = nLence.X : oRecA.Y = nLence.Y : oRecA.Height = nLence.Height : oRecA.Width = nLence.Width
        ' A clone is changed so the shared GenericTypographic instance keeps its settings; NoWrap
        ' keeps each field on one line.
        lStringFormat = CType(StringFormat.GenericTypographic.Clone, StringFormat)
        If oTextAlign = ContentAlignment.BottomRight Or oTextAlign = ContentAlignment.MiddleRight Or oTextAlign = ContentAlignment.TopRight Then
            lStringFormat.Alignment = StringAlignment.Far
        ElseIf oTextAlign = ContentAlignment.BottomCenter Or oTextAlign = ContentAlignment.MiddleCenter Or oTextAlign = ContentAlignment.TopCenter Then
            lStringFormat.Alignment = StringAlignment.Center
        Else
            lStringFormat.Alignment = StringAlignment.Near
        End If
        lStringFormat.FormatFlags = StringFormatFlags.NoWrap

        ' With field outlines on, the field area is filled before the text so the text stays
        ' visible; afterwards the field box is outlined in aqua and the text box in red.
        If ChPrintFields.Checked Then
            CurGraphics.FillRectangle(lBrushDataRectangle, oRec)
        End If
        CurGraphics.DrawString(sText, oFont, lBrushData, nLence, lStringFormat)
        If ChPrintFields.Checked Then
            CurGraphics.DrawRectangle(Main.PN.PnAqua, oRec)
            CurGraphics.DrawRectangle(Main.PN.PnRed, oRecA)
        End If
    End Sub

    ''' <summary>
    ''' Changes the passed bitmap in place. Every pixel's alpha is set to 128, not scaled, so
    ''' repeated calls give the same result. The color found at pixel (0,0) is then made fully
    ''' transparent before drawing.
    ''' </summary>
    Public Sub DrawWatermark(ByVal watermark_bm As System.Drawing.Bitmap, ByVal x As Integer, ByVal y As Integer)
        'Make the background color transparent.
        Dim clr As System.Drawing.Color
        Dim i, j As Integer

        ' Make all pixels more transparent.
        For i = 0 To watermark_bm.Height - 1
            For j = 0 To watermark_bm.Width - 1
                clr = watermark_bm.GetPixel(j, i)
                watermark_bm.SetPixel(j, i, Color.FromArgb(128, clr.R, clr.G, clr.B))
            Next j
        Next i
        watermark_bm.MakeTransparent(watermark_bm.GetPixel(0, 0))
        CurGraphics.DrawImage(watermark_bm, x, y)
    End Sub

    ''' <summary>
    ''' Applies only to a verified sample practice. The graphics state is saved and restored so that
    ''' the translate and rotate transforms do not carry over to later drawing.
    ''' </summary>
    Private Sub DrawSamplePracticeWatermark(ByVal g As Graphics)
        If Not SamplePracticeGuard.IsVerifiedSamplePractice OrElse g Is Nothing Then
            Return
        End If

        Dim originalState As Drawing2D.GraphicsState = g.Save()
        Try
            Dim clip As RectangleF = g.VisibleClipBounds
            If clip.Width <= 0 OrElse clip.Height <= 0 Then
                ' Falls back to a fixed 850 x 1100 area when the visible clip is empty.
                clip = New RectangleF(0, 0, 850, 1100)
            End If

            Dim centerX As Single = clip.Left + clip.Width / 2
            Dim centerY As Single = clip.Top + clip.Height / 2

            Using watermarkFont As New Font("Segoe UI", 44, FontStyle.Bold, GraphicsUnit.Point)
                Using watermarkBrush As New SolidBrush(Color.FromArgb(70, 160, 30, 30))
                    Using format As New StringFormat()
                        format.Alignment = StringAlignment.Center
                        format.LineAlignment = StringAlignment.Center

                        ' Moves the origin to the page center and rotates by -32 degrees, so the
                        ' 120-unit-high text box built around the origin is centered on the page.
                        g.TranslateTransform(centerX, centerY)
                        g.RotateTransform(-32)
                        g.DrawString("SAMPLE DATA - NOT FOR SUBMISSION", watermarkFont, watermarkBrush, New RectangleF(-clip.Width / 2, -60, clip.Width, 120), format)
                    End Using
                End Using
            End Using
        Finally
            g.Restore(originalState)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the Wingdings font once if it is missing, and a failure there is ignored. The mark
    ''' itself is lcYes drawn in FnArial14, moved 4 form units up and left before scaling.
    ''' </summary>
    Public Sub DrawTickMark(ByVal nX As Single, ByVal nY As Single)
        If IsNothing(Main.FN.FnWingdings14Bold) Then
            Try
                Main.FN.FnWingdings14Bold = New Font("Wingdings", 14, FontStyle.Bold)
            Catch ex As Exception

            End Try
        End If
        If IsPrint Then
            CurGraphics.DrawString(lcYes, Main.FN.FnArial14, lBrushDataPrint, (nX - 4) * CurRepSet.KX + CurRepSet.LX, (nY - 4) * CurRepSet.KY + CurRepSet.LY)
        Else
            CurGraphics.DrawString(lcYes, Main.FN.FnArial14, lBrushDataPreview, (nX - 4) * CurRepSet.KX + CurRepSet.LX, (nY - 4) * CurRepSet.KY + CurRepSet.LY)
        End If

    End Sub

    ''' <summary>
    ''' For 1500, one GetDataCMS1500 is built per page, and its records keep the page order. For
    ''' UB04, the whole page list is passed in one call.
    ''' </summary>
    Public Sub GetRep1500()
        Dim i As Integer
        If ClaimType = 1 Then
            Dim aCms(arPages1500.Count - 1) As RptCMS1500Data
            For i = 0 To arPages1500.Count - 1
                Dim vGetDataCMS1500 As GetDataCMS1500 = New GetDataCMS1500(Me)
                aCms(i) = vGetDataCMS1500.GetRep1500(arPages1500(i))
                vGetDataCMS1500 = Nothing
            Next
            aClaimsDataCMS1500 = aCms
        Else
            aClaimsDataUB04 = (New GetDataUB04(Me)).GetRepUB04(arPages1500)
        End If
    End Sub


    ''' <summary>
    ''' For each service line, stores both the first diagnosis pointer and the full pointer list,
    ''' computed from the unique diagnosis codes with the claim's ICD-10 flag.
    ''' </summary>
    Public Sub Set4DiagCodes(ByVal ret As RptCMS1500Data, ByVal ArDiagCodes As spArrayUnique, ByVal IsOnly1st As Boolean)
        Dim i As Integer
        For i = 0 To ret.oServices.Length - 1
            ret.oServices(i).DiagPointer1st = ArDiagCodes.GetDiagPointers(ret.oServices(i), True, ret.IsICD10)
            ret.oServices(i).DiagPointers = ArDiagCodes.GetDiagPointers(ret.oServices(i), False, ret.IsICD10)
        Next
    End Sub
    ''' <summary>
    ''' Left empty, so this form does no repositioning of its own.
    ''' </summary>
    Public Overrides Sub RePos()
    End Sub
    ''' <summary>
    ''' Covers closes that bypass BtClose, so a started print is still reported as DialogResult.Yes.
    ''' </summary>
    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        If IsPrinted Then Me.DialogResult = DialogResult.Yes
    End Sub

End Class
