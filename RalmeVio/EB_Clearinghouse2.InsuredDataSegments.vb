' Holds the subscriber, payer and patient-level sections of one insured block, plus the claim data
' that follows them. Load fills these fields and Write emits them in a fixed order. Patient-level
' fields stay Nothing when the subscriber is the patient, which is how Write skips them.
Imports RalmeVio.Utilities
Imports System.Web.UI.WebControls
Imports System.Math
Imports System.Web
Imports System.Drawing.Imaging

Partial Public Class EB_Clearinghouse2

    Partial Public Class InsuredData
        Public MyParent As ElectronicFileData

        Public oInsuredSys_HL As Section_HL
        Public oInsuredInfo_SBR As Section_SBR
        Public oInsured2ndaryInfo_SBR As Section_SBR
        Public oInsuredName_NM1 As Section_NM1
        Public oInsuredAddress_N3 As Section_N3
        Public oInsuredCity_N4 As Section_N4
        Public oInsuredDemographics_DMG As Section_DMG

        Public oPayer_NM1 As Section_NM1
        Public oInsured2Address_N3 As Section_N3
        Public oInsured2Address2_N4 As Section_N4
        Public oClaimOffice_REF As Section_REF

        Public oClaimData As ClaimData

        ''' <summary>
        ''' This field and the five below are built only when the coverage row's ASSAME is false.
        ''' InsuredSys takes its HL number from the shared counter during Write.
        ''' </summary>
        Public InsuredSys As Section_HL
        Public InsuredPatient As Section
        Public InsuredPatientName As Section_NM1
        Public InsuredAddress As Section_N3
        Public InsuredCity As Section_N4
        Public InsuredBirthdaySex As Section

        Public NameObj As String = ""

        ''' <summary>
        ''' Keeps the parent file data shared with the billing provider block that creates this
        ''' object.
        ''' </summary>
        Public Sub New(lMyParent As ElectronicFileData, sNameObj As String)
            MyParent = lMyParent
            NameObj = sNameObj
        End Sub
    End Class

End Class
