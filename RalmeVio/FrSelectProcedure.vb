''' <summary>
''' Shows a dialog where the user ticks procedure codes, then adds them to a procedure group or
''' removes them from it. The constructor stores the group id, mode and group type, and FormNew
''' loads PROCCODE rows into a DataView, adds an unbound _SELECT column, binds the view to Grid1 and
''' lays out the controls. For group type 9 in add mode, the number of codes already in the group
''' limits how many more can be ticked; Label1 shows this limit and OK enforces it. OK runs one
''' INSERT or DELETE on PROCGRPITEMS for each ticked row and closes with DialogResult.OK, while
''' Close returns Cancel.
''' </summary>
Public Class FrSelectProcedure
    Inherits RalmeVio.bsFormRf

    Private dvProcedures As DataView

    Private IdGroup As Integer
    Private Mode As Integer
    Private GroupType As Integer = 0

    ''' <summary>
    ''' Count of codes already linked to the group; it is set only for group type 9 in add mode and
    ''' otherwise stays 0.
    ''' </summary>
    Private CurruntProcNum As Integer


    '=========================================================================Function FormShown()
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If Grid1.CurrentRowIndex >= 0 Then
            ' Keeps the current row but moves focus to column 1, the Code column after the
            ' checkbox column.
            Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
        End If
        Me.Cursor = Cursors.Default
        Grid1.Focus()
    End Sub
    '*======================================================================Sub New
    Public Sub New(ByVal IdGroup As Integer, ByVal Mode As Integer, ByVal GroupType As Integer)
        MyBase.New()

        ' These fields must be set before FormNew, because LoadData and SetControls branch on
        ' them.
        Me.IdGroup = IdGroup
        Me.Mode = Mode
        Me.GroupType = GroupType

        Me.InitializeComponent()

        FormNew()
    End Sub
    '*======================================================================Function FormNew
    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()

        ' LoadData as written always returns True, so GridInit always runs.
        If LoadData() Then
            GridInit()
        End If

        SetControls()

        ' RePos runs after SetControls because SetControls may have shrunk the form.
        RePos()

        Main.WaitDelete()
        Me.ResumeLayout(False)
    End Sub
    '*======================================================================Function LoadData
    Private Function LoadData() As Boolean
        If GroupType = 9 And Mode = Main.C_ADD Then
            ' Only the row count is kept; for example, 2 linked codes leave room for 4 more.
            CurruntProcNum = Main.DM.GetData("select * from PROCCODE WHERE ID IN(SELECT IDPROCCODE FROM PROCGRPITEMS WHERE IDPROCGRP=" & IdGroup.ToString & ")").Count
        End If

        ' Add mode lists codes not yet in the group, and any other mode lists codes already in it
        ' for removal.
        If Mode = Main.C_ADD Then
            dvProcedures = Main.DM.GetData("select * from PROCCODE WHERE ID NOT IN(SELECT IDPROCCODE FROM PROCGRPITEMS WHERE IDPROCGRP=" & IdGroup.ToString & ")")
        Else
            dvProcedures = Main.DM.GetData("select * from PROCCODE WHERE ID IN(SELECT IDPROCCODE FROM PROCGRPITEMS WHERE IDPROCGRP=" & IdGroup.ToString & ")")
        End If


        ' Holds each row's tick state; every row starts False, so the check in BtOk_Click finds a
        ' Boolean on every row.
        dvProcedures.Table.Columns.Add("_SELECT", GetType(Boolean))
        For Each R As DataRow In dvProcedures.Table.Rows
            R("_SELECT") = False
        Next

        Return True
    End Function
    '*======================================================================Sub GridInit
    Protected Sub GridInit()
        ' The table style only applies when its mapping name matches the bound table's name.
        Grid1.TableStyles(0).MappingName = dvProcedures.Table.TableName
        Grid1.AddBoolColumn("_SELECT", "", 20, False)
        Grid1.AddTextColumn("CODE", "Code", 65, 100)
        Grid1.AddTextColumn("NAME", "Description", 310, 1000)
        ' A width of 0 hides the ID column while keeping it in the style.
        Grid1.AddTextColumn("ID", "Id", 0)
        Grid1.IsUseShiftSelectMode = True
        Grid1.IsUseSelectMode = True
        Grid1.ReadOnly = True
        ' BtOk_Click walks the view by index, so it follows this Code order.
        dvProcedures.Sort = "[CODE]"
        dvProcedures.AllowNew = False
        dvProcedures.AllowDelete = False
        Grid1.DataSource = dvProcedures
        Grid1.SelectRow(0)
    End Sub
    '*======================================================================Sub RePos
    Overrides Sub RePos()
        SuspendLayout()

        ' The buttons are anchored bottom-right with 5 and 3 pixel margins, and the grid box fills
        ' the space above them.
        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = ClientSize.Height - BtClose.Height - 3

        BxGrid.Left = 5
        BxGrid.Top = 5
        BxGrid.Width = ClientSize.Width - 10
        BxGrid.Height = ClientSize.Height - BtClose.Height - 11

        Grid1.Left = 10
        Grid1.Top = 10
        Grid1.Width = BxGrid.Width - 10
        ' Leaves room below the grid for Label1, which is placed 3 pixels under it.
        Grid1.Height = BxGrid.Height - Label1.Height - 10

        BtOk.Top = BtClose.Top
        Label1.Top = 10 + Grid1.Height + 3


        Grid1.ResizeColumns()

        ResumeLayout(False)
    End Sub
    '*======================================================================Sub Form_Resize
    Private Sub Form_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        RePos()
    End Sub
    '*======================================================================Sub SetControls
    Private Sub SetControls()
        If GroupType = 9 And Mode = Main.C_ADD Then
            Label1.Visible = True
            ' The limit is 6 codes per group, and the label shows 6 minus the linked count: 2
            ' linked gives "1-4". With 0 linked, the label keeps its designer text.
            If CurruntProcNum <> 0 Then
                If CurruntProcNum = 5 Then
                    Label1.Text = "You can add one procedure only"
                Else
                    Label1.Text = "You can add 1-" & (6 - CurruntProcNum).ToString & " procedures only"
                End If
            End If
        Else
            ' The hidden label's height plus a 7 pixel gap is taken off the box, the buttons and
            ' the form, so no empty strip is left.
            Dim intHx As Integer = Label1.Height + 7
            Label1.Visible = False
            BxGrid.Height = BxGrid.Height - intHx
            BtOk.Top = BtOk.Top - intHx
            BtCheckAll.Top = BtCheckAll.Top - intHx
            BtClose.Top = BtClose.Top - intHx
            Height = Height - intHx
        End If
    End Sub
    '=========================================================================Function BtCloseClick()
    'Close button click (Cancel)
    Private Sub BtCloseClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtClose.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
    '=========================================================================Function BtCheckAllClick()
    'Check/UnCheck all
    Private Sub BtCheckAllClick(ByVal sender As Object, ByVal e As EventArgs) Handles BtCheckAll.Click
        Grid1.CheckAll()
    End Sub
    '=========================================================================Function BtOKClick()
    Private Sub BtOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtOk.Click
        Dim intSel As Integer = Main.DM.GetSelectedCount(dvProcedures)
        ' Nothing is written when no row is ticked.
        If intSel = 0 Then
            MessageBox.Show("Please select Procedure.", Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If GroupType = 9 And Mode = Main.C_ADD Then
            ' Uses the same limit as the label: with 2 linked, ticking 5 exceeds 6 - 2 = 4, so it
            ' is refused with the label's text.
            If intSel > 6 - CurruntProcNum Then
                MessageBox.Show(Label1.Text, Main.C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        End If


        Main.WaitShow()
        Dim I As Integer
        For I = 0 To dvProcedures.Count - 1
            ' Each ticked row sends its own statement, one at a time, and no transaction wraps
            ' them.
            If dvProcedures.Item(I)("_SELECT") Then
                If Mode = Main.C_ADD Then
                    ' Each new link row gets its id from Main.PK.GetNewId.
                    Main.DM.Execute("INSERT INTO PROCGRPITEMS (ID,IDPROCCODE,IDPROCGRP) VALUES(" & Main.PK.GetNewId.ToString & "," & dvProcedures.Item(I)("ID") & "," & IdGroup.ToString & ")")
                Else
                    Main.DM.Execute("DELETE FROM PROCGRPITEMS WHERE IDPROCCODE=" & dvProcedures.Item(I)("ID") & " AND IDPROCGRP=" & IdGroup.ToString)
                End If
            End If
        Next
        Main.WaitDelete()

        ' OK tells the caller that the group's membership changed.
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
