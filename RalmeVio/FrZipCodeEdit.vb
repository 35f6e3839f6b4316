' Edits one zip code row holding city, state and zipcode, loaded by id through DM.ZipCodes. The
' public constructor picks new or edit mode from the id, then loads the row and copies its trimmed
' fields into the text boxes. Save checks that each box is non-empty, writes the values back,
' saves by id and closes with OK, while Cancel closes with Cancel.
Partial Public Class FrZipCodeEdit
    Inherits bsFormRf

    Dim IdCurRow As Integer
    Dim Mode As Integer
    Dim rwZipCode As DataRow
    Private Sub New()
        _New()

    End Sub
    Public Sub New(ByVal nIdCurRow As Integer)
        IdCurRow = nIdCurRow
        ' An id of 0 selects new mode, and any other id selects edit mode.
        If nIdCurRow = 0 Then
            Mode = C_NEW
        Else
            Mode = C_EDIT
        End If
        _New()
    End Sub
    Private Sub _New()
        InitializeComponent()
        FormNew()

    End Sub


    Private Sub FormNew()
        ' Both modes load through GetRowAddById with the id as given, and the CStr casts below
        ' throw if a column holds DBNull.
        rwZipCode = DM.ZipCodes.GetRowAddById(IdCurRow)
        TxCity.Text = CStr(rwZipCode("CITY")).Trim
        TxState.Text = CStr(rwZipCode("STATE")).Trim
        TxZipcode.Text = CStr(rwZipCode("ZIPCODE")).Trim
        SetControls()
    End Sub

    Private Function isValid() As Boolean
        ' Fields are checked in City, State, Zipcode order, and the first one that is empty after
        ' trimming shows a message, takes focus and stops the save.
        If TxCity.Text.Trim.Length = 0 Then
            MsgBox("City Field Cannot be empty")
            TxCity.Focus()
            Return False
        End If
        If TxState.Text.Trim.Length = 0 Then
            MsgBox("State Field Cannot be empty")
            TxState.Focus()
            Return False
        End If
        If TxZipcode.Text.Trim.Length = 0 Then
            MsgBox("ZipCode Field Cannot be empty")
            TxZipcode.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub SetControls()

        LblState.Visible = True
        TxState.Visible = True

        LblCity.Visible = True
        TxCity.Visible = True

        LblZipcode.Visible = True
        TxZipcode.Visible = True
    End Sub

    Private Sub btCancel_Click(sender As Object, e As EventArgs) Handles btCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click
        If Not isValid() Then Exit Sub

        ' The untrimmed text is written back, so spaces the user types are kept even though
        ' loading trimmed them.
        rwZipCode("CITY") = TxCity.Text
        rwZipCode("STATE") = TxState.Text
        rwZipCode("ZIPCODE") = TxZipcode.Text
        ' The save runs before DialogResult is set, so an exception here leaves the form open.
        DM.ZipCodes.SaveRowById(rwZipCode, IdCurRow)

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
