''' <summary>
''' Holds the data for one statement as public fields with no behaviour of its own, so whatever
''' fills it and whatever reads it must agree on which fields are set. It groups header data for the
''' provider, facility, insured, primary insurance, patient and guarantor, plus a diagnosis
''' collection, a logo and totals. Rows live in arLines and in three arrays of the nested
''' StatementLine type. All string fields start as empty strings rather than Nothing.
''' </summary>
Public Class RepStatement
    Public sIdClaims As String = ""
    Public arLines As New arRptStmLines()
    ''' <summary>
    ''' One row of the statement, holding charges and credit as separate Decimal amounts; nothing
    ''' here combines them or picks which one applies.
    ''' </summary>
    Public Class StatementLine
        Public dDate As Date
        Public cCode As String = ""
        Public cDescription As String = ""
        Public nCharges As Decimal
        Public nCredit As Decimal
        Public nPnbType As Integer
        Public nPnbType2 As Integer
    End Class

    'Provider
    Public cProviderLastname As String = ""
    Public cProviderFirstname As String = ""
    Public cProviderMiddlename As String = ""
    Public cProviderTitle As String = ""

    Public cFacilityName As String = ""
    Public cFacilityCode As String = ""
    Public cFacilityAddress As String = ""
    Public cFacilityCity As String = ""
    Public cFacilityPhone As String = ""
    Public cFacilityZip As String = ""
    Public cFacilityState As String = ""

    Public cProviderLicense As String = ""
    Public TaxId As String = ""
    Public cProviderAddress As String = ""
    Public cProviderZip As String = ""
    Public cProviderCity As String = ""
    Public cProviderState As String = ""
    Public cProviderPhone As String = ""

    'insured
    Public cInsuredLastname As String = ""
    Public cInsuredFirstname As String = ""
    Public cInsuredMiddlename As String = ""
    Public cInsuredAddress As String = ""
    Public cInsuredZip As String = ""
    Public cInsuredState As String = ""
    Public cInsuredCity As String = ""

    'insurance primary
    Public InsPriName As String = ""
    Public InsPriAddress As String = ""
    Public InsPriCity As String = ""
    Public InsPriState As String = ""
    Public InsPriZip As String = ""
    Public InsCountry As String = ""
    Public InsPriIdNo As String = ""

    ''' <summary>
    ''' There is no initializer, so this keeps the default Date value until it is assigned.
    ''' </summary>
    Public dStatementDate As Date
    Public cPatientAccount As String = ""
    Public InsPriEmployer As String = ""
    'Patient
    Public cPatientLastname As String = ""
    Public cPatientFirstname As String = ""
    Public cPatientMiddlename As String = ""
    Public cPatientAddress1 As String = ""
    Public cPatientAddress2 As String = ""
    Public SSN As String = ""
    Public cPatientCity As String = ""
    Public cPatientState As String = ""
    Public cPatientZip As String = ""
    Public cPatientCountry As String = ""
    ''' <summary>
    ''' This date, the amount and the flag below are set independently, and no code here keeps them
    ''' consistent.
    ''' </summary>
    Public PatientCreditBalanceDate As Date
    Public PatientCreditBalance As Decimal = 0
    Public IsPatientCreditBalance As Boolean = False
    'Guarantor
    Public IsGrn As Boolean
    Public GrLastname As String = ""
    Public GrFirstname As String = ""
    Public GrAddress1 As String = ""
    Public GrAddress2 As String = ""
    Public GrCity As String = ""
    Public GrState As String = ""
    Public GrZipCode As String = ""
    Public GrCountry As String = ""


    Public Diagnosis As New arDiagCodes()
    Public ImLogo As Image
    ''' <summary>
    ''' These three arrays stay Nothing until assigned, so readers must check them before looping.
    ''' </summary>
    Public oProcedures As StatementLine()
    Public oBillSent As StatementLine()
    Public oPaymentReceived As StatementLine()
    ''' <summary>
    ''' These totals are stored, not derived here from the rows above.
    ''' </summary>
    Public Balance As Decimal
    Public PatPortion As Decimal
    Public IsPatReassign As Boolean
    Public nAdjustment As Decimal
    ''' <summary>
    ''' IsUB04 starts as False and IdPrincipalDiag starts as 0 until they are set.
    ''' </summary>
    Public IsUB04 As Boolean = False
    Public IdPrincipalDiag As Integer = 0
End Class
