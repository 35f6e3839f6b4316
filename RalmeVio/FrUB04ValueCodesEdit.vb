''' <summary>
''' Edits one data row holding twelve value-code and amount pairs, in groups 39, 40 and 41 with
''' slots a to d each. The constructor stores the row before building the controls, so LoadData can
''' fill the code lists and then copy each stored code and amount into its control. Clicking OK runs
''' SaveData. SaveData writes the controls back into the row only if IsValid passes, and it creates
''' a row first when none was given. The caller's row is edited in place through the shared public
''' field, because the field holds the same reference the caller passed in.
''' </summary>
Public Class FrUB04ValueCodesEdit
    Inherits bsFormOkCancel
    ''' <summary>
    ''' Holds the row being edited. Nothing means no row exists yet, in which case SaveData stores a
    ''' fresh row here for the caller to read afterwards.
    ''' </summary>
    Public rwUB04CodeValues As DataRow
    Public Sub New(ByVal rw As DataRow)
        ' The row is assigned before FormNew runs, because LoadData reads this field.
        rwUB04CodeValues = rw
        ' This call is required by the designer.
        Me.InitializeComponent()
        Me.FormNew()
        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Private Sub FormNew()
        Me.Text = "Add UB-04 Value Codes"
        LoadData()
    End Sub
    Private Function LoadData() As Boolean
        ' The code lists are reloaded before the Nothing check below, so they are filled even when
        ' no row was passed in.
        Me.CmCode39a.ReloadData()
        Me.CmCode39b.ReloadData()
        Me.CmCode39c.ReloadData()
        Me.CmCode39d.ReloadData()
        Me.CmCode40a.ReloadData()
        Me.CmCode40b.ReloadData()
        Me.CmCode40c.ReloadData()
        Me.CmCode40d.ReloadData()
        Me.CmCode41a.ReloadData()
        Me.CmCode41b.ReloadData()
        Me.CmCode41c.ReloadData()
        Me.CmCode41d.ReloadData()

        ' With no row, the controls keep their defaults and False is returned. FormNew ignores
        ' this result.
        If rwUB04CodeValues Is Nothing Then
            Return (False)
        End If
        ' CInt and CDec throw on DBNull, so every code and amount column must hold a value before
        ' the dialog opens.
        Me.CmCode39a.Value() = CInt(rwUB04CodeValues("CODE39A"))
        Me.CmCode39b.Value() = CInt(rwUB04CodeValues("CODE39B"))
        Me.CmCode39c.Value() = CInt(rwUB04CodeValues("CODE39C"))
        Me.CmCode39d.Value() = CInt(rwUB04CodeValues("CODE39D"))
        Me.TxAmountCode39a.Value = CDec(rwUB04CodeValues("CODE39AAMT"))
        Me.TxAmountCode39b.Value = CDec(rwUB04CodeValues("CODE39BAMT"))
        Me.TxAmountCode39c.Value = CDec(rwUB04CodeValues("CODE39CAMT"))
        Me.TxAmountCode39d.Value = CDec(rwUB04CodeValues("CODE39DAMT"))

        Me.CmCode40a.Value() = CInt(rwUB04CodeValues("CODE40A"))
        Me.CmCode40b.Value() = CInt(rwUB04CodeValues("CODE40B"))
        Me.CmCode40c.Value() = CInt(rwUB04CodeValues("CODE40C"))
        Me.CmCode40d.Value() = CInt(rwUB04CodeValues("CODE40D"))
        Me.TxAmountCode40a.Value = CDec(rwUB04CodeValues("CODE40AAMT"))
        Me.TxAmountCode40b.Value = CDec(rwUB04CodeValues("CODE40BAMT"))
        Me.TxAmountCode40c.Value = CDec(rwUB04CodeValues("CODE40CAMT"))
        Me.TxAmountCode40d.Value = CDec(rwUB04CodeValues("CODE40DAMT"))

        Me.CmCode41a.Value() = CInt(rwUB04CodeValues("CODE41A"))
        Me.CmCode41b.Value() = CInt(rwUB04CodeValues("CODE41B"))
        Me.CmCode41c.Value() = CInt(rwUB04CodeValues("CODE41C"))
        Me.CmCode41d.Value() = CInt(rwUB04CodeValues("CODE41D"))
        Me.TxAmountCode41a.Value = CDec(rwUB04CodeValues("CODE41AAMT"))
        Me.TxAmountCode41b.Value = CDec(rwUB04CodeValues("CODE41BAMT"))
        Me.TxAmountCode41c.Value = CDec(rwUB04CodeValues("CODE41CAMT"))
        Me.TxAmountCode41d.Value = CDec(rwUB04CodeValues("CODE41DAMT"))
        Return (True)
    End Function
    Private Function SaveData() As Boolean
        ' Nothing is written unless every slot passes, so a failed check leaves the row exactly as
        ' it was.
        If IsValid() Then
            If rwUB04CodeValues Is Nothing Then
                ' The new row is kept in the field, so a second save after this reuses it instead
                ' of creating another.
                rwUB04CodeValues = Main.DM.UB04ClaimValueCodes.GetNewRow
            End If
            rwUB04CodeValues("CODE39A") = Me.CmCode39a.Value
            rwUB04CodeValues("CODE39B") = Me.CmCode39b.Value
            rwUB04CodeValues("CODE39C") = Me.CmCode39c.Value
            rwUB04CodeValues("CODE39D") = Me.CmCode39d.Value

            rwUB04CodeValues("CODE40A") = Me.CmCode40a.Value
            rwUB04CodeValues("CODE40B") = Me.CmCode40b.Value
            rwUB04CodeValues("CODE40C") = Me.CmCode40c.Value
            rwUB04CodeValues("CODE40D") = Me.CmCode40d.Value

            rwUB04CodeValues("CODE41A") = Me.CmCode41a.Value
            rwUB04CodeValues("CODE41B") = Me.CmCode41b.Value
            rwUB04CodeValues("CODE41C") = Me.CmCode41c.Value
            rwUB04CodeValues("CODE41D") = Me.CmCode41d.Value


            rwUB04CodeValues("CODE39AAMT") = Me.TxAmountCode39a.Value
            rwUB04CodeValues("CODE39BAMT") = Me.TxAmountCode39b.Value
            rwUB04CodeValues("CODE39CAMT") = Me.TxAmountCode39c.Value
            rwUB04CodeValues("CODE39DAMT") = Me.TxAmountCode39d.Value

            rwUB04CodeValues("CODE40AAMT") = Me.TxAmountCode40a.Value
            rwUB04CodeValues("CODE40BAMT") = Me.TxAmountCode40b.Value
            rwUB04CodeValues("CODE40CAMT") = Me.TxAmountCode40c.Value
            rwUB04CodeValues("CODE40DAMT") = Me.TxAmountCode40d.Value

            rwUB04CodeValues("CODE41AAMT") = Me.TxAmountCode41a.Value
            rwUB04CodeValues("CODE41BAMT") = Me.TxAmountCode41b.Value
            rwUB04CodeValues("CODE41CAMT") = Me.TxAmountCode41c.Value
            rwUB04CodeValues("CODE41DAMT") = Me.TxAmountCode41d.Value


        Else
            ' The False result is discarded by the click handler.
            Return (False)
        End If
        Return (True)
    End Function
    ''' <summary>
    ''' Checks the slots in order, 39a through 41d, and stops at the first slot whose code is above
    ''' zero but whose amount is zero, moving focus to that amount box. For example, if 39a has code
    ''' 0 and amount 0 it passes, because a code of zero or less is treated as empty. If 40b then
    ''' has code 5 and amount 0, the check fails with focus on TxAmountCode40b, and 40c onward are
    ''' not checked.
    ''' </summary>
    Protected Overrides Function IsValid() As Boolean
        If Me.CmCode39a.Value() > 0 And Me.TxAmountCode39a.Value() = 0 Then
            TxAmountCode39a.Focus()
            Return (False)
        ElseIf Me.CmCode39b.Value() > 0 And Me.TxAmountCode39b.Value() = 0 Then
            TxAmountCode39b.Focus()
            Return (False)
        ElseIf Me.CmCode39c.Value() > 0 And Me.TxAmountCode39c.Value() = 0 Then
            TxAmountCode39c.Focus()
            Return (False)
        ElseIf Me.CmCode39d.Value() > 0 And Me.TxAmountCode39d.Value() = 0 Then
            TxAmountCode39d.Focus()
            Return (False)
        ElseIf Me.CmCode40a.Value() > 0 And Me.TxAmountCode40a.Value() = 0 Then
            TxAmountCode40a.Focus()
            Return (False)

        ElseIf Me.CmCode40b.Value() > 0 And Me.TxAmountCode40b.Value() = 0 Then
            TxAmountCode40b.Focus()
            Return (False)

        ElseIf Me.CmCode40c.Value() > 0 And Me.TxAmountCode40c.Value() = 0 Then
            TxAmountCode40c.Focus()
            Return (False)

        ElseIf Me.CmCode40d.Value() > 0 And Me.TxAmountCode40d.Value() = 0 Then
            TxAmountCode40d.Focus()
            Return (False)

        ElseIf Me.CmCode41a.Value() > 0 And Me.TxAmountCode41a.Value() = 0 Then
            TxAmountCode41a.Focus()
            Return (False)

        ElseIf Me.CmCode41b.Value() > 0 And Me.TxAmountCode41b.Value() = 0 Then
            TxAmountCode41b.Focus()
            Return (False)

        ElseIf Me.CmCode41c.Value() > 0 And Me.TxAmountCode41c.Value() = 0 Then
            TxAmountCode41c.Focus()
            Return (False)

        ElseIf Me.CmCode41d.Value() > 0 And Me.TxAmountCode41d.Value() = 0 Then
            TxAmountCode41d.Focus()
            Return (False)

        End If

        Return (True)
    End Function

    ''' <summary>
    ''' Wired to BtOK.Click. The Boolean returned by SaveData is not used here.
    ''' </summary>
    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtOK.Click
        SaveData()
    End Sub

End Class
