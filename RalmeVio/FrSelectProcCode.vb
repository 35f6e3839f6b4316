''' <summary>
''' Shows a dialog listing procedure codes from PROCCODE, each with a checkbox, so the caller can
''' pick several. The constructors store the filter arguments. LoadData then queries the rows into
''' one shared DataView, and GridInit binds the grid to it. After the dialog returns OK, the caller
''' reads GetSelectedCodes, which filters that same view down to the checked rows.
''' </summary>
Public Class FrSelectProcCode
    Inherits bsFormRf

    Private IsGridFilled As Boolean
    Dim dvProcedures As DataView
    Private _arrExecludedProcs As ArrayList
    ''' <summary>
    ''' A value of zero or less turns off all filtering, and LoadData then ignores the excluded list
    ''' and the push-code option.
    ''' </summary>
    Private _IdProcCode As Integer = 0
    Private _IncludePushCodes As Boolean = False

    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        FormNew()
    End Sub

    Sub New(ByVal IdProcCode As Integer, ByVal arrExecludedProcs As ArrayList, IncludePushCodes As Boolean)
        MyBase.New()

        Me._IdProcCode = IdProcCode
        Me._arrExecludedProcs = arrExecludedProcs
        Me._IncludePushCodes = IncludePushCodes
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        FormNew()
    End Sub

    Private Sub FormNew()
        Me.Text = "Select Procedure Codes"

        If LoadData() Then GridInit()

        Main.WaitDelete()
    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Puts the cursor in the second column of the current row instead of the checkbox column.
        If Grid1.CurrentRowIndex >= 0 Then Grid1.CurrentCell = New DataGridCell(Grid1.CurrentRowIndex, 1)
        Me.Cursor = Cursors.Default
        Grid1.Focus()
    End Sub

    Private Sub BtCloseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtCheckAllClick(sender As Object, e As EventArgs) Handles BtCheckAll.Click
        Grid1.CheckAll()
    End Sub

    Private Function LoadData() As Boolean
        Dim strWhere As String = ""


        ' Both branches begin a WHERE clause, so the push-code condition can always be joined with
        ' AND. For example, Id 5 with no exclusions and push codes left out gives WHERE ID <> 5
        ' AND ID NOT IN ( SELECT IDPROCCODE FROM PROCPUSH ).
        If Me._IdProcCode > 0 Then
            strWhere = " WHERE ID <> " & Me._IdProcCode.ToString
            If Not Me._arrExecludedProcs Is Nothing AndAlso Me._arrExecludedProcs.Count > 0 Then
                strWhere = " WHERE ID NOT IN ( " & Main.GetStringFromArrayList(Me._arrExecludedProcs) & "," & Me._IdProcCode.ToString & " ) "
            End If
            If Me._IncludePushCodes = False Then
                strWhere &= " AND ID NOT IN ( SELECT IDPROCCODE FROM PROCPUSH ) "
            End If
        End If

        dvProcedures = Main.DM.GetData("select id,trim(code) as code, trim(name) as name from PROCCODE " & CStr(IIf(strWhere.Trim.Length > 0, strWhere, "")) & " order by CODE")

        ' The unbound _SELECT column holds the checkbox state, and every row starts as False, so
        ' the filter "_SELECT = 1" matches only the rows the user checks.
        dvProcedures.Table.Columns.Add("_SELECT", GetType(Boolean))
        Dim dr As DataRow
        For Each dr In dvProcedures.Table.Rows
            dr("_SELECT") = False
        Next

        Return True
    End Function

    Protected Sub GridInit()
        Grid1.TableStyles.Item(0).MappingName = dvProcedures.Table.TableName

        Grid1.AddBoolColumn("_SELECT", "", 20 , False )

        Grid1.AddTextColumn("CODE", "Code", 65)
        Grid1.AddTextColumn("NAME", "Description", 600)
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

    Private Sub FormResize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        RePos()
    End Sub

    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        'Because of a bug in .NET framework 2.0
        'without this code an unhandled exception may be thrown under certain circumstances 
        'when you click the x in the corner of the form, ie when closing the form.
        Grid1.DataSource = Nothing
    End Sub


    Public ReadOnly Property GetSelectedCodes() As DataView
        Get
            Return _GetSelectedCodes()
        End Get
    End Property

    Private Function _GetSelectedCodes() As DataView
        ' The filter is set on the view the grid is bound to, so the grid also shows only checked
        ' rows afterwards, and the caller gets that same view.
        dvProcedures.RowFilter = "_SELECT = 1"
        Return dvProcedures
    End Function

    Private Sub BtOk_Click(sender As Object, e As EventArgs) Handles BtOk.Click
        ' Setting DialogResult closes a form shown with ShowDialog, so no Close call is needed
        ' here.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
