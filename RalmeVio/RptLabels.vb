''' <summary>
''' Lays out address labels from the DATA table on a two-column, seven-row grid and previews them
''' through RepSys. Show sets up RepSys with a font, brush and pen all keyed "1", then walks every
''' row. For each row, PrintOneLabel advances the grid position, starting a new page when the grid
''' fills. It then draws the text, plus an optional border and center line taken from the labels
''' parameters. The position counters are fields shared across calls, so LoadDataToRepSys must feed
''' the rows in order.
''' </summary>
Public Class RptLabels
    Private data As RptLabelsData
    Private params As Reports.RptLabelsParams

    Public Class RptParams
        Implements IDisposable

        Public RepType As String = "LABELS"

        Public Sub Dispose() Implements IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        End Sub
    End Class

    Private CurRepSet As spReportSettings
    Private RepSys As RepSys

    Private CurPageNumber As Integer
    Private CurSubPageNumber As Integer
    Private SubPagesCount As Integer
    Private CurPageTopLineY As Integer
    Private LastNamePat As String

    Private lbLX As Integer
    Private lbLY As Integer
    Private spX As Integer
    Private spY As Integer

    Private CurRow As Integer
    Private CurCol As Integer

    Private TextHeight As Integer
    Private LeftSpace As Integer

    Public Sub New(lodata As RptLabelsData, loparams As Reports.RptLabelsParams)
        data = lodata
        params = loparams
    End Sub

    Public Sub Show()
        ' The wait indicator covers page building and is removed before the preview opens.
        Call Main.WaitShow()

        RepSysInit()

        Call Main.WaitDelete()

        Call Me.RepSys.PreviewReport
    End Sub

    Public Sub SetCurReport()
        CurRepSet.SetDefault()
    End Sub

    Private Sub RepSysInit()
        Me.RepSys = New RepSys("Labels")

        Call Me.RepSys.SetFont("1", Main.FN.FnCourier12Bold)

        Call Me.RepSys.SetBrush("1", Brushes.LightGray)
        Call Me.RepSys.SetPen("1", Main.PN.PnGray)

        Call LoadDataToRepSys()
    End Sub

    Private Sub LoadDataToRepSys()

        CurPageNumber = 0

        ' An out-of-range row forces the first label to open page 1.
        CurRow = 99999
        CurCol = 1

        ' Label size in report units. With zero spacing, columns sit at x 20 and 440, and rows
        ' step 133 from y 62, so row 7 starts at 860.
        lbLX = 420
        lbLY = 133
        spX = 0
        spY = 0
        TextHeight = 20
        LeftSpace = 20

        For i As Integer = 0 To data.Tables("DATA").Rows.Count - 1
            Dim rw As DataRow = data.Tables("DATA").Rows(i)
            PrintOneLabel(rw)
        Next

    End Sub

    Private Sub PrintOneLabel(rw As DataRow)
        ' The column advances first and wraps to the next row after column 2; for example, the
        ' third label lands in row 2, column 1.
        CurCol = CurCol + 1
        If CurCol > 2 Then
            CurCol = 1
            CurRow = CurRow + 1
        End If

        ' After row 7 a new page starts at row 1, column 1.
        If CurRow > 7 Then
            CurRow = 1
            CurCol = 1
            CurPageNumber = CurPageNumber + 1
            Me.RepSys.AddPage
            Me.RepSys.CurrentPage.PageNumber = CurPageNumber
        End If

        Dim labX As Integer = 20 + ((CurCol - 1) * (lbLX + spX))
        Dim labY As Integer = 62 + ((CurRow - 1) * (lbLY + spY))

        PrintOneLabelText(labX, labY, rw)
        If params.PrintBorder Then PrintOneLabelBorder(labX, labY)
        If params.PrintCenterLine Then Me.RepSys.AddLine(labX, labX + lbLX, CInt(labY + lbLY / 2), CInt(labY + lbLY / 2), "1")
    End Sub

    Private Sub PrintOneLabelText(lX As Integer, lY As Integer, rw As DataRow)
        Dim nStr As Integer
        ' At most five lines are filled: name, two address lines, and city/state/zip.
        Dim sName(10) As String

        nStr = 0
        ' Type "I" prints NAME as is; other rows print first, middle and last names, and only when
        ' LASTNAME is nonblank.
        If CType(rw("TYPE"), String).Trim = "I" Then
            If CType(rw("NAME"), String).Trim <> "" Then
                nStr += 1 : sName(nStr - 1) = (CType(rw("NAME"), String).Trim)
            End If
        Else
            If CType(rw("LASTNAME"), String).Trim <> "" Then
                nStr += 1 : sName(nStr - 1) = (CType(rw("LASTNAME"), String).Trim + " " + CType(rw("FIRSTNAME"), String).Trim + " " + CType(rw("MIDDLENAME"), String).Trim)
                sName(nStr - 1) = (CType(rw("FIRSTNAME"), String).Trim + " " + CType(rw("MIDDLENAME"), String).Trim + " " + CType(rw("LASTNAME"), String).Trim)
            End If
        End If

        If CType(rw("ADDRESS1"), String).Trim <> "" Then
            nStr += 1 : sName(nStr - 1) = (CType(rw("ADDRESS1"), String).Trim)
        End If

        If CType(rw("ADDRESS2"), String).Trim <> "" Then
            nStr += 1 : sName(nStr - 1) = (CType(rw("ADDRESS2"), String).Trim)
        End If

        If CType(rw("CITY"), String).Trim <> "" Then
            nStr += 1 : sName(nStr - 1) = (CType(rw("CITY"), String).Trim + ", " + CType(rw("STATE"), String).Trim + " " + CType(rw("ZIPCODE"), String).Trim)
        End If

        ' Centers the block vertically; with four lines, (133 - 80) / 2 leaves about 26 units
        ' above the text.
        Dim labY As Integer = CInt(lY + (lbLY - (nStr * TextHeight)) / 2)
        For i As Integer = 0 To nStr - 1
            Call Me.RepSys.AddText(lX + LeftSpace, (lX + lbLX) - LeftSpace - LeftSpace, labY, sName(i), "L", "1")
            labY += TextHeight
        Next
    End Sub

    Private Sub PrintOneLabelBorder(lX As Integer, lY As Integer)
        Me.RepSys.AddLine(lX, lX + lbLX, lY, lY, "1")
        Me.RepSys.AddLine(lX, lX + lbLX, lY + lbLY, lY + lbLY, "1")
        Me.RepSys.AddLine(lX, lX, lY, lY + lbLY, "1")
        Me.RepSys.AddLine(lX + lbLX, lX + lbLX, lY, lY + lbLY, "1")
    End Sub

End Class
