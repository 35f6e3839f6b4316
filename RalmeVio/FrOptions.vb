''' <summary>
''' Lets the user view and change the practice-wide settings held on Main.SI, including rates, claim
''' and PAN options, and EDI, HL7, EHR and prescribing credentials. It also keeps the next PAN
''' number in the PAN_KEY table and edits each insurer's non-payment alert days in INSUR. The
''' constructor runs FormNew, which lays out the group boxes, fills the controls through LoadData,
''' hides tabs through SetControls and then sets IsLoaded. FirstIsPan2 and FirstNextPAN hold the
''' values read at load. BtSave_Click uses them to detect a PAN mode change, and the PAN checkbox
''' uses them to restore the number.
''' </summary>
Public Class FrOptions
  Inherits bsFormEdit

  Private FirstIsPan2 As Boolean
  Private FirstNextPAN As Integer
  Private dvAlerts As DataView

  Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()

    'Add any initialization after the InitializeComponent() call
    FormNew()
  End Sub

#Region "Form Procedures"

  ''' <summary>
  ''' When the anesthesia-minutes flag is off, each group box takes the top of the box above it and
  ''' the insurance box is hidden. GbOther must read Gb1500Form.Top before Gb1500Form moves. The
  ''' wait cursor set here is cleared in Form_Shown.
  ''' </summary>
  Private Sub FormNew()

    Cursor = Cursors.WaitCursor
    If Main.LC_AnesthesiaMinutes = False Then
      GbOther.Top = Gb1500Form.Top
      Gb1500Form.Top = GbPatients.Top
      GbPatients.Top = GbInsurance.Top
      GbInsurance.Visible = False
    End If
    LoadData()
    SetControls()
    ' IsLoaded is set only after LoadData, so ChIsBackBays_CheckedChanged ignores the check
    ' changes that loading raises.
    IsLoaded = True
    Main.WaitDelete()
  End Sub

  Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    Cursor = Cursors.Default
  End Sub


  Private Sub GridInit()
    GridAlerts.AddColumnId("ID")
    GridAlerts.AddColumnText("CODE", "Code", 60)
    GridAlerts.AddColumnText("NAME", "Name")
    GridAlerts.AddColumnText("DAYS", "Alert Days", 60)
  End Sub
