' A test form that drives one shared ZENTEVELExtAPI instance. Login runs when the form loads,
' before any button can be pressed. Each button builds fixed patient, claim or credit data and
' hands it to that instance. The result appears in a message box: success, or the instance's
' ErrorCode and ErrorMessage. Those error properties are read only right after the call whose
' outcome is being reported.
Imports ExtAPI

Public Class FrExtAPITest
    Inherits bsFormRf

    ''' <summary>
    ''' The one API object shared by every handler. Its IsError, ErrorCode and ErrorMessage are read
    ''' after each call, so each call is followed directly by its own check.
    ''' </summary>
    Public oZENTEVEL As New ZENTEVELExtAPI

    Private Sub BtClose_Click(sender As System.Object, e As System.EventArgs) Handles BtClose.Click
        Me.Close()
    End Sub

    Private Sub BtCheckClaim_Click(sender As System.Object, e As System.EventArgs) Handles BtCheckClaim.Click

    End Sub

    Private Sub BtAddClaim_Click(sender As System.Object, e As System.EventArgs) Handles BtAddClaim.Click
        Dim pan As String
        Dim drClaim As ExtAPI.blClaims.drClaim

        pan = "1000"

        ' The patient is looked up by PAN, and IsError is tested before anything else. On failure
        ' the handler returns before drPatient.Id is read.
        Dim drPatient = oZENTEVEL.GetPatient(pan)
        If oZENTEVEL.IsError Then
            MsgBox("Cannot get data. Error code:" & oZENTEVEL.ErrorCode.ToString & vbCr & _
                     "Error message: " & oZENTEVEL.ErrorMessage, MsgBoxStyle.Critical, C_TEST)

            Return
        End If


        ' The claim is tied to the patient only through the Id returned by GetPatient above.
        drClaim = New ExtAPI.blClaims.drClaim
        drClaim.IdPatient = drPatient.Id
        drClaim.DOS = Today
        drClaim.Units = 100
        drClaim.CoPay = 99
        drClaim.RenderingProviderCode = "SL"
        drClaim.AdmissionDate = #7/21/2010#
        drClaim.DischargeDate = #7/21/2010#
        drClaim.InsurCode = "100"
        drClaim.InsurType = ExtAPI.blClaims.drClaim.InsurTypeNum.Primary
        drClaim.IsUB04 = False
        drClaim.IsICD10Claim = True
        drClaim.Diagnosis1 = "001"

        ' AddProcedureLine must run first. Each ItemLast assignment below then refers to the line
        ' it just appended, and calling it again would start a fresh line.
        drClaim.AddProcedureLine()
        drClaim.ProcedureLines.ItemLast.ServiceFrom = Today
        drClaim.ProcedureLines.ItemLast.ServiceTo = Today
        drClaim.ProcedureLines.ItemLast.Modifiers = ""
        drClaim.ProcedureLines.ItemLast.ProcCode = "10060"
        drClaim.ProcedureLines.ItemLast.UnitsCharge = 124
        drClaim.ProcedureLines.ItemLast.UnitsDays = 1
        ' Place, type, revenue and HPPS codes are turned into ids by the API. Their results go
        ' straight onto the line, with no IsError check in between.
        drClaim.ProcedureLines.ItemLast.IdServicePlace = oZENTEVEL.GetPlaceOfServiceId("32")
        drClaim.ProcedureLines.ItemLast.IdServiceType = oZENTEVEL.GetTypeOfServiceId("4")
        drClaim.ProcedureLines.ItemLast.IdRevenueCode = oZENTEVEL.GetRevenueId("REV1")
        drClaim.ProcedureLines.ItemLast.IdHPPSCode = oZENTEVEL.GetHPPSId("HPPS1")


        ' AddClaim reports success as its Boolean result. The error properties are shown only when
        ' it returns False.
        If oZENTEVEL.AddClaim(drClaim) Then
            MsgBox("OK, Claim data added.", MsgBoxStyle.Information, C_TEST)
            Return
        Else
            MsgBox("Checking or saving data failed! Error code:" & oZENTEVEL.ErrorCode.ToString & vbCr & _
                         "Error message: " & oZENTEVEL.ErrorMessage, MsgBoxStyle.Critical, C_TEST)
        End If

    End Sub

    Private Sub FrExtAPITest_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Runs once per form load, so every button handler works with this logged-in instance.
        oZENTEVEL.Login("USER_PLACEHOLDER", "PASSWORD_PLACEHOLDER")
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub BtAddPatient_Click(sender As System.Object, e As System.EventArgs) Handles BtAddPatient.Click
        Dim drPatient As New ExtAPI.blPatients.drPatient
        drPatient.PAN = "1009"
        drPatient.FirstName = "222222"
        drPatient.LastName = "2222222"
        drPatient.MiddleName = "3"

        drPatient.Address1 = "AAAAAAAAAAA"
        drPatient.Address2 = "BBBBBBBBBBB"
        drPatient.City = "CCCCCCCCCCC"
        drPatient.DOB = #12/22/1980#
        drPatient.ProviderCode = "SL"
        drPatient.State = "CA"
        drPatient.Zip = "12556"
        drPatient.Sex = "M"
        drPatient.MedicalRecordNo = "QAZ123"
        drPatient.EmploymentStatusCode = "EMPLOYED"

        ' The patient carries one insurance record, identified only by Code, added with the
        ' collection's plain Add.
        Dim drPI As New blPatInsurances.drPatInsurance
        drPI.Code = "1"
        drPatient.PatientInsurances.Add(drPI)


        If oZENTEVEL.AddPatient(drPatient) Then
            ' Id is read back from the same drPatient object that was passed to AddPatient.
            MsgBox("OK, Patient added. New Patient Id=" & drPatient.Id.ToString, MsgBoxStyle.Information, C_TEST)
            Return
        Else
            MsgBox("Checking or adding data failed! Error code:" & oZENTEVEL.ErrorCode.ToString & vbCr & _
                     "Error message: " & oZENTEVEL.ErrorMessage, MsgBoxStyle.Critical, C_TEST)
        End If

    End Sub

    ''' <summary>
    ''' Unlike BtAddPatient, this path calls AddPatientGetPAN. It then shows both Id and PAN taken
    ''' from drPatient after the call.
    ''' </summary>
    Private Sub BtAddPatientGetPAN_Click(sender As System.Object, e As System.EventArgs) Handles BtAddPatientGetPAN.Click
        Dim drPatient As New ExtAPI.blPatients.drPatient

        drPatient.FirstName = "1111111"
        drPatient.LastName = "2222222"
        drPatient.MiddleName = "333333"

        drPatient.Address1 = "AAAAAAAAAAA"
        drPatient.Address2 = "BBBBBBBBBBB"
        drPatient.City = "CCCCCCCCCCC"
        drPatient.DOB = #12/22/1980#
        drPatient.PAN = "1006"
        drPatient.ProviderCode = "SL"
        drPatient.State = "CA"
        drPatient.Zip = "12556"
        drPatient.Sex = "M"
        drPatient.GrLastName = "GRLASTNAME"

        Dim drPI As New blPatInsurances.drPatInsurance
        drPI.Code = "1"
        ' The insurance is marked as not insured as the patient, so a separate guarantor last name
        ' is supplied. It is added with AddInsurance rather than Add.
        drPI.IsInsuredAsPatient = False
        drPI.GrLastName = "InsurGrLastName"
        drPatient.PatientInsurances.AddInsurance(drPI)

        If oZENTEVEL.AddPatientGetPAN(drPatient) Then
            MsgBox("OK, Patient added." & vbCr & "New Patient ID=" & drPatient.Id.ToString & vbCr & "New Patient PAN=" & drPatient.PAN, MsgBoxStyle.Information, C_TEST)
            Return
        Else
            MsgBox("Checking or adding data failed! Error code:" & oZENTEVEL.ErrorCode.ToString & vbCr & _
                     "Error message: " & oZENTEVEL.ErrorMessage, MsgBoxStyle.Critical, C_TEST)
        End If

    End Sub

    Private Sub BtUpdatePatient_Click(sender As System.Object, e As System.EventArgs) Handles BtUpdatePatient.Click
        Dim drPatient As New ExtAPI.blPatients.drPatient

        ' The new instance from the line above is replaced by whatever GetPatient returns. IsError
        ' is not checked before FirstName is set.
        drPatient = oZENTEVEL.GetPatient("6921")

        drPatient.FirstName = "DANIEL"
        ' The start time is taken just before UpdatePatient. The first message box then shows the
        ' update's duration in seconds, computed by DateDiff with DateInterval.Second.
        Dim start As DateTime = Now
        If oZENTEVEL.UpdatePatient(drPatient) Then
            MsgBox(DateDiff(DateInterval.Second, start, Now))

            MsgBox("OK, Patient Updated. Patient Id=" & drPatient.Id.ToString, MsgBoxStyle.Information, C_TEST)
            Return
        Else
            MsgBox("Checking or Updating data failed! Error code:" & oZENTEVEL.ErrorCode.ToString & vbCr & _
                     "Error message: " & oZENTEVEL.ErrorMessage, MsgBoxStyle.Critical, C_TEST)
        End If
    End Sub

    Private Sub BtAddCredit_Click(sender As Object, e As EventArgs) Handles BtAddCredit.Click
        Dim dr As New blCredit.drCredit

        dr.PAN = "1000"
        dr.Amount = 100
        dr.CheckNo = "11111"
        dr.DateOfCredit = Today
        dr.PayType = blCredit.PayType.Check
        ' AddCredit's return value is not used. Success is judged from IsError instead, which this
        ' call must set or clear.
        oZENTEVEL.AddCredit(dr)
        If oZENTEVEL.IsError Then
            MsgBox("Checking or adding data failed! Error code:" & oZENTEVEL.ErrorCode.ToString & vbCr & _
                     "Error message: " & oZENTEVEL.ErrorMessage, MsgBoxStyle.Critical, C_TEST)
        Else
            MsgBox("OK, Credit added.", MsgBoxStyle.Information, C_TEST)
        End If
    End Sub
End Class
