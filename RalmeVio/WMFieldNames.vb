''' <summary>
''' Holds text labels for fields, each written as a group prefix, a dot and a field name, such as
''' "Patient.First Name". Each GetAsArray function builds a new ArrayList of one group's labels, so
''' callers can change a returned list without affecting the fields or later calls. The fields are
''' public instance strings, so assigning one on an instance changes what that instance's lists
''' return from then on. Each of the 90 declared labels appears in exactly one list: claim 20,
''' patient 20, provider 14, insurance 18, company 8, facility 7, referring 2 and system 1.
''' </summary>
Public Class WMFieldNames
    ''' <summary>
    ''' This is the only label without a dotted prefix, and only GetAsArraySystem returns it.
    ''' </summary>
    Public TodaysDate As String = "Today's Date"

    ''' <summary>
    ''' Claim labels cover four numbered diagnosis slots plus a diagnosis description and ID, then
    ''' procedure, units, dollars and insurance IDs.
    ''' </summary>
    Public ClaimDateOfService As String = "Claim.Date of Service"
    Public ClaimDiagnosis1 As String = "Claim.Diagnosis 1"
    Public ClaimDiagnosis2 As String = "Claim.Diagnosis 2"
    Public ClaimDiagnosis3 As String = "Claim.Diagnosis 3"
    Public ClaimDiagnosis4 As String = "Claim.Diagnosis 4"
    Public ClaimDiagnosisDescription As String = "Claim.Diagnosis.Description"
    Public ClaimDiagnosisId As String = "Claim.DiagnosisID"
    Public ClaimModifier As String = "Claim.Modifier"
    Public ClaimProcedureDescription As String = "Claim.Procedure Description"
    Public ClaimProcedureID As String = "Claim.Procedure ID"
    Public ClaimUnits As String = "Claim.Units"
    Public ClaimDollars As String = "Claim.Dollars"
    ''' <summary>
    ''' Four insurance slots follow, Pri, Sec, Ter and Ind, each with an Id and a GroupId label.
    ''' </summary>
    Public ClaimPriInsId As String = "Claim.Pri.Ins.Id"
    Public ClaimSecInsId As String = "Claim.Sec.Ins.Id"
    Public ClaimTerInsId As String = "Claim.Ter.Ins.Id"
    Public ClaimIndInsId As String = "Claim.Ind.Ins.Id"
    ''' <summary>
    ''' Claim labels spell group IDs as "GroupId" with no space, while patient labels use "Group
    ''' ID". Code that matches labels as exact strings must use the spelling of the right group.
    ''' </summary>
    Public ClaimPriInsGroupId As String = "Claim.Pri.Ins.GroupId"
    Public ClaimSecInsGroupId As String = "Claim.Sec.Ins.GroupId"
    Public ClaimTerInsGroupId As String = "Claim.Ter.Ins.GroupId"
    Public ClaimIndInsGroupId As String = "Claim.Ind.Ins.GroupId"
    ''' <summary>
    ''' Company labels have two address lines; facility labels below have a single Address.
    ''' </summary>
    Public CompanyAddress1 As String = "Company.Address 1"
    Public CompanyAddress2 As String = "Company.Address 2"
    Public CompanyCity As String = "Company.City"
    Public CompanyContact As String = "Company.Contact"
    Public CompanyName As String = "Company.Name"
    Public CompanyPhone As String = "Company.Phone"
    Public CompanyState As String = "Company.State"
    Public CompanyZip As String = "Company.Zip"

    Public FacilityAddress As String = "Facility.Address"
    Public FacilityCity As String = "Facility.City"
    Public FacilityFax As String = "Facility.Fax"
    Public FacilityName As String = "Facility.Name"
    Public FacilityPhone As String = "Facility.Phone"
    Public FacilityState As String = "Facility.State"
    Public FacilityZip As String = "Facility.Zip"

    Public PatientAddress1 As String = "Patient.Address 1"
    Public PatientAddress2 As String = "Patient.Address 2"
    Public PatientBirthday As String = "Patient.Birthday"
    Public PatientCellPhone As String = "Patient.Cell Phone"
    Public PatientCity As String = "Patient.City"
    Public PatientFirstName As String = "Patient.First Name"
    Public PatientHomePhone As String = "Patient.Home Phone"
    Public PatientLastName As String = "Patient.Last Name"
    Public PatientLawyer As String = "Patient.Lawyer"
    Public PatientMaritalStatus As String = "Patient.Marital Status"
    Public PatientPAN As String = "Patient.PAN"
    ''' <summary>
    ''' Patient insurance labels use "Prim." where claim labels use "Pri.", and only primary and
    ''' secondary slots exist here.
    ''' </summary>
    Public PatientPriInsurId As String = "Patient.Prim.Ins.ID"
    Public PatientPriInsurGroupId As String = "Patient.Prim.Ins.Group ID"
    Public PatientSecInsurId As String = "Patient.Sec.Ins.ID"
    Public PatientSecInsurGroupId As String = "Patient.Sec.Ins.Group ID"
    Public PatientSex As String = "Patient.Sex"
    Public PatientSSN As String = "Patient.SSN"
    Public PatientState As String = "Patient.State"
    Public PatientWorkPhone As String = "Patient.Work Phone"
    Public PatientZip As String = "Patient.Zip"

    Public ProviderAddress1 As String = "Provider.Address 1"
    Public ProviderAddress2 As String = "Provider.Address 2"
    Public ProviderCellPhone As String = "Provider.Cell Phone"
    Public ProviderCity As String = "Provider.City"
    Public ProviderFax As String = "Provider.Fax"
    Public ProviderFirstName As String = "Provider.First Name"
    Public ProviderInsuranceID As String = "Provider.Insurance ID"
    Public ProviderLastName As String = "Provider.Last Name"
    ''' <summary>
    ''' This label contains a "#" character, so anything parsing these labels must accept it.
    ''' </summary>
    Public ProviderLicense As String = "Provider.License #"
    Public ProviderPhone As String = "Provider.Phone"
    Public ProviderState As String = "Provider.State"
    Public ProviderTaxID As String = "Provider.Tax ID"
    Public ProviderUPIN As String = "Provider.UPIN"
    Public ProviderZip As String = "Provider.Zip"

    ''' <summary>
    ''' Primary and Secondary labels share the same nine suffixes in the same order, and
    ''' GetAsArrayInsurance returns both sets in one list.
    ''' </summary>
    Public PrimaryAddress1 As String = "Primary.Address 1"
    Public PrimaryAddress2 As String = "Primary.Address 2"
    Public PrimaryCellPhone As String = "Primary.Cell Phone"
    Public PrimaryCity As String = "Primary.City"
    Public PrimaryFax As String = "Primary.Fax"
    Public PrimaryName As String = "Primary.Name"
    Public PrimaryPhone As String = "Primary.Phone"
    Public PrimaryState As String = "Primary.State"
    Public PrimaryZip As String = "Primary.Zip"

    Public SecondaryAddress1 As String = "Secondary.Address 1"
    Public SecondaryAddress2 As String = "Secondary.Address 2"
    Public SecondaryCellPhone As String = "Secondary.Cell Phone"
    Public SecondaryCity As String = "Secondary.City"
    Public SecondaryFax As String = "Secondary.Fax"
    Public SecondaryName As String = "Secondary.Name"
    Public SecondaryPhone As String = "Secondary.Phone"
    Public SecondaryState As String = "Secondary.State"
    Public SecondaryZip As String = "Secondary.Zip"
    ''' <summary>
    ''' Only first and last names exist for Referring; GetAsArrayReferring returns just these two.
    ''' </summary>
    Public ReferringFirstName As String = "Referring.First Name"
    Public ReferringLastName As String = "Referring.Last Name"

    ''' <summary>
    ''' All label values come from the field initializers, which run before this empty body.
    ''' </summary>
    Public Sub New()
        'Empty
    End Sub

    ''' <summary>
    ''' List order is the order of the Add calls, not declaration order: ClaimDollars comes right
    ''' after ClaimDiagnosisId and before ClaimModifier, at index 7.
    ''' </summary>
    Public Function GetAsArrayClaim() As ArrayList
        Dim arrList As New ArrayList
        arrList.Add(ClaimDateOfService)
        arrList.Add(ClaimDiagnosis1)
        arrList.Add(ClaimDiagnosis2)
        arrList.Add(ClaimDiagnosis3)
        arrList.Add(ClaimDiagnosis4)
        arrList.Add(ClaimDiagnosisDescription)
        arrList.Add(ClaimDiagnosisId)
        arrList.Add(ClaimDollars)
        arrList.Add(ClaimModifier)
        arrList.Add(ClaimProcedureDescription)
        arrList.Add(ClaimProcedureID)
        arrList.Add(ClaimUnits)
        ' The four insurance IDs come before the four group IDs, in the slot order Pri, Sec, Ter,
        ' Ind, at indexes 12 to 19.
        arrList.Add(ClaimPriInsId)
        arrList.Add(ClaimSecInsId)
        arrList.Add(ClaimTerInsId)
        arrList.Add(ClaimIndInsId)
        arrList.Add(ClaimPriInsGroupId)
        arrList.Add(ClaimSecInsGroupId)
        arrList.Add(ClaimTerInsGroupId)
        arrList.Add(ClaimIndInsGroupId)
        Return arrList
    End Function
    ''' <summary>
    ''' The order is alphabetical by label, except that each insurance ID comes directly before its
    ''' group ID.
    ''' </summary>
    Public Function GetAsArrayPatient() As ArrayList
        Dim arrList As New ArrayList
        arrList.Add(PatientAddress1)
        arrList.Add(PatientAddress2)
        arrList.Add(PatientBirthday)
        arrList.Add(PatientCellPhone)
        arrList.Add(PatientCity)
        arrList.Add(PatientFirstName)
        arrList.Add(PatientHomePhone)
        arrList.Add(PatientLastName)
        arrList.Add(PatientLawyer)
        arrList.Add(PatientMaritalStatus)
        arrList.Add(PatientPAN)
        arrList.Add(PatientPriInsurId)
        arrList.Add(PatientPriInsurGroupId)
        arrList.Add(PatientSecInsurId)
        arrList.Add(PatientSecInsurGroupId)
        arrList.Add(PatientSex)
        arrList.Add(PatientSSN)
        arrList.Add(PatientState)
        arrList.Add(PatientWorkPhone)
        arrList.Add(PatientZip)
        Return arrList
    End Function
    ''' <summary>
    ''' All 14 provider labels are added in alphabetical order of their text.
    ''' </summary>
    Public Function GetAsArrayProvider() As ArrayList
        Dim arrList As New ArrayList
        arrList.Add(ProviderAddress1)
        arrList.Add(ProviderAddress2)
        arrList.Add(ProviderCellPhone)
        arrList.Add(ProviderCity)
        arrList.Add(ProviderFax)
        arrList.Add(ProviderFirstName)
        arrList.Add(ProviderInsuranceID)
        arrList.Add(ProviderLastName)
        arrList.Add(ProviderLicense)
        arrList.Add(ProviderPhone)
        arrList.Add(ProviderState)
        arrList.Add(ProviderTaxID)
        arrList.Add(ProviderUPIN)
        arrList.Add(ProviderZip)
        Return arrList
    End Function
    ''' <summary>
    ''' The nine primary labels come first, then the nine secondary labels with the same suffixes,
    ''' so index i and i + 9 share a suffix. For example, index 0 is "Primary.Address 1" and index 9
    ''' is "Secondary.Address 1".
    ''' </summary>
    Public Function GetAsArrayInsurance() As ArrayList
        Dim arrList As New ArrayList
        arrList.Add(PrimaryAddress1)
        arrList.Add(PrimaryAddress2)
        arrList.Add(PrimaryCellPhone)
        arrList.Add(PrimaryCity)
        arrList.Add(PrimaryFax)
        arrList.Add(PrimaryName)
        arrList.Add(PrimaryPhone)
        arrList.Add(PrimaryState)
        arrList.Add(PrimaryZip)
        arrList.Add(SecondaryAddress1)
        arrList.Add(SecondaryAddress2)
        arrList.Add(SecondaryCellPhone)
        arrList.Add(SecondaryCity)
        arrList.Add(SecondaryFax)
        arrList.Add(SecondaryName)
        arrList.Add(SecondaryPhone)
        arrList.Add(SecondaryState)
        arrList.Add(SecondaryZip)
        Return arrList
    End Function
    ''' <summary>
    ''' Returns a one-element list so that the single system label can be handled like the other
    ''' groups.
    ''' </summary>
    Public Function GetAsArraySystem() As ArrayList
        Dim arrList As New ArrayList()
        arrList.Add(TodaysDate)
        Return arrList
    End Function
    ''' <summary>
    ''' Eight company labels, in alphabetical order of their text.
    ''' </summary>
    Public Function GetAsArrayCompany() As ArrayList
        Dim arrList As New ArrayList()
        arrList.Add(CompanyAddress1)
        arrList.Add(CompanyAddress2)
        arrList.Add(CompanyCity)
        arrList.Add(CompanyContact)
        arrList.Add(CompanyName)
        arrList.Add(CompanyPhone)
        arrList.Add(CompanyState)
        arrList.Add(CompanyZip)
        Return arrList
    End Function
    ''' <summary>
    ''' Seven facility labels, in alphabetical order of their text.
    ''' </summary>
    Public Function GetAsArrayFacility() As ArrayList
        Dim arrList As New ArrayList
        arrList.Add(FacilityAddress)
        arrList.Add(FacilityCity)
        arrList.Add(FacilityFax)
        arrList.Add(FacilityName)
        arrList.Add(FacilityPhone)
        arrList.Add(FacilityState)
        arrList.Add(FacilityZip)
        Return arrList
    End Function
    Public Function GetAsArrayReferring() As ArrayList
        Dim arrList As New ArrayList()
        arrList.Add(ReferringFirstName)
        arrList.Add(ReferringLastName)
        Return arrList
    End Function
End Class
