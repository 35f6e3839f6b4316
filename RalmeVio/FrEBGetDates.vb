''' <summary>
''' Dialog that asks for a date range and a secondary flag through its public fields. The
''' constructor runs FormNew before the caller can set DateFrom, DateTo and bSecondary, so
''' Form_Shown copies those fields into the controls again; this lets values set between New and
''' ShowDialog appear. Pressing OK copies the controls back into the fields and returns
''' DialogResult.OK, while Cancel returns Cancel and leaves the fields as they were.
''' </summary>
Public Class FrEBGetDates
    Public DateFrom As Date
    Public DateTo As Date
    Public bSecondary As Boolean
    Public Sub New()
        Me.InitializeComponent()

        Call FormNew()
    End Sub
    '***********************************************************************************************************
    'Procedure: FormNew()
    'Purpose: Initialize form.
    ' 
    'Parameters: None
    'Returns:    None
    '***********************************************************************************************************
    Private Sub FormNew()
        ' The wait cursor set here stays until Form_Shown restores the default.
        Cursor = Cursors.WaitCursor

        ' At this point the fields still hold their declared defaults, because the caller has had
        ' no chance to set them yet.
        TxDateFrom.Value = DateFrom
        TxDateTo.Value = DateTo
        ChSecondary.Checked = bSecondary
        WaitDelete()
    End Sub
    '***********************************************************************************************************
    'Procedure: Form_Shown()
    'Purpose: On show of form
    'Parameters: Sender, EventArguments
    'Returns: None
    '***********************************************************************************************************
    Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        TxDateFrom.Value = DateFrom
        TxDateTo.Value = DateTo
        ChSecondary.Checked = bSecondary
        Cursor = Cursors.Default
        TxDateFrom.Focus()
    End Sub
    '***********************************************************************************************************
    'Procedure: BtCancel_Click()
    'Purpose: On Cancel button click
    'Parameters: Sender, EventArguments
    'Returns: None
    '***********************************************************************************************************
    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
    '***********************************************************************************************************
    'Procedure: BtOk_Click()
    'Purpose: On OK button click
    'Parameters: Sender, EventArguments
    'Returns: None
    '***********************************************************************************************************
    Private Sub BtOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOk.Click
        ' The caller should read these fields only after an OK result, because Cancel skips this
        ' copy.
        DateFrom = TxDateFrom.Value
        DateTo = TxDateTo.Value
        bSecondary = ChSecondary.Checked
        
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub
    Public Overrides Sub RePos()
    End Sub
End Class
