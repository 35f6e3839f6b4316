' Shows an in-memory print preview of a report whose pages are drawn by a PrintPage handler
' supplied by the caller. SetPrintSub must run before the form is shown, because it creates the
' PrintDocument and stores the report settings that FormShown, page changes and teardown all read.
' Zoom strings travel from the toolbar through SetPreviewZoom to the preview control. The Print
' button only raises OnPrintToPrinter, and closing returns DialogResult.Yes once printing was
' requested.
Imports System.Drawing.Printing

Public Class FrPreview : Inherits bsFormRf

    Public Event OnPrintToPrinter()

    ''' <summary>
    ''' FormNew reads these during construction, so assigning them afterwards has no effect; SetZoom
    ''' updates both and applies the zoom.
    ''' </summary>
    Public DefZoom As String = "100%"
    Public DevZoom As String = "100%"

    ''' <summary>
    ''' Copied to PreviewControl only in FormNew; later changes must go through SetShowMarker.
    ''' </summary>
    Public IsShowMarker As Boolean = False

    Dim CurGraphics As System.Drawing.Graphics
    Dim lBrushRules, BrushTest As System.Drawing.Brush
    Dim CurRepSet As spReportSettings
    Dim AddressOfSub As System.Drawing.Printing.PrintPageEventHandler
    Dim arPages1500Count As Integer

    Dim IsPrinted As Boolean = False

    Friend WithEvents pd As System.Drawing.Printing.PrintDocument

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        FormNew()
    End Sub

    Private Sub FormNew()
        Me.PcUgol.Image = Main.IC.Ugol
        Me.PcUgol.Visible = False
        Me.Left = Main.oFrMain.Left + 1
        Me.Top = Main.oFrMain.Top
        ' Sizes the form relative to the main window it is aligned with.
        SetSize(Main.oFrMain.Width - 112, Main.oFrMain.Height - 75, 400, 100)
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        If Main.IsDev Then
            Me.TbPreview.SetZoom(DevZoom)
        Else
            Me.TbPreview.SetZoom(DefZoom)
        End If
        Me.PreviewControl.IsShowMarker = IsShowMarker
        ' Applies the toolbar's own zoom value rather than DefZoom or DevZoom directly.
        SetPreviewZoom(TbPreview.GetZoom())
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        RePos()
    End Sub
    Public Sub SetZoom(ByVal sZoom As String)
        DefZoom = sZoom
        DevZoom = sZoom
        TbPreview.SetZoom(sZoom)
        SetPreviewZoom(TbPreview.GetZoom())
    End Sub
    Public Sub SetShowMarker(ByVal lIsShowMarker As Boolean)
        IsShowMarker = lIsShowMarker
        PreviewControl.IsShowMarker = IsShowMarker
    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Every showing starts on page 1; CurRepSet must already be set by SetPrintSub.
        Me.TbPreview.SetCurrentPage(1)
        Me.TbPreview.SetLastPage(CurRepSet.PagesCount)
        Me.Cursor = Cursors.Default
        TbPreview.Focus()
    End Sub

    Public Sub SetPrintSub(ByRef lAddressOfSub As System.Drawing.Printing.PrintPageEventHandler, _
                           ByRef AddressOfBeginPrint As System.Drawing.Printing.PrintEventHandler, _
                           ByVal ReportSettings As spReportSettings,
                           ByVal lcWindowText As String,
                           ByVal narPages1500Count As Integer)
        Me.Text = lcWindowText
        CurRepSet = ReportSettings
        arPages1500Count = narPages1500Count
        ' The toolbar takes the caller's current page before PageCurrent is reset to 1 further
        ' down.
        TbPreview.SetCurrentPage(CurRepSet.PageCurrent)
        TbPreview.SetLastPage(CurRepSet.PagesCount)
        SetControls()
        lBrushRules = System.Drawing.Brushes.Blue
        BrushTest = System.Drawing.Brushes.Green

        ' PreviewPrintController renders pages into memory for PreviewControl instead of sending
        ' them to a printer.
        Dim pf1500pvc As Drawing.Printing.PrintController = New Drawing.Printing.PreviewPrintController()
        pd = New Drawing.Printing.PrintDocument
        pd.PrintController = pf1500pvc
        PreviewControl.Document = pd

        ' Kept so FormHandleDestroyed can detach the same delegate.
        AddressOfSub = lAddressOfSub
        AddHandler pd.PrintPage, lAddressOfSub


        pd.PrinterSettings.PrinterName = SI.DefPrinterName
        ' SI.DefPrinterPage is used as an index, so it must fall within the printer's PaperSizes
        ' collection.
        pd.PrinterSettings.DefaultPageSettings.PaperSize = pd.PrinterSettings.PaperSizes.Item(SI.DefPrinterPage)
        pd.DefaultPageSettings.Landscape = False

        ' Sets the printable range to pages 1 through the supplied count.
        pd.PrinterSettings.MaximumPage = arPages1500Count
        pd.PrinterSettings.FromPage = 1
        pd.PrinterSettings.ToPage = arPages1500Count
        CurRepSet.PageCurrent = 1
        pd.PrinterSettings.PrintRange = System.Drawing.Printing.PrintRange.AllPages

        pd.DocumentName = Main.C_ZENTEVEL & ": " & Main.CS_1500FORM
        pd.DefaultPageSettings.PaperSize = pd.PrinterSettings.PaperSizes.Item(SI.DefPrinterPage)
    End Sub
    Private Sub SetControls()
    End Sub
    Private Sub TbPreviewCurrentPageChanged(ByVal lnNewPage As Integer) Handles TbPreview.OnPreviewCurrentPageChanged
        ' Stores the page in the shared settings first so that the redraw triggered below draws
        ' the new page.
        CurRepSet.PageCurrent = lnNewPage
        SetControls()
        PreviewControl.InvalidatePreview()
    End Sub
    Private Sub TbPreviewZoomChanged(ByVal lcNewZoom As String) Handles TbPreview.OnPreviewZoomChanged
        SetPreviewZoom(lcNewZoom)
    End Sub
    Private Sub BtPrint_Click(sender As Object, e As EventArgs) Handles BtPrint.Click
        ' When the guard refuses, IsPrinted stays unchanged and no event is raised.
        If Not SamplePracticeGuard.AssertClaimSubmissionOutputAllowed("Preview claim printing") Then
            Return
        End If

        ' Set before raising the event, so closing reports Yes even if the handler does not finish
        ' printing.
        IsPrinted = True
        RaiseEvent OnPrintToPrinter()
    End Sub
    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtClose.Click
        ' Without a print request, DialogResult keeps its existing value.
        If IsPrinted Then Me.DialogResult = DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub PreviewControl_Click(sender As Object, e As EventArgs) Handles PreviewControl.Click
        ' Click handling only runs in developer mode, where clicks place a measuring marker.
        If Main.IsDev Then
            ' Adds the scroll offsets, so pp is relative to the whole page rather than the visible
            ' area.
            Dim pp As Point = PreviewControl.PointToClient(New Point(System.Windows.Forms.Control.MousePosition.X + PreviewControl.HorizontalScrollBarValue,
                System.Windows.Forms.Control.MousePosition.Y + PreviewControl.VerticalScrollBarValue))

            ' Converts to report units, for example pp.Y = 393 gives (393 - 10) / 3.833707 ≈ 99.9,
            ' rounded to 100.
            Dim currentY As Integer = CInt((pp.Y - 10) / 3.833707)
            Dim currentX As Integer = CInt((pp.X - 10) / 3.833707)


            ' Without the scroll offsets, these coordinates locate the marker on screen.
            Dim cur As Point = PreviewControl.PointToClient(New Point(System.Windows.Forms.Control.MousePosition.X, System.Windows.Forms.Control.MousePosition.Y))
            Dim curGrY As Integer = cur.Y
            Dim curGrX As Integer = cur.X

            ' A left click sets the marker origin; a right click sets its width relative to that
            ' origin.
            If PreviewControl.IsMouseLastClickedLeft Then
                PreviewControl.MrkRptY = currentY
                PreviewControl.MrkRptX = currentX
                PreviewControl.MrkGrX = curGrX
                PreviewControl.MrkGrY = curGrY - PreviewControl.MrkGrHeight
            End If

            If PreviewControl.IsMouseLastClickedRight Then
                PreviewControl.MrkRptWidth = currentX - PreviewControl.MrkRptX
                PreviewControl.MrkGrWidth = curGrX - PreviewControl.MrkGrX
            End If

            TbPreview.SetInfo("Rec Y:" & (PreviewControl.MrkRptY - 10).ToString & ", X:" & PreviewControl.MrkRptX.ToString & ", W:" & PreviewControl.MrkRptWidth.ToString & ", H:" & PreviewControl.MrkRptHeight.ToString & " MsX:" & System.Windows.Forms.Control.MousePosition.X.ToString())
            PreviewControl.Invalidate()
        End If
    End Sub
    Public Overrides Sub RePos()
        Me.SuspendLayout()
        ' Bottom row for both buttons, 3 pixels above the bottom edge.
        Dim tt As Integer = Me.ClientSize.Height - BtClose.Height - 3
        PcUgol.Top = Me.ClientSize.Height - PcUgol.Height
        PcUgol.Left = Me.ClientSize.Width - PcUgol.Width
        PreviewControl.Left = 1
        PreviewControl.Top = 1
        PreviewControl.Width = Me.ClientSize.Width
        PreviewControl.Height = Me.ClientSize.Height - 41

        TbPreview.Left = 0
        TbPreview.Top = ClientSize.Height - 30

        ' Places Print to the left of Close with a small gap, both anchored to the right edge.
        BtPrint.Left = Me.ClientSize.Width - BtClose.Width - BtPrint.Width - 10
        BtPrint.Top = tt
        BtClose.Left = Me.ClientSize.Width - BtClose.Width - 5
        BtClose.Top = tt
        Me.ResumeLayout(False)
    End Sub
    Private Sub FrPreview_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        RePos()
    End Sub
    Public Sub SetPreviewZoom(ByVal lcNewZoom As String)
        ' Matching ignores case and surrounding spaces; any value other than the four listed
        ' leaves the zoom unchanged.
        lcNewZoom = lcNewZoom.ToUpper.Trim
        Select Case lcNewZoom
            Case "AUTO"
                PreviewControl.AutoZoom = True
            Case "100%"
                PreviewControl.Zoom = 1
            Case "200%"
                PreviewControl.Zoom = 2
            Case "400%"
                PreviewControl.Zoom = 4
        End Select
    End Sub
    Private Sub FormHandleDestroyed(sender As Object, e As EventArgs) Handles MyBase.HandleDestroyed
        ' Ensures a Yes result even when the form is closed other than by BtClose.
        If IsPrinted Then Me.DialogResult = DialogResult.Yes

        ' Detaches the caller's handler and releases the document; pd must have been created by
        ' SetPrintSub.
        RemoveHandler pd.PrintPage, AddressOfSub
        pd.PrintController = Nothing
        pd.Dispose()
        pd = Nothing
    End Sub
End Class
