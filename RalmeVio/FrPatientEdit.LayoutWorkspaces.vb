' Lays out the form's controls in code from fixed pixel metrics and measured text, recomputing
' every location and size each time a layout method runs. LayoutWorkspaceShell sizes the header,
' summary cards, tool icons, workflow strip, navigation column, central group box and bottom bar
' from the form's ClientSize, then calls the per-tab layouts. Each tab layout moves a running y
' cursor down its page, one section at a time, and ends by setting that page's AutoScrollMinSize
' height so taller content scrolls. RefreshWorkspaceShell fills the header and summary texts from
' the form's fields. It then re-runs LayoutWorkspaceHeaderInternals, because the header's
' positions depend on that text.
Partial Public Class FrPatientEdit
     Inherits bsFormRf

    ''' <summary>
    ''' Places the TabPage5 fields in a three-column grid under section headings. It exits without
    ''' moving anything until IsDefaultsWorkspaceConfigured is set.
    ''' </summary>
    Private Sub LayoutDefaultsWorkspace()
        If Not IsDefaultsWorkspaceConfigured Then
            Exit Sub
        End If

        ' The 820 floor keeps columns usable on a narrow page. Below that width, controls run past
        ' the right edge and the page's scrolling takes over.
        Dim containerWidth As Integer = Math.Max(820, TabPage5.ClientSize.Width)
        Dim leftPadding As Integer = 20
        Dim sectionTopPadding As Integer = 18
        Dim rightPadding As Integer = 18
        Dim contentWidth As Integer = containerWidth - leftPadding - rightPadding
        Dim labelHeight As Integer = 16
        Dim controlHeight As Integer = 28
        Dim fieldGap As Integer = 6
        Dim sectionGap As Integer = 14
        Dim columnGap As Integer = 12
        ' At the 820 floor: contentWidth = 820 - 20 - 18 = 782, and columnWidth = CInt((782 - 24)
        ' / 3) = CInt(252.67) = 253. CInt rounds to nearest rather than truncating.
        Dim columnWidth As Integer = CInt((contentWidth - (columnGap * 2)) / 3)

        Dim leftX As Integer = leftPadding
        ' With columnWidth 253 this gives middleX = 285 and rightX = 550, so the right column ends
        ' at 803.
        Dim middleX As Integer = leftPadding + columnWidth + columnGap
        Dim rightX As Integer = middleX + columnWidth + columnGap
        ' A wide field spans the left and middle columns plus the gap between them (518 at the
        ' floor width), so it ends exactly where the right column's gap begins.
        Dim wideColumnWidth As Integer = (columnWidth * 2) + columnGap
        ' Every row below is placed at y and then advances it, so reordering or inserting a row
        ' shifts everything after it.
        Dim y As Integer = sectionTopPadding

        LbDefSectionClinical.Location = New Point(leftPadding, y)
        PnDefDividerClinical.Location = New Point(leftPadding, y + 24)
        PnDefDividerClinical.Size = New Size(contentWidth, 1)
        ' A section heading takes 34 pixels: the label, then a 1-pixel divider 24 pixels below it,
        ' then 10 pixels of space.
        y += 34

        Label10.Location = New Point(leftX, y)
        Label10.Size = New Size(wideColumnWidth, labelHeight)
        Label22.Location = New Point(rightX, y)
        Label22.Size = New Size(columnWidth, labelHeight)
        y += labelHeight + 4

        CmCondition.Location = New Point(leftX, y)
        ' Combo boxes get a fixed height of 30 instead of controlHeight. The cursor still advances
        ' by controlHeight, so a combo overlaps the next row's top by 2 pixels.
        CmCondition.Size = New Size(wideColumnWidth, 30)
        TxMedicalRecordNo.Location = New Point(rightX, y)
        TxMedicalRecordNo.Size = New Size(columnWidth, controlHeight)
        y += controlHeight + fieldGap

        Label8.Location = New Point(leftX, y)
        Label8.Size = New Size(columnWidth, labelHeight)
        LbDate.Location = New Point(middleX, y)
        LbDate.Size = New Size(columnWidth, labelHeight)
        Label37.Location = New Point(rightX, y)
        Label37.Size = New Size(columnWidth, labelHeight)
        y += labelHeight + 4

        CmStates.Location = New Point(leftX, y)
        CmStates.Size = New Size(columnWidth, 30)
        TxLocDate.Location = New Point(middleX, y)
        TxLocDate.Size = New Size(columnWidth, controlHeight)
        TxCasualityNumber.Location = New Point(rightX, y)
        TxCasualityNumber.Size = New Size(columnWidth, controlHeight)
        y += controlHeight + fieldGap

        Label9.Location = New Point(leftX, y)
        Label9.Size = New Size(columnWidth, labelHeight)
        Label12.Location = New Point(middleX, y)
        Label12.Size = New Size(columnWidth, labelHeight)
        BsLabel40.Location = New Point(rightX, y)
        BsLabel40.Size = New Size(columnWidth, labelHeight)
        y += labelHeight + 4

        TxLastseen.Location = New Point(leftX, y)
        TxLastseen.Size = New Size(columnWidth, controlHeight)
        TxCurIllness.Location = New Point(middleX, y)
        TxCurIllness.Size = New Size(columnWidth, controlHeight)
        CmCurrentIllnessQualifier.Location = New Point(rightX, y)
        CmCurrentIllnessQualifier.Size = New Size(columnWidth, 30)
        y += controlHeight + fieldGap

        Label14.Location = New Point(leftX, y)
        Label14.Size = New Size(columnWidth, labelHeight)
        Label13.Location = New Point(middleX, y)
        Label13.Size = New Size((columnWidth * 2) + columnGap, labelHeight)
        y += labelHeight + 4

        TxRecall.Location = New Point(leftX, y)
        TxRecall.Size = New Size(columnWidth, controlHeight)
        TxRecallNote.Location = New Point(middleX, y)
        TxRecallNote.Size = New Size((columnWidth * 2) + columnGap, controlHeight)
        ' The last row of a section advances by sectionGap instead of fieldGap, which opens extra
        ' space before the next heading.
        y += controlHeight + sectionGap

        LbDefSectionAuthorization.Location = New Point(leftPadding, y)
        PnDefDividerAuthorization.Location = New Point(leftPadding, y + 24)
        PnDefDividerAuthorization.Size = New Size(contentWidth, 1)
        y += 34

        LbPriorAut.Location = New Point(leftX, y)
        LbPriorAut.Size = New Size(wideColumnWidth, labelHeight)
        LbSupPhys.Location = New Point(rightX, y)
        LbSupPhys.Size = New Size(columnWidth, labelHeight)
        y += labelHeight + 4

        CmPriorAut.Location = New Point(leftX, y)
        CmPriorAut.Size = New Size(wideColumnWidth, 30)
        CmOtherProvider.Location = New Point(rightX, y)
        CmOtherProvider.Size = New Size(columnWidth, 30)
        y += controlHeight + fieldGap

        LbBox19.Location = New Point(leftX, y)
        LbBox19.Size = New Size(wideColumnWidth, labelHeight)
        Label11.Location = New Point(rightX, y)
        Label11.Size = New Size(columnWidth, labelHeight)
        y += labelHeight + 4

        TxBox19.Location = New Point(leftX, y)
        TxBox19.Size = New Size(wideColumnWidth, controlHeight)
        TxHeight.Location = New Point(rightX, y)
        TxHeight.Size = New Size(columnWidth, controlHeight)
        y += controlHeight + fieldGap

        ' Weight occupies only the right column, so its label and box add a row with nothing in
        ' the left two columns.
        Label36.Location = New Point(rightX, y)
        Label36.Size = New Size(columnWidth, labelHeight)
        y += labelHeight + 4

        TxWeight.Location = New Point(rightX, y)
        TxWeight.Size = New Size(columnWidth, controlHeight)
        y += controlHeight + sectionGap

        LbDefSectionIcd10.Location = New Point(leftPadding, y)
        PnDefDividerIcd10.Location = New Point(leftPadding, y + 24)
        PnDefDividerIcd10.Size = New Size(contentWidth, 1)
        y += 34

        ' The two arrays are parallel: label i captions control i. Both must keep the same length
        ' and order, or captions attach to the wrong combo.
        Dim icd10Labels() As Label = {Label24, Label26, Label28, Label29, Label27, Label25, Label30, Label32, Label34, Label35, Label33, Label31}
        Dim icd10Controls() As Control = {CmDiagnosA, CmDiagnosB, CmDiagnosC, CmDiagnosD, CmDiagnosE, CmDiagnosF, CmDiagnosG, CmDiagnosH, CmDiagnosI, CmDiagnosJ, CmDiagnosK, CmDiagnosL}

        ' Item i goes to column i Mod 3 and row i \ 3. Item 4 (CmDiagnosE), for example, lands in
        ' column 1 of row 1.
        For i As Integer = 0 To icd10Labels.Length - 1
            Dim column As Integer = i Mod 3
            Dim row As Integer = i \ 3
            Dim currentX As Integer = leftPadding + (column * (columnWidth + columnGap))
            ' Each grid row is 54 pixels tall at these metrics: label 16, gap 4, control 28,
            ' fieldGap 6. The loop leaves y unchanged.
            Dim currentY As Integer = y + (row * ((labelHeight + 4) + controlHeight + fieldGap))

            icd10Labels(i).Location = New Point(currentX, currentY)
            icd10Labels(i).Size = New Size(columnWidth, labelHeight)
            icd10Controls(i).Location = New Point(currentX, currentY + labelHeight + 4)
            icd10Controls(i).Size = New Size(columnWidth, 30)
        Next

        ' Advances past the four grid rows in one step: 4 × (20 + 28) + 3 × 6 + 14 + 4 = 228. The
        ' last row's 30-pixel combos end at y + 212, so this leaves 16 pixels before the Charges
        ' heading.
        y += (4 * ((labelHeight + 4) + controlHeight)) + (3 * fieldGap) + sectionGap + 4

        LbDefSectionCharges.Location = New Point(leftPadding, y)
        PnDefDividerCharges.Location = New Point(leftPadding, y + 24)
        PnDefDividerCharges.Size = New Size(contentWidth, 1)
        y += 34

        ChChargeIntRate.Location = New Point(leftX, y)
        ' The two check boxes sit side by side with fixed widths, starting at leftX and at leftX +
        ' 200.
        ChChargeIntRate.Size = New Size(180, 22)
        ChChargeFilingFee.Location = New Point(leftX + 200, y)
        ChChargeFilingFee.Size = New Size(190, 22)

        ' The extra 30 covers the check-box row plus a margin. The page's scroll range reaches
        ' just that far.
        Dim contentBottom As Integer = y + 30
        TabPage5.AutoScrollMinSize = New Size(0, contentBottom)
    End Sub

    ''' <summary>
    ''' Lays out TabPage2 in two columns: a plans grid with a button stack beside it, then guarantor
    ''' name, address, and pay-group sections. It exits until IsInsuranceWorkspaceConfigured is set.
    ''' </summary>
    Private Sub LayoutInsuranceWorkspace()
        If Not IsInsuranceWorkspaceConfigured Then
            Exit Sub
        End If

        Dim containerWidth As Integer = Math.Max(820, TabPage2.ClientSize.Width)
        Dim leftPadding As Integer = 20
        Dim sectionTopPadding As Integer = 18
        Dim rightPadding As Integer = 18
        ' Label height follows the actual font, so larger fonts or scaling grow the rows. It never
        ' drops below 18.
        Dim labelHeight As Integer = Math.Max(18, TextRenderer.MeasureText("LAST NAME / COMPANY", Label6.Font).Height)
        ' Control height follows the text box's preferred height plus 4, with a floor of 30.
        Dim controlHeight As Integer = Math.Max(30, TxGrLastName.PreferredHeight + 4)
        Dim verticalGap As Integer = 10
        Dim sectionGap As Integer = 18
        Dim columnGap As Integer = 14
        Dim contentWidth As Integer = containerWidth - leftPadding - rightPadding
        Dim buttonWidth As Integer = 90
        Dim buttonRightEdge As Integer = containerWidth - rightPadding
        Dim buttonGap As Integer = 6
        Dim buttonColumnX As Integer = buttonRightEdge - buttonWidth
        ' At width 820 the button column starts at 820 - 18 - 90 = 712. The grid is then 712 - 20
        ' - 12 = 680 wide, and the 420 floor only applies on much narrower pages.
        Dim gridWidth As Integer = Math.Max(420, buttonColumnX - leftPadding - 12)
        Dim buttonColumnWidth As Integer = buttonWidth
        ' Two columns at the floor width: CInt((782 - 14) / 2) = 384, so middleX = 418.
        Dim columnWidth As Integer = CInt((contentWidth - columnGap) / 2)
        Dim leftX As Integer = leftPadding
        Dim middleX As Integer = leftPadding + columnWidth + columnGap
        Dim subColumnGap As Integer = 10
        ' The right column splits into two sub-columns of CInt((384 - 10) / 2) = 187, with the
        ' second starting at stateX = 605.
        Dim addressColumnWidth As Integer = CInt((columnWidth - subColumnGap) / 2)
        Dim middleInitialWidth As Integer = 56
        Dim middleInitialGap As Integer = 10
        Dim lastNameWidth As Integer = columnWidth
        ' First name shares the right column with a 56-pixel middle-initial box. At the floor
        ' width that leaves 318, and the initial box runs from 746 to 802.
        Dim middleFieldWidth As Integer = columnWidth - middleInitialWidth - middleInitialGap
        Dim middleInitialX As Integer = middleX + middleFieldWidth + middleInitialGap
        Dim stateX As Integer = middleX + addressColumnWidth + subColumnGap
        Dim y As Integer = sectionTopPadding

        LbInsSectionPlans.Location = New Point(leftPadding, y)
        PnInsDividerPlans.Location = New Point(leftPadding, y + 24)
        PnInsDividerPlans.Size = New Size(contentWidth, 1)
        y += 34

        GrInsurance.Location = New Point(leftPadding, y)
        GrInsurance.Size = New Size(gridWidth, 136)
        ' Column widths are recomputed right after the grid is resized so they match its new
        ' width.
        ApplyInsuranceGridColumnLayout()

        ' The three buttons stack at 28 + 6 pixel steps beside the grid's top edge. The cursor
        ' then skips the grid's fixed 136-pixel height.
        btAddIns.Location = New Point(buttonColumnX, y)
        btAddIns.Size = New Size(buttonColumnWidth, 28)
        BtEdit.Location = New Point(buttonColumnX, y + 28 + buttonGap)
        BtEdit.Size = New Size(buttonColumnWidth, 28)
        BtDelete.Location = New Point(buttonColumnX, y + (28 + buttonGap) * 2)
        BtDelete.Size = New Size(buttonColumnWidth, 28)
        y += 136 + sectionGap

        LbInsSectionGuarantor.Location = New Point(leftPadding, y)
        PnInsDividerGuarantor.Location = New Point(leftPadding, y + 24)
        PnInsDividerGuarantor.Size = New Size(contentWidth, 1)
        ' Sections on this page advance 30 after a heading instead of 34, which leaves only 6
        ' pixels under the divider.
        y += 30

        RbGrNo.Location = New Point(leftPadding, y)
        RbGrNo.Size = New Size(170, 22)
        RbGrYes.Location = New Point(leftPadding + 176, y)
        RbGrYes.Size = New Size(140, 22)
        y += 22

        Label6.Location = New Point(leftPadding, y)
        Label6.Size = New Size(columnWidth, labelHeight)
        Label7.Location = New Point(middleX, y)
        Label7.Size = New Size(middleFieldWidth, labelHeight)
        LbGrMn.Location = New Point(middleInitialX, y)
        LbGrMn.Size = New Size(middleInitialWidth, labelHeight)
        y += labelHeight + 6

        TxGrLastName.Location = New Point(leftPadding, y)
        TxGrLastName.Size = New Size(lastNameWidth, controlHeight)
        TxGrFirstName.Location = New Point(middleX, y)
        TxGrFirstName.Size = New Size(middleFieldWidth, controlHeight)
        TxGrMidName.Location = New Point(middleInitialX, y)
        TxGrMidName.Size = New Size(middleInitialWidth, controlHeight)
        ' The extra 10 pixels widen the gap before the address heading compared with other section
        ' breaks.
        y += controlHeight + sectionGap + 10

        LbInsSectionAddress.Location = New Point(leftPadding, y)
        PnInsDividerAddress.Location = New Point(leftPadding, y + 24)
        PnInsDividerAddress.Size = New Size(contentWidth, 1)
        y += 30

        Label1.Location = New Point(leftPadding, y)
        Label1.Size = New Size(columnWidth, labelHeight)
        Label3.Location = New Point(middleX, y)
        Label3.Size = New Size(addressColumnWidth, labelHeight)
        Label4.Location = New Point(stateX, y)
        Label4.Size = New Size(addressColumnWidth, labelHeight)
        y += labelHeight + 6

        TxGrAddress1.Location = New Point(leftPadding, y)
        TxGrAddress1.Size = New Size(columnWidth, controlHeight)
        TxGrZipCode.Location = New Point(middleX, y)
        TxGrZipCode.Size = New Size(addressColumnWidth, controlHeight)
        TxGrCity.Location = New Point(stateX, y)
        TxGrCity.Size = New Size(addressColumnWidth, controlHeight)
        y += controlHeight + verticalGap

        Label2.Location = New Point(leftPadding, y)
        Label2.Size = New Size(columnWidth, labelHeight)
        Label5.Location = New Point(middleX, y)
        Label5.Size = New Size(addressColumnWidth, labelHeight)
        BsLabel18.Location = New Point(stateX, y)
        BsLabel18.Size = New Size(addressColumnWidth, labelHeight)
        y += labelHeight + 6

        TxGrAddress2.Location = New Point(leftPadding, y)
        TxGrAddress2.Size = New Size(columnWidth, controlHeight)
        CmbGrState.Location = New Point(middleX, y)
        CmbGrState.Size = New Size(addressColumnWidth, 30)
        TxGrCountry.Location = New Point(stateX, y)
        TxGrCountry.Size = New Size(addressColumnWidth, controlHeight)
        y += controlHeight + sectionGap

        LbInsSectionPayGroup.Location = New Point(leftPadding, y)
        PnInsDividerPayGroup.Location = New Point(leftPadding, y + 24)
        PnInsDividerPayGroup.Size = New Size(contentWidth, 1)
        y += 30

        BsLabel1.Location = New Point(leftPadding, y)
        BsLabel1.Size = New Size(columnWidth, labelHeight)
        BsLabel19.Location = New Point(middleX, y)
        BsLabel19.Size = New Size(columnWidth, labelHeight)
        y += labelHeight + 6

        RbInsuranceYes.Location = New Point(leftPadding, y)
        RbInsuranceYes.Size = New Size(110, 22)
        RbInsuranceNo.Location = New Point(leftPadding + 116, y)
        RbInsuranceNo.Size = New Size(120, 22)
        CmPatientPayGroups.Location = New Point(middleX, y)
        CmPatientPayGroups.Size = New Size(columnWidth, 30)
        ' The pay-group row holds 22-pixel radio buttons but advances by controlHeight + 28. This
        ' leaves bottom margin before the scroll extent is set.
        y += controlHeight + 28

        ' A width of 0 sets no horizontal minimum, so only the height drives scrolling on this
        ' page.
        TabPage2.AutoScrollMinSize = New Size(0, y)
    End Sub

    ''' <summary>
    ''' Stacks TabPage3 vertically: a note box with its print button, a documents grid with an
    ''' attach button on its heading row, then a footer row of document actions. It exits until
    ''' IsFilesWorkspaceConfigured is set.
    ''' </summary>
    Private Sub LayoutFilesWorkspace()
        If Not IsFilesWorkspaceConfigured Then
            Exit Sub
        End If

        ' Uses the same 820 floor and paddings as the other tabs, so at the floor contentWidth is
        ' 782.
        Dim containerWidth As Integer = Math.Max(820, TabPage3.ClientSize.Width)
        Dim leftPadding As Integer = 20
        Dim sectionTopPadding As Integer = 18
        Dim rightPadding As Integer = 18
        Dim contentWidth As Integer = containerWidth - leftPadding - rightPadding
        Dim secondaryButtonWidth As Integer = 92
        Dim checkAllButtonWidth As Integer = 88
        Dim buttonHeight As Integer = 26
        Dim actionGap As Integer = 8
        Dim y As Integer = sectionTopPadding

        LbFilesSectionNotes.Location = New Point(leftPadding, y)
        PnFilesDividerNotes.Location = New Point(leftPadding, y + 24)
        PnFilesDividerNotes.Size = New Size(contentWidth, 1)
        y += 34

        TxNote.Location = New Point(leftPadding, y)
        TxNote.Size = New Size(contentWidth, 108)
        ' The note box is 108 tall, and the cursor moves 116, leaving an 8-pixel gap above the
        ' print button.
        y += 116

        ' Right-aligns the print button with the note box. This reads TxNote.Right, so the note
        ' box must be placed first.
        BtPrintNote.Location = New Point(TxNote.Right - 84, y)
        BtPrintNote.Size = New Size(84, 24)
        y += 24 + actionGap

        LbFilesSectionDocs.Location = New Point(leftPadding, y)
        PnFilesDividerDocs.Location = New Point(leftPadding, y + 24)
        PnFilesDividerDocs.Size = New Size(contentWidth, 1)
        ' The attach button sits at the right end of the Documents heading row, raised 2 pixels
        ' and right-aligned with the content width. It does not consume its own row.
        BtDocAdd.Location = New Point(leftPadding + contentWidth - secondaryButtonWidth, y - 2)
        BtDocAdd.Size = New Size(secondaryButtonWidth, buttonHeight)
        BtDocAdd.Text = "Attach File"
        y += 34

        GrDocs.Location = New Point(leftPadding, y)
        GrDocs.Size = New Size(contentWidth, 140)
        ' The grid is 140 tall and the cursor moves 146, leaving 6 pixels above the footer
        ' buttons.
        y += 146

        ' Footer actions
        BtOpenDoc.Location = New Point(leftPadding, y)
        BtOpenDoc.Size = New Size(74, buttonHeight)

        ' Each footer button is chained to the previous one's Right. Changing one width therefore
        ' moves every button after it.
        BtDocDelete.Location = New Point(BtOpenDoc.Right + 6, y)
        BtDocDelete.Size = New Size(74, buttonHeight)

        BtPrintDoc.Location = New Point(BtDocDelete.Right + 6, y)
        BtPrintDoc.Size = New Size(74, buttonHeight)

        ' The check-all button gets a slightly larger 8-pixel gap than the 6 between the other
        ' footer buttons.
        Dim rightActionX As Integer = BtPrintDoc.Right + 8
        BtCheckAll.Location = New Point(rightActionX, y)
        BtCheckAll.Size = New Size(checkAllButtonWidth, buttonHeight)
        BtCheckAll.ForeColor = Color.FromArgb(110, 122, 145)

        ' The extra 24 pixels below the footer row become bottom margin in the scroll range.
        y += buttonHeight + 24

        Dim contentBottom As Integer = y
        TabPage3.AutoScrollMinSize = New Size(0, contentBottom)
    End Sub


    ''' <summary>
    ''' Computes the form-level frame from ClientSize and measured bold text, then lays out each tab
    ''' page inside it. It does nothing until PnWorkspaceHeader exists.
    ''' </summary>
    Private Sub LayoutWorkspaceShell()
        If PnWorkspaceHeader Is Nothing Then
            Exit Sub
        End If

        Dim outerMargin As Integer = 12
        Dim navWidth As Integer = 185
        Dim bottomBarHeight As Integer = 56
        Dim contentHeight As Integer = 0
        Dim contentTop As Integer = 0
        Dim contentBottom As Integer = 0
        Dim bottomBarTop As Integer = 0
        Dim workspaceSectionTop As Integer = 0
        Dim workspaceSectionHeight As Integer = 0

        PnWorkspaceHeader.Location = New Point(outerMargin, outerMargin)
        ' The header gets a 1-pixel height and its final width first.
        ' LayoutWorkspaceHeaderInternals then positions its labels, whose bottom edge feeds
        ' metaTop below.
        PnWorkspaceHeader.Size = New Size(ClientSize.Width - (outerMargin * 2), 1)
        LayoutWorkspaceHeaderInternals()

        ' Card height is the measured height of bold 14-point sample text plus 32, never below 56.
        Dim topSummaryHeight As Integer = Math.Max(56, MeasureBoldSegoeText("$ 0.00", 14).Height + 32)
        ' Summary cards start 14 pixels below the meta label, or at 104, whichever is lower on the
        ' page.
        Dim metaTop As Integer = Math.Max(104, LbWorkspaceMeta.Bottom + 14)
        ' The header's full height: the card row plus 10 pixels, with a floor of 162. The workflow
        ' strip and navigation column both start just below it.
        Dim summaryTop As Integer = Math.Max(162, metaTop + topSummaryHeight + 10)
        Dim workflowButtonHeight As Integer = Math.Max(36, MeasureBoldSegoeText("Demographics  DONE", 10).Height + 14)
        Dim workflowStripHeight As Integer = Math.Max(64, workflowButtonHeight + 28)
        Dim bottomButtonHeight As Integer = Math.Max(30, MeasureBoldSegoeText("Save & Add", 9).Height + 12)
        bottomBarHeight = Math.Max(56, bottomButtonHeight + 18)
        navWidth = 185

        ' Everything above the bottom bar ends here, so the bar fills the strip from contentHeight
        ' down to outerMargin above the client bottom.
        contentHeight = ClientSize.Height - bottomBarHeight - outerMargin
        contentTop = outerMargin + summaryTop + workflowStripHeight + 12
        contentBottom = contentHeight
        bottomBarTop = contentHeight
        workspaceSectionTop = contentTop
        ' The tab area fills from contentTop to 12 pixels above the bottom bar, but never goes
        ' below 320. On a short window it can therefore extend past contentHeight.
        workspaceSectionHeight = Math.Max(320, contentBottom - contentTop - 12)

        ' The header is resized to its final height only after the card and strip metrics are
        ' known.
        PnWorkspaceHeader.Size = New Size(ClientSize.Width - (outerMargin * 2), summaryTop)

        Dim cardGap As Integer = 12
        Dim cardInset As Integer = 18
        ' Width left for the cards after an 18-pixel inset on each side and 12-pixel gaps between
        ' cards. Dividing it evenly gives each card's width.
        Dim summaryTotalWidth As Integer = PnWorkspaceHeader.Width - (cardInset * 2) - (cardGap * (WorkspaceSummaryPanels.Count - 1))
        ' CInt rounds, so the last card can end a pixel past or short of the inset.
        Dim cardWidth As Integer = CInt(summaryTotalWidth / WorkspaceSummaryPanels.Count)
        For i As Integer = 0 To WorkspaceSummaryPanels.Count - 1
            WorkspaceSummaryPanels(i).Location = New Point(cardInset + (i * (cardWidth + cardGap)), metaTop)
            WorkspaceSummaryPanels(i).Size = New Size(cardWidth, topSummaryHeight)
            ' The guard allows fewer value labels than panels. Panels without a label are still
            ' positioned.
            If i < WorkspaceSummaryValueLabels.Count Then
                WorkspaceSummaryValueLabels(i).Size = New Size(cardWidth - 24, Math.Max(22, topSummaryHeight - 28))
            End If
        Next

        Dim toolTop As Integer = 18
        Dim toolGap As Integer = 47
        Dim toolControls() As Control = {BtClaims, BtPaynAdj, BtTransactions, BtCoPay, PictureBox1}
        ' Right-aligns the icon row: the last of the five 40-pixel icons ends 26 pixels from the
        ' header's right edge, and the icons sit 47 pixels apart.
        Dim toolStartX As Integer = PnWorkspaceHeader.Width - 26 - 40 - ((toolControls.Length - 1) * toolGap)
        For i As Integer = 0 To toolControls.Length - 1
            toolControls(i).Location = New Point(toolStartX + (i * toolGap), toolTop)
            toolControls(i).Size = New Size(40, 40)
        Next

        ' The workflow strip starts to the right of the navigation column and 4 pixels below the
        ' header.
        PnWorkspaceWorkflow.Location = New Point(outerMargin + navWidth, outerMargin + summaryTop + 4)
        PnWorkspaceWorkflow.Size = New Size(ClientSize.Width - navWidth - (outerMargin * 2), workflowStripHeight)

        Dim workflowX As Integer = 20
        Dim workflowY As Integer = CInt((PnWorkspaceWorkflow.Height - workflowButtonHeight) / 2)
        ' The first two workflow buttons go on the left, each sized to its text plus 28 and at
        ' least 176 wide. WorkspaceWorkflowButtons needs at least five entries for the two loops.
        For i As Integer = 0 To 1
            Dim workflowButtonWidth As Integer = Math.Max(176, TextRenderer.MeasureText(WorkspaceWorkflowButtons(i).Text, WorkspaceWorkflowButtons(i).Font).Width + 28)
            WorkspaceWorkflowButtons(i).Location = New Point(workflowX, workflowY)
            WorkspaceWorkflowButtons(i).Size = New Size(workflowButtonWidth, workflowButtonHeight)
            workflowX += workflowButtonWidth + 12
        Next

        Dim nextActionWidth As Integer = Math.Max(84, TextRenderer.MeasureText(LbWorkspaceNextAction.Text, LbWorkspaceNextAction.Font).Width + 8)
        ' The next-action label is centred vertically against the button height, using its own
        ' current Height.
        LbWorkspaceNextAction.Location = New Point(workflowX + 4, workflowY + CInt((workflowButtonHeight - LbWorkspaceNextAction.Height) / 2))
        LbWorkspaceNextAction.Size = New Size(nextActionWidth, LbWorkspaceNextAction.Height)
        workflowX += nextActionWidth + 10

        ' Entries 2 to 4 follow the label as narrower action buttons, at least 104 wide, spaced 10
        ' apart.
        For i As Integer = 0 To 2
            Dim workflowButton As Button = WorkspaceWorkflowButtons(i + 2)
            Dim actionButtonWidth As Integer = Math.Max(104, TextRenderer.MeasureText(workflowButton.Text, workflowButton.Font).Width + 28)
            workflowButton.Location = New Point(workflowX, workflowY)
            workflowButton.Size = New Size(actionButtonWidth, workflowButtonHeight)
            workflowX += actionButtonWidth + 10
        Next

        PnWorkspaceNav.Location = New Point(outerMargin, outerMargin + summaryTop + 4)
        ' The nav panel runs from its top down to contentHeight, which is where the bottom bar
        ' begins.
        PnWorkspaceNav.Size = New Size(navWidth, contentHeight - PnWorkspaceNav.Top)

        For i As Integer = 0 To WorkspaceNavButtons.Count - 1
            ' The nav buttons stack from y = 58 in 52-pixel steps at 46 pixels tall, leaving
            ' 6-pixel gaps. They are 1 pixel narrower than the panel.
            WorkspaceNavButtons(i).Location = New Point(0, 58 + (i * 52))
            WorkspaceNavButtons(i).Size = New Size(PnWorkspaceNav.Width - 1, 46)
        Next

        BsGroupBox5.Location = New Point(outerMargin + navWidth, contentTop)
        BsGroupBox5.Size = New Size(ClientSize.Width - navWidth - (outerMargin * 2), workspaceSectionHeight)
        BsGroupBox5.Text = ""
        BsGroupBox5.Padding = New Padding(6)
        ' The tab control is offset by -2 and made 4 pixels taller than the group box's client
        ' area, so it extends 2 pixels beyond it at the top and bottom.
        TabControl1.Location = New Point(6, -2)
        TabControl1.Size = New Size(BsGroupBox5.ClientSize.Width - 12, BsGroupBox5.ClientSize.Height + 4)
        ' The tab layouts read their TabPage ClientSize. They must run after TabControl1 has been
        ' resized above, or they would use stale widths.
        LayoutDemographicWorkspace()
        LayoutFilesWorkspace()
        LayoutInsuranceWorkspace()
        LayoutDefaultsWorkspace()
        LayoutClosedClaimsWorkspace()

        PnWorkspaceBottom.Location = New Point(outerMargin, bottomBarTop)
        PnWorkspaceBottom.Size = New Size(ClientSize.Width - (outerMargin * 2), bottomBarHeight)

        ' The action panel is 2 pixels shorter than the bottom bar. Its top padding centres the
        ' bottom buttons vertically within that height.
        pnlTopActions.Height = bottomBarHeight - 2
        pnlTopActions.Padding = New Padding(12, CInt((pnlTopActions.Height - bottomButtonHeight) / 2), 12, 4)

        For i As Integer = 0 To WorkspaceBottomActionButtons.Count - 1
            Dim bottomButton As Button = WorkspaceBottomActionButtons(i)
            bottomButton.UseCompatibleTextRendering = False
            bottomButton.Anchor = AnchorStyles.None
            ' Action buttons are sized to their text plus 22 pixels, never narrower than 76, and
            ' share the measured button height.
            bottomButton.Size = New Size(Math.Max(76, TextRenderer.MeasureText(bottomButton.Text, bottomButton.Font).Width + 22), bottomButtonHeight)
        Next

        For i As Integer = 0 To WorkspaceBottomToolButtons.Count - 1
            Dim bottomTool As Button = WorkspaceBottomToolButtons(i)
            ' Tool buttons are moved into FlpTopActions here, so this method controls their parent
            ' as well as their size.
            bottomTool.Parent = FlpTopActions
            bottomTool.UseCompatibleTextRendering = False
            bottomTool.Anchor = AnchorStyles.None
            ' The sixth tool button, index 5, is visible only when Main.LC_SuperBill is true. All
            ' others are always shown.
            bottomTool.Visible = If(i = 5, Main.LC_SuperBill, True)
            bottomTool.Size = New Size(TextRenderer.MeasureText(bottomTool.Text, bottomTool.Font).Width + 20, bottomButtonHeight)
        Next

        ' The dot and the retire check box follow the meta label's right edge.
        ' RefreshWorkspaceShell repeats these same three placements after it changes the text.
        Dim metaRowCenter As Integer = LbWorkspaceMeta.Top - 1
        LbWorkspaceMetaDot.Location = New Point(LbWorkspaceMeta.Right + 8, metaRowCenter - 1)
        ChRetire.Location = New Point(LbWorkspaceMetaDot.Right + 8, metaRowCenter + 3)
        ChRetire.Size = New Size(88, 20)
    End Sub

    ''' <summary>
    ''' Measures text in a temporary bold Segoe UI font of the given size. The Using block disposes
    ''' the font once the size has been taken.
    ''' </summary>
    Private Function MeasureBoldSegoeText(text As String, emSize As Single) As Size
        Using measureFont As New Font("Segoe UI", emSize, FontStyle.Bold)
            Return TextRenderer.MeasureText(text, measureFont)
        End Using
    End Function

    ''' <summary>
    ''' Places the divider, patient name, and meta line to the right of the account value. The
    ''' divider's X depends on the account text's preferred width.
    ''' </summary>
    Private Sub LayoutWorkspaceHeaderInternals()
        If LbWorkspaceAccountValue Is Nothing OrElse LbWorkspacePatientName Is Nothing Then
            Exit Sub
        End If

        ' The divider sits 14 pixels past the account text, or past 92 pixels if the text is
        ' narrower. A longer account number pushes the name and meta line right.
        Dim dividerX As Integer = LbWorkspaceAccountValue.Left + Math.Max(92, LbWorkspaceAccountValue.PreferredWidth) + 14
        If PnAccountDivider IsNot Nothing Then
            PnAccountDivider.Location = New Point(dividerX, 18)
        End If

        LbWorkspacePatientName.Left = dividerX + 18
        LbWorkspacePatientName.Top = 18

        If LbWorkspaceMeta IsNot Nothing Then
            LbWorkspaceMeta.Left = dividerX + 20
            LbWorkspaceMeta.Top = LbWorkspacePatientName.Bottom + 8
        End If
    End Sub

    ''' <summary>
    ''' Fills the header, meta line, and summary cards from the form's fields, then re-places the
    ''' controls whose positions depend on text width.
    ''' </summary>
    Private Sub RefreshWorkspaceShell()
        If PnWorkspaceHeader Is Nothing Then
            Exit Sub
        End If

        Dim mname As String
        Dim accountText As String
        Dim lastName As String
        Dim firstName As String
        Dim metaParts As List(Of String)
        Dim doneText As String
        Dim claimsText As String
        Dim visitText As String
        Dim summaryValues() As String
        Dim metaRowCenter As Integer

        mname = TxMiddleName.Text.Trim

        ' A non-empty middle name becomes a space, its first character, and a period: "Ann" gives
        ' " A.".
        If mname <> "" Then
            mname = " " & Main.Left(mname, 1) & "."
        End If

        accountText = ""
        If TxPan IsNot Nothing Then
            accountText = TxPan.Text.Trim
        End If

        ' Account shows the TxPan text when present, otherwise IdPatient if it is positive,
        ' otherwise "NEW".
        If accountText <> "" Then
            LbWorkspaceAccountValue.Text = accountText
        ElseIf IdPatient > 0 Then
            LbWorkspaceAccountValue.Text = IdPatient.ToString
        Else
            LbWorkspaceAccountValue.Text = "NEW"
        End If

        lastName = TxLastName.Text.Trim
        firstName = TxFirstName.Text.Trim

        ' With both names the result is "Last, First M.". With only a last name the middle initial
        ' is dropped. With only a first name the initial follows it directly.
        If lastName <> "" AndAlso firstName <> "" Then
            LbWorkspacePatientName.Text = lastName & ", " & firstName & mname
        ElseIf lastName <> "" Then
            LbWorkspacePatientName.Text = lastName
        Else
            LbWorkspacePatientName.Text = firstName & mname
        End If

        ' An empty result, meaning no first or last name, shows "New Patient". A middle name alone
        ' still produces text such as " A.".
        If LbWorkspacePatientName.Text = "" Then
            LbWorkspacePatientName.Text = "New Patient"
        End If

        metaParts = New List(Of String)

        ' Dates equal to this fixed literal are left out of the meta line.
        If TxDate.Value <> #12/30/1899# Then
            metaParts.Add("Entry Date: " & TxDate.Value.ToString("MM/dd/yyyy"))
        End If

        If TxDOB.Value <> #12/30/1899# Then
            metaParts.Add("DOB: " & TxDOB.Value.ToString("MM/dd/yyyy"))
        End If

        doneText = "—"
        ' Provider text is built only when CmProvider.Value is positive. Otherwise the part stays
        ' a dash, and it is added to the meta line in every case.
        If CmProvider.Value > 0 Then
            Dim providerCode As String = CmProvider.GetCode().Trim()
            Dim providerName As String = CmProvider.GetFullName().Trim()
            ' Only the text before the first comma of the full name is kept.
            If providerName.Contains(",") Then
                providerName = providerName.Split(","c)(0).Trim()
            End If

            If providerCode <> "" AndAlso providerName <> "" Then
                ' Code "12" with name "Smith" gives "[12] — Smith". A code alone gives "[12]". A
                ' name alone is used as-is.
                doneText = String.Format("[{0}] {1} {2}", providerCode, ChrW(8212), providerName)
            ElseIf providerCode <> "" Then
                doneText = String.Format("[{0}]", providerCode)
            ElseIf providerName <> "" Then
                doneText = providerName
            End If
        End If
        metaParts.Add(doneText)

        claimsText = LbOpenClaimsVal.Text.Trim
        If claimsText = "" Then claimsText = "0"

        visitText = "—"
        ' The last-visit date appears only when the claims count text is not "0". An empty count
        ' is treated as "0", so it shows a dash too.
        If TxVisitsLast.Value <> #12/30/1899# AndAlso claimsText <> "0" Then
            visitText = TxVisitsLast.Value.ToString("MM/dd/yyyy")
        End If
        metaParts.Add(String.Format("Claims: {0}", claimsText))
        metaParts.Add(String.Format("Last: {0}", visitText))
        metaParts.Add(String.Format("Cancels: {0}", Convert.ToInt32(TxNumberCancellation.Value).ToString()))

        ' Parts are joined with a middle dot between double spaces. The entry date and DOB parts
        ' may be absent, but the last four parts are always present.
        LbWorkspaceMeta.Text = String.Join("  ·  ", metaParts.ToArray)
        ' Re-run because the account and name texts just changed, which moves the divider and the
        ' meta line.
        LayoutWorkspaceHeaderInternals()

        ' The order of this array matches WorkspaceSummaryValueLabels by index. Each card shows
        ' the text of the corresponding source label.
        summaryValues = New String() {
            LbPatBalVal.Text,
            LbInsuBalVal.Text,
            LbPendingBalVal.Text,
            LbOpenClaimsVal.Text,
            LbAmountCoPay.Text,
            LbFloatingCoPay.Text,
            LbDeductibles.Text
        }

        ' Copies only as many values as there are labels, so extra values or extra labels are
        ' ignored.
        For i As Integer = 0 To Math.Min(summaryValues.Length, WorkspaceSummaryValueLabels.Count) - 1
            WorkspaceSummaryValueLabels(i).Text = summaryValues(i)
        Next

        UpdateWorkspaceNavSelection()
        UpdateWorkspaceWorkflowSelection()

        ' The meta text changed, so its Right moved. The dot and retire check box are re-placed
        ' from it exactly as in LayoutWorkspaceShell.
        metaRowCenter = LbWorkspaceMeta.Top - 1
        LbWorkspaceMetaDot.Location = New Point(LbWorkspaceMeta.Right + 8, metaRowCenter - 1)
        ChRetire.Location = New Point(LbWorkspaceMetaDot.Right + 8, metaRowCenter + 3)
        ChRetire.Size = New Size(88, 20)
    End Sub

End Class
