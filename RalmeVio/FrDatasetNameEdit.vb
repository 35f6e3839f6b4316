Imports System.Windows.Forms

Public Class FrDatasetNameEdit
    Public FormMode As Integer = C_NEW

    ''' <summary>
    ''' Edit mode: the name is shown read-only, and saving only closes with OK without creating
    ''' anything.
    ''' </summary>
    Public Sub New(sMySQLName As String)
        FormMode = C_EDIT
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        TxNameMySQL.Text = sMySQLName
        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub
    Private Sub FormNew()
        If FormMode = C_EDIT Then
            TxNameMySQL.ReadOnly = True
        End If
    End Sub
    Public Sub New()
        FormMode = C_NEW
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub
    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click
        ' A blank or all-space name keeps the dialog open with focus on the box.
        If TxNameMySQL.Text.Trim.Length = 0 Then
            TxNameMySQL.Focus()
            Exit Sub
        End If
        ' Only adding creates the database; on failure the dialog stays open, so the caller does
        ' not reload.
        If FormMode = C_NEW Then
            If CheckCreateDataBase(TxNameMySQL.Text.Trim) = False Then
                MsgBox("Cannot create database " + DbName + ".")
                Exit Sub
            End If
        End If
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
