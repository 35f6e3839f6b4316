''' <summary>
''' A dialog for choosing procedure codes for a charges report. The constructor keeps the caller's
''' report parameters and calls FormNew, which loads every PROCCODE row into a view, adds an unsaved
''' _SELECT flag column, and binds the view to a read-only grid where rows are ticked. OK requires
''' at least one ticked row; it then replaces Params.Procedures with the ticked rows and closes with
''' DialogResult.OK. Cancel closes without touching Params. RePos lays out the controls on every
''' resize, but it resizes the grid columns only after GridInit has run.
''' </summary>
Public Class FrRpChargesSelectProc : Inherits bsFormRf
    ' форма для выбора процедур для отчета

    Private IsGridFilled As Boolean         ' готовность таблицы
    Private dvProcedures As DataView ' наборданных списка
    ''' <summary>
    ''' OK writes the chosen procedures into this object's Procedures field.
    ''' </summary>
    Private Params As RptCharges.RptParams

    Public Sub New(ByVal lParams As RptCharges.RptParams)
        Params = lParams    ' ссылка на параметры отчета

        ' Этот вызов является обязательным для конструктора форм Windows.
        InitializeComponent()

        ' Добавьте все инициализирующие действия после вызова InitializeComponent()
        FormNew() ' инициализация формы
    End Sub

#Region "Code for form"
    ' инициализация формы
    Private Sub FormNew()
        ' The wait cursor stays on until FormShown resets it.
        Cursor = Cursors.WaitCursor

        SuspendLayout()

        Text = "Procedure Codes"

        SetSize(650, 495, 300, 138)

        ' случайное положение формы
        Left = Left + GetRandPos()
        Top = Top + GetRandPos()

        ' фоновые картинки
        PcUgol.Image = IC.Ugol

        ' LoadData as shown always returns True, so GridInit always runs.
        If LoadData() = True Then
            GridInit()
        End If

        ' GridInit has already set IsGridFilled, so this call also resizes the columns.
        RePos()

        WaitDelete()
        ResumeLayout(False)
    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' CurrentRowIndex is -1 when the view has no rows. Otherwise the cell moves to column 1,
        ' the Code column.
        If Grid1.CurrentRowIndex >= 0 Then
            Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
        End If
        Cursor = Cursors.Default

        Grid1.Focus()
    End Sub

    ' выход нажатие клавиш
    Private Sub BtCloseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ' подтверждение выбора
    Private Sub BtPrintClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtOk.Click
        If DM.GetSelectedCount(dvProcedures) = 0 Then
            MessageBox.Show("Please select procedures to print.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' A new list replaces any earlier selection. Rows are added in the view's CODE sort order.
        Params.Procedures = New arProcs

        For i As Integer = 0 To dvProcedures.Count - 1
            If CBool(dvProcedures(i)("_SELECT")) Then
                Params.Procedures.AddProc(dvProcedures(i))
            End If
        Next

        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub BtCheckAllClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCheckAll.Click
        Grid1.CheckAll()
    End Sub
#End Region

#Region "Data and Grid Procs"
    ' загрузка данных
    Private Function LoadData() As Boolean
        dvProcedures = DM.GetData("select * from PROCCODE order by CODE")

        ' The column exists only in memory. Setting every row to False keeps CBool from meeting
        ' DBNull when OK is pressed.
        dvProcedures.Table.Columns.Add("_SELECT", GetType(Boolean))

        For Each rw As DataRow In dvProcedures.Table.Rows
            rw("_SELECT") = False
        Next

        Return True
    End Function

    Protected Sub GridInit()
        ' The table style applies only when its MappingName matches the bound table's name.
        Grid1.TableStyles(0).MappingName = dvProcedures.Table.TableName

        Grid1.AddBoolColumn("_SELECT", "", 20, False)
        Grid1.AddTextColumn("CODE", "Code", 65)
        Grid1.AddTextColumn("NAME", "Description", 95, 1000)
        ' A width of 0 hides ID, but it stays in each row passed to AddProc.
        Grid1.AddTextColumn("ID", "Id", 0)
        Grid1.IsUseShiftSelectMode = True
        Grid1.IsUseSelectMode = True
        Grid1.ReadOnly = True
        dvProcedures.Sort = "[CODE]"
        dvProcedures.AllowNew = False
        dvProcedures.AllowDelete = False

        Grid1.DataSource = dvProcedures
        Grid1.SelectRow(0)
        IsGridFilled = True
    End Sub

#End Region

    Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        RePos()
    End Sub

    Public Overrides Sub RePos()
        SuspendLayout()
        Dim nTop As Integer
        ' Example: a client height of 460 and a button height of 25 give nTop = 432.
        nTop = ClientSize.Height - BtClose.Height - 3

        PcUgol.Top = ClientSize.Height - PcUgol.Height
        PcUgol.Left = ClientSize.Width - PcUgol.Width

        BtCheckAll.Left = 5
        BtCheckAll.Top = nTop

        ' This puts OK's right edge 5 pixels left of Close, which sits 5 pixels from the form's
        ' edge.
        BtOk.Left = ClientSize.Width - BtClose.Width - BtOk.Width - 10
        BtOk.Top = nTop

        BtClose.Left = ClientSize.Width - BtClose.Width - 5
        BtClose.Top = nTop

        BxGrid.Left = 5
        BxGrid.Top = 5
        BxGrid.Width = ClientSize.Width - 10
        ' The box bottom works out to nTop - 3, leaving a 3-pixel gap above the buttons.
        BxGrid.Height = ClientSize.Height - BtClose.Height - 11

        Grid1.Left = 10
        Grid1.Top = 10
        Grid1.Width = BxGrid.Width - 10
        Grid1.Height = BxGrid.Height - 10

        ' Resize events before GridInit have no columns to resize.
        If IsGridFilled = True Then
            Grid1.ResizeColumns()
        End If

        ResumeLayout(False)
    End Sub

    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        Grid1.DataSource = Nothing
        dvProcedures = Nothing
    End Sub
End Class
