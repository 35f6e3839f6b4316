' Edits one patient pay group in a modal dialog. An ID of 0 opens it in new mode, and any other ID
' loads that row and fills the code and name boxes. Save requires a non-blank code and writes both
' fields into the loaded row, or into a new row from PatPayGroups. It then saves by CurID and
' returns OK so the list form reloads. Cancel closes without setting a result.
Imports System.Windows.Forms

Public Class FrPatientPayGroupEdit
    Inherits bsFormEdit

    ''' <summary>
    ''' Stays Nothing when no row matched CurID, and BtSaveClick then creates one.
    ''' </summary>
    Private rwPayGroup As DataRow
    Private CurID As Integer
    Private FormMode As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        FormNew()
    End Sub

    Public Sub New(lcCurId As Integer)
        MyBase.New()
        CurID = lcCurId
        If CurID = 0 Then
            FormMode = Main.C_NEW
        Else
            FormMode = Main.C_EDIT
        End If
        InitializeComponent()
        ' FormNew needs FormMode already set, because FormMode picks the title.
        FormNew()
    End Sub

    Private Sub FormNew()

        If FormMode = Main.C_NEW Then
            Text = "Edit New Patient Pay Group"
        Else
            Text = "Edit Patient Pay Group"
        End If

        rwPayGroup = Main.DM.GetDataRow("SELECT * FROM PATPAYGRP WHERE ID = " & CurID)

        If Not rwPayGroup Is Nothing Then

            Main.FillTxText(TxCode, rwPayGroup("CODE"))
            Main.FillTxText(TxName, rwPayGroup("NAME"))

            ' WaitDelete is called only when a row was found.
            Main.WaitDelete()
        End If


    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Me.Cursor = Cursors.Default
        TxCode.Focus()
    End Sub

    Public Function GetPayGroupId() As Integer
        Return CurID
    End Function

    Private Sub BtCancelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Close()
    End Sub

    Private Sub BtSaveClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSave.Click

        ' A code that is empty or only spaces is rejected, and focus returns to the code box.
        If Trim(TxCode.Text) = "" Then
            TxCode.Focus()
            Return
        End If

        If rwPayGroup Is Nothing Then
            rwPayGroup = Main.DM.PatPayGroups.GetNewRow
        End If

        rwPayGroup("NAME") = TxName.Text
        rwPayGroup("CODE") = TxCode.Text

        ' CurID is 0 for a new group.
        Main.DM.PatPayGroups.SaveRowById(rwPayGroup, CurID)

        ' OK is what makes the caller reload its grid.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub TxCode_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxCode.KeyPress
        ' Enter moves focus to the next control in tab order instead of saving.
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.SelectNextControl(TxCode, True, True, True, True)
        End If

    End Sub

End Class
