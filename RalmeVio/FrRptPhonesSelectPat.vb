' Lets the user tick patients in a grid and hands the chosen IDs back to the caller. The
' constructor loads patient rows and their phone numbers into dvPat, adds a False-initialised
' `_SELECT` column and binds the grid to that view. OK fills the caller-supplied IdPatients list
' with the ID of each ticked row in view order and returns DialogResult.OK. Close returns Cancel
' and leaves the list untouched. IdPatients must be set before OK is pressed, because OK clears it
' in place.
Imports System.Data.Odbc
Imports System.Data

Public Class FrRptPhonesSelectPat

#Region "Fields, Properties and Init Form"
    ''' <summary>
    ''' Supplied by the caller before the dialog is shown; BtOk clears and refills this same list
    ''' object, so the caller reads the result through its own reference.
    ''' </summary>
    Public IdPatients As ArrayList     ' Var
    ''' <summary>
    ''' Stays False until GridInit has added columns, so RePos skips column resizing for any layout
    ''' done before that.
    ''' </summary>
    Private IsGridFilled As Boolean = False
    Private dvPat As DataView
    Private IsLoaded As Boolean

#End Region

#Region "Form Constructors"
    Public Sub New()
        InitializeComponent()
        FormNew()
    End Sub

    ''' <summary>
    ''' Form Initialize
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FormNew()
        ' The wait cursor set here is restored only in FormShown, after the dialog is on screen.
        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()

        Text = "Select Patients"

        SetSize(620, 410, 610, 138)

        Left = Left + GetRandPos()
        Top = Top + GetRandPos()

        PcUgol.Image = IC.Ugol

        ' Grid columns and binding are set up only when LoadData reports success.
        If LoadData() Then GridInit()

        RePos()
        WaitDelete()
        Me.ResumeLayout(False)
    End Sub


    ''' <summary>FormShown</summary>
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown


        ' Moves focus to column 1 of the current row, which is the column after the checkbox
        ' column added first in GridInit; this is skipped when CurrentRowIndex is negative.
        If Grid1.CurrentRowIndex >= 0 Then _
           Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)

        Me.Cursor = Cursors.Default
        Grid1.Focus()
    End Sub
#End Region

#Region "BUTTONS & MENU"
    ''' <summary>Close form</summary>
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>Select and Close</summary>
    Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click

        ' The list is replaced only when at least one row is ticked; otherwise the dialog stays
        ' open with a message.
        If DM.IsSomeSelected(dvPat) Then
            IdPatients.Clear()

            ' Walks dvPat in its current sort order, so the IDs and the printed report rows follow
            ' the grid's order.
            For n As Integer = 0 To dvPat.Count - 1
                If CBool(dvPat(n)("_SELECT")) Then
                    IdPatients.Add(CInt(dvPat(n)("ID")))
                End If
            Next

            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        Else
            MessageBox.Show("Please select Patient to print.", C_MED, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Check All
    ''' </summary>
    Private Sub BtCheckAllClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtCheckAll.Click
        Grid1.CheckAll()
    End Sub

#End Region

#Region "Other Code"

    Private Function LoadData() As Boolean

        IsLoaded = False

        ' A phone equal to the empty mask after trim comes back as 24 spaces; for example, a home
        ' phone stored as "(   )    -" yields blanks. The string returned by SC.GetUserFilterIn is
        ' appended directly after IDPHYSPROV.
        dvPat = DM.GetData( _
            "select PATIENT1.ID, PATIENT1.LASTNAME, PATIENT1.FIRSTNAME" + _
            ", PATIENT1.PAN, PATIENT2.DOB" + _
            ", if(trim(PATIENT2.HOMEPHONE)='(   )    -'," + _
                     "space(24),PATIENT2.HOMEPHONE) as HOMEPHONE" + _
            ", if(trim(PATIENT2.WORKPHONE)='(   )    -     ext'," + _
                     "space(24),PATIENT2.WORKPHONE) as WORKPHONE" + _
              " from PATIENT1, PATIENT2" + _
             " where PATIENT1.ID=PATIENT2.ID" + _
               " and PATIENT2.IDPHYSPROV" + SC.GetUserFilterIn() + _
             "order by LASTNAME,FIRSTNAME,DOB")

        ' `_SELECT` exists only in the loaded table. Every row is set to False so the CBool in
        ' BtOk never reads an unset value.
        dvPat.Table.Columns.Add("_SELECT", GetType(Boolean))

        For Each Row As DataRow In dvPat.Table.Rows
            Row("_SELECT") = False
        Next

        IsLoaded = True
        Return True
    End Function

    Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        RePos()
    End Sub

    ''' <summary>Размещение компонент</summary>
    Private Sub RePos()
        Me.SuspendLayout()

        ' Buttons sit 3 px above the bottom edge; with ClientSize.Height 400 and a button height
        ' of 23, nY is 374.
        Dim nY As Integer = ClientSize.Height - BtClose.Height - 3

        '--- Pictures
        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        '--- Buttons
        BtCheckAll.Left = 5 : BtCheckAll.Top = nY
        ' BtOk ends 5 px left of BtClose; with width 600 and both buttons 75 wide, BtOk.Left is
        ' 440 and BtClose.Left is 520.
        BtOk.Left = ClientSize.Width - BtClose.Width - BtOk.Width - 10 : BtOk.Top = nY
        BtClose.Left = ClientSize.Width - BtClose.Width - 5 : BtClose.Top = nY

        '--- Grid
        BxGrid.Left = 5 : BxGrid.Top = 5
        BxGrid.Width = ClientSize.Width - 10
        ' The grid box bottom lands at Height − BtClose.Height − 6, which leaves 3 px above the
        ' buttons at nY.
        BxGrid.Height = ClientSize.Height - BtClose.Height - 11

        Grid1.Left = 10 : Grid1.Top = 10
        Grid1.Width = BxGrid.Width - 10
        Grid1.Height = BxGrid.Height - 10

        If IsGridFilled Then Grid1.ResizeColumns()

        Me.ResumeLayout(False)
    End Sub
#End Region

#Region "Grid"

    Private Sub GridInit()
        ' The table style applies only when its MappingName matches the bound table's name.
        Grid1.TableStyles(0).MappingName = dvPat.Table.TableName

        Grid1.AddBoolColumn("_SELECT", "", 20, False)

        Grid1.AddTextColumn("PAN", "PAN", 65)
        Grid1.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
        Grid1.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
        Grid1.AddTextColumn("DOB", "Birthday", 65)

        Grid1.AddTextColumn("HOMEPHONE", "Home Phone", 95)
        Grid1.AddTextColumn("WORKPHONE", "Work Phone", 135)

        'Скрытая колонка
        Grid1.AddTextColumn("ID", "Id", 0)

        Grid1.IsUseShiftSelectMode = True
        Grid1.IsUseSelectMode = True
        Grid1.ReadOnly = True

        ' This sort overrides the SQL order for display and for the order in which BtOk collects
        ' IDs.
        dvPat.Sort = "[LASTNAME]"
        dvPat.AllowNew = False
        dvPat.AllowDelete = False
        Grid1.DataSource = dvPat

        Grid1.SelectRow(0)
        IsGridFilled = True
    End Sub


#End Region

    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
        ' Detaches the grid from the view when the window handle is destroyed.
        Grid1.DataSource = Nothing
        dvPat = Nothing
    End Sub
End Class
