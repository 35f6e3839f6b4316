' Lays out the four lower sections of the claim editor (accident, illness, hospitalization with
' claim status, anesthesia) and decides each section's header colour from the values in its
' fields. Blue means the section holds valid or complete data, orange means it is incomplete or
' inconsistent, and a dark grey is the fallback. The Configure*Layout methods position the fields
' through SetLowerField and wire their change and validation events to Update*Indicator. That
' handler invalidates the group box so its header is redrawn and clears any stale tooltip.
' MouseMove over a header strip rebuilds the tooltip text, but only while the colour is orange.
' ArrangeLowerSections places the sections in a two-by-two grid, and UpdateModernVerticalLayout
' then sizes the panels and the form to fit.
Imports System.Reflection
Imports RalmeVio.Busines
Imports RalmeVio.FilesHelper
Partial Public Class FrClaimEdit : Inherits bsFormRf

    ''' <summary>
    ''' Picks the header colour for one of the four lower group boxes. The orange value (196, 78,
    ''' 28) is compared literally in each MouseMove handler to decide whether a tooltip appears, so
    ''' any change to it must be made in both places. For the illness and hospitalization boxes the
    ''' invalid check runs first, so inconsistent data shows orange even though data is present. The
    ''' anesthesia box can only be blue or the fallback grey.
    ''' </summary>
    Private Function GetSectionHeaderColor(ByVal gb As GroupBox) As System.Drawing.Color
        If gb Is GroupBox8 Then
            ' In workers' comp context the accident section is orange until complete, even when
            ' every field is empty. Outside that context: complete gives blue, partial gives
            ' orange, and no data falls through to grey.
            If IsWorkersCompIndicatorContext() Then
                ' IsWorkersCompIndicatorContext may run a database query, and this method is
                ' called on every MouseMove over the header strip.
                If IsWorkersCompAccidentSectionComplete() Then
                    Return Color.FromArgb(20, 92, 190)
                Else
                    Return Color.FromArgb(196, 78, 28)
                End If
            ElseIf IsAccidentSectionComplete() Then
                Return Color.FromArgb(20, 92, 190)
            ElseIf HasAnyAccidentSectionData() Then
                Return Color.FromArgb(196, 78, 28)
            End If
        End If

        If gb Is GroupBox3 Then
            If HasInvalidIllnessSectionData() Then
                Return Color.FromArgb(196, 78, 28)
            End If

            If HasAnyIllnessSectionData() Then
                Return Color.FromArgb(20, 92, 190)
            End If
        End If

        If gb Is GroupBox4 Then
            If HasInvalidHospitalizationSectionData() Then
                Return Color.FromArgb(196, 78, 28)
            End If

            If HasAnyHospitalizationSectionData() Then
                Return Color.FromArgb(20, 92, 190)
            End If
        End If

        If gb Is BxAnesthesia AndAlso HasAnyAnesthesiaSectionData() Then
            Return Color.FromArgb(20, 92, 190)
        End If

        ' Fallback colour for sections with no data, and for any group box not handled above.
        Return Color.FromArgb(58, 68, 82)
    End Function

    ''' <summary>
    ''' True when at least one of Casualty #, date or state is filled. A date counts only if
    ''' DateToEmptyString returns non-empty for it.
    ''' </summary>
    Private Function HasAnyAccidentSectionData() As Boolean
        Return TxCasualityNumber.Text.Trim <> "" OrElse DateToEmptyString(TxLocDate.Value) <> "" OrElse CmState.Value <> Main.C_ID_EMPTY
    End Function

    ''' <summary>
    ''' Same three fields as HasAnyAccidentSectionData, but all of them must be filled.
    ''' </summary>
    Private Function IsAccidentSectionComplete() As Boolean
        Return TxCasualityNumber.Text.Trim <> "" AndAlso DateToEmptyString(TxLocDate.Value) <> "" AndAlso CmState.Value <> Main.C_ID_EMPTY
    End Function

    ''' <summary>
    ''' Workers' comp context applies when the claim condition is the employment condition, or when
    ''' the selected insurance detail belongs to an insurer whose type is the workers' comp type.
    ''' </summary>
    Private Function IsWorkersCompIndicatorContext() As Boolean
        ' The Nothing check keeps the ID lookup from failing when no employment condition is
        ' loaded.
        If Main.DM.Clacon.oEmployment IsNot Nothing AndAlso CmClaimsCondition.Value = Main.DM.Clacon.oEmployment.ID Then
            Return True
        End If

        ' No insurance selected (zero or negative value) means no workers' comp context, and the
        ' query is skipped.
        If CmInsurance.Value <= 0 Then
            Return False
        End If

        ' IFNULL turns a missing insurer type into 0, so an insurer with no type compares as not
        ' workers' comp instead of failing.
        Return Main.DM.GetDataFieldInt("SELECT IFNULL(I.IDINSTYPE,0) FROM INSURDETAILS IDET INNER JOIN INSUR I ON I.ID = IDET.IDINSUR WHERE IDET.ID = " & CmInsurance.Value.ToString & " LIMIT 1") = Main.DM.InsTypePB33.IdWorkersComp
    End Function

    ''' <summary>
    ''' Adds the employment-condition requirement to the three accident fields. With workers' comp
    ''' insurance but a different condition, the section can never be complete and stays orange.
    ''' </summary>
    Private Function IsWorkersCompAccidentSectionComplete() As Boolean
        Return TxCasualityNumber.Text.Trim <> "" AndAlso DateToEmptyString(TxLocDate.Value) <> "" AndAlso CmState.Value <> Main.C_ID_EMPTY AndAlso Main.DM.Clacon.oEmployment IsNot Nothing AndAlso CmClaimsCondition.Value = Main.DM.Clacon.oEmployment.ID
    End Function

    ''' <summary>
    ''' Builds "Missing ..." text listing the empty accident fields in a fixed order. For example,
    ''' with Casualty # filled and state and date empty, it returns "Missing WC State, WC Date".
    ''' </summary>
    Private Function GetWorkersCompAccidentTooltipText() As String
        Dim missingFields As New List(Of String)

        If Not IsWorkersCompIndicatorContext() Then
            Return ""
        End If

        If IsWorkersCompAccidentSectionComplete() Then
            Return ""
        End If

        If TxCasualityNumber.Text.Trim = "" Then
            missingFields.Add("Casualty #")
        End If

        If CmState.Value = Main.C_ID_EMPTY Then
            missingFields.Add("WC State")
        End If

        If DateToEmptyString(TxLocDate.Value) = "" Then
            missingFields.Add("WC Date")
        End If

        ' Reached when all three fields are filled but the condition is not employment. The header
        ' is orange in that case, yet the tooltip text is empty.
        If missingFields.Count = 0 Then
            Return ""
        End If

        Return "Missing " & String.Join(", ", missingFields.ToArray)
    End Function

    ''' <summary>
    ''' The optional parameters let this one routine serve as a TextChanged, Validated or
    ''' SelectedIndexChanged handler and also be called directly. Clearing the tooltip drops text
    ''' computed from old values; the next MouseMove over the header rebuilds it.
    ''' </summary>
    Private Sub UpdateAccidentSectionIndicator(Optional ByVal sender As Object = Nothing, Optional ByVal e As EventArgs = Nothing)
        GroupBox8.Invalidate()
        ToolTip.SetToolTip(GroupBox8, "")
    End Sub

    Private Sub GroupBox8_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GroupBox8.MouseMove
        ' The header strip starts 10 pixels in, is 16 pixels high and spans the box width less 20,
        ' but never less than 100. For a 522-wide box that gives 502 pixels.
        Dim oHeaderBounds As Rectangle = New Rectangle(10, 0, Math.Max(100, GroupBox8.Width - 20), 16)
        If Not oHeaderBounds.Contains(e.Location) Then
            ToolTip.SetToolTip(GroupBox8, "")
            Return
        End If

        ' Only an orange header carries an explanation, so every other colour clears the tooltip.
        If GetSectionHeaderColor(GroupBox8) <> Color.FromArgb(196, 78, 28) Then
            ToolTip.SetToolTip(GroupBox8, "")
            Return
        End If

        ' SetToolTip runs on every mouse move inside the strip, so the text always reflects the
        ' current field values.
        ToolTip.SetToolTip(GroupBox8, GetWorkersCompAccidentTooltipText())
    End Sub

    Private Sub GroupBox8_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles GroupBox8.MouseLeave
        ToolTip.SetToolTip(GroupBox8, "")
    End Sub

    ''' <summary>
    ''' True when either illness date or either qualifier is set, even if its partner is missing.
    ''' </summary>
    Private Function HasAnyIllnessSectionData() As Boolean
        Return IsIllnessDateUsed(TxCurIllnes) OrElse IsIllnessQualifierUsed(CmCurrentIllnessQualifier.Value) OrElse IsIllnessDateUsed(TxFirstDate) OrElse IsIllnessQualifierUsed(CmOtherDateQualifier.Value)
    End Function

    ''' <summary>
    ''' Invalid when either date/qualifier pair has one half filled without the other.
    ''' </summary>
    Private Function HasInvalidIllnessSectionData() As Boolean
        Return Not IsIllnessDateQualifierPairValid(TxCurIllnes, CmCurrentIllnessQualifier.Value) OrElse Not IsIllnessDateQualifierPairValid(TxFirstDate, CmOtherDateQualifier.Value)
    End Function

    ''' <summary>
    ''' A pair is valid when both halves are set or both are empty, which is why the two booleans
    ''' are compared for equality.
    ''' </summary>
    Private Function IsIllnessDateQualifierPairValid(ByVal oDate As RalmeVio.bsMask.bsDateTextBox, ByVal nQualifierId As Integer) As Boolean
        Dim bHasDate As Boolean = IsIllnessDateUsed(oDate)
        Dim bHasQualifier As Boolean = IsIllnessQualifierUsed(nQualifierId)
        Return bHasDate = bHasQualifier
    End Function

    Private Function IsIllnessDateUsed(ByVal oDate As RalmeVio.bsMask.bsDateTextBox) As Boolean
        ' An empty date (1/1/1900 as loaded, 12/30/1899 once a typed date is cleared) means no date
        ' has been entered. This applies to every date field in these sections.
        Return DateToEmptyString(oDate.Value) <> ""
    End Function

    ''' <summary>
    ''' A qualifier ID of 0 means no qualifier is selected.
    ''' </summary>
    Private Function IsIllnessQualifierUsed(ByVal nQualifierId As Integer) As Boolean
        Return nQualifierId <> 0
    End Function

    ''' <summary>
    ''' Gives at most one message per pair because of the If/ElseIf. For example, a current illness
    ''' date with no qualifier, plus a same-or-similar qualifier with no date, yields "Current
    ''' Illness date requires qualifier, Same or Similar qualifier requires date".
    ''' </summary>
    Private Function GetIllnessSectionTooltipText() As String
        Dim oProblems As New List(Of String)

        If IsIllnessDateUsed(TxCurIllnes) AndAlso Not IsIllnessQualifierUsed(CmCurrentIllnessQualifier.Value) Then
            oProblems.Add("Current Illness date requires qualifier")
        ElseIf Not IsIllnessDateUsed(TxCurIllnes) AndAlso IsIllnessQualifierUsed(CmCurrentIllnessQualifier.Value) Then
            oProblems.Add("Current Illness qualifier requires date")
        End If

        If IsIllnessDateUsed(TxFirstDate) AndAlso Not IsIllnessQualifierUsed(CmOtherDateQualifier.Value) Then
            oProblems.Add("Same or Similar date requires qualifier")
        ElseIf Not IsIllnessDateUsed(TxFirstDate) AndAlso IsIllnessQualifierUsed(CmOtherDateQualifier.Value) Then
            oProblems.Add("Same or Similar qualifier requires date")
        End If

        ' Empty when both pairs are consistent. MouseMove asks for this text only when the header
        ' is orange, which requires at least one problem.
        Return String.Join(", ", oProblems.ToArray)
    End Function

    ''' <summary>
    ''' Same role as UpdateAccidentSectionIndicator, for the illness box.
    ''' </summary>
    Private Sub UpdateIllnessSectionIndicator(Optional ByVal sender As Object = Nothing, Optional ByVal e As EventArgs = Nothing)
        GroupBox3.Invalidate()
        ToolTip.SetToolTip(GroupBox3, "")
    End Sub

    Private Sub GroupBox3_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GroupBox3.MouseMove
        ' Same header-strip rectangle as the accident box.
        Dim oHeaderBounds As Rectangle = New Rectangle(10, 0, Math.Max(100, GroupBox3.Width - 20), 16)
        If Not oHeaderBounds.Contains(e.Location) Then
            ToolTip.SetToolTip(GroupBox3, "")
            Return
        End If

        If GetSectionHeaderColor(GroupBox3) <> Color.FromArgb(196, 78, 28) Then
            ToolTip.SetToolTip(GroupBox3, "")
            Return
        End If

        ToolTip.SetToolTip(GroupBox3, GetIllnessSectionTooltipText())
    End Sub

    Private Sub GroupBox3_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles GroupBox3.MouseLeave
        ToolTip.SetToolTip(GroupBox3, "")
    End Sub

    ''' <summary>
    ''' Any of the eight fields (two date pairs, 10d, Box 19, status and ref) counts as data and
    ''' turns the header blue when nothing is invalid.
    ''' </summary>
    Private Function HasAnyHospitalizationSectionData() As Boolean
        Return DateToEmptyString(TxHospFrom.Value) <> "" OrElse DateToEmptyString(TxHospTo.Value) <> "" OrElse DateToEmptyString(TxUnableFrom.Value) <> "" OrElse DateToEmptyString(TxUnableTo.Value) <> "" OrElse Tx10d.Text.Trim <> "" OrElse TxBox19.Text.Trim <> "" OrElse CmClaimFreqCodes.Value <> 0 OrElse TxClaimStatusRef.Text.Trim <> ""
    End Function

    ''' <summary>
    ''' Only the Hospitalized From/To pair is checked here. A From date without a To date is
    ''' accepted.
    ''' </summary>
    Private Function HasInvalidHospitalizationSectionData() As Boolean
        ' A To date with no From date is invalid.
        If DateToEmptyString(TxHospTo.Value) <> "" AndAlso DateToEmptyString(TxHospFrom.Value) = "" Then
            Return True
        End If

        ' The comparison runs only when both dates are set, so an empty value never counts as an
        ' earlier date.
        If DateToEmptyString(TxHospFrom.Value) <> "" AndAlso DateToEmptyString(TxHospTo.Value) <> "" AndAlso TxHospTo.Value < TxHospFrom.Value Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Checks three pairs independently, each giving at most one message. Status and Ref must be
    ''' both set or both empty; for example, a status code with a blank Ref adds "Status requires
    ''' Ref".
    ''' </summary>
    Private Function GetHospitalizationSectionTooltipText() As String
        Dim oProblems As New List(Of String)

        If DateToEmptyString(TxHospTo.Value) <> "" AndAlso DateToEmptyString(TxHospFrom.Value) = "" Then
            oProblems.Add("Hospitalized To date requires From date")
        ElseIf DateToEmptyString(TxHospFrom.Value) <> "" AndAlso DateToEmptyString(TxHospTo.Value) <> "" AndAlso TxHospTo.Value < TxHospFrom.Value Then
            oProblems.Add("Hospitalized To date cannot be earlier than From date")
        End If

        If DateToEmptyString(TxUnableTo.Value) <> "" AndAlso DateToEmptyString(TxUnableFrom.Value) = "" Then
            oProblems.Add("Unable To date requires From date")
        ElseIf DateToEmptyString(TxUnableFrom.Value) <> "" AndAlso DateToEmptyString(TxUnableTo.Value) <> "" AndAlso TxUnableTo.Value < TxUnableFrom.Value Then
            oProblems.Add("Unable To date cannot be earlier than From date")
        End If

        ' A CmClaimFreqCodes value of 0 means no status is selected.
        If CmClaimFreqCodes.Value <> 0 AndAlso TxClaimStatusRef.Text.Trim = "" Then
            oProblems.Add("Status requires Ref")
        ElseIf CmClaimFreqCodes.Value = 0 AndAlso TxClaimStatusRef.Text.Trim <> "" Then
            oProblems.Add("Ref requires Status")
        End If

        Return String.Join(", ", oProblems.ToArray)
    End Function

    ''' <summary>
    ''' Same role as UpdateAccidentSectionIndicator, for the hospitalization box, which also
    ''' contains the claim status fields.
    ''' </summary>
    Private Sub UpdateHospitalizationSectionIndicator(Optional ByVal sender As Object = Nothing, Optional ByVal e As EventArgs = Nothing)
        GroupBox4.Invalidate()
        ToolTip.SetToolTip(GroupBox4, "")
    End Sub

    ''' <summary>
    ''' Same header-strip test as the other sections; the tooltip text comes from
    ''' GetHospitalizationSectionTooltipText.
    ''' </summary>
    Private Sub GroupBox4_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GroupBox4.MouseMove
        Dim oHeaderBounds As Rectangle = New Rectangle(10, 0, Math.Max(100, GroupBox4.Width - 20), 16)
        If Not oHeaderBounds.Contains(e.Location) Then
            ToolTip.SetToolTip(GroupBox4, "")
            Return
        End If

        If GetSectionHeaderColor(GroupBox4) <> Color.FromArgb(196, 78, 28) Then
            ToolTip.SetToolTip(GroupBox4, "")
            Return
        End If

        ToolTip.SetToolTip(GroupBox4, GetHospitalizationSectionTooltipText())
    End Sub

    Private Sub GroupBox4_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles GroupBox4.MouseLeave
        ToolTip.SetToolTip(GroupBox4, "")
    End Sub

    ''' <summary>
    ''' Any anesthesia time other than 1/1/1900, or any non-zero minutes, units or amount value,
    ''' counts as data. This section has no invalid state.
    ''' </summary>
    Private Function HasAnyAnesthesiaSectionData() As Boolean
        Return TxAnesFrom.Value <> #1/1/1900# OrElse TxAnesTo.Value <> #1/1/1900# OrElse TxTotalMinutes.Value <> 0 OrElse TxMinutesIntoUnits.Value <> 0 OrElse TxMinutesDlr.Value <> 0
    End Function

    ''' <summary>
    ''' Only invalidates the box. The anesthesia box has no tooltip handling, so there is nothing to
    ''' clear.
    ''' </summary>
    Private Sub UpdateAnesthesiaSectionIndicator(Optional ByVal sender As Object = Nothing, Optional ByVal e As EventArgs = Nothing)
        BxAnesthesia.Invalidate()
    End Sub

    ''' <summary>
    ''' Moves GroupBox6 inside GroupBox4 and lays out its 10d, Box 19, Status and Ref fields.
    ''' ConfigureHospitalizationLayout sets other positions and sizes for these same controls, so
    ''' whichever runs later decides the final layout.
    ''' </summary>
    Private Sub ConfigureClaimStatusSection()
        GroupBox6.Text = "Claim status / Box 19"
        GroupBox6.BackColor = Color.White
        GroupBox6.Location = New Point(295, 16)
        GroupBox6.Size = New Size(205, 120)
        ' Adding GroupBox6 to GroupBox4's Controls makes GroupBox4 its parent, so the points above
        ' are relative to the hospitalization box.
        GroupBox4.Controls.Add(GroupBox6)

        BsLabel12.Location = New Point(10, 20)
        BsLabel12.Text = "10d"
        Tx10d.Location = New Point(58, 18)
        Tx10d.Size = New Size(132, 20)

        BsLabel13.Location = New Point(10, 45)
        BsLabel13.Text = "Box 19"
        TxBox19.Location = New Point(58, 43)
        TxBox19.Size = New Size(132, 20)

        BsLabel18.Location = New Point(10, 70)
        BsLabel18.Text = "Status"
        CmClaimFreqCodes.Location = New Point(58, 68)
        CmClaimFreqCodes.Size = New Size(70, 21)

        BsLabel30.Location = New Point(132, 70)
        BsLabel30.Text = "Ref"
        TxClaimStatusRef.Location = New Point(152, 68)
        TxClaimStatusRef.Size = New Size(38, 20)
    End Sub

    ''' <summary>
    ''' Each layout method touches its own section's controls and ends by refreshing that section's
    ''' indicator.
    ''' </summary>
    Private Sub ConfigureLowerFieldLayouts()
        ConfigureAccidentLayout()
        ConfigureIllnessLayout()
        ConfigureHospitalizationLayout()
        ConfigureAnesthesiaLayout()
    End Sub

    ''' <summary>
    ''' Uses a two-column, two-row grid: Casualty # and Condition on the left, State and Date on the
    ''' right.
    ''' </summary>
    Private Sub ConfigureAccidentLayout()
        Dim nLabelX As Integer = 18
        Dim nValueX As Integer = 104
        Dim nSecondLabelX As Integer = 286
        Dim nSecondValueX As Integer = 344
        Dim nFirstRowY As Integer = 30
        Dim nSecondRowY As Integer = 58

        ' Sets the label text here, so the form designer's caption for this label is replaced.
        BsLabel26.Text = "Casualty #"

        SetLowerField(Label3, CmClaimsCondition, nLabelX, nValueX, nSecondRowY, 78, 150)
        SetLowerField(BsLabel26, TxCasualityNumber, nLabelX, nValueX, nFirstRowY, 78, 150)
        SetLowerField(Label4, CmState, nSecondLabelX, nSecondValueX, nFirstRowY, 48, 82)
        SetLowerField(BsLabel7, TxLocDate, nSecondLabelX, nSecondValueX, nSecondRowY, 48, 70)

        ' Each handler is removed before it is added, so calling this method again does not attach
        ' it twice. RemoveHandler does nothing when the handler is not attached.
        RemoveHandler TxCasualityNumber.TextChanged, AddressOf UpdateAccidentSectionIndicator
        AddHandler TxCasualityNumber.TextChanged, AddressOf UpdateAccidentSectionIndicator
        RemoveHandler TxLocDate.TextChanged, AddressOf UpdateAccidentSectionIndicator
        AddHandler TxLocDate.TextChanged, AddressOf UpdateAccidentSectionIndicator
        RemoveHandler TxLocDate.Validated, AddressOf UpdateAccidentSectionIndicator
        AddHandler TxLocDate.Validated, AddressOf UpdateAccidentSectionIndicator
        RemoveHandler CmState.SelectedIndexChanged, AddressOf UpdateAccidentSectionIndicator
        AddHandler CmState.SelectedIndexChanged, AddressOf UpdateAccidentSectionIndicator
        RemoveHandler CmState.Validated, AddressOf UpdateAccidentSectionIndicator
        AddHandler CmState.Validated, AddressOf UpdateAccidentSectionIndicator
        RemoveHandler CmClaimsCondition.SelectedIndexChanged, AddressOf UpdateAccidentSectionIndicator
        AddHandler CmClaimsCondition.SelectedIndexChanged, AddressOf UpdateAccidentSectionIndicator
        RemoveHandler CmClaimsCondition.Validated, AddressOf UpdateAccidentSectionIndicator
        AddHandler CmClaimsCondition.Validated, AddressOf UpdateAccidentSectionIndicator
        ' Clears any tooltip left from before the layout change.
        ToolTip.SetToolTip(GroupBox8, "")
        ' Refreshes the indicator once so the header matches the values already loaded.
        UpdateAccidentSectionIndicator()
    End Sub

    ''' <summary>
    ''' The two date/qualifier pairs take the first two rows. Last Seen, X-Ray, Acute Manifestation
    ''' and spinal manipulation fill rows three and four but are not wired to the indicator, because
    ''' they do not affect its colour.
    ''' </summary>
    Private Sub ConfigureIllnessLayout()
        Dim nLabelX As Integer = 18
        Dim nValueX As Integer = 116
        Dim nSecondLabelX As Integer = 274
        Dim nSecondValueX As Integer = 374
        Dim nDateY As Integer = 30
        Dim nQualifierY As Integer = 58
        Dim nSecondaryDateY As Integer = 88
        Dim nSecondaryQualifierY As Integer = 116

        SetLowerField(Label9, TxCurIllnes, nLabelX, nValueX, nDateY, 90, 70)
        SetLowerField(BsLabel40, CmCurrentIllnessQualifier, nLabelX, nValueX, nQualifierY, 90, 132)
        SetLowerField(Label17, TxFirstDate, nSecondLabelX, nSecondValueX, nDateY, 92, 70)
        SetLowerField(BsLabel19, CmOtherDateQualifier, nSecondLabelX, nSecondValueX, nQualifierY, 92, 132)

        SetLowerField(LbLastSeen, TxLastSeen, nLabelX, nValueX, nSecondaryDateY, 90, 70)
        SetLowerField(BsLabel25, TxXRayDate, nSecondLabelX, nSecondValueX, nSecondaryDateY, 92, 70)
        SetLowerField(LbAcuteMan, TxAcuteMan, nLabelX, nValueX, nSecondaryQualifierY, 90, 70)
        SetLowerField(BsLabel1, CmSpinalManipulationInfo, nSecondLabelX, nSecondValueX, nSecondaryQualifierY, 92, 132)

        RemoveHandler TxCurIllnes.TextChanged, AddressOf UpdateIllnessSectionIndicator
        AddHandler TxCurIllnes.TextChanged, AddressOf UpdateIllnessSectionIndicator
        RemoveHandler TxCurIllnes.Validated, AddressOf UpdateIllnessSectionIndicator
        AddHandler TxCurIllnes.Validated, AddressOf UpdateIllnessSectionIndicator
        RemoveHandler CmCurrentIllnessQualifier.SelectedIndexChanged, AddressOf UpdateIllnessSectionIndicator
        AddHandler CmCurrentIllnessQualifier.SelectedIndexChanged, AddressOf UpdateIllnessSectionIndicator
        RemoveHandler CmCurrentIllnessQualifier.Validated, AddressOf UpdateIllnessSectionIndicator
        AddHandler CmCurrentIllnessQualifier.Validated, AddressOf UpdateIllnessSectionIndicator
        RemoveHandler TxFirstDate.TextChanged, AddressOf UpdateIllnessSectionIndicator
        AddHandler TxFirstDate.TextChanged, AddressOf UpdateIllnessSectionIndicator
        RemoveHandler TxFirstDate.Validated, AddressOf UpdateIllnessSectionIndicator
        AddHandler TxFirstDate.Validated, AddressOf UpdateIllnessSectionIndicator
        RemoveHandler CmOtherDateQualifier.SelectedIndexChanged, AddressOf UpdateIllnessSectionIndicator
        AddHandler CmOtherDateQualifier.SelectedIndexChanged, AddressOf UpdateIllnessSectionIndicator
        RemoveHandler CmOtherDateQualifier.Validated, AddressOf UpdateIllnessSectionIndicator
        AddHandler CmOtherDateQualifier.Validated, AddressOf UpdateIllnessSectionIndicator
        UpdateIllnessSectionIndicator()
    End Sub

    ''' <summary>
    ''' The To labels are placed 3 pixels lower than their row, which lines their text up with the
    ''' 20-pixel-high date boxes beside them.
    ''' </summary>
    Private Sub ConfigureHospitalizationLayout()
        Dim nLabelX As Integer = 18
        Dim nFromValueX As Integer = 104
        Dim nToLabelX As Integer = 182
        Dim nToValueX As Integer = 206
        Dim nFirstRowY As Integer = 32
        Dim nSecondRowY As Integer = 62

        SetLowerField(Label16, TxHospFrom, nLabelX, nFromValueX, nFirstRowY, 78, 70)
        Label19.Location = New Point(nToLabelX, nFirstRowY + 3)
        Label19.Size = New Size(20, 18)
        TxHospTo.Location = New Point(nToValueX, nFirstRowY)
        TxHospTo.Size = New Size(70, 20)

        SetLowerField(Label15, TxUnableFrom, nLabelX, nFromValueX, nSecondRowY, 78, 70)
        Label20.Location = New Point(nToLabelX, nSecondRowY + 3)
        Label20.Size = New Size(20, 18)
        TxUnableTo.Location = New Point(nToValueX, nSecondRowY)
        TxUnableTo.Size = New Size(70, 20)

        BtMedicaid.Location = New Point(nLabelX, 96)
        BtMedicaid.Size = New Size(104, 25)
        BtSuppInfo.Location = New Point(130, 96)
        BtSuppInfo.Size = New Size(140, 25)

        ' These positions override the ones set in ConfigureClaimStatusSection for the same
        ' controls.
        GroupBox6.Location = New Point(294, 20)
        GroupBox6.Size = New Size(212, 112)
        SetLowerField(BsLabel12, Tx10d, 12, 76, 22, 58, 120)
        BsLabel12.Text = "10d"
        SetLowerField(BsLabel13, TxBox19, 12, 76, 50, 58, 120)
        SetLowerField(BsLabel18, CmClaimFreqCodes, 12, 76, 78, 58, 70)
        BsLabel18.Text = "Status"
        BsLabel30.Location = New Point(150, 81)
        BsLabel30.Size = New Size(24, 18)
        TxClaimStatusRef.Location = New Point(176, 78)
        TxClaimStatusRef.Size = New Size(30, 20)

        RemoveHandler TxHospFrom.TextChanged, AddressOf UpdateHospitalizationSectionIndicator
        AddHandler TxHospFrom.TextChanged, AddressOf UpdateHospitalizationSectionIndicator
        RemoveHandler TxHospFrom.Validated, AddressOf UpdateHospitalizationSectionIndicator
        AddHandler TxHospFrom.Validated, AddressOf UpdateHospitalizationSectionIndicator
        RemoveHandler TxHospTo.TextChanged, AddressOf UpdateHospitalizationSectionIndicator
        AddHandler TxHospTo.TextChanged, AddressOf UpdateHospitalizationSectionIndicator
        RemoveHandler TxHospTo.Validated, AddressOf UpdateHospitalizationSectionIndicator
        AddHandler TxHospTo.Validated, AddressOf UpdateHospitalizationSectionIndicator
        RemoveHandler TxUnableFrom.TextChanged, AddressOf UpdateHospitalizationSectionIndicator
        AddHandler TxUnableFrom.TextChanged, AddressOf UpdateHospitalizationSectionIndicator
        RemoveHandler TxUnableFrom.Validated, AddressOf UpdateHospitalizationSectionIndicator
        AddHandler TxUnableFrom.Validated, AddressOf UpdateHospitalizationSectionIndicator
        RemoveHandler TxUnableTo.TextChanged, AddressOf UpdateHospitalizationSectionIndicator
        AddHandler TxUnableTo.TextChanged, AddressOf UpdateHospitalizationSectionIndicator
        RemoveHandler TxUnableTo.Validated, AddressOf UpdateHospitalizationSectionIndicator
        AddHandler TxUnableTo.Validated, AddressOf UpdateHospitalizationSectionIndicator
        ' 10d and Box 19 are wired only to TextChanged; the other fields also react to Validated.
        RemoveHandler Tx10d.TextChanged, AddressOf UpdateHospitalizationSectionIndicator
        AddHandler Tx10d.TextChanged, AddressOf UpdateHospitalizationSectionIndicator
        RemoveHandler TxBox19.TextChanged, AddressOf UpdateHospitalizationSectionIndicator
        AddHandler TxBox19.TextChanged, AddressOf UpdateHospitalizationSectionIndicator
        RemoveHandler CmClaimFreqCodes.SelectedIndexChanged, AddressOf UpdateHospitalizationSectionIndicator
        AddHandler CmClaimFreqCodes.SelectedIndexChanged, AddressOf UpdateHospitalizationSectionIndicator
        RemoveHandler CmClaimFreqCodes.Validated, AddressOf UpdateHospitalizationSectionIndicator
        AddHandler CmClaimFreqCodes.Validated, AddressOf UpdateHospitalizationSectionIndicator
        RemoveHandler TxClaimStatusRef.TextChanged, AddressOf UpdateHospitalizationSectionIndicator
        AddHandler TxClaimStatusRef.TextChanged, AddressOf UpdateHospitalizationSectionIndicator
        RemoveHandler TxClaimStatusRef.Validated, AddressOf UpdateHospitalizationSectionIndicator
        AddHandler TxClaimStatusRef.Validated, AddressOf UpdateHospitalizationSectionIndicator
        UpdateHospitalizationSectionIndicator()
    End Sub

    ''' <summary>
    ''' Places the From and To times with Total Minutes in the first row, and Minutes into Units
    ''' with the amount field in the second.
    ''' </summary>
    Private Sub ConfigureAnesthesiaLayout()
        Dim nFirstRowY As Integer = 32
        Dim nSecondRowY As Integer = 62

        SetLowerField(BsLabel29, TxAnesFrom, 18, 52, nFirstRowY, 26, 55)
        SetLowerField(BsLabel14, TxAnesTo, 120, 148, nFirstRowY, 22, 55)
        SetLowerField(BsLabel5, TxTotalMinutes, 246, 348, nFirstRowY, 94, 62)
        SetLowerField(BsLabel6, TxMinutesIntoUnits, 18, 132, nSecondRowY, 106, 70)
        SetLowerField(Label1, TxMinutesDlr, 246, 348, nSecondRowY, 94, 62)

        RemoveHandler TxAnesFrom.TextChanged, AddressOf UpdateAnesthesiaSectionIndicator
        AddHandler TxAnesFrom.TextChanged, AddressOf UpdateAnesthesiaSectionIndicator
        RemoveHandler TxAnesFrom.Validated, AddressOf UpdateAnesthesiaSectionIndicator
        AddHandler TxAnesFrom.Validated, AddressOf UpdateAnesthesiaSectionIndicator
        RemoveHandler TxAnesTo.TextChanged, AddressOf UpdateAnesthesiaSectionIndicator
        AddHandler TxAnesTo.TextChanged, AddressOf UpdateAnesthesiaSectionIndicator
        RemoveHandler TxAnesTo.Validated, AddressOf UpdateAnesthesiaSectionIndicator
        AddHandler TxAnesTo.Validated, AddressOf UpdateAnesthesiaSectionIndicator
        RemoveHandler TxTotalMinutes.TextChanged, AddressOf UpdateAnesthesiaSectionIndicator
        AddHandler TxTotalMinutes.TextChanged, AddressOf UpdateAnesthesiaSectionIndicator
        RemoveHandler TxTotalMinutes.Validated, AddressOf UpdateAnesthesiaSectionIndicator
        AddHandler TxTotalMinutes.Validated, AddressOf UpdateAnesthesiaSectionIndicator
        RemoveHandler TxMinutesIntoUnits.TextChanged, AddressOf UpdateAnesthesiaSectionIndicator
        AddHandler TxMinutesIntoUnits.TextChanged, AddressOf UpdateAnesthesiaSectionIndicator
        RemoveHandler TxMinutesIntoUnits.Validated, AddressOf UpdateAnesthesiaSectionIndicator
        AddHandler TxMinutesIntoUnits.Validated, AddressOf UpdateAnesthesiaSectionIndicator
        RemoveHandler TxMinutesDlr.TextChanged, AddressOf UpdateAnesthesiaSectionIndicator
        AddHandler TxMinutesDlr.TextChanged, AddressOf UpdateAnesthesiaSectionIndicator
        RemoveHandler TxMinutesDlr.Validated, AddressOf UpdateAnesthesiaSectionIndicator
        AddHandler TxMinutesDlr.Validated, AddressOf UpdateAnesthesiaSectionIndicator
        UpdateAnesthesiaSectionIndicator()
    End Sub

    ''' <summary>
    ''' Places a label and its input on the same row. AutoSize is turned off so the label keeps the
    ''' fixed width and 20-pixel height given here. The input keeps its own height and only its
    ''' width changes.
    ''' </summary>
    Private Sub SetLowerField(ByVal label As Control, ByVal input As Control, ByVal labelX As Integer, ByVal inputX As Integer, ByVal y As Integer, ByVal labelWidth As Integer, ByVal inputWidth As Integer)
        label.AutoSize = False
        label.Location = New Point(labelX, y)
        label.Size = New Size(labelWidth, 20)
        input.Location = New Point(inputX, y)
        input.Size = New Size(inputWidth, input.Height)
    End Sub

    ''' <summary>
    ''' Sets up a section in its collapsed state: 522 wide and 28 high, with every child hidden so
    ''' only the header shows. The expanded height is stored in Tag, and clicks on the box are
    ''' routed to LowerSection_Click.
    ''' </summary>
    Private Sub ConfigureLowerSection(ByVal gb As GroupBox, ByVal title As String, ByVal x As Integer, ByVal y As Integer, Optional ByVal expandedHeight As Integer = 118)
        ApplySectionChrome(gb, title, True)
        gb.Location = New Point(x, y)
        gb.Size = New Size(522, 28)
        gb.Tag = expandedHeight
        gb.Cursor = Cursors.Hand
        PnModernLower.Controls.Add(gb)

        For Each oControl As Control In gb.Controls
            oControl.Visible = False
        Next

        ' Removed before being added so that setting up the same box again does not double the
        ' click handler.
        RemoveHandler gb.Click, AddressOf LowerSection_Click
        AddHandler gb.Click, AddressOf LowerSection_Click
    End Sub

    ''' <summary>
    ''' Arranges the sections in a two-by-two grid. The right column starts at 542, which is the
    ''' 522-pixel section width plus a 20-pixel gap. The second row sits 8 pixels below the taller
    ''' of the two top boxes; for example, heights 28 and 118 put the second row at y 126.
    ''' </summary>
    Private Sub ArrangeLowerSections()
        Dim nLeftX As Integer = 0
        Dim nRightX As Integer = 542
        Dim nSpacing As Integer = 8
        Dim nSecondRowY As Integer = Math.Max(GroupBox8.Height, GroupBox3.Height) + nSpacing

        GroupBox8.Location = New Point(nLeftX, 0)
        GroupBox3.Location = New Point(nRightX, 0)
        GroupBox4.Location = New Point(nLeftX, nSecondRowY)
        BxAnesthesia.Location = New Point(nRightX, nSecondRowY)
        UpdateModernVerticalLayout()
    End Sub

    ''' <summary>
    ''' Fits the lower and bottom panels to their content, then sizes the form to the content or to
    ''' the space left in the main window, whichever is smaller. When the content is taller than
    ''' that, scrolling is turned on.
    ''' </summary>
    Private Sub UpdateModernVerticalLayout()
        ' Returns early when the panels do not exist yet.
        If PnModernLower Is Nothing OrElse PnModernBottom Is Nothing Then
            Return
        End If

        Dim nLowerHeight As Integer = Math.Max(GroupBox4.Bottom, BxAnesthesia.Bottom)
        PnModernLower.Height = nLowerHeight
        PnModernBottom.Top = PnModernLower.Bottom + 8

        ' The content height is the bottom edge of the last panel.
        Dim nContentHeight As Integer = PnModernBottom.Bottom
        Dim nViewportHeight As Integer = nContentHeight
        PnModernRoot.Height = nContentHeight

        If Main.oFrMain IsNot Nothing Then
            ' For example, a main client height of 800 with this form at Top 100 leaves 692
            ' pixels. Content of 900 then gets a 692-pixel viewport and scrolls, while content of
            ' 600 fits without scrolling. The viewport is never smaller than 520 unless the
            ' content itself is smaller.
            Dim nAvailableHeight As Integer = Main.oFrMain.ClientSize.Height - Me.Top - 8
            nViewportHeight = Math.Min(nContentHeight, Math.Max(520, nAvailableHeight))
        End If

        ' The client size is set only when it differs, which avoids a needless resize.
        If ClientSize.Height <> nViewportHeight Then
            ClientSize = New Size(ClientSize.Width, nViewportHeight)
        End If

        If nContentHeight > nViewportHeight Then
            AutoScrollMinSize = New Size(0, nContentHeight)
        Else
            ' Clearing the minimum size turns off scrolling once the content fits.
            AutoScrollMinSize = System.Drawing.Size.Empty
        End If
    End Sub

End Class
