Public Class FrClaimPrt
    ''' <summary>
    ''' Claim id passed to whichever report the print button creates.
    ''' </summary>
    Private IdClaim As Int32
    Private IdPatient As Int32
    Private IdInsurDet As Int32
    ''' <summary>
    ''' When True the claim prints as a CMS 1500 form and the UB04 check box is disabled; when False
    ''' the reverse holds.
    ''' </summary>
    Private IsHCFA1500 As Boolean
    ''' <summary>
    ''' The caller sets these flags for the insurance levels the claim has, and each one gates its
    ''' CMS and UB04 radio buttons. The constructor's SetControls call runs before they can be set,
    ''' so the buttons only follow them once SetControls runs again.
    ''' </summary>
    Public IsPrimary As Boolean = False
    Public IsSecondary As Boolean = False
    Public IsTertiary As Boolean = False
    Public IsIndependent As Boolean = False

    Public Sub New(ByVal IdPatient As Int32, ByVal IdClaim As Int32, ByVal IdInsurDet As Int32, ByVal IsHCFA1500 As Boolean)

        InitializeComponent()

        Me.IdClaim = IdClaim
        Me.IdPatient = IdPatient
        Me.IdInsurDet = IdInsurDet
        Me.IsHCFA1500 = IsHCFA1500
        ' Runs after the fields are assigned because SetControls reads IsHCFA1500.
        FormNew()

    End Sub

    Private Sub FormNew()

        SetControls()

    End Sub

    ''' <summary>
    ''' Recomputes the enabled state of the controls from the form type, the insurance flags and the
    ''' check boxes; the check box handlers call it on every change.
    ''' </summary>
    Public Sub SetControls()

        ' Statements are unticked and locked unless the user has either right or one of the Main
        ' flags is set.
        If Not (Main.SC.GetRight("ENSTATEMENTS").CanAccess Or Main.SC.GetRight("ENSUPER").CanAccess Or Main.IsSupport Or Main.IsDev Or Main.IsEssj) Then
            ChIsStatements.Checked = False
            ChIsStatements.Enabled = False
        End If

        If Not IsHCFA1500 Then
            ChIsHCFA1500.Enabled = False
            ChIsUB04.Enabled = True
        Else
            ChIsUB04.Enabled = False
            ChIsHCFA1500.Enabled = True
        End If

        ' Print stays disabled until at least one of the three report boxes is ticked.
        If ChIsHCFA1500.Checked = False And ChIsStatements.Checked = False And ChIsUB04.Checked = False Then
            BtPrint.Enabled = False
        Else
            BtPrint.Enabled = True
        End If

        If ChIsStatements.Checked = True Then
            ChIsRecTransaction.Enabled = True
        Else
            ChIsRecTransaction.Enabled = False
        End If

        'radiobuttons to choose insurance for report CMS 1500
        RbCMS_Pri.Enabled = IsPrimary AndAlso IsHCFA1500 AndAlso ChIsHCFA1500.Checked
        RbCMS_Sec.Enabled = IsSecondary AndAlso IsHCFA1500 AndAlso ChIsHCFA1500.Checked
        RbCMS_Ter.Enabled = IsTertiary AndAlso IsHCFA1500 AndAlso ChIsHCFA1500.Checked
        RbCMS_Ind.Enabled = IsIndependent AndAlso IsHCFA1500 AndAlso ChIsHCFA1500.Checked
        'radiobuttons to choose insurance for report UB04
        RbUB_Pri.Enabled = IsPrimary AndAlso Not IsHCFA1500 AndAlso ChIsUB04.Checked
        RbUB_Sec.Enabled = IsSecondary AndAlso Not IsHCFA1500 AndAlso ChIsUB04.Checked
        RbUB_Ter.Enabled = IsTertiary AndAlso Not IsHCFA1500 AndAlso ChIsUB04.Checked
        RbUB_Ind.Enabled = IsIndependent AndAlso Not IsHCFA1500 AndAlso ChIsUB04.Checked

    End Sub
    Private Sub BtPrint_Click(sender As Object, e As EventArgs) Handles BtPrint.Click
        ' Form printing wins: if a form box and Statements are both ticked, only the form prints.
        If ChIsHCFA1500.Checked Or ChIsUB04.Checked Then
            Dim IdInsType As Int32
            If ChIsHCFA1500.Checked Then
                ' The first checked radio button decides; with none checked the handler exits,
                ' leaving the form open.
                Select Case True
                    Case RbCMS_Pri.Checked
                        IdInsType = Main.PRIMARY
                    Case RbCMS_Sec.Checked
                        IdInsType = Main.SECONDARY
                    Case RbCMS_Ter.Checked
                        IdInsType = Main.TERTIARY
                    Case RbCMS_Ind.Checked
                        IdInsType = Main.INDEPENDENT
                    Case Else
                        Exit Sub
                End Select
            Else
                Select Case True
                    Case RbUB_Pri.Checked
                        IdInsType = Main.PRIMARY
                    Case RbUB_Sec.Checked
                        IdInsType = Main.SECONDARY
                    Case RbUB_Ter.Checked
                        IdInsType = Main.TERTIARY
                    Case RbUB_Ind.Checked
                        IdInsType = Main.INDEPENDENT
                    Case Else
                        Exit Sub
                End Select
            End If

            ' Both form types use the same report call, and the last argument is True only for CMS
            ' 1500.
            Dim Rep1500 As New Rep1500Form
            If ChIsUB04.Checked Then
                Rep1500.CreateReport1500Form(Me.IdClaim, IdInsType, True, False)
            Else
                Rep1500.CreateReport1500Form(Me.IdClaim, IdInsType, True, True)
            End If

        ElseIf ChIsStatements.Checked Then

            ' The state of ChIsRecTransaction is passed through as the second argument.
            Dim Rpt As New RptStatements(Me.IdClaim, ChIsRecTransaction.Checked, False, False)
            Rpt.RunReport()

        End If
        ' This also runs when no report box is ticked, so the form closes without printing.
        Main.WaitDelete()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Either box change re-runs SetControls so that Print, ChIsRecTransaction and the radio
    ''' buttons follow the new ticks.
    ''' </summary>
    Private Sub ChStatementsOrHCFA1500_CheckedChanged(sender As Object, e As EventArgs) Handles ChIsStatements.CheckedChanged, ChIsHCFA1500.CheckedChanged
        SetControls()
    End Sub

    Private Sub ChIsUB04_CheckedChanged(sender As Object, e As EventArgs) Handles ChIsUB04.CheckedChanged
        SetControls()
    End Sub
End Class
