''' <summary>
''' Keeps a find dialog's position, two search texts and from-top option across separate dialog
''' instances, and scans a bound DataView for the first row whose configured columns contain the
''' typed text, then selects that row in the grid. Callers supply the view, grid and column names
''' through the setters before searching. Show builds a fresh dialog and restores the saved values,
''' and Hide saves them and disposes the dialog. Find1 and Find2 read the dialog's checkbox, so they
''' need a shown dialog.
''' </summary>
Public Class Find 
    Implements IDisposable

    Private FrFind As FrFind
    ''' <summary>
    ''' -1 means no position has been saved yet, so Show centers the dialog on the main form using
    ''' fixed size offsets.
    ''' </summary>
    Private FrFindLeft As Integer = -1
    Private FrFindTop As Integer = -1
    Private FindText1 As String = ""
    Private FindText2 As String = ""
    Private dvData As DataView
    Private Grid As bsDataGrid
    Private FindColumns1 As ArrayList
    Private FindColumns2 As ArrayList
    Private FindFromTop As Boolean
 
    Public Sub Show()
        If FrFindLeft = -1 Then FrFindLeft = (Main.oFrMain.Width - 345) / 2
        If FrFindTop = -1 Then FrFindTop = (Main.oFrMain.Height - 100) / 2

        ' A new dialog is made on every Show because Hide disposes the previous one.
        FrFind = New FrFind

        RestoreFrFindControls()

        FrFind.Show()
    End Sub

    Public Sub Hide()
        If FrFind Is Nothing Then Return

        SaveFrFindControls()
        FrFind.Visible = False

        FrFind.Dispose()

        FrFind = Nothing
    End Sub

    ''' <summary>
    ''' Needs a live dialog; Hide calls it just before disposal so the next Show can restore these
    ''' values.
    ''' </summary>
    Public Sub SaveFrFindControls()
        FrFindLeft = FrFind.Left
        FrFindTop = FrFind.Top

        FindText1 = ""
        FindText2 = ""

        FindText1 = FrFind.TxText1.Text.Trim
        FindText2 = FrFind.TxText2.Text.Trim

        FindFromTop = FrFind.ChFindFromTop.Checked

    End Sub

    Public Sub RestoreFrFindControls()
        FrFind.Left = FrFindLeft
        FrFind.Top = FrFindTop

        FrFind.TxText1.Text = FindText1
        FrFind.TxText2.Text = FindText2

        FrFind.ChFindFromTop.Checked = FindFromTop
    End Sub

    Public Sub SetDataset(ByVal ldvData As DataView)
        dvData = ldvData
    End Sub

    Public Sub SetGrid(ByVal lGrid As bsDataGrid)
        Grid = lGrid
    End Sub

    Public Sub SetFieldsBtFind1(ByVal lFld1 As String)
        ' Each call replaces the previous list rather than adding to it.
        FindColumns1 = New ArrayList
        FindColumns1.Add(lFld1)
    End Sub

    Public Sub SetFieldsBtFind2(ByVal lFld1 As String, ByVal lFld2 As String, ByVal lFld3 As String, ByVal lFld4 As String, ByVal lFld5 As String, ByVal lFld6 As String)
        FindColumns2 = New ArrayList
        FindColumns2.Add(lFld1)
        FindColumns2.Add(lFld2)
        FindColumns2.Add(lFld3)
        FindColumns2.Add(lFld4)
        FindColumns2.Add(lFld5)
        FindColumns2.Add(lFld6)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' CA1063: These members must exist and be correctly implemented.
        Dispose(True)
        ' CA1063: Use 'GC.SuppressFinalize' to prevent finalizers of this class from running.
        GC.SuppressFinalize(Me)
    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Dispose other managed resources.
            FindColumns1 = Nothing
            FindColumns2 = Nothing
        End If
    End Sub

    Public Function Find1(ByVal s As String) As Boolean
        Dim i, j, k As Integer
        Dim drv As DataRowView
        Dim sFldName As String = ""
        Dim sFldValue As String = ""

        s = s.Trim.ToUpper
        ' A copy without dashes lets a formatted query match unformatted data, e.g. "12-34"
        ' matches a cell holding "AB1234".
        Dim sSinDash = s.Replace("-", "")

        If FrFind.ChFindFromTop.Checked Then
            k = 0
        Else
            ' Starts at the grid's current row inclusive, so the current row is checked again
            ' first.
            k = Grid.CurrentRowIndex
        End If

        For i = k To dvData.Count - 1
            drv = dvData.Item(i)
            For j = 0 To FindColumns1.Count - 1
                ' Column names are trimmed and upper-cased before lookup, and DBNull values become
                ' empty strings instead of failing the CStr conversion.
                sFldName = CStr(FindColumns1.Item(j)).Trim.ToUpper
                sFldValue = If(IsDBNull(drv(sFldName)), "", CStr(drv(sFldName))).Trim.ToUpper
                If sFldValue.IndexOf(s) > -1 Or sFldValue.IndexOf(sSinDash) > -1 Then
                    ' The first matching row in view order wins and the scan stops.
                    Grid.SelectRow(i)
                    Return True
                End If
            Next
        Next

        Return False

    End Function

    Public Function Find2(ByVal s As String) As Boolean
        Dim i, j, k As Integer
        Dim drv As DataRowView
        Dim sFldName As String = ""
        Dim sFldValue As String = ""

        s = s.Trim.ToUpper
        Dim sSinDash = s.Replace("-", "")

        ' Same scan as Find1, but over the six columns set by SetFieldsBtFind2.
        If FrFind.ChFindFromTop.Checked Then
            k = 0
        Else
            k = Grid.CurrentRowIndex
        End If

        For i = k To dvData.Count - 1
            drv = dvData.Item(i)
            For j = 0 To FindColumns2.Count - 1
                sFldName = CStr(FindColumns2.Item(j)).Trim.ToUpper
                sFldValue = If(IsDBNull(drv(sFldName)), "", CStr(drv(sFldName))).Trim.ToUpper
                If sFldValue.IndexOf(s) > -1 Or sFldValue.IndexOf(sSinDash) > -1 Then
                    Grid.SelectRow(i)
                    Return True
                End If
            Next
        Next

        Return False

    End Function

End Class
