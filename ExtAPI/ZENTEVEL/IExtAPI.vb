' Declares the IExtAPI contract, through which callers log in, run queries and add, update or
' delete records. Records travel as the nested row classes of the bl list types, such as
' blPatients.drPatient or blProcedureCodes.drProcedureCode. The nested enums choose the module and
' window mode for LaunchZENTEVEL and the claim form for AddProcedureLine. Most write calls return
' a Boolean, but AddCredit returns an Integer and AddSchedulePatients returns an array of
' AddSchedulePatienFlag values. Login and error state are read back through read-only properties
' such as IsOk, IsError, ErrorMessage and ErrorCode.
Namespace ZENTEVEL
''' <summary>
''' Contract for a ZENTEVEL connection: login state, lookups, and adding or updating patients,
''' claims, credits, codes, providers and schedules.
''' </summary>
Public Interface IExtAPI
    ''' <summary>
    ''' All status members are read-only, so callers can read login and error state through the
    ''' interface but never set it.
    ''' </summary>
    ReadOnly Property UserLoginId() As String
    ReadOnly Property IdUser() As Integer
    ReadOnly Property IsOk() As Boolean
    ReadOnly Property IsError() As Boolean
    ReadOnly Property IsLoginned() As Boolean
    ReadOnly Property ErrorMessage() As String
    ReadOnly Property ErrorCode() As Integer

    ''' <summary>
    ''' First argument of LaunchZENTEVEL; the explicit numbers make each choice's integer value part
    ''' of the contract, with None as zero.
    ''' </summary>
    Enum ModuleCode
        None = 0
        Patients = 1
        Providers = 2
        Reindex = 3
    End Enum

    ''' <summary>
    ''' Chooses how LaunchZENTEVEL opens the module, either modal or MDI.
    ''' </summary>
    Enum RunMode
        Modal = 0
        MDI = 1
    End Enum

    ''' <summary>
    ''' Picks the claim form for AddProcedureLine; CMS1500 is zero, so it is also the value of any
    ''' ClaimType variable that was never assigned.
    ''' </summary>
    Enum ClaimType
        CMS1500 = 0
        CMS1450 = 1
    End Enum

    'Others
    Function GetCurrentFolder() As String
    Function GetZENTEVELOfficeVersion() As String

    'Errors
    Function GetErrorCodes() As blErrorCodes

    Function GetFunctions() As blExtAPIFunctions

    'Data ZENTEVEL Login
    Function Login(ByVal sUserLoginId As String, ByVal sPassword As String) As Boolean
    Sub Logout()

    'Launch ZENTEVEL
    Function LaunchZENTEVEL(ByVal nModule As ModuleCode, ByVal nRunMode As RunMode) As Boolean

    'Data Helpers
    Function GetInsurances() As blInsurances
    Function GetServicePlaces() As blServicePlaces
    Function GetServiceTypes() As blServiceTypes
    Function GetFacilities() As blFacilities
    ''' <summary>
    ''' Looks up one facility row by its code, while GetFacilities returns the whole list.
    ''' </summary>
    Function GetFacility(ByVal FacilityCode As String) As blFacilities.drFacility
    ''' <summary>
    ''' The Boolean decides whether all providers are loaded or only a subset chosen by the
    ''' implementation.
    ''' </summary>
    Function GetProviders(ByVal IsLoadAllProviders As Boolean) As blProviders

    ''' <summary>
    ''' Takes raw SQL command text from the caller and returns the resulting rows as a DataTable, so
    ''' the caller builds the whole query.
    ''' </summary>
    Function GetData(ByVal sSQLCommand As String) As DataTable
    ''' <summary>
    ''' Patients are addressed by the PAN string here and in DeletePatient, GetCredit and
    ''' AddProcedureLine.
    ''' </summary>
    Function GetPatient(ByVal sPAN As String) As blPatients.drPatient
    Function CheckPatient(ByVal drPatient As blPatients.drPatient) As Boolean
    Function AddPatient(ByVal drPatient As blPatients.drPatient) As Boolean
    Function DeletePatient(ByVal PAN As String) As Boolean
    Function AddPatientGetPAN(ByVal drPatient As blPatients.drPatient) As Boolean
    Function UpdatePatient(ByVal drPatient As blPatients.drPatient) As Boolean

    'Claims
    Function AddClaim(ByVal oClaim As blClaims.drClaim) As Boolean
    ''' <summary>
    ''' Takes the same claim row type as AddClaim; the two differ only by name in this contract.
    ''' </summary>
    Function AddClaimWithPAN(ByVal oClaim As blClaims.drClaim) As Boolean

    Function CheckClaim(ByVal drClaim As blClaims.drClaim) As Boolean
    Function DeleteClaim(ByVal drClaim As blClaims.drClaim) As Boolean
    Function UpdateClaim(ByVal drClaim As blClaims.drClaim) As Boolean

    'Credits
    Function AddCredit(ByVal drCredit As blCredit.drCredit) As Integer
    ''' <summary>
    ''' Credits are read per patient PAN as a DataView, while UpdateCredit and DeleteCredit address
    ''' one credit by an Integer IdCredit, the same type AddCredit returns.
    ''' </summary>
    Function GetCredit(ByVal PAN As String) As DataView
    Function UpdateCredit(ByVal IdCredit As Integer, ByVal drCredit As blCredit.drCredit) As Boolean
    Function DeleteCredit(ByVal IdCredit As Integer) As Boolean

    'Helper Functions
    Function AddFacility(ByVal drFacility As blFacilities.drFacility) As Boolean
    Function AddServicePlace(ByVal drServicePlace As blServicePlaces.drServicePlace) As Boolean
    Function AddServiceType(ByVal drServiceType As blServiceTypes.drServiceType) As Boolean
    ''' <summary>
    ''' Each of these lookups maps a code string to an Integer id, for places and types of service,
    ''' facilities, rendering providers, insurances, revenue codes and HPPS codes.
    ''' </summary>
    Function GetPlaceOfServiceId(ByVal Code As String) As Integer
    Function GetTypeOfServiceId(ByVal Code As String) As Integer
    Function GetFacilityId(ByVal Code As String) As Integer
    Function GetRenderingProviderId(ByVal Code As String) As Integer
    Function GetInsuranceId(ByVal Code As String) As Integer
    Function GetRevenueId(ByVal Code As String) As Integer
    Function GetHPPSId(ByVal Code As String) As Integer
    ''' <summary>
    ''' Each Add and Update pair from here on takes one row of the matching bl list type and reports
    ''' the outcome as a Boolean.
    ''' </summary>
    Function AddInsurance(ByVal drInsurance As blInsurances.drInsurance) As Boolean
    Function UpdateInsurance(ByVal drInsurance As blInsurances.drInsurance) As Boolean
    ''' <summary>
    ''' Procedure, revenue and HPPS rows are the drProcedureCode, drRevenue and drHPPS classes from
    ''' blClasses.vb.
    ''' </summary>
    Function AddProcedureCode(ByVal drProcedureCode As blProcedureCodes.drProcedureCode) As Boolean
    Function UpdateProcedureCode(ByVal drProcedureCode As blProcedureCodes.drProcedureCode) As Boolean
    Function AddRevenueCode(ByVal drRevenue As blRevenues.drRevenue) As Boolean
    Function UpdateRevenueCode(ByVal drRevenue As blRevenues.drRevenue) As Boolean
    Function AddHPPSCode(ByVal drHPPS As blHPPS.drHPPS) As Boolean
    Function UpdateHPPSCode(ByVal drHPPS As blHPPS.drHPPS) As Boolean
    Function AddProvider(ByVal drProvider As blProviders.drProvider) As Boolean
    Function UpdateProvider(ByVal drProvider As blProviders.drProvider) As Boolean

    'Procedures
    Function AddProcedureLine(ByVal PAN As String, ByVal drProcedureLine As blProcedureLines.drProcedureLine, ByVal nClaimType As ClaimType) As Boolean
    'Scheduels
    Function AddSchedulePatients(ByVal arSchedulePatients() As blSchedulePatients.drSchedulePatient) As AddSchedulePatienFlag()

    'Update
    Function UpdateFacility(ByVal oFacility As blFacilities.drFacility) As Boolean
End Interface
End Namespace
