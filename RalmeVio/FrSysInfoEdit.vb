''' <summary>
''' Edits the single record held in the SYSINFO table, using only its first row. The constructor
''' stores the forced-mode flag and calls FormNew, which fills the controls from that row or clears
''' them when there is none. Save runs ValidateData, writes the controls into a new or existing row,
''' reloads, may start SubmitData on a background thread, and closes the form. FormClosing and
''' BtCancel_Click read IsForceFillingData and IsValid, so in forced mode the form can be left only
''' by a valid save or by ending the application.
''' </summary>
Public Class FrSysInfoEdit

    ''' <summary>
    ''' ID of the loaded row, or 0 when no row exists. Save uses it to choose between adding and
    ''' updating, then replaces it with the ID returned by SaveRowById.
    ''' </summary>
    Private nID As Integer
    Private IsForceFillingData As Boolean = False

    ''' <summary>
    ''' Set to True only by a successful ValidateData and never reset, so the Me.Close in Save is
    ''' not blocked by FormClosing.
    ''' </summary>
    Private IsValid As Boolean = False

    Public Sub New(ByVal IsForceFillingData As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.IsForceFillingData = IsForceFillingData
        ' Runs after the flag is stored and the controls exist, because FormNew fills those
        ' controls.
        FormNew()
    End Sub
    Private Sub FormNew()
        Me.Cursor = Cursors.WaitCursor
        ' The state list is reloaded before CmState.Value is assigned from IDSTATE further down.
        CmState.ReloadData()
        Dim dv As DataView = DM.GetData("select * from SYSINFO")
        ' A null result and an empty table both clear the fields and leave nID at 0, so the next
        ' Save adds a new row instead of updating one.
        If dv Is Nothing Then
            TxAddress1.Text = ""
            TxAddress2.Text = ""
            TxCity.Text = ""
            TxZip.Text = ""
            TxZip.TextExt = ""
            CmState.Value = 0
            TxName.Text = ""
            TxContact.Text = ""
            TxPhone.Value = ""
            nID = 0
            Me.Cursor = Cursors.Default
            Main.WaitDelete()
            Return
        End If
        If dv.Table.Rows.Count = 0 Then
            nID = 0
            TxAddress1.Text = ""
            TxAddress2.Text = ""
            TxCity.Text = ""
            TxZip.Text = ""
            CmState.Value = 0
            TxName.Text = ""
            TxContact.Text = ""
            TxPhone.Value = ""
            Me.Cursor = Cursors.Default
            Main.WaitDelete()
            Return
        End If
        ' Only the first row is read; any further rows are ignored here and are never updated by
        ' Save.
        With dv.Table.Rows(0)
            nID = .Item("ID")
            Main.FillTxText(TxAddress1, .Item("ADDRESS1"))
            Main.FillTxText(TxAddress2, .Item("ADDRESS2"))
            Main.FillTxText(TxCity, .Item("CITY"))
            TxZip.Text = .Item("ZIP")
            TxZip.TextExt = .Item("ZIPEXT")
            CmState.Value = .Item("IDSTATE")
            Main.FillTxText(TxName, .Item("NAME"))
            Main.FillTxText(TxContact, .Item("CONTACT"))
            TxPhone.Value = .Item("PHONE")
            TxFax.Value = .Item("FAX")
            Main.FillTxText(TxEmail, .Item("EMAIL"))
        End With
        ' On this path the wait cursor stays until Form_Shown sets it back.
        Main.WaitDelete()
    End Sub

    Private Sub FrSysInfoEdit_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If IsValid Then
            e.Cancel = False
        Else
            ' When not forced, an invalid form still closes. When forced, Yes ends the whole
            ' application with End and No cancels the close.
            If IsForceFillingData Then
                If MsgBox("You must fill out the form completely to continue using your FREE 30 day trial.  Are you sure you want to Cancel?",
                          MsgBoxStyle.YesNo) = vbYes Then
                    End
                Else
                    e.Cancel = True
                End If
            End If
        End If
    End Sub
    Private Sub Form_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        TxName.Focus()
    End Sub

    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        ' In forced mode this button does nothing.
        If Not IsForceFillingData Then Me.Close()
    End Sub

    Private Sub BtSave_Click(sender As Object, e As EventArgs) Handles BtSave.Click
        Save()
    End Sub

    Private Sub TxZip_ValueChanged(ByRef data As bsLookUpControl.bsLookUpResultData) Handles TxZip.ValueChanged
        ' When the chosen ZIP code matches a row, its city and state are copied over the user's
        ' entries. With no match, both fields are left unchanged.
        Dim r As DataRow = DM.ZipCodes.GetRowById2(data.Value)
        If Not r Is Nothing Then
            TxCity.Text = CStr(r("CITY")).Trim
            CmState.Text = CStr(r("STATE")).Trim
        End If
    End Sub
    Private Sub BtAddMedicare_Click(sender As Object, e As EventArgs)
        Main.WaitShow()
        Dim f As New FrMedicare
        RF.Run(f)
    End Sub
    ''' <summary>
    ''' Collects every empty required field into one warning. For example, an empty name and email
    ''' give "Company Name, E-Mail". Address lines and fax are not checked. A phone counts as empty
    ''' only when it equals the blank mask text, so a partly filled number passes.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim sMessage As String = ""
        Dim sAdd As String

        If TxName.Text.Trim.Length = 0 Then
            sAdd = "Company Name"
            AddErrorField(sMessage, sAdd)
        End If

        If TxContact.Text.Trim.Length = 0 Then
            sAdd = "Contact Name"
            AddErrorField(sMessage, sAdd)
        End If

        If TxEmail.Text.Trim.Length = 0 Then
            sAdd = "E-Mail"
            AddErrorField(sMessage, sAdd)
        End If

        If TxPhone.Value.Trim = "(   )    -     ext" Then
            sAdd = "Phone Number"
            AddErrorField(sMessage, sAdd)
        End If

        If TxZip.Text.Trim.Length = 0 Then
            sAdd = "Zip Code"
            AddErrorField(sMessage, sAdd)
        End If

        If TxCity.Text.Trim.Length = 0 Then
            sAdd = "City"
            AddErrorField(sMessage, sAdd)
        End If

        If CmState.Value = 0 Then
            sAdd = "State"
            AddErrorField(sMessage, sAdd)
        End If

        If sMessage.Length > 0 Then
            MessageBox.Show("You left following fields empty: " & sMessage & "." & vbCr & " " &
                            "Please fill them in before saving.", C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ValidateData = False
        Else
            IsValid = True
            ValidateData = True
        End If
    End Function
    Private Sub AddErrorField(ByRef sMessage As String, ByRef sAdd As String)
        If sMessage.Length = 0 Then
            sMessage = sAdd
        Else
            ' The first field is stored as passed, and each later one is trimmed and appended
            ' after ", ".
            sMessage = sMessage & ", " & sAdd.Trim
        End If
    End Sub
    Private Sub Save()
        Dim r As DataRow = Nothing
        If ValidateData() Then
            ' For a new record, the row comes from GetRowAddById(0). If no row is returned,
            ' nothing is saved and the form stays open, even though IsValid is already True.
            If nID <= 0 Then
                r = DM.SysInfo.GetRowAddById(0)
            ElseIf nID > 0 Then
                r = DM.SysInfo.GetRowById2(nID)
            End If
            If Not r Is Nothing Then
                r("NAME") = TxName.Text
                r("ADDRESS1") = TxAddress1.Text
                r("ADDRESS2") = TxAddress2.Text
                r("CITY") = TxCity.Text
                r("ZIP") = TxZip.Text
                r("ZIPEXT") = TxZip.TextExt
                r("IDSTATE") = CmState.Value
                r("CONTACT") = TxContact.Text
                r("PHONE") = TxPhone.Value
                r("FAX") = TxFax.Value
                r("EMAIL") = TxEmail.Text.Trim

                nID = DM.SysInfo.SaveRowById(r, nID)

                SI.LoadData()
                If SamplePracticeGuard.CanTransmit Then
                    ' SubmitData runs on its own thread so that Me.Close below does not wait for
                    ' it.
                    Dim t As New Threading.Thread(AddressOf SubmitData)
                    t.Start()
                Else
                    tr("Sample Practice blocked client-info web service submission.")
                End If
                ' IsValid is True at this point, so FormClosing lets the form close even in forced
                ' mode.
                Me.Close()
            End If
        End If
    End Sub

End Class
