' Shows a report page preview in a form with a page/zoom toolbar and Print and Close buttons. The
' constructor binds the given PrintDocument to PreviewControl, starts the toolbar at page 1 and
' applies a 100% zoom, then FormNew sizes the form and lays it out. Toolbar events pass the
' current page and zoom choices to the preview. RePos places every control relative to the client
' area on each resize. BtPrint hands the page number kept in the shared RepSysInfo to
' RepSys.PrintReport.
Imports System.Drawing.Printing

Public Class FrPreviewRepSys

    Dim oRepSysInfo As RepSysInfo
    Dim oRepSys As RepSys

    Public IsPrinted As Boolean = False

    Public Sub New(ByRef loPrintDocument As PrintDocument, ByRef loRepSysInfo As RepSysInfo, _
                   lcWindowText As String, ByRef loRepSys As RepSys, ByVal oPrintDocument As PrintDocument)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        oRepSysInfo = loRepSysInfo
        oRepSys = loRepSys
        Me.PreviewControl.Document = oPrintDocument
        Me.Text = lcWindowText
        Me.TbPreview.Init(oRepSysInfo)
        Me.TbPreview.SetCurrentPageNumber(1)

        ' The zoom is stored in the shared info before it is applied, so the toolbar and the
        ' preview start from the same value.
        oRepSysInfo.CurrentZoom = "100%"
        SetPreviewZoom(oRepSysInfo.CurrentZoom)

        ' Runs after the document and zoom are set, so the first layout sizes a preview that
        ' already has content.
        FormNew()
    End Sub

    Private Sub FormNew()

        SuspendLayout()

        PcUgol.Image = IC.Ugol

        MinimumSize = New Size(284, 66)
        KeyPreview = True

        FormBorderStyle = FormBorderStyle.Sizable
        FillToScreen()

        RePos()
        ResumeLayout(False)

    End Sub

    ''' <summary>
    ''' Makes the form borderless and places it 75 px right of and 52 px below oFrMain's corner,
    ''' sized 80 px narrower and 57 px shorter than oFrMain.
    ''' </summary>
    Public Sub SetNoBorder()
        FormBorderStyle = FormBorderStyle.None
        PcUgol.Visible = False
        Left = oFrMain.Left + 75
        Top = oFrMain.Top + 52
        SetSize(oFrMain.Width - 80, oFrMain.Height - 57, 560, 100)
        MaximizeBox = False
        MinimizeBox = False
    End Sub

    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Cursor = System.Windows.Forms.Cursors.Default

        BtClose.Focus()
    End Sub

    Private Sub BtClose_Click(sender As System.Object, e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub

    Private Sub BtPrint_Click(sender As Object, e As EventArgs) Handles BtPrint.Click
        ' The flag is set before the print call, so it stays True even if PrintReport throws.
        IsPrinted = True
        oRepSys.PrintReport(oRepSysInfo.CurrentPageNumber)

    End Sub

    Private Sub TbPreview_CurrentPageChanged() Handles TbPreview.OnPreviewCurrentPageNumberChanged

        ' Page numbers here start at 1 but StartPage starts at 0, so page 3 maps to StartPage 2.
        PreviewControl.StartPage = oRepSysInfo.CurrentPageNumber - 1
        PreviewControl.Invalidate()

    End Sub

    Private Sub TbPreview_ZoomChanged(lcNewZoom As String) Handles TbPreview.OnPreviewZoomChanged

        SetPreviewZoom(lcNewZoom)

    End Sub

    Public Overrides Sub RePos()

        SuspendLayout()

        ' Both buttons share one row whose bottom edge sits 3 px above the client bottom.
        Dim nBtY As Integer = ClientSize.Height - BtClose.Height - 3

        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        PreviewControl.Left = 1
        PreviewControl.Top = 1
        PreviewControl.Width = ClientSize.Width - 10
        ' Leaves 41 px at the bottom for the toolbar and the button row.
        PreviewControl.Height = ClientSize.Height - 41


        TbPreview.Left = 0
        TbPreview.Top = ClientSize.Height - 30


        ' Close's right edge is 5 px from the client edge. Print's right edge is 10 px from
        ' Close's right edge, which leaves a 5 px gap between the buttons.
        BtPrint.Left = ClientSize.Width - BtClose.Width - BtPrint.Width - 10
        BtPrint.Top = nBtY


        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = nBtY

        ResumeLayout(False)
    End Sub

    Private Sub Form_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        RePos()
    End Sub

    Private Sub SetPreviewZoom(lcNewZoom As String)

        ' Normalizes the input so " auto " matches "AUTO". Any value not listed below leaves the
        ' zoom unchanged.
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

            Case Else
                Return

        End Select

    End Sub

End Class
