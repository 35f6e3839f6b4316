''' <summary>
''' Claim insurance drop-down that lists a patient's Independent-type insurance records in four
''' columns. Callers set IdPatient and IsEditMode before loading. LoadData then shows either every
''' such record or only active, unexpired ones, builds the four-column row layout, and disables the
''' control when nothing matches. Initialize does nothing while DM is Nothing.
''' </summary>
Public Class spCmbClaimInsurances
    Inherits bsCombo4Col

    Public IdPatient As Integer
    Public ExpDate As Date = #12/30/1899#
    Public IsEditMode As Boolean

    Protected Overrides Sub Initialize()
        If (DM Is Nothing) Then Exit Sub

        Me.Width = 80

        Me.DropDownWidth = 550
        Me.MaxLength = 2


        Me.DropDownStyle = ComboBoxStyle.DropDownList
        Me.AllowEmptyValue = False
        ' The later assignment wins, so an empty choice is allowed.
        Me.AllowEmptyValue = True

    End Sub
    Protected Overrides Function LoadData() As DataView
        Dim Dv As DataView

        ' Edit mode lists every Independent record for the patient, whether or not it is active
        ' and whatever its expiry.
        If IsEditMode Then
            Dv = DM.GetData("SELECT INSUR.ID AS IDINSUR, INSUR.NAME,INSUR.CODE, INSURDETAILS.ISACTIVE, INSURDETAILS.INSTYPE, INSURDETAILS.ID AS ID, INSURDETAILS.ID AS IDINSURDET, INSUR.BILLTYPE as INSURBILLTYPE from INSUR JOIN INSURDETAILS ON INSURDETAILS.IDINSUR=INSUR.ID AND INSURDETAILS.IDPATIENT= " + IdPatient.ToString + "  and (INSTYPE='Independent') ORDER BY ISACTIVE DESC, INSTYPE DESC")
        Else
            ' In other modes a record must be active and its EXPDATE must be either later than
            ' yesterday or earlier than one day past the sentinel date used as the field defaults,
            ' which lets a blank expiry through.
            Dv = DM.GetData("SELECT INSUR.ID AS IDINSUR, INSUR.NAME,INSUR.CODE, INSURDETAILS.ISACTIVE, INSURDETAILS.INSTYPE, INSURDETAILS.ID AS ID, INSURDETAILS.ID AS IDINSURDET, INSUR.BILLTYPE as INSURBILLTYPE from INSUR JOIN INSURDETAILS ON INSURDETAILS.IDINSUR=INSUR.ID AND INSURDETAILS.IDPATIENT= " + IdPatient.ToString + "  and (INSTYPE='Independent') and (EXPDATE>" + DtoC(Today.AddDays(-1)) + " OR EXPDATE<" + DtoC(#12/30/1899#.AddDays(1)) + ") and ISACTIVE ORDER BY ISACTIVE DESC, INSTYPE DESC")
        End If

        ' A query that returns Nothing exits here, before the layout is rebuilt, and leaves
        ' Enabled as it was.
        If Dv Is Nothing Then Return Nothing

        ComboRows = New arClaimInsuranceCombo
        ComboRows.IsColumn1 = True : ComboRows.IsColumn2 = True : ComboRows.IsColumn3 = True : ComboRows.IsColumn4 = True

        ComboRows.Column1Width = 50
        ComboRows.Column2Width = 30
        ComboRows.Column3Width = 50
        ComboRows.Column4Width = 220

        ' An empty result disables the control.
        Me.Enabled = Dv.Count > 0

        Return Dv

    End Function


End Class