#End Region

  ''' <summary>
  ''' The checkbox handlers call this again after each change. The alerts tab page is taken out
  ''' every time it runs. The EMR tab stays only when one of the three Main flags is true. The HL7
  ''' tab also stays when DbServer, trimmed and upper-cased, matches one of two fixed host values.
  ''' </summary>
  Private Sub SetControls()

    If TbOptions.TabPages.Contains(TbAlerts) Then TbOptions.TabPages.Remove(TbAlerts)
    If ChIsBackBays.Checked Then
      TxBackDays.Enabled = True
    Else
      TxBackDays.Enabled = False
    End If
    If ChIsPAN2.Checked Then
      TxNextPAN.Enabled = False
    Else
      TxNextPAN.Enabled = True
    End If
    If (Main.IsDev = False And Main.IsEssj = False And Main.IsSupport = False) Then TbOptions.TabPages.Remove(TpEMR)
    If (Main.IsDev = False And Main.IsEssj = False And Main.IsSupport = False AndAlso
       Not (Main.DbServer.Trim.ToUpper = "LOCALHOST" Or Main.DbServer.ToUpper.Trim = "10.0.0.127")) Then TbOptions.TabPages.Remove(TabHL7)
  End Sub

#Region "Form Operations"

  Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click

    ' The confirmation appears only when the PAN mode differs from the value read at load. Any
    ' answer but Yes leaves before a setting is copied.
    If Not ChIsPAN2.Checked = FirstIsPan2 Then
      If MsgBox("Patients PAN will be replaced with new values!" & Chr(13) & _
       "Old PAN numbers will erased!" & Chr(13) & "Are you sure you want to save option changes?", _
       Main.CStl(36), Main.C_MED & " Warning!") <> MsgBoxResult.Yes Then Exit Sub
    End If
    ' The rates are copied before the back-days check, so exiting there leaves them changed on
    ' Main.SI but not saved.
    Main.SI.Rate1 = Me.TxRate1.Text
    Main.SI.Rate2 = Me.TxRate2.Text
    Main.SI.Rate3 = Me.TxRate3.Text
    Main.SI.Rate4 = Me.TxRate4.Text
    Main.SI.Rate5 = Me.TxRate5.Text
    ' When back days are on, at least 1 day is required.
    If ChIsBackBays.Checked AndAlso TxBackDays.Value < 1 Then
      MsgBox("Enter Back days!", MsgBoxStyle.Information, "Options")
      TxBackDays.Focus()
      Exit Sub
    End If
    Main.SI.IsFuture = ChIsFuture.Checked
    Main.SI.IsBackDays = ChIsBackBays.Checked
    Main.SI.Hide1500ClaimHeader = ChHide1500SecClaim.Checked
    Main.SI.IsPAN2 = Me.ChIsPAN2.Checked
    Main.SI.IsSites = Me.ChIsSites.Checked

    If Main.SI.IsBackDays Then
      Main.SI.BackDays = CInt(TxBackDays.Value)
    Else
      Main.SI.BackDays = 0
    End If
    Main.SI.AreaCode = Me.TxAreaCode.Value
    Main.SI.IsDiffClaims = ChIsDiffClaims.Checked
    Main.SI.IsDisCheckPatient = ChIsDisCheckPatient.Checked
    Main.SI.IsHLParentId = ChIsHLParentId.Checked
    Main.SI.EDIWebsite = TxWebSite.Text.Trim
    Main.SI.EDIAccountId = TxAccountId.Text.Trim
    Main.SI.EDIPassword = TxPassword.Text.Trim
    Main.SI.ClaimScrubbingPassword = TxClaimScrubbingPassword.Text.Trim
    Main.SI.ClaimScrubbingUserName = TxClaimScrubbingUserName.Text.Trim

    Main.SI.HL7_FTPServer = TxFTPServer.Text.Trim
    Main.SI.HL7_FTPUserName = TxFTPUserName.Text.Trim
    Main.SI.HL7_FTPPwd = TxFTPPwd.Text.Trim
    Main.SI.HL7_FTPFolder = TxFTPFolder.Text.Trim
    Main.SI.HL7_INCOMING = TxIncomingFolder.Text.Trim
    Main.SI.HL7_OUTGOING = TxOutgoingFolder.Text.Trim

    Main.SI.HL7_IsADT = ChADT.Checked
    Main.SI.HL7_IsDFT = ChDFT.Checked
    Main.SI.HL7_IsSIU = ChSIU.Checked

    Main.SI.SlyceClientKey = TxSlyceClientKey.Text
    Main.SI.IsUseSlycePay = ChIsUseSlyce.Checked

    Main.SI.MDTB_AccountId = TxPrescribeAccountId.Text.Trim
    Main.SI.MDTB_AuthKey = TxPrescribeAuthKey.Text.Trim
    Main.SI.MDTB_PracticeId = TxPrescribePracticeId.Text.Trim
    Main.SI.MDTB_PracticeName = TxPrescribePracticeName.Text.Trim
    Main.SI.IsAutoCopay = ChClaimAutoCoPay.Checked
    Main.SI.IsFileDateInBox33 = ChFileDateInBox31.Checked

    ' A blank EHR address is accepted. A non-blank one must pass IsValid_URL_Address. Exiting here
    ' comes after most Main.SI fields are assigned but before SaveData.
    If TxEHRWebsite.Text.Trim.Length > 0 AndAlso Main.IsValid_URL_Address(TxEHRWebsite.Text.Trim) = False Then
      MsgBox("Invalid Website Address for EHR, please make sure you fill in the valid address")
      TxEHRWebsite.Focus()
      Exit Sub
    Else
      Main.SI.EHRWebSite = TxEHRWebsite.Text.Trim
    End If

    Main.SI.NonPaymentPatientAlertDays = CInt(TxPatientAlertDays.Value)

    Main.SI.SaveData()
    Main.SI.saveHL7Data()

    ' PAN_KEY is used as a single row. An empty table gets a row with ID and GUID 1; otherwise the
    ' update has no WHERE and sets P_KEY on every row. The format writes a whole number with no
    ' separators, for example 1500 becomes "1500", and the trailing 0 makes zero print as "0".
    If Main.DM.GetData("select * from PAN_KEY").Table.Rows.Count = 0 Then
      Main.DM.Execute("insert into PAN_KEY (ID, GUID, P_KEY) values (1,1," & TxNextPAN.Value.ToString("#######0") & ")")
    Else
      Main.DM.Execute("update PAN_KEY set P_KEY=" & TxNextPAN.Value.ToString("#######0"))
    End If

    ' The form is closed first. A changed PAN mode then regenerates PANs starting from the next
    ' PAN. If Decimal.ToInt32 fails, for example on overflow, the start falls back to 1.
    Close()
    If Not ChIsPAN2.Checked = FirstIsPan2 Then
      Main.WaitShow("Creating new PANs")
      Dim PanId As Integer
      Try
        PanId = Decimal.ToInt32(TxNextPAN.Value)
      Catch ex As Exception
        PanId = 1
      End Try
      Main.DM.Patient.CalcNewPANS(PanId)
      Main.WaitDelete()
    End If
  End Sub

  ''' <summary>
  ''' Nothing from the controls is written back on cancel.
  ''' </summary>
  Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
    Main.SH.LoadData()
    Close()
  End Sub

