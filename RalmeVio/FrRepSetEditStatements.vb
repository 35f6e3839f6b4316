''' <summary>
''' Edits one report-settings row in a form: the constructor picks new or edit mode from whether the
''' id is 0, and FormNew loads the row, fills the name and LX/LY boxes, and locks the form without
''' the ENSETUP right. Save needs a non-blank name, writes the row's fields, saves it, clears ISLAST
''' on every REPSET row, then marks this row as last and saves again.
''' </summary>
Public Class FrRepSetEditStatements

    Public CurID As Integer
    Dim rwRepSet As DataRow
    Dim Mode As Integer
    Dim CurReportType As String

    ''' <summary>
    ''' Leaves CurID, Mode and CurReportType at their defaults (0, 0, Nothing) before FormNew runs.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        FormNew()

    End Sub

    Public Sub New(ByVal lnCurId As Integer, ByVal lcCurReportType As String)

        CurID = lnCurId
        ' An id of 0 means a new record; any other id opens an existing one for editing.
        If lnCurId = 0 Then
            Mode = C_NEW
        Else
            Mode = C_EDIT
        End If
        CurReportType = lcCurReportType
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        FormNew()

    End Sub

    Private Sub FormNew()

        If Mode = C_NEW Then
            Me.Text = "Edit New Report Settings"
        Else
            Me.Text = "Edit Report Settings"
        End If

        rwRepSet = DM.RepSet.GetRowAddById(CurID)
        ' If no row comes back, the controls keep their designer values and none are disabled.
        If rwRepSet IsNot Nothing Then

            FillTxText(TxName, rwRepSet.Item("NAME"))
            TxLY.Value = rwRepSet.Item("LY")
            TxLX.Value = rwRepSet.Item("LX")
            ' A new record always starts at 0,0, whatever LX/LY the loaded row holds.
            If Mode = C_NEW Then
                TxLY.Value = 0
                TxLX.Value = 0
            End If

            If Not SC.GetRight("ENSETUP").CanAccess Then
                BtSave.Enabled = False
                TxName.Enabled = False
                TxLX.Enabled = False
                TxLY.Enabled = False
            End If

        End If

    End Sub

    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        TxName.Focus()
    End Sub

    Private Sub BtClose_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub

    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click

        ' A blank or whitespace-only name keeps the form open with focus on the name box.
        If Trim(TxName.Text) = "" Then
            TxName.Focus()
            Exit Sub
        End If

        rwRepSet.Item("NAME") = TxName.Text
        rwRepSet.Item("TYPE") = CurReportType
        rwRepSet.Item("LX") = TxLX.Value
        rwRepSet.Item("LY") = TxLY.Value
        rwRepSet.Item("KX") = 1
        rwRepSet.Item("KY") = 1
        rwRepSet.Item("PRINTPAGE2") = False
        rwRepSet.Item("ISLAST") = True

        ' The first save gives a new record its id, which the following lines need.
        CurID = DM.RepSet.SaveRowById(rwRepSet, CurID)

        ' This clears ISLAST on every row in the table, including this one, so it is set again
        ' through GetRowById2 and the row is saved a second time.
        DM.Execute("update REPSET set ISLAST=0")
        DM.RepSet.GetRowById2(CurID).Item("ISLAST") = True
        CurID = DM.RepSet.SaveRowById(rwRepSet, CurID)

        Me.Close()

    End Sub

    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub
End Class
