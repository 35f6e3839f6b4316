''' <summary>
''' Drop-down of a patient's Primary insurance records, shown in four columns. LoadData reads
''' IdPatient and IsEditMode, so callers must set both first. Edit mode lists all Primary records
''' with active ones first; other modes keep only active records whose expiry is later than
''' yesterday or earlier than the day after the sentinel date. Initialize is skipped when DM is
''' Nothing.
''' </summary>
Public Class spCmbClaimInsurancesPri
    Inherits bsCombo4Col

    Public IdPatient As Integer
    Public StDate As Date = #12/30/1899#
    Public ExpDate As Date = #12/30/1899#
    Public IsEditMode As Boolean

    Protected Overrides Sub Initialize()
        If (DM Is Nothing) Then Exit Sub

        Me.Width = 80
        Me.DropDownWidth = 550
        Me.MaxLength = 2

        Me.DropDownStyle = ComboBoxStyle.DropDownList
        Me.AllowEmptyValue = True

    End Sub
    Protected Overrides Function LoadData() As DataView
        Dim Dv As DataView

        If IsEditMode Then
            Dv = DM.GetData("SELECT INSUR.ID AS IDINSUR, INSUR.NAME,INSUR.CODE, INSURDETAILS.ISACTIVE, INSURDETAILS.INSTYPE, INSURDETAILS.ID AS ID, INSURDETAILS.ID AS IDINSURDET from INSUR JOIN INSURDETAILS ON INSURDETAILS.IDINSUR=INSUR.ID AND INSURDETAILS.IDPATIENT= " + IdPatient.ToString + "  and (INSTYPE='Primary' ) ORDER BY ISACTIVE DESC")
        Else
            Dv = DM.GetData("SELECT INSUR.ID AS IDINSUR, INSUR.NAME,INSUR.CODE, INSURDETAILS.ISACTIVE, INSURDETAILS.INSTYPE, INSURDETAILS.ID AS ID, INSURDETAILS.ID AS IDINSURDET from INSUR JOIN INSURDETAILS ON INSURDETAILS.IDINSUR=INSUR.ID AND INSURDETAILS.IDPATIENT= " + IdPatient.ToString + "  and (INSTYPE='Primary' ) and (EXPDATE>" + DtoC(Today.AddDays(-1)) + " OR EXPDATE<" + DtoC(#12/30/1899#.AddDays(1)) + ") and ISACTIVE ORDER BY ISACTIVE DESC")
        End If

        ' When the query gives no view, this returns Nothing without touching ComboRows or
        ' Enabled.
        If Dv Is Nothing Then Return Nothing

        ComboRows = New arClaimInsuranceCombo
        ComboRows.IsColumn1 = True : ComboRows.IsColumn2 = True : ComboRows.IsColumn3 = True : ComboRows.IsColumn4 = True

        ' The column widths total 350, which fits inside the 550-wide drop-down.
        ComboRows.Column1Width = 50
        ComboRows.Column2Width = 30
        ComboRows.Column3Width = 50
        ComboRows.Column4Width = 220

        ' Enabled is reset on each load, then cleared if no record matched.
        Me.Enabled = True
        If Dv.Count = 0 Then Me.Enabled = False

        Return Dv

    End Function


End Class
