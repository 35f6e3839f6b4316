' Provides an edit dialog for a state record, opened with a mode and a record ID that are stored
' in fields. Building the form calls Main.WaitDelete, showing it puts focus on the short name box,
' and both Save and Cancel close the form. CheckData checks that the short name is not blank.
Imports System
Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing.Color
Imports System.IO.StringReader
Public Class FrStatesEdit
    Dim rwStates As DataRow
    Dim CurID As Integer
    Dim Mode As Integer
    '
    Sub New()
        InitializeComponent()
        Call FormNew()
    End Sub
    '
    Sub New(ByVal lcMode As Integer, ByVal lcCurId As Integer)
        ' Mode and CurID are stored before InitializeComponent; the parameterless constructor
        ' leaves both at 0.
        Mode = lcMode
        CurID = lcCurId
        InitializeComponent()
        Call FormNew()
    End Sub
    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        Me.Cursor = Cursors.Default
        Call Main.WaitDelete()
    End Sub
    '
    Private Sub Form_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        TxNameShort.Focus()
    End Sub
    '
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub

    Private Sub BtSave_Click(sender As System.Object, e As System.EventArgs) Handles BtSave.Click
        Me.Close()
    End Sub

    Private Sub BtCancel_Click(sender As System.Object, e As System.EventArgs) Handles BtCancel.Click
        Close()
    End Sub
    Public Function CheckData() As Boolean
        ' A name of only spaces trims to length 0, so "  " fails here and focus moves back to the
        ' short name box.
        If Len(Trim(TxNameShort.Text)) = 0 Then
            TxNameShort.Focus()
            CheckData = False
            Exit Function
        End If
        Return True
    End Function
End Class
