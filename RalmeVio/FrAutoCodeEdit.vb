''' <summary>
''' Edits a visit template: a name, diagnosis slots 1–6 (plus G–L when ICD-10 is on) and a list of
''' service lines, each a CtlServiceLine control in a flow panel. The constructor picks new or edit
''' mode from the id, sets up or hides the extra diagnosis combos, then loads the template row and
''' its line rows. Changing slots 1–6 pushes the new value and a pointer checkbox state into every
''' line, and any line's dollar change recomputes the displayed total. Saving writes the template
''' row first and keeps its returned id, then inserts, updates or deletes each line's row under that
''' id.
''' </summary>
Public Class FrAutoCodeEdit
    ''' <summary>
    ''' C_New when the form was opened with id 0, otherwise C_Edit; SetPointerX and LoadData branch
    ''' on it.
    ''' </summary>
    Private Mode As Integer
    ''' <summary>
    ''' 0 means the template has no row yet; SaveData replaces it with the id returned by the save,
    ''' so a second OK updates the same row and lines are written under it.
    ''' </summary>
    Private Id As Integer = 0
    Private IsICD10 As Boolean = False

    Sub New(ByVal id As Integer, ByVal IsICD10 As Boolean)

        ' Mode and the flags must be set before InitializeComponent, because FormNew at the end of
        ' the constructor loads data based on them.
        Me.IsICD10 = IsICD10
        Me.Id = id
        If Me.Id = 0 Then
            Mode = C_New
        Else
            Mode = C_Edit
        End If


        InitializeComponent()
        ' In ICD-10 mode all twelve combos get ICD-10 data; otherwise slots G–L and their labels
        ' are hidden and SaveData never writes them.
        If IsICD10 Then
            If LC_ICD9Converter = True Then BtICD9Converter.Visible = True
            CmDiagnos1.SetData_ICD10()
            CmDiagnos2.SetData_ICD10()
            CmDiagnos3.SetData_ICD10()
            CmDiagnos4.SetData_ICD10()
            CmDiagnos5.SetData_ICD10()
            CmDiagnos6.SetData_ICD10()

            CmDiagnosG.SetData_ICD10()
            CmDiagnosH.SetData_ICD10()
            CmDiagnosI.SetData_ICD10()
            CmDiagnosJ.SetData_ICD10()
            CmDiagnosK.SetData_ICD10()
            CmDiagnosL.SetData_ICD10()
        Else
            CmDiagnosG.Visible = False
            CmDiagnosH.Visible = False
            CmDiagnosI.Visible = False
            CmDiagnosJ.Visible = False
            CmDiagnosK.Visible = False
            CmDiagnosL.Visible = False

            LbG.Visible = False
            LbH.Visible = False
            LbI.Visible = False
            LbJ.Visible = False
            LbK.Visible = False
            LbL.Visible = False
        End If
        FormNew()
    End Sub

    Private Sub FormNew()
        LoadData()
    End Sub

    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        ' Leaves without saving; nothing has been written to the database until OK is pressed.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub BtOK_Click(sender As Object, e As EventArgs) Handles BtOK.Click
        ' Writes the template and its lines; this handler sets no DialogResult and does not close
        ' the form.
        SaveData()
    End Sub
    ''' <summary>
    ''' Fails on a blank or whitespace-only name, focusing the name box, or on an empty service
    ''' panel; the panel count includes lines marked deleted.
    ''' </summary>
    Protected Overrides Function IsValid() As Boolean
        ' Validate data
        If TxName.Text.Trim.Length = 0 Then
            TxName.Focus()
            Return False
        End If
        If FlowLayoutPanelServices.Controls.Count = 0 Then
            Return False
        End If
        Return True
    End Function

    Private Sub BtAdd_Click(sender As Object, e As EventArgs) Handles BtAdd.Click
        AddServiceLine()
    End Sub
    ''' <summary>
    ''' Builds a new line that points at every diagnosis slot 1–6 holding a value; e.g. with slots 1
    ''' and 3 filled, only pointers 1 and 3 start checked. The total is not refreshed here but on
    ''' the line's first dollar change.
    ''' </summary>
    Private Function AddServiceLine() As Boolean
        Dim dp As New dpServiceLine
        dp.IdDiagnos1 = CmDiagnos1.Value
        dp.IdDiagnos2 = CmDiagnos2.Value
        dp.IdDiagnos3 = CmDiagnos3.Value
        dp.IdDiagnos4 = CmDiagnos4.Value
        dp.IdDiagnos5 = CmDiagnos5.Value
        dp.IdDiagnos6 = CmDiagnos6.Value
        dp.IsPointer1 = dp.IdDiagnos1 > 0
        dp.IsPointer2 = dp.IdDiagnos2 > 0
        dp.IsPointer3 = dp.IdDiagnos3 > 0
        dp.IsPointer4 = dp.IdDiagnos4 > 0
        dp.IsPointer5 = dp.IdDiagnos5 > 0
        dp.IsPointer6 = dp.IdDiagnos6 > 0
        dp.IsPointerG = IIf(dp.IdDiagnosG > 0, True, False)
        dp.IsPointerH = IIf(dp.IdDiagnosH > 0, True, False)
        dp.IsPointerI = IIf(dp.IdDiagnosI > 0, True, False)
        dp.IsPointerJ = IIf(dp.IdDiagnosJ > 0, True, False)
        dp.IsPointerK = IIf(dp.IdDiagnosK > 0, True, False)
        dp.IsPointerL = IIf(dp.IdDiagnosL > 0, True, False)

        Dim Service As CtlServiceLine
        Service = New CtlServiceLine(dp)
        ' Line dates are disabled, so a template line carries no service dates of its own.
        Service.TxDateFrom.Enabled = False
        Service.TxDateTo.Enabled = False
        ' Every line added, here or in LoadData, gets this handler so the total follows edits to
        ' any line.
        AddHandler Service.DollarsValueChanged, AddressOf UpdateTotalCharge
        FlowLayoutPanelServices.Controls.Add(Service)
        Return True
    End Function

    ''' <summary>
    ''' Sums only lines not marked deleted. E.g. 1234.5 and 10 give "$1,244.50"; an empty panel
    ''' gives "$0.00". SaveData strips the leading "$", so the "$" prefix must stay.
    ''' </summary>
    Private Sub UpdateTotalCharge()
        Dim Total As Decimal = 0
        For Each ctl As Control In FlowLayoutPanelServices.Controls
            If TypeOf (ctl) Is CtlServiceLine Then
                If Not CType(ctl, CtlServiceLine).IsDeleted Then
                    Total = Total + CType(ctl, CtlServiceLine).TxUnitsDollar.Value
                End If
            End If
        Next

        TxTotalCharge.Text = "$" & Total.ToString("###,##0.00").Trim
    End Sub
    Private Sub CmDiagnos1_ValueChanged() Handles CmDiagnos1.ValueChanged
        SetPointerX(CmDiagnos1, 1)
    End Sub
    Private Sub CmDiagnos2_ValueChanged() Handles CmDiagnos2.ValueChanged
        SetPointerX(CmDiagnos2, 2)
    End Sub
    Private Sub CmDiagnos3_ValueChanged() Handles CmDiagnos3.ValueChanged
        SetPointerX(CmDiagnos3, 3)
    End Sub
    Private Sub CmDiagnos4_ValueChanged() Handles CmDiagnos4.ValueChanged
        SetPointerX(CmDiagnos4, 4)
    End Sub
    Private Sub CmDiagnos5_ValueChanged() Handles CmDiagnos5.ValueChanged
        SetPointerX(CmDiagnos5, 5)
    End Sub
    Private Sub CmDiagnos6_ValueChanged() Handles CmDiagnos6.ValueChanged
        SetPointerX(CmDiagnos6, 6)
    End Sub
    ''' <summary>
    ''' Clearing a slot unchecks and disables that pointer on every line in both modes; setting a
    ''' value checks it only in new mode. In edit mode a non-zero value changes nothing, so pointer
    ''' flags loaded from saved lines survive when LoadData fills the combos.
    ''' </summary>
    Private Sub SetPointerX(cmdiag As vsCmDiagnos, ByVal nPointer As Integer)
        If cmdiag.Value = 0 Then
            SetPointerX(nPointer, False)
        Else
            If Mode = C_New Then
                SetPointerX(nPointer, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the overload above for the ICD-10 combo type; overload resolution picks by the
    ''' declared type of the combo passed in.
    ''' </summary>
    Private Sub SetPointerX(cmdiag As vsCmDiagnosV10, ByVal nPointer As Integer)
        If cmdiag.Value = 0 Then
            SetPointerX(nPointer, False)
        Else
            If Mode = C_New Then
                SetPointerX(nPointer, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies to every line, deleted or not. Besides the checkbox it copies the current slot value
    ''' into the line's dp, so lines keep the id that AddOneLine later writes. An nPointer outside
    ''' 1–6 only runs SetControls.
    ''' </summary>
    Private Sub SetPointerX(ByVal nPointer As Integer, ByVal Checked As Boolean)
        For Each ctl As Control In FlowLayoutPanelServices.Controls
            If TypeOf (ctl) Is CtlServiceLine Then
                Select Case nPointer
                    Case 1
                        CType(ctl, CtlServiceLine).Ch1.Checked = Checked
                        CType(ctl, CtlServiceLine).Ch1.Enabled = Checked
                        CType(ctl, CtlServiceLine).dp.IdDiagnos1 = CmDiagnos1.Value
                    Case 2
                        CType(ctl, CtlServiceLine).Ch2.Checked = Checked
                        CType(ctl, CtlServiceLine).Ch2.Enabled = Checked
                        CType(ctl, CtlServiceLine).dp.IdDiagnos2 = CmDiagnos2.Value
                    Case 3
                        CType(ctl, CtlServiceLine).Ch3.Checked = Checked
                        CType(ctl, CtlServiceLine).Ch3.Enabled = Checked
                        CType(ctl, CtlServiceLine).dp.IdDiagnos3 = CmDiagnos3.Value
                    Case 4
                        CType(ctl, CtlServiceLine).Ch4.Checked = Checked
                        CType(ctl, CtlServiceLine).Ch4.Enabled = Checked
                        CType(ctl, CtlServiceLine).dp.IdDiagnos4 = CmDiagnos4.Value
                    Case 5
                        CType(ctl, CtlServiceLine).Ch5.Checked = Checked
                        CType(ctl, CtlServiceLine).Ch5.Enabled = Checked
                        CType(ctl, CtlServiceLine).dp.IdDiagnos5 = CmDiagnos5.Value
                    Case 6
                        CType(ctl, CtlServiceLine).Ch6.Checked = Checked
                        CType(ctl, CtlServiceLine).Ch6.Enabled = Checked
                        CType(ctl, CtlServiceLine).dp.IdDiagnos6 = CmDiagnos6.Value
                End Select
                ' Called after the checkbox change so the line can refresh its own controls from
                ' the new state.
                CType(ctl, CtlServiceLine).SetControls()
            End If
        Next
    End Sub

    Private Function SaveData() As Boolean
        Dim rw As DataRow
        ' Id > 0 updates the existing row; 0 starts a new one.
        If Id > 0 Then
            rw = DM.AutoCodes.GetRowById(Id)
        Else
            rw = DM.AutoCodes.GetNewRow
        End If

        rw("NAME") = TxName.Text.Trim
        rw("IDDIAGNOS1") = CmDiagnos1.Value
        rw("IDDIAGNOS2") = CmDiagnos2.Value
        rw("IDDIAGNOS3") = CmDiagnos3.Value
        rw("IDDIAGNOS4") = CmDiagnos4.Value
        rw("IDDIAGNOS5") = CmDiagnos5.Value
        rw("IDDIAGNOS6") = CmDiagnos6.Value
        ' Drops the "$" from the text built by UpdateTotalCharge; e.g. "$1,244.50" is stored as
        ' "1,244.50".
        rw("TOTALCHARG") = TxTotalCharge.Text.Substring(1)

        rw("ISOVERWRITEPATDEF") = ChIsOverWritePatDef.Checked

        ' ISICD10 is set only in ICD-10 mode; otherwise the row's existing value is left as it is.
        If IsICD10 Then
            rw("IDDIAGNOSG") = CmDiagnosG.Value
            rw("IDDIAGNOSH") = CmDiagnosH.Value
            rw("IDDIAGNOSI") = CmDiagnosI.Value
            rw("IDDIAGNOSJ") = CmDiagnosJ.Value
            rw("IDDIAGNOSK") = CmDiagnosK.Value
            rw("IDDIAGNOSL") = CmDiagnosL.Value
            rw("ISICD10") = True
        End If

        ' Must run before SaveDataServices: AddOneLine writes this returned Id into each line's
        ' parent column.
        Id = DM.AutoCodes.SaveRowById(rw, Id)

        SaveDataServices()
        Return True
    End Function
    Public Function SaveDataServices() As Boolean
        For Each ctl As Control In FlowLayoutPanelServices.Controls
            If TypeOf (ctl) Is CtlServiceLine Then
                ' A deleted line removes its row only if it was saved before (IdTransact > 0); a
                ' line added and deleted before saving is simply skipped.
                If CType(ctl, CtlServiceLine).IsDeleted Then
                    If CType(ctl, CtlServiceLine).dp.IdTransact > 0 Then
                        DM.AutoCodesTransact.DeleteRowById(CType(ctl, CtlServiceLine).dp.IdTransact)
                    End If
                ElseIf CType(ctl, CtlServiceLine).SaveData Then
                    ' Storing the returned id makes a later save of the same line update rather
                    ' than insert.
                    CType(ctl, CtlServiceLine).dp.IdTransact = AddOneLine(CType(ctl, CtlServiceLine).dp)
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Writes one line under the current template Id and returns the line's row id, from
    ''' SaveRowById when updating or SaveRow when inserting.
    ''' </summary>
    Public Function AddOneLine(lDp As dpServiceLine) As Integer
        Dim rw As DataRow
        If lDp.IdTransact > 0 Then
            rw = DM.AutoCodesTransact.GetRowById(lDp.IdTransact)
        Else
            rw = DM.AutoCodesTransact.GetNewRow
        End If

        rw("IDCLAIMSAUTOCODES") = Id
        rw("IDMODIF1") = lDp.IdModA
        rw("IDMODIF2") = lDp.IdModB
        rw("IDMODIF3") = lDp.IdModC
        rw("IDMODIF4") = lDp.IdModD
        ' A line stores a slot's current combo value only when its pointer is set, else 0. E.g.
        ' IsPointer2 True and slot 2 = 57 gives IDDIAGNOS2 = 57; IsPointer3 False gives 0.
        rw("IDDIAGNOS") = IIf(lDp.IsPointer1, CmDiagnos1.Value, 0)
        rw("IDDIAGNOS2") = IIf(lDp.IsPointer2, CmDiagnos2.Value, 0)
        rw("IDDIAGNOS3") = IIf(lDp.IsPointer3, CmDiagnos3.Value, 0)
        rw("IDDIAGNOS4") = IIf(lDp.IsPointer4, CmDiagnos4.Value, 0)
        rw("IDDIAGNOS5") = IIf(lDp.IsPointer5, CmDiagnos5.Value, 0)
        rw("IDDIAGNOS6") = IIf(lDp.IsPointer6, CmDiagnos6.Value, 0)

        rw("IDPROCCODE") = lDp.IdProcedure
        rw("EMG") = lDp.EMG
        rw("FAMILYPLAN") = lDp.FamilyPlan
        rw("SERVFROM") = lDp.ServFrom
        rw("SERVTO") = lDp.ServTo
        rw("IDSERVPL") = lDp.IdServPlace
        rw("UNITSCHARG") = lDp.Dollars
        rw("UNITSDAYS") = lDp.Units
        rw("NDCUNITS") = lDp.NDCUnits
        rw("NOTE") = lDp.Note
        rw("PATIENTCOUNT") = lDp.PatientCount
        rw("RXNO") = lDp.RxNo

        Dim lineId As Integer
        If lDp.IdTransact > 0 Then
            lineId = DM.AutoCodesTransact.SaveRowById(rw, lDp.IdTransact)
        Else
            lineId = DM.AutoCodesTransact.SaveRow(rw)
        End If

        Return lineId
    End Function

    ''' <summary>
    ''' Turns a saved line row back into a dp; GetOneLine and AddOneLine must stay in step on column
    ''' names.
    ''' </summary>
    Public Function GetOneLine(rw As DataRowView) As dpServiceLine
        Dim lDp As New dpServiceLine
        lDp.IdTransact = rw("ID")
        lDp.EMG = rw("EMG")
        lDp.FamilyPlan = rw("FAMILYPLAN")
        lDp.IdServPlace = rw("IDSERVPL")

        ' Diagnosis ids come from the combos, not the row, so LoadData must fill the combos before
        ' building lines.
        lDp.IdDiagnos1 = CmDiagnos1.Value
        lDp.IdDiagnos2 = CmDiagnos2.Value
        lDp.IdDiagnos3 = CmDiagnos3.Value
        lDp.IdDiagnos4 = CmDiagnos4.Value
        lDp.IdDiagnos5 = CmDiagnos5.Value
        lDp.IdDiagnos6 = CmDiagnos6.Value

        ' A pointer is on when the saved line stored a non-zero id for that slot, reversing the
        ' rule in AddOneLine.
        lDp.IsPointer1 = IIf(CInt(rw("IDDIAGNOS")) > 0, True, False)
        lDp.IsPointer2 = IIf(CInt(rw("IDDIAGNOS2")) > 0, True, False)
        lDp.IsPointer3 = IIf(CInt(rw("IDDIAGNOS3")) > 0, True, False)
        lDp.IsPointer4 = IIf(CInt(rw("IDDIAGNOS4")) > 0, True, False)
        lDp.IsPointer5 = IIf(CInt(rw("IDDIAGNOS5")) > 0, True, False)
        lDp.IsPointer6 = IIf(CInt(rw("IDDIAGNOS6")) > 0, True, False)

        lDp.IdModA = rw("IDMODIF1")
        lDp.IdModB = rw("IDMODIF2")
        lDp.IdModC = rw("IDMODIF3")
        lDp.IdModD = rw("IDMODIF4")
        lDp.IdProcedure = rw("IDPROCCODE")
        lDp.ServFrom = rw("SERVFROM")
        lDp.ServTo = rw("SERVTO")
        lDp.Units = rw("UNITSDAYS")
        lDp.Dollars = rw("UNITSCHARG")
        lDp.NDCUnits = rw("NDCUNITS")
        lDp.Note = rw("NOTE")
        lDp.PatientCount = rw("PATIENTCOUNT")
        lDp.RxNo = rw("RXNO")
        Return lDp
    End Function
    Private Sub LoadData()
        If Mode = C_New Then
            Me.Text = "Edit New Visit Template"
        Else
            Me.Text = "Edit Visit Template"
        End If


        Dim rw As DataRow
        ' In new mode this row is fetched but not read.
        rw = DM.AutoCodes.GetRowById(Id)
        Select Case Mode

            Case C_New
            Case C_Edit
                ' Setting combo values here raises ValueChanged, but the panel has no lines yet at
                ' this point, so SetPointerX touches nothing.
                TxName.Text = rw("NAME").ToString.Trim
                CmDiagnos1.Value = rw("IDDIAGNOS1")
                CmDiagnos2.Value = rw("IDDIAGNOS2")
                CmDiagnos3.Value = rw("IDDIAGNOS3")
                CmDiagnos4.Value = rw("IDDIAGNOS4")
                CmDiagnos5.Value = rw("IDDIAGNOS5")
                CmDiagnos6.Value = rw("IDDIAGNOS6")
                ChIsOverWritePatDef.Checked = rw("ISOVERWRITEPATDEF")

                If IsICD10 Then
                    CmDiagnosG.Value = rw("IDDIAGNOSG")
                    CmDiagnosH.Value = rw("IDDIAGNOSH")
                    CmDiagnosI.Value = rw("IDDIAGNOSI")
                    CmDiagnosJ.Value = rw("IDDIAGNOSJ")
                    CmDiagnosK.Value = rw("IDDIAGNOSK")
                    CmDiagnosL.Value = rw("IDDIAGNOSL")
                End If
        End Select

        ' SERVICE LINES
        Dim lines As DataView
        ' Id is an Integer, so the text is only digits; order by 1 sorts by the first column,
        ' keeping lines in stored order.
        lines = DM.GetData("select claimsautocodestransact.* from claimsautocodestransact WHERE IDCLAIMSAUTOCODES = " & Id.ToString & " order by 1")

        If Not (lines Is Nothing Or lines.Count = 0) Then
            Dim index As Integer
            ' The panel is cleared and rebuilt only when saved lines exist.
            FlowLayoutPanelServices.Controls.Clear()

            Dim Service As CtlServiceLine
            Dim dp As dpServiceLine

            For index = 0 To lines.Count - 1
                dp = New dpServiceLine
                dp = GetOneLine(lines(index))
                Service = New CtlServiceLine(dp)
                Service.TxDateFrom.Enabled = False
                Service.TxDateTo.Enabled = False
                AddHandler Service.DollarsValueChanged, AddressOf UpdateTotalCharge
                FlowLayoutPanelServices.Controls.Add(Service)
            Next
        End If
        ' Runs in every case, so a new template shows "$0.00" from the start.
        UpdateTotalCharge()

    End Sub

    Private Sub BtICD9Converter_Click(sender As Object, e As EventArgs) Handles BtICD9Converter.Click
        Dim ICD10Codes As New ArrayList
        Dim frICD9Converter As New FrICD9Converter
        ' Selected codes are placed in the order returned; a cancelled dialog or an empty
        ' selection changes nothing.
        If frICD9Converter.ShowDialog = Windows.Forms.DialogResult.OK Then
            ICD10Codes = frICD9Converter.SelectedICD10Codes
            If ICD10Codes Is Nothing OrElse ICD10Codes.Count = 0 Then Return

            For i As Integer = 0 To ICD10Codes.Count - 1
                Call SetICD10Code(ICD10Codes(i).ToString)
            Next
        End If

    End Sub


    ''' <summary>
    ''' Puts the code's diagnosis id into the first empty slot, 1–6 then G–L, and moves focus to the
    ''' next slot. E.g. with slots 1 and 2 filled, three codes land in 3, 4 and 5. When all twelve
    ''' slots hold values, the code is dropped.
    ''' </summary>
    Private Sub SetICD10Code(ByVal sCode As String)

        If CmDiagnos1.Value = 0 Then
            ' Setting slots 1–6 also raises ValueChanged, so service line pointers update as with
            ' a manual pick.
            CmDiagnos1.Value = DM.Diagnos.GetIdByCode(sCode)
            CmDiagnos2.Focus()
        ElseIf CmDiagnos2.Value = 0 Then
            CmDiagnos2.Value = DM.Diagnos.GetIdByCode(sCode)
            CmDiagnos3.Focus()
        ElseIf CmDiagnos3.Value = 0 Then
            CmDiagnos3.Value = DM.Diagnos.GetIdByCode(sCode)
            CmDiagnos4.Focus()
        ElseIf CmDiagnos4.Value = 0 Then
            CmDiagnos4.Value = DM.Diagnos.GetIdByCode(sCode)
            CmDiagnos5.Focus()
        ElseIf CmDiagnos5.Value = 0 Then
            CmDiagnos5.Value = DM.Diagnos.GetIdByCode(sCode)
            CmDiagnos6.Focus()
        ElseIf CmDiagnos6.Value = 0 Then
            CmDiagnos6.Value = DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosG.Focus()

        ElseIf CmDiagnosG.Value = 0 Then
            CmDiagnosG.Value = DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosH.Focus()
        ElseIf CmDiagnosH.Value = 0 Then
            CmDiagnosH.Value = DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosI.Focus()
        ElseIf CmDiagnosI.Value = 0 Then
            CmDiagnosI.Value = DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosJ.Focus()
        ElseIf CmDiagnosJ.Value = 0 Then
            CmDiagnosJ.Value = DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosK.Focus()
        ElseIf CmDiagnosK.Value = 0 Then
            CmDiagnosK.Value = DM.Diagnos.GetIdByCode(sCode)
            CmDiagnosL.Focus()
        ElseIf CmDiagnosL.Value = 0 Then
            CmDiagnosL.Value = DM.Diagnos.GetIdByCode(sCode)
        End If
    End Sub

End Class
