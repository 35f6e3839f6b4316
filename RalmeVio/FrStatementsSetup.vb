' Edits the settings for printing statements. LoadData reads the first row of DM.SysInfo and a set
' of US and SI properties into the controls. SetControls keeps the enabled and tab-stop state of
' the controls in step with what is checked. BtSave_Click writes everything back, saves the row by
' its ID and closes with DialogResult OK. The row kept in rwSI is shared between loading and
' saving. Each option group is kept exclusive by Click handlers that clear the other buttons by
' hand. Handlers that test IsLoaded do nothing while the constructor is still filling the form.
Imports System.IO

Public Class FrStatementsSetup

    ''' <summary>
    ''' Row 0 of the SysInfo view, fetched by LoadData during construction. BtSave_Click edits this
    ''' same row in place before passing it to SaveRowById, so it must be set before Save can run.
    ''' </summary>
    Private rwSI As DataRow

    Public Sub New()
        InitializeComponent()
        FormNew()
    End Sub

    ''' <summary>
    ''' LoadData must fill the controls before SetControls derives enabled and tab-stop state from
    ''' them. IsLoaded is set last, so the guarded handlers ignore the check changes made while
    ''' loading. The wait cursor set here stays on until FormShown restores it.
    ''' </summary>
    Private Sub FormNew()
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        LoadData()
        SetControls()
        WaitDelete()
        IsLoaded = True
    End Sub

    ''' <summary>
    ''' Restores the cursor that FormNew switched to WaitCursor, then puts focus on the first aging
    ''' checkbox.
    ''' </summary>
    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        Ch30days.Focus()
    End Sub

    ''' <summary>
    ''' Derives enabled state and tab stops from the current check states. It changes checks only in
    ''' one case: logo-only is selected with no logo path. It is called after every selection
    ''' change, so it must keep giving the same result when run again.
    ''' </summary>
    Sub SetControls()

        Tx30days.Enabled = Ch30days.Checked
        Tx60days.Enabled = Ch60days.Checked
        Tx90days.Enabled = Ch90days.Checked
        ChLogoLeft.Enabled = RbLogoOnly.Checked
        ' Logo-only needs a path. For example, if TxPath is empty while logo-only is checked,
        ' rendering provider becomes selected, logo-only and logo-left are cleared, and the
        ' recursive call runs again. On that second pass RbLogoOnly is unchecked, so the recursion
        ' stops after one level.
        If TxPath.TextLength > 0 Then
            RbLogoOnly.Enabled = True
        Else
            If RbLogoOnly.Checked Then
                RbRenderingProviderInfo.Checked = True
                RbFacility.Checked = False
                RbCompanyInfo.Checked = False
                RbLogoOnly.Checked = False
                RbBlankHeader.Checked = False
                ChLogoLeft.Checked = False
                SetControls()
            End If
            RbLogoOnly.Enabled = False
            ChLogoLeft.Enabled = False
        End If
        ' In each group only the checked button keeps TabStop, so Tab enters the group at the
        ' selected option. If no button in a group is checked, its tab stops stay as they were.
        If RbDetail.Checked Then
            RbDetail.TabStop = True
            RbBlank.TabStop = False
            RbDoSOnly.TabStop = False
            RbSummary.TabStop = False
        End If
        If RbBlank.Checked Then
            RbDetail.TabStop = False
            RbBlank.TabStop = True
            RbDoSOnly.TabStop = False
            RbSummary.TabStop = False
        End If
        If RbDoSOnly.Checked Then
            RbDetail.TabStop = False
            RbBlank.TabStop = False
            RbDoSOnly.TabStop = True
            RbSummary.TabStop = False
        End If
        If RbSummary.Checked Then
            RbDetail.TabStop = False
            RbBlank.TabStop = False
            RbDoSOnly.TabStop = False
            RbSummary.TabStop = True
        End If
        If RbRenderingProviderInfo.Checked Then
            RbRenderingProviderInfo.TabStop = True
            RbFacility.TabStop = False
            RbCompanyInfo.TabStop = False
            RbLogoOnly.TabStop = False
            RbBlankHeader.TabStop = False
            ChLogoLeft.TabStop = False
        End If
        If RbFacility.Checked Then
            RbRenderingProviderInfo.TabStop = False
            RbFacility.TabStop = True
            RbCompanyInfo.TabStop = False
            RbLogoOnly.TabStop = False
            RbBlankHeader.TabStop = False
            ChLogoLeft.TabStop = False
        End If
        If RbCompanyInfo.Checked Then
            RbRenderingProviderInfo.TabStop = False
            RbFacility.TabStop = False
            RbCompanyInfo.TabStop = True
            RbLogoOnly.TabStop = False
            RbBlankHeader.TabStop = False
            ChLogoLeft.TabStop = False
        End If
        If RbLogoOnly.Checked Then
            RbRenderingProviderInfo.TabStop = False
            RbFacility.TabStop = False
            RbCompanyInfo.TabStop = False
            RbLogoOnly.TabStop = True
            RbBlankHeader.TabStop = False
            ' Logo-left is reachable by Tab only while logo-only is the chosen header.
            ChLogoLeft.TabStop = True
        End If
        If RbBlankHeader.Checked Then
            RbRenderingProviderInfo.TabStop = False
            RbFacility.TabStop = False
            RbCompanyInfo.TabStop = False
            RbLogoOnly.TabStop = False
            RbBlankHeader.TabStop = True
            ChLogoLeft.TabStop = False
        End If
        If ChIsCertifications.Checked Then
            RbProviderLic.Enabled = True
            RbTaxID.Enabled = True
        Else
            RbProviderLic.Enabled = False
            RbTaxID.Enabled = False
        End If
        ' A due date counted in days has no meaning when payment is due upon receipt, so the days
        ' box is disabled then.
        NumDueDateDays.Enabled = Not ChUponReceipt.Checked
    End Sub

    ''' <summary>
    ''' Editing or clearing the path re-checks whether logo-only may stay selected.
    ''' </summary>
    Private Sub TxPath_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxPath.TextChanged
        SetControls()
    End Sub

    ''' <summary>
    ''' Order: copy the flags into US, copy the logo and compute its path, write the SI flags and
    ''' the row columns, save the row by its ID, call SI.LoadData, then close with OK.
    ''' </summary>
    Private Sub BtSave_Click(sender As System.Object, e As System.EventArgs) Handles BtSave.Click

        US.LsIsInvoice = ChInvoice.Checked
        US.LsStatIsAdjustments = ChAdjustments.Checked
        US.LsStatIsBilled = ChBilled.Checked
        US.LsStatIsPayment = ChPayment.Checked
        US.LsStatIsDiagnosis = ChIsDiagnosis.Checked
        US.LsStatIsRenderingProviderInfo = RbRenderingProviderInfo.Checked
        US.LsStatIsBillingProviderInfo = RbBillingProviderInfo.Checked
        US.LsStatIsCompanyInfo = RbCompanyInfo.Checked

        US.LsStatIsFacilityInfo = RbFacility.Checked
        US.LsStatIsBlankHeader = RbBlankHeader.Checked
        US.LsStatIsLogoOnly = RbLogoOnly.Checked
        US.LsStatIsLogoLeft = ChLogoLeft.Checked

        US.LsStatIsBlank = RbBlank.Checked
        US.LsStatIsDoSOnly = RbDoSOnly.Checked
        US.LsStatIsSummary = RbSummary.Checked

        US.LsStatIsDetail = RbDetail.Checked

        US.LsStatIsCertications = ChIsCertifications.Checked
        US.LsStatIsProviderLic = RbProviderLic.Checked
        US.LsStatIsTaxID = RbTaxID.Checked

        ' str stays empty when the chosen file does not exist, so both US.Logo and LOGOPATH are
        ' cleared in that case.
        Dim str = ""
        If IsFileExist(TxPath.Text) Then
            Try
                Dim i As Integer
                ' The file name starts after the last backslash. For example, "C:\Pics\logo.jpg"
                ' gives i = 7 + 1 = 8 and a length of 16 - 8 = 8, which yields "logo.jpg" appended
                ' to ExePath. With no backslash, i becomes 0 and the whole text is used.
                i = TxPath.Text.LastIndexOf("\"c)
                i = i + 1
                str = ExePath + TxPath.Text.Substring(i, Len(TxPath.Text) - i)
                ' The copy runs only when no file of that name is already at the target, so an
                ' existing file in ExePath is left as it is.
                If Not IsFileExist(str) Then File.Copy(TxPath.Text, str, True)
            Catch ex As Exception
                MsgBox(ex.Message.ToString)
            End Try
        End If
        US.Logo = str
        US.LsStatIsMonthlyInterest = ChMonthlyInterest.Checked
        US.LsStatIsFilingFee = ChFilingFee.Checked
        US.LsStatInterestRateValue = TxMonthlyInterest.Value
        US.LsStatFillingFeeValue = TxFilingFee.Value
        US.LsStatDueDateDays = CInt(NumDueDateDays.Value)
        US.LsStatPrintFacility = ChEPrintFacility.Checked
        US.LsStatPrintNote = ChEPrintNotes.Checked
        US.LsDontPrintSSN = ChIsDontPrintSSN.Checked

        ' Upon-receipt is written both to SI and to the ISUPONRCPT column of the row.
        SI.IsUponReceipt = ChUponReceipt.Checked

        rwSI.Item("STMNTFTR") = TxFooter.Text
        rwSI.Item("STMNTFTR30") = Tx30days.Text
        rwSI.Item("STMNTFTR60") = Tx60days.Text
        rwSI.Item("STMNTFTR90") = Tx90days.Text
        rwSI.Item("STMRETADDR") = TxReturnAddress.Text.Trim
        rwSI.Item("IS30DAYS") = Ch30days.Checked
        rwSI.Item("IS60DAYS") = Ch60days.Checked
        rwSI.Item("IS90DAYS") = Ch90days.Checked
        rwSI.Item("ISCREDIT") = ChCreditCard.Checked
        rwSI.Item("COMPHEAD") = RbCompanyInfo.Checked
        rwSI.Item("DETMESS") = ChDetMess.Checked
        rwSI.Item("ISPRINTOLDTONEW") = ChPrintFromOldToNew.Checked

        ' LOGOPATH gets the copied location under ExePath, not the path the user picked.
        rwSI.Item("LOGOPATH") = str
        rwSI.Item("BILLCYCLES") = NumBillingCycles.Value

        rwSI.Item("ISUPONRCPT") = ChUponReceipt.Checked

        rwSI.Item("ISBALANCEONLY") = ChIsBalanceOnly.Checked

        SI.CompHead = RbCompanyInfo.Checked

        SI.DetMess = ChDetMess.Checked
        SI.IsPrintOldToNew = ChPrintFromOldToNew.Checked

        ' The row's own ID picks the record to save. SI.LoadData is called only after the save.
        DM.SysInfo.SaveRowById(rwSI, CInt(rwSI.Item("ID")))
        SI.LoadData()
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    ''' <summary>
    ''' Closes without writing anything. Changes exist only in the controls until Save, so they are
    ''' discarded.
    ''' </summary>
    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Each aging checkbox enables or disables its own footer text box through SetControls.
    ''' </summary>
    Private Sub Ch30days_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Ch30days.CheckedChanged
        SetControls()
    End Sub

    Private Sub Ch60days_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Ch60days.CheckedChanged
        SetControls()
    End Sub

    ''' <summary>
    ''' Guarded by IsLoaded so the check made by LoadData does not run SetControls before
    ''' construction finishes.
    ''' </summary>
    Private Sub ChIsCertifications_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChIsCertifications.CheckedChanged
        If IsLoaded = True Then
            SetControls()
        End If
    End Sub

    Private Sub Ch90days_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles Ch90days.CheckedChanged
        SetControls()
    End Sub

    ''' <summary>
    ''' Checks this layout option and clears the other three by hand, then SetControls moves the tab
    ''' stop to it.
    ''' </summary>
    Private Sub RbBlank_Click(sender As System.Object, e As System.EventArgs) Handles RbBlank.Click
        RbBlank.Checked = True
        RbDoSOnly.Checked = False
        RbSummary.Checked = False
        RbDetail.Checked = False
        SetControls()
    End Sub

    Private Sub RbDoSOnly_Click(sender As System.Object, e As System.EventArgs) Handles RbDoSOnly.Click
        RbDoSOnly.Checked = True
        RbBlank.Checked = False
        RbSummary.Checked = False
        RbDetail.Checked = False
        SetControls()
    End Sub

    Private Sub RbSummary_Click(sender As System.Object, e As System.EventArgs) Handles RbSummary.Click
        RbSummary.Checked = True
        RbBlank.Checked = False
        RbDoSOnly.Checked = False
        RbDetail.Checked = False
        SetControls()
    End Sub

    Private Sub RbDetail_Click(sender As System.Object, e As System.EventArgs) Handles RbDetail.Click
        RbDetail.Checked = True
        RbBlank.Checked = False
        RbDoSOnly.Checked = False
        RbSummary.Checked = False
        SetControls()
    End Sub

    ''' <summary>
    ''' Selecting any header other than logo-only also clears logo-left, since logo-left applies
    ''' only to logo-only.
    ''' </summary>
    Private Sub RbCompanyInfo_Click(sender As System.Object, e As System.EventArgs) Handles RbCompanyInfo.Click
        RbCompanyInfo.Checked = True
        RbFacility.Checked = False
        RbRenderingProviderInfo.Checked = False
        RbBillingProviderInfo.Checked = False
        RbLogoOnly.Checked = False
        RbBlankHeader.Checked = False
        ChLogoLeft.Checked = False
        SetControls()
    End Sub

    Private Sub RbFacility_Click(sender As System.Object, e As System.EventArgs) Handles RbFacility.Click
        RbCompanyInfo.Checked = False
        RbFacility.Checked = True
        RbRenderingProviderInfo.Checked = False
        RbBillingProviderInfo.Checked = False
        RbLogoOnly.Checked = False
        RbBlankHeader.Checked = False
        ChLogoLeft.Checked = False
        SetControls()
    End Sub

    Private Sub RbRenderingProviderInfo_Click(sender As System.Object, e As System.EventArgs) Handles RbRenderingProviderInfo.Click
        RbCompanyInfo.Checked = False
        RbFacility.Checked = False
        RbRenderingProviderInfo.Checked = True
        RbBillingProviderInfo.Checked = False
        RbLogoOnly.Checked = False
        RbBlankHeader.Checked = False
        ChLogoLeft.Checked = False
        SetControls()
    End Sub

    Private Sub RbBillingProviderInfo_Click(sender As System.Object, e As System.EventArgs) Handles RbBillingProviderInfo.Click
        RbCompanyInfo.Checked = False
        RbFacility.Checked = False
        RbRenderingProviderInfo.Checked = False
        RbBillingProviderInfo.Checked = True
        RbLogoOnly.Checked = False
        RbBlankHeader.Checked = False
        ChLogoLeft.Checked = False
        SetControls()
    End Sub

    ''' <summary>
    ''' Logo-left is left as it was here. SetControls enables it because logo-only is now checked.
    ''' </summary>
    Private Sub RbLogoOnly_Click(sender As System.Object, e As System.EventArgs) Handles RbLogoOnly.Click
        RbCompanyInfo.Checked = False
        RbFacility.Checked = False
        RbRenderingProviderInfo.Checked = False
        RbBillingProviderInfo.Checked = False
        RbLogoOnly.Checked = True
        RbBlankHeader.Checked = False

        SetControls()
    End Sub

    ''' <summary>
    ''' Logo-left is not cleared here, but SetControls disables it because logo-only is no longer
    ''' checked.
    ''' </summary>
    Private Sub RbBlankHeader_Click(sender As System.Object, e As System.EventArgs) Handles RbBlankHeader.Click
        RbCompanyInfo.Checked = False
        RbFacility.Checked = False
        RbRenderingProviderInfo.Checked = False
        RbBillingProviderInfo.Checked = False
        RbLogoOnly.Checked = False
        RbBlankHeader.Checked = True

        SetControls()
    End Sub

    ''' <summary>
    ''' Ignored until IsLoaded is true. Otherwise it checks the license option and clears tax ID.
    ''' </summary>
    Private Sub RbProviderLic_Click(sender As System.Object, e As System.EventArgs) Handles RbProviderLic.Click
        If IsLoaded = True Then
            RbProviderLic.Checked = True
            RbTaxID.Checked = False
            SetControls()
        End If
    End Sub

    Private Sub RbTaxID_Click(sender As System.Object, e As System.EventArgs) Handles RbTaxID.Click
        If IsLoaded = True Then
            RbTaxID.Checked = True
            RbProviderLic.Checked = False
            SetControls()
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a JPG logo. The dialog starts at the file name and folder taken from the
    ''' current path text, and falls back to empty values if either Path call throws.
    ''' </summary>
    Private Sub BtSelectFolder_Click(sender As System.Object, e As System.EventArgs) Handles BtSelectImage.Click
        Dim openFileDialog1 = New OpenFileDialog()
        openFileDialog1.Multiselect = False
        openFileDialog1.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyPictures
        openFileDialog1.AddExtension = True
        openFileDialog1.CheckFileExists = False
        openFileDialog1.CheckPathExists = False
        openFileDialog1.Filter = "Image JPEG (*.JPG)|*.JPG"
        Try
            openFileDialog1.FileName = Path.GetFileName(TxPath.Text.Trim)
        Catch
            openFileDialog1.FileName = ""
        End Try
        Try
            ' This assignment always replaces the Pictures folder set above, either with the
            ' folder of the current path or with an empty string.
            openFileDialog1.InitialDirectory = Path.GetDirectoryName(TxPath.Text.Trim)
        Catch
            openFileDialog1.InitialDirectory = ""
        End Try
        openFileDialog1.Title = "Select Logo Image"
        ' Setting TxPath fires TextChanged, which runs SetControls, so logo-only becomes available
        ' at once.
        If openFileDialog1.ShowDialog() = DialogResult.OK Then TxPath.Text = openFileDialog1.FileName
    End Sub

    ''' <summary>
    ''' Needs at least one row in the SysInfo view, because row 0 is taken without a check. All
    ''' other columns are converted with CStr, CInt or CBool, which throw on DBNull; only LOGOPATH
    ''' is tested for DBNull first.
    ''' </summary>
    Private Sub LoadData()

        Dim vw As DataView

        vw = DM.SysInfo.GetDataView()
        rwSI = vw.Table.Rows(0)

        FillTxText(TxFooter, CStr(rwSI.Item("STMNTFTR")), 180)
        FillTxText(Tx30days, CStr(rwSI.Item("STMNTFTR30")), 180)
        FillTxText(Tx60days, CStr(rwSI.Item("STMNTFTR60")), 180)
        FillTxText(Tx90days, CStr(rwSI.Item("STMNTFTR90")), 180)
        TxReturnAddress.Text = CStr(rwSI.Item("STMRETADDR")).Trim

        NumBillingCycles.Value = CInt(rwSI.Item("BILLCYCLES"))

        ChUponReceipt.Checked = CBool(rwSI.Item("ISUPONRCPT"))

        ChCreditCard.Checked = CBool(rwSI.Item("ISCREDIT"))

        If TypeOf rwSI.Item("LOGOPATH") Is System.DBNull Then TxPath.Text = "" Else TxPath.Text = CStr(rwSI.Item("LOGOPATH")).Trim
        Ch30days.Checked = CBool(rwSI.Item("IS30DAYS"))
        Ch60days.Checked = CBool(rwSI.Item("IS60DAYS"))
        Ch90days.Checked = CBool(rwSI.Item("IS90DAYS"))
        TxFooter.MaxLength = 200
        ChInvoice.Checked = US.LsIsInvoice
        ChAdjustments.Checked = US.LsStatIsAdjustments
        ChBilled.Checked = US.LsStatIsBilled
        ChPayment.Checked = US.LsStatIsPayment
        ChIsDiagnosis.Checked = US.LsStatIsDiagnosis
        ChDetMess.Checked = SI.DetMess
        ChPrintFromOldToNew.Checked = SI.IsPrintOldToNew
        ChIsCertifications.Checked = US.LsStatIsCertications
        RbProviderLic.Checked = US.LsStatIsProviderLic
        RbTaxID.Checked = US.LsStatIsTaxID

        ' The header choice comes from the first true flag in this order: rendering provider,
        ' billing provider, company, facility, blank header, then logo-only. Logo-only is honored
        ' only when a logo path is loaded.
        If US.LsStatIsRenderingProviderInfo Then
            RbRenderingProviderInfo.Checked = True
            RbBillingProviderInfo.Checked = False
            RbFacility.Checked = False
            RbCompanyInfo.Checked = False
            RbLogoOnly.Checked = False
            RbBlankHeader.Checked = False
            ChLogoLeft.Checked = False
        ElseIf US.LsStatIsBillingProviderInfo Then
            RbRenderingProviderInfo.Checked = False
            RbBillingProviderInfo.Checked = True
            RbFacility.Checked = False
            RbCompanyInfo.Checked = False
            RbLogoOnly.Checked = False
            RbBlankHeader.Checked = False
            ChLogoLeft.Checked = False
        ElseIf US.LsStatIsCompanyInfo Then
            RbRenderingProviderInfo.Checked = False
            RbBillingProviderInfo.Checked = False
            RbFacility.Checked = False
            RbCompanyInfo.Checked = True
            RbLogoOnly.Checked = False
            RbBlankHeader.Checked = False
            ChLogoLeft.Checked = False
        ElseIf US.LsStatIsFacilityInfo Then
            RbRenderingProviderInfo.Checked = False
            RbBillingProviderInfo.Checked = False
            RbFacility.Checked = True
            RbCompanyInfo.Checked = False
            RbLogoOnly.Checked = False
            RbBlankHeader.Checked = False
            ChLogoLeft.Checked = False
        ElseIf US.LsStatIsBlankHeader Then
            RbRenderingProviderInfo.Checked = False
            RbBillingProviderInfo.Checked = False
            RbFacility.Checked = False
            RbCompanyInfo.Checked = False
            RbLogoOnly.Checked = False
            RbBlankHeader.Checked = True
            ChLogoLeft.Checked = False
        ElseIf TxPath.TextLength > 0 Then
            If US.LsStatIsLogoOnly Then
                RbRenderingProviderInfo.Checked = False
                RbBillingProviderInfo.Checked = False
                RbFacility.Checked = False
                RbCompanyInfo.Checked = False
                RbLogoOnly.Checked = True
                RbBlankHeader.Checked = False
                ChLogoLeft.Checked = US.LsStatIsLogoLeft
            Else
                RbRenderingProviderInfo.Checked = True
                RbBillingProviderInfo.Checked = False
                RbFacility.Checked = False
                RbCompanyInfo.Checked = False
                RbLogoOnly.Checked = False
                RbBlankHeader.Checked = False
                ChLogoLeft.Checked = False
            End If
        Else
            RbRenderingProviderInfo.Checked = True
            RbBillingProviderInfo.Checked = False
            RbFacility.Checked = False
            RbCompanyInfo.Checked = False
            RbLogoOnly.Checked = False
            RbBlankHeader.Checked = False
            ChLogoLeft.Checked = False
        End If

        ' The layout options are set straight from the US flags, with none cleared by hand as the
        ' Click handlers do.
        RbBlank.Checked = US.LsStatIsBlank
        RbDoSOnly.Checked = US.LsStatIsDoSOnly
        RbSummary.Checked = US.LsStatIsSummary
        RbDetail.Checked = US.LsStatIsDetail
        ChMonthlyInterest.Checked = US.LsStatIsMonthlyInterest
        ChFilingFee.Checked = US.LsStatIsFilingFee
        TxMonthlyInterest.Value = US.LsStatInterestRateValue
        TxFilingFee.Value = US.LsStatFillingFeeValue
        NumDueDateDays.Value = US.LsStatDueDateDays

        ChIsBalanceOnly.Checked = SI.IsBalanceOnly

        ChEPrintFacility.Checked = US.LsStatPrintFacility
        ChEPrintNotes.Checked = US.LsStatPrintNote
        ChIsDontPrintSSN.Checked = US.LsDontPrintSSN

    End Sub

    ''' <summary>
    ''' Empty override, so calling RePos on this form does nothing.
    ''' </summary>
    Public Overrides Sub RePos()

    End Sub

    ''' <summary>
    ''' Toggling upon-receipt re-runs SetControls, which enables or disables the due-date days box.
    ''' </summary>
    Private Sub ChUponReceipt_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChUponReceipt.CheckedChanged
        SetControls()
    End Sub

End Class
