' A page and zoom navigation strip for a preview: a panel that builds its labels, page number box,
' four page buttons and zoom list in code at fixed positions. CurrentPage, LastPage and
' CurrentZoom are the shared state. Each user action updates them, calls SetControls to bring the
' widgets back in line, and raises OnPreviewCurrentPageChanged or OnPreviewZoomChanged with the
' new value. The host pushes state the other way through SetCurrentPage, SetLastPage and SetZoom,
' which raise nothing directly, though a changed page box value can still raise the page event
' through its ValueChanged handler.
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>
''' Opens in the code editor rather than the designer, since every child control is created in the
''' constructor.
''' </summary>
<DesignerCategory("code")> _
Public Class tbPreview
    Inherits Panel
    ''' <summary>
    ''' The three state fields are set before any control is built, so the SetControls call at the
    ''' end has values to apply; it immediately narrows the page box maximum from 1000 to LastPage.
    ''' </summary>
    Public Sub New()
        Me.Name = "TbPreview"
        Me.Width = 550
        Me.Height = 30
        CurrentPage = 1
        LastPage = 1
        CurrentZoom = "100%"

        Try

            ' Positions are fixed pixels: the buttons sit 33 apart from 100 to 199, ending before
            ' the zoom label at 250.
            LbPage = AddNewLabel(1, 8)
            LbPage.Text = "Page:"
            LbPage.AutoSize = True

            TxCurPage = AddNewNumericUpDown(40, 4)
            TxCurPage.Width = 50
            TxCurPage.Height = 22
            TxCurPage.Maximum = 1000
            TxCurPage.Minimum = 1
            TxCurPage.TextAlign = HorizontalAlignment.Right
            BtFirst = AddNewBtPageFirst(100, 0)
            BtPrev = AddNewBtPagePrev(133, 0)
            BtNext = AddNewBtPageNext(166, 0)
            BtLast = AddNewBtPageLast(199, 0)

            LbZoom = AddNewLabel(250, 8)
            LbZoom.Text = "Zoom:"
            LbZoom.AutoSize = True

            ' DropDownList limits zoom to the four listed strings; SetControls later assigns
            ' CurrentZoom through Text, which selects the item with matching text.
            CmCurZoom = AddNewComboBox(290, 4)
            CmCurZoom.Width = 70
            CmCurZoom.Height = 22
            CmCurZoom.DropDownStyle = ComboBoxStyle.DropDownList
            CmCurZoom.Items.Add("Auto")
            CmCurZoom.Items.Add("100%")
            CmCurZoom.Items.Add("200%")
            CmCurZoom.Items.Add("400%")

            LbInfo = AddNewLabel(360, 8)
            LbInfo.Text = ""
            LbInfo.AutoSize = True

            ' The info label starts visible only when Main.IsDev is set; SetInfo shows it
            ' regardless.
            If Main.IsDev Then
                LbInfo.Visible = True
            Else
                LbInfo.Visible = False
            End If

            SetControls()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds widget state from the three fields. The page box value is written only when
    ''' CurrentPage fits under the new maximum, so CurrentPage 5 with LastPage 3 leaves the box
    ''' value untouched.
    ''' </summary>
    Private Sub SetControls()

        TxCurPage.Maximum = LastPage
        If CurrentPage <= TxCurPage.Maximum Then
            TxCurPage.Value = CurrentPage
        End If

        ' A single page disables all four buttons, page 1 of 5 enables only next and last, page 5
        ' of 5 only first and previous, and page 3 of 5 all four. The LastPage = 1 test comes
        ' first because page 1 is then also the last page.
        If LastPage = 1 Then
            BtFirst.Enabled = False
            BtPrev.Enabled = False
            BtNext.Enabled = False
            BtLast.Enabled = False
        ElseIf CurrentPage = 1 Then
            BtFirst.Enabled = False
            BtPrev.Enabled = False
            BtNext.Enabled = True
            BtLast.Enabled = True
        ElseIf CurrentPage = LastPage Then
            BtFirst.Enabled = True
            BtPrev.Enabled = True
            BtNext.Enabled = False
            BtLast.Enabled = False
        Else
            BtFirst.Enabled = True
            BtPrev.Enabled = True
            BtNext.Enabled = True
            BtLast.Enabled = True
        End If

        CmCurZoom.Text = CurrentZoom

    End Sub

    ''' <summary>
    ''' Each button handler ignores a click that would not move the page, so the event is raised
    ''' only on a real change.
    ''' </summary>
    Public Sub BtFirstClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtFirst.Click
        If CurrentPage <> 1 Then
            CurrentPage = 1
            SetControls()
            RaiseEvent OnPreviewCurrentPageChanged(CurrentPage)
        End If
    End Sub

    Public Sub BtPrevClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtPrev.Click
        If CurrentPage > 1 Then
            CurrentPage = CurrentPage - 1
            SetControls()
            RaiseEvent OnPreviewCurrentPageChanged(CurrentPage)
        End If
    End Sub

    Public Sub BtNextClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtNext.Click
        If CurrentPage < LastPage Then
            CurrentPage = CurrentPage + 1
            SetControls()
            RaiseEvent OnPreviewCurrentPageChanged(CurrentPage)
        End If
    End Sub

    Public Sub BtLastClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtLast.Click
        If CurrentPage <> LastPage Then
            CurrentPage = LastPage
            SetControls()
            RaiseEvent OnPreviewCurrentPageChanged(CurrentPage)
        End If
    End Sub

    ''' <summary>
    ''' Compares against the stored zoom, so SetControls writing the same text back into the list
    ''' does not raise a second zoom event.
    ''' </summary>
    Public Sub CmZoomChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CmCurZoom.SelectedValueChanged
        If CurrentZoom <> CmCurZoom.Text Then
            CurrentZoom = CmCurZoom.Text
            SetControls()
            RaiseEvent OnPreviewZoomChanged(CurrentZoom)
        End If
    End Sub

    ''' <summary>
    ''' Handles both user edits and values written by SetControls. The clamp branch writes LastPage
    ''' into the box, which fires ValueChanged again with an in-range value; the normal path only
    ''' stores and announces the page.
    ''' </summary>
    Public Sub TxCurPageChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxCurPage.ValueChanged

        If TxCurPage.Value > LastPage Then
            TxCurPage.Value = LastPage
            CurrentPage = Convert.ToInt32(TxCurPage.Value)
            SetControls()
            RaiseEvent OnPreviewCurrentPageChanged(CurrentPage)
            Return
        End If

        If TxCurPage.Value < 1 Then
            CurrentPage = 1
            SetControls()
            RaiseEvent OnPreviewCurrentPageChanged(CurrentPage)
            Return
        End If

        CurrentPage = Convert.ToInt32(TxCurPage.Value)
        RaiseEvent OnPreviewCurrentPageChanged(CurrentPage)

    End Sub

    Public Function GetZoom() As String

        Return CurrentZoom

    End Function

    ''' <summary>
    ''' Runs when focus leaves the box, and raises the page event unconditionally, repeating the
    ''' current page even if it did not change.
    ''' </summary>
    Public Sub TxCurPageValidated(ByVal sender As Object, ByVal e As EventArgs) Handles TxCurPage.Validated

        If TxCurPage.Value > LastPage Then
            TxCurPage.Value = LastPage
            CurrentPage = Convert.ToInt32(TxCurPage.Value)
            SetControls()
        End If

        RaiseEvent OnPreviewCurrentPageChanged(CurrentPage)

    End Sub

    ''' <summary>
    ''' Shows the label even when the constructor hid it outside dev mode.
    ''' </summary>
    Public Sub SetInfo(ByVal Str1 As String)
        LbInfo.Text = Str1
        LbInfo.Visible = True
    End Sub

    ''' <summary>
    ''' Stores the page without a range check and refreshes the widgets; a different value written
    ''' into the page box fires its ValueChanged handler, which raises the page event back to the
    ''' caller.
    ''' </summary>
    Public Sub SetCurrentPage(ByVal lnNewCurPage As Integer)
        CurrentPage = lnNewCurPage
        SetControls()
    End Sub

    ''' <summary>
    ''' Going from 1 to 4 pages with CurrentPage 1 enables next and last and raises the box maximum
    ''' to 4.
    ''' </summary>
    Public Sub SetLastPage(ByVal lnNewLastPage As Integer)
        LastPage = lnNewLastPage
        SetControls()
    End Sub

    Public Sub SetZoom(ByVal lcNewZoom As String)
        CurrentZoom = lcNewZoom
        SetControls()
    End Sub

    ''' <summary>
    ''' Each helper adds the control to the panel before positioning it and returns it for the
    ''' constructor to finish configuring.
    ''' </summary>
    Private Function AddNewLabel(ByVal nLeft As Integer, ByVal nTop As Integer) As Label
        Dim lbNewLabel As New Label
        Me.Controls.Add(lbNewLabel)
        lbNewLabel.Left = nLeft
        lbNewLabel.Top = nTop
        lbNewLabel.Visible = True
        lbNewLabel.Enabled = True

        Return lbNewLabel
    End Function

    Private Function AddNewNumericUpDown(ByVal lnLeft As Integer, ByVal lnTop As Integer) As NumericUpDown
        Dim loNewNumericUpDown As New NumericUpDown
        Me.Controls.Add(loNewNumericUpDown)
        loNewNumericUpDown.Left = lnLeft
        loNewNumericUpDown.Top = lnTop
        loNewNumericUpDown.Visible = True
        loNewNumericUpDown.Enabled = True

        Return loNewNumericUpDown
    End Function

    Private Function AddNewComboBox(ByVal lnLeft As Integer, ByVal lnTop As Integer) As ComboBox
        Dim loNewCombo As New ComboBox
        Me.Controls.Add(loNewCombo)
        loNewCombo.Left = lnLeft
        loNewCombo.Top = lnTop
        loNewCombo.Visible = True
        loNewCombo.Enabled = True

        Return loNewCombo
    End Function

    Private Function AddNewBtPageFirst(ByVal lnLeft As Integer, ByVal lnTop As Integer) As BtPageFirst
        Dim loNewBtn As New BtPageFirst
        Me.Controls.Add(loNewBtn)
        loNewBtn.Left = lnLeft
        loNewBtn.Top = lnTop
        loNewBtn.Visible = True
        loNewBtn.Enabled = True

        Return loNewBtn
    End Function

    Private Function AddNewBtPagePrev(ByVal lnLeft As Integer, ByVal lnTop As Integer) As BtPagePrev
        Dim loNewBtn As New BtPagePrev
        Me.Controls.Add(loNewBtn)
        loNewBtn.Left = lnLeft
        loNewBtn.Top = lnTop
        loNewBtn.Visible = True
        loNewBtn.Enabled = True

        Return loNewBtn
    End Function

    Private Function AddNewBtPageNext(ByVal lnLeft As Integer, ByVal lnTop As Integer) As BtPageNext
        Dim loNewBtn As New BtPageNext
        Me.Controls.Add(loNewBtn)
        loNewBtn.Left = lnLeft
        loNewBtn.Top = lnTop
        loNewBtn.Visible = True
        loNewBtn.Enabled = True

        Return loNewBtn
    End Function

    Private Function AddNewBtPageLast(ByVal lnLeft As Integer, ByVal lnTop As Integer) As BtPageLast
        Dim loNewBtn As New BtPageLast
        Me.Controls.Add(loNewBtn)
        loNewBtn.Left = lnLeft
        loNewBtn.Top = lnTop
        loNewBtn.Visible = True
        loNewBtn.Enabled = True

        Return loNewBtn
    End Function

    ''' <summary>
    ''' WithEvents lets the Handles clauses above bind to these controls once the constructor
    ''' assigns them.
    ''' </summary>
    Private LbPage As Label
    Private WithEvents TxCurPage As NumericUpDown
    Private WithEvents BtFirst As BtPageFirst
    Private WithEvents BtPrev As BtPagePrev
    Private WithEvents BtNext As BtPageNext
    Private WithEvents BtLast As BtPageLast
    Private LbZoom As Label
    Private WithEvents CmCurZoom As ComboBox
    Private WithEvents LbInfo As Label
    ''' <summary>
    ''' Shared state read by SetControls and changed by the handlers and the Set methods.
    ''' </summary>
    Private CurrentPage As Integer
    Private CurrentZoom As String
    Private LastPage As Integer

    ''' <summary>
    ''' Raised with the page after navigation; listeners may receive the same page more than once,
    ''' for example from validation.
    ''' </summary>
    Public Event OnPreviewCurrentPageChanged(ByVal lnNewPage As Integer)
    Public Event OnPreviewZoomChanged(ByVal lcCurZoom As String)
End Class