#End Region

  'Add Mnemonic Keys
  Protected Overrides Function ProcessMnemonic(ByVal charCode As Char) As Boolean
    ' A tab whose text has an ampersand letter matching the key is selected, and True tells the
    ' caller the key was used.
    Dim tabPage As TabPage

    For Each tabPage In TbOptions.TabPages
      If IsMnemonic(charCode, tabPage.Text) Then
        TbOptions.SelectedTab = tabPage
        Return True
      End If
    Next

    Return MyBase.ProcessMnemonic(charCode)
  End Function
  'Add Mnemonic Keys
  Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    ' Alt+O, Alt+D and Alt+S pick tabs by position among the pages still present after SetControls
    ' removed some. Alt+S acts only when exactly three pages remain.
    If e.Alt And e.KeyCode = Keys.O Then
      TbOptions.SelectedTab = TbOptions.TabPages.Item(0)
      e.Handled = True
    End If
    If e.Alt And e.KeyCode = Keys.D Then
      TbOptions.SelectedTab = TbOptions.TabPages.Item(1)
      e.Handled = True
    End If
    If e.Alt And e.KeyCode = Keys.S Then
      If TbOptions.TabPages.Count = 3 Then
        TbOptions.SelectedTab = TbOptions.TabPages.Item(2)
        e.Handled = True
      End If
    End If
  End Sub

  Private Sub TabControl1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
  Handles TbOptions.SelectedIndexChanged
    Select Case TbOptions.SelectedIndex
      Case 0
        TxRate1.Focus()
      Case 1, 2
    End Select
  End Sub

  ''' <summary>
  ''' On check, a stored BackDays of 0 becomes 14 on Main.SI at once, before any save.
  ''' </summary>
  Private Sub ChIsBackBays_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsBackBays.CheckedChanged
    If IsLoaded = False Then Return
    If ChIsBackBays.Checked Then
      If Main.SI.BackDays = 0 Then Main.SI.BackDays = 14
      TxBackDays.Value = Main.SI.BackDays
    Else
      TxBackDays.Value = 0
    End If
    SetControls()
  End Sub

  ''' <summary>
  ''' This handler has no IsLoaded guard, so it also runs during LoadData. Unchecking restores the
  ''' number read at load and drops any typed edit.
  ''' </summary>
  Private Sub ChIsPan2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsPAN2.CheckedChanged
    If ChIsPAN2.Checked Then
      TxNextPAN.Text = ""
    Else
      TxNextPAN.Value = FirstNextPAN
    End If
    SetControls()
  End Sub

  Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click

    ' The dialog result is not checked; a non-empty FileName is what counts. The file is shown and
    ' then copied into the EMR folder under ExePath, and any failure is shown as a message.
    Dim FDialog As New OpenFileDialog
    FDialog.ShowDialog()
    If FDialog.FileName <> "" Then
      Try
        PictureBox1.Image = System.Drawing.Image.FromFile(FDialog.FileName)
        Main.FileCopy(FDialog.FileName, Main.ExePath & "\EMR")
      Catch ex As Exception
        MsgBox(ex.Message)
      End Try
    End If
  End Sub

  Private Sub TxFTPUserName_TextChanged(sender As Object, e As EventArgs) Handles TxFTPUserName.TextChanged
    ' The FTP folder is rebuilt from the user name, for example "clinic1" gives
    ' "/home/clinic1/incoming". A blank name leaves the folder unchanged.
    If TxFTPUserName.Text.Trim.Length > 0 Then
      TxFTPFolder.Text = "/home/" & TxFTPUserName.Text.Trim & "/incoming"
    End If
  End Sub

  Private Sub BtMarkUnsent_Click(sender As Object, e As EventArgs) Handles BtMarkUnsent.Click
    ' Every row in both tables gets ISHL7 = 1, with no confirmation.
    Main.DM.Execute("UPDATE PATIENT1 SET ISHL7 = 1")
    Main.DM.Execute("UPDATE SCHEDPAT SET ISHL7 = 1")
    MsgBox("All Records Marked as UNSENT")
  End Sub

  '************* Alert days for patients to pay  tab

  Private Sub BtEditAlerts_Click(sender As Object, e As EventArgs) Handles BtEditAlerts.Click
    If GridAlerts.IsSomeSelected Then
      EditItem()
    End If
  End Sub

  Private Sub LoadData()
    TxRate1.Text = Main.SI.Rate1
    TxRate2.Text = Main.SI.Rate2
    TxRate3.Text = Main.SI.Rate3
    TxRate4.Text = Main.SI.Rate4
    TxRate5.Text = Main.SI.Rate5

    ChIsFuture.Checked = Main.SI.IsFuture
    ChIsBackBays.Checked = Main.SI.IsBackDays
    ChHide1500SecClaim.Checked = Main.SI.Hide1500ClaimHeader
    If Main.SI.IsBackDays Then
      TxBackDays.Value = Main.SI.BackDays
    Else
      TxBackDays.Value = 0
    End If
    ChIsPAN2.Checked = Main.SI.IsPAN2
    ChIsSites.Checked = Main.SI.IsSites
    FirstIsPan2 = Main.SI.IsPAN2
    TxAreaCode.Value = Main.SI.AreaCode
    ChIsDiffClaims.Checked = Main.SI.IsDiffClaims
    ChIsDisCheckPatient.Checked = Main.SI.IsDisCheckPatient
    ChIsHLParentId.Checked = Main.SI.IsHLParentId
    TxWebSite.Text = Main.SI.EDIWebsite
    TxAccountId.Text = Main.SI.EDIAccountId
    TxPassword.Text = Main.SI.EDIPassword
    TxClaimScrubbingUserName.Text = Main.SI.ClaimScrubbingUserName
    TxClaimScrubbingPassword.Text = Main.SI.ClaimScrubbingPassword
    ' With no PAN_KEY row, the next PAN starts at 1. Otherwise P_KEY is read from the first row.
    Dim dv As DataView = Main.DM.GetData("select * from PAN_KEY")
    If dv.Table.Rows.Count = 0 Then
      TxNextPAN.Value = 1
      FirstNextPAN = 1
    Else
      TxNextPAN.Value = CInt(dv.Table.Rows(0)("P_KEY"))
      FirstNextPAN = CInt(dv.Table.Rows(0)("P_KEY"))
    End If
    If FirstIsPan2 Then TxNextPAN.Text = ""
    TxFTPServer.Text = Main.SI.HL7_FTPServer
    TxFTPUserName.Text = Main.SI.HL7_FTPUserName
    TxFTPPwd.Text = Main.SI.HL7_FTPPwd
    TxFTPFolder.Text = Main.SI.HL7_FTPFolder
    TxIncomingFolder.Text = Main.SI.HL7_INCOMING
    TxOutgoingFolder.Text = Main.SI.HL7_OUTGOING

    ChADT.Checked = Main.SI.HL7_IsADT
    ChDFT.Checked = Main.SI.HL7_IsDFT
    ChSIU.Checked = Main.SI.HL7_IsSIU

    TxEHRWebsite.Text = Main.SI.EHRWebSite.Trim
    TxPrescribeAccountId.Text = Main.SI.MDTB_AccountId
    TxPrescribeAuthKey.Text = Main.SI.MDTB_AuthKey
    TxPrescribePracticeId.Text = Main.SI.MDTB_PracticeId
    TxPrescribePracticeName.Text = Main.SI.MDTB_PracticeName
    ChClaimAutoCoPay.Checked = Main.SI.IsAutoCopay
    ChFileDateInBox31.Checked = Main.SI.IsFileDateInBox33
    TxPatientAlertDays.Value = Main.SI.NonPaymentPatientAlertDays
    ' A blank HL7 folder defaults to ExePath followed by "HL7\Incoming\" (or "HL7\Outgoing\"
    ' below). A non-blank one gets the stored value again.
    If TxIncomingFolder.Text.Trim.Length = 0 Then
      TxIncomingFolder.Text = Main.ExePath & "HL7\Incoming\"
    Else
      TxIncomingFolder.Text = Main.SI.HL7_INCOMING
    End If

    If TxOutgoingFolder.Text.Trim.Length = 0 Then
      TxOutgoingFolder.Text = Main.ExePath & "HL7\Outgoing\"
    Else
      TxOutgoingFolder.Text = Main.SI.HL7_OUTGOING
    End If

    TxSlyceClientKey.Text = Main.SI.SlyceClientKey
    ChIsUseSlyce.Checked = Main.SI.IsUseSlycePay

    ' The data must load first because GridInitAlerts binds dvAlerts.
    LoadDataAlerts()
    GridInitAlerts()

  End Sub

  Private Sub LoadDataAlerts()
    ' NONPAYMENTALERTDAYS is aliased DAYS and NAME is trimmed, to match the column keys used by
    ' the grid and EditItem.
    dvAlerts = Main.DM.GetData("SELECT ID,CODE,TRIM(NAME) as NAME, NONPAYMENTALERTDAYS AS DAYS FROM INSUR")
  End Sub

  Private Sub GridInitAlerts()
    GridAlerts.AddColumnId("ID")
    GridAlerts.AddColumnText("CODE", "Code", 70)
    GridAlerts.AddColumnText("NAME", "Name")
    GridAlerts.AddColumnText("DAYS", "Days", 70)
    GridAlerts.DataSource = dvAlerts
  End Sub

  ''' <summary>
  ''' The selection is restored by row index, not by ID. After the re-query, the same position is
  ''' selected and scrolled to.
  ''' </summary>
  Public Overrides Sub ReLoadData()
    Dim curRowIndex As Integer = 0
    TxPatientAlertDays.Value = Main.SI.NonPaymentPatientAlertDays
    curRowIndex = GridAlerts.CurrentRow.Index
    LoadDataAlerts()
    GridAlerts.DataSource = dvAlerts
    GridAlerts.Rows(curRowIndex).Selected = True
    GridAlerts.FirstDisplayedScrollingRowIndex = curRowIndex
  End Sub

  Private Sub EditItem()
    Dim Id As Integer = 0
    Id = GridAlerts.GetSelectedId()
    If Id > 0 Then
      ' The prompt is prefilled from dvAlerts at the grid's current row index. Cancel returns an
      ' empty string, which is ignored, as is non-numeric text.
      Dim Days As String = InputBox("Enter number of days for alerts : ", "Alert Days", dvAlerts(GridAlerts.CurrentRow.Index)("DAYS").ToString)
      If Days.Length > 0 AndAlso IsNumeric(Days) Then
        ' CInt rounds half to even, so "7.5" stores 8.
        Main.DM.Execute("UPDATE INSUR SET NONPAYMENTALERTDAYS = " & CInt(Days) & " WHERE ID = " & Id)
        ReLoadData()
      End If
    End If
  End Sub

  Private Sub GridAlerts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridAlerts.DoubleClick
    If GridAlerts.GetSelectedId() > 0 Then EditItem()
  End Sub

  Private Sub BtBrowse1_Click(sender As Object, e As EventArgs) Handles BtBrowse1.Click
    Dim FDialog As New FolderBrowserDialog
    If FDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
      ' The trailing backslash keeps the path in the same form as the default folders from
      ' LoadData.
      TxIncomingFolder.Text = FDialog.SelectedPath & "\"
    End If
  End Sub

  Private Sub BtBrowse2_Click(sender As Object, e As EventArgs) Handles BtBrowse2.Click
    Dim FDialog As New FolderBrowserDialog
    If FDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
      TxOutgoingFolder.Text = FDialog.SelectedPath & "\"
    End If
  End Sub
End Class
