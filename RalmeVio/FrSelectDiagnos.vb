''' <summary>
''' A dialog lists diagnoses of version 10 with a tick column and, on OK, either links the ticked
''' ones to a diagnosis group or unlinks them, depending on Mode. The constructor stores the group
''' id and mode, then FormNew loads the rows and configures the grid. In add mode only diagnoses not
''' yet in the group are listed, and otherwise only those already in it. Each ticked row then
''' becomes one INSERT or DELETE on DIAGGRPITEMS.
''' </summary>
Public Class FrSelectDiagnos
    Inherits bsFormRf

    Private dvDiagnos As DataView
    Private IdGroup As Integer
    Private Mode As Integer

    Sub New(ByVal IdGroup As Integer, ByVal Mode As Integer)
        ' The fields are set before FormNew runs, because LoadData builds its queries from them.
        Me.IdGroup = IdGroup
        Me.Mode = Mode
        InitializeComponent()
        Call FormNew()
    End Sub

#Region " New Form "

    Private Sub FormNew()

        ' The wait cursor set here is reset only in FormShown.
        Me.Cursor = Cursors.WaitCursor
        Me.SuspendLayout()

        If Me.LoadData() Then
            Call Me.GridInit()
        End If

        Call WaitDelete()
        Me.ResumeLayout(False)

    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Column 1 is CODE, since column 0 holds the tick box.
        If Grid1.CurrentRowIndex >= 0 Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
        Me.Cursor = Cursors.Default
        Grid1.Focus()
    End Sub
#End Region

#Region " Load Data "

    Private Function LoadData() As Boolean

        ' Compared with C_ADD, Mode chooses NOT IN, which lists addable diagnoses, or IN, which
        ' lists removable ones.
        If (Mode = C_ADD) Then
            dvDiagnos = DM.GetData("select * from DIAGNOS WHERE VER= 10 and ID NOT IN(SELECT IDDIAGNOSE FROM DIAGGRPITEMS WHERE IDDIAGGRP=" & IdGroup.ToString & ")")
        Else
            dvDiagnos = DM.GetData("select * from DIAGNOS WHERE VER= 10 and ID IN(SELECT IDDIAGNOSE FROM DIAGGRPITEMS WHERE IDDIAGGRP=" & IdGroup.ToString & ")")
        End If
        ' The tick state lives in an extra in-memory column. Each row starts as False so that
        ' BtPrintClick reads a Boolean rather than DBNull.
        dvDiagnos.Table.Columns.Add("_SELECT", GetType(System.Boolean))
        For Each row As DataRow In dvDiagnos.Table.Rows
            row("_SELECT") = False
        Next
        ' LoadData always returns True, so GridInit always runs.
        Return True

    End Function

    Protected Sub GridInit()

        Grid1.TableStyles(0).MappingName = dvDiagnos.Table.TableName
        Grid1.AddBoolColumn("_SELECT", "", 20, False)
        Grid1.AddTextColumn("CODE", "Code", 65, 100)
        Grid1.AddTextColumn("NAME", "Description", 310, 1000)
        ' A width of 0 keeps ID bound to the grid without showing it.
        Grid1.AddTextColumn("ID", "Id", 0)
        Grid1.IsUseShiftSelectMode = True               'Можно выделять несколько строк
        Grid1.IsUseSelectMode = True                    'Режим мультиселекшен
        Grid1.ReadOnly = True                           'Режим выделения, запрет на редакт
        dvDiagnos.Sort = "[CODE]"
        dvDiagnos.AllowNew = False
        dvDiagnos.AllowDelete = False
        Grid1.DataSource = dvDiagnos
        Grid1.SelectRow(0)

    End Sub

#End Region

#Region "Button ClicK"

    Private Sub BtCloseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtPrintClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtOk.Click
        ' When nothing is ticked, the dialog stays open.
        If DM.GetSelectedCount(dvDiagnos) = 0 Then
            MessageBox.Show("Please select Diagnose.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        WaitShow()
        ' Index i walks the view in its CODE sort order. Each ticked row gets a new link id from
        ' PK.GetNewId in add mode, or has its group link deleted otherwise.
        For i As Integer = 0 To dvDiagnos.Count - 1
            If dvDiagnos.Item(i).Item("_SELECT") Then
                If (Mode = C_ADD) Then
                    DM.Execute("INSERT INTO DIAGGRPITEMS (ID,IDDIAGNOSE,IDDIAGGRP) VALUES(" + PK.GetNewId().ToString + "," + CType(dvDiagnos.Item(i).Item("ID"), String) + "," + IdGroup.ToString + ")")
                Else
                    DM.Execute("DELETE FROM DIAGGRPITEMS WHERE IDDIAGNOSE=" + CType(dvDiagnos.Item(i).Item("ID"), String) + " AND IDDIAGGRP=" + IdGroup.ToString)
                End If
            End If
        Next
        WaitDelete()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

#End Region

#Region "BtCheckAll "
    Private Sub BtCheckAllClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCheckAll.Click
        Grid1.CheckAll()
    End Sub
#End Region

End Class
