''' <summary>
''' Loads one group row for a given id and group type, shows its code and name for editing, and
''' writes them back to the same row. The constructor sets the id, type and mode first, because
''' FormNew reads them to pick the row source and fill the text boxes. BtSaveClick then copies the
''' boxes into that row, saves it through the source that matches the type, and keeps the returned
''' id, which callers read through GetGroupId once the dialog closes with OK. For type 9 the name is
''' not typed but built from the linked procedure codes.
''' </summary>
Public Class FrPatGroupEdit
#Region "Variables"
    Dim rwGroup As DataRow
    Dim GroupType As Integer
    Dim CurID As Integer
    Dim Mode As Integer
#End Region
#Region "Dialog Initialization"
    Public Sub New()
        InitializeComponent()
        FormNew()
    End Sub

    ''' <summary>
    ''' An id of 0 selects new mode and any other id selects edit mode, and both fields are set
    ''' before FormNew runs.
    ''' </summary>
    Public Sub New(ByVal lcCurId As Integer, ByVal GroupType As Integer)
        CurID = lcCurId
        Me.GroupType = GroupType
        If CurID = 0 Then
            Mode = C_NEW
        Else
            Mode = C_EDIT
        End If
        InitializeComponent()
        FormNew()
    End Sub

    Private Sub FormNew()

        If Mode = C_NEW Then
            Text = "Edit New Group"
        Else
            Text = "Edit Group"
        End If
        ' Any type other than 4, 5, 6 or 9 leaves rwGroup as Nothing, so no fields are filled and
        ' saving does nothing.
        Select Case GroupType
            Case 4
                rwGroup = DM.PatGroup.GetRowAddById(CurID)
            Case 5
                rwGroup = DM.DiagGroup.GetRowById(CurID)
            Case 6
                rwGroup = DM.ProcGroup.GetRowById(CurID)
            Case 9
                rwGroup = DM.ProcPush.GetRowById(CurID)
                TxName.Enabled = False
        End Select

        If Not rwGroup Is Nothing Then
            FillTxText(TxCode, rwGroup("CODE"))
            FillTxText(TxName, rwGroup("NAME"))
            ' Without access to the ENSETUP right, the loaded group becomes read-only.
            If Not SC.GetRight("ENSETUP").CanAccess Then
                BtSave.Enabled = False
                TxCode.Enabled = False
                TxName.Enabled = False
            End If
            WaitDelete()
        End If

    End Sub
#End Region

#Region "Control Events"
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Cursor = System.Windows.Forms.Cursors.Default
        TxCode.Focus()
    End Sub
#End Region

#Region "Public Functions"
    Public Function GetGroupId() As Integer
        GetGroupId = CurID
    End Function
#End Region

#Region "Button Events"

    Private Sub BtCancelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Close()
    End Sub

    Private Sub BtSaveClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' A code that is blank or only spaces stops the save and returns focus to the code box.
        If Trim(TxCode.Text) = "" Then
            TxCode.Focus()
            Exit Sub
        Else
        End If
        If rwGroup Is Nothing Then Exit Sub
        rwGroup("ID") = CurID
        rwGroup("CODE") = TxCode.Text
        If GroupType = 9 Then
            ' The name is rebuilt from the linked codes, trimmed and joined with ", ", so "A1 "
            ' and "B2" give "A1, B2". No codes give an empty name, and a Nothing view leaves the
            ' name unchanged.
            Dim dvProc As DataView = DM.GetData("select CODE from PROCCODE WHERE ID IN(SELECT IDPROCCODE FROM PROCGRPITEMS WHERE IDPROCGRP=" & CurID.ToString & ")")
            If Not dvProc Is Nothing Then
                If dvProc.Count = 0 Then
                    rwGroup("NAME") = ""
                Else
                    For X As Integer = 0 To dvProc.Count - 1
                        If X = 0 Then
                            rwGroup("NAME") = CStr(dvProc(X)("CODE")).Trim()
                        Else
                            rwGroup("NAME") = CStr(rwGroup("NAME")) & ", " & CStr(dvProc(X)("CODE")).Trim()
                        End If
                    Next
                End If
            End If
        Else
            rwGroup("NAME") = TxName.Text
        End If
        ' The id returned by the save replaces CurID, so GetGroupId reports the saved row's id
        ' rather than 0 for a new group.
        Select Case GroupType
            Case 4
                CurID = DM.PatGroup.SaveRowById(rwGroup, CurID)
            Case 5
                CurID = DM.DiagGroup.SaveRowById(rwGroup, CurID)
            Case 6
                CurID = DM.ProcGroup.SaveRowById(rwGroup, CurID)
            Case 9
                CurID = DM.ProcPush.SaveRowById(rwGroup, CurID)
        End Select
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
#End Region

#Region "Text Events"
    Private Sub TxCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxCode.KeyPress
        ' Enter moves focus to the next control instead of being typed into the box.
        If e.KeyChar = ChrW(Keys.Return) Then
            SelectNextControl(TxCode, True, True, True, True)
        End If

    End Sub
#End Region

End Class
