''' <summary>
''' Maps insurance id-type ids to a short code and a display name. Each known type is held as a trio
''' of public Id, Name and Code fields. GetCodeById and GetNameById compare an id against those Id
''' fields, and send any id not among them to the DM.InsIdTypes lookup reached through Main. LoadIds
''' reads the INSTYPE table and replaces IdWorkersComp, the only field it changes, with the id of
''' the row whose name matches NameWorkersComp. The fields are instance fields, so LoadIds must run
''' on the same instance whose lookups need the loaded Workers Comp id.
''' </summary>
Public Class InsTypePB33

    ''' <summary>
    ''' Each id type is three fields with a shared suffix: the Id is what callers pass in, the Code
    ''' is what GetCodeById returns, and the Name is what GetNameById returns. A new type therefore
    ''' needs all three fields plus a Case in both functions.
    ''' </summary>
    Public IdStateLicense As Integer = 3 'State License
    Public NameStateLicense As String = "State License"
    Public CodeStateLicense As String = "0B"


    Public IdBlueCross As Integer = 5 'Blue Cross
    Public NameBlueCross As String = "Blue Cross"
    Public CodeBlueCross As String = "1A"

    Public IdBlueShield As Integer = 6 'Blue Shield
    Public NameBlueShield As String = "Blue Shield"
    Public CodeBlueShield As String = "1B"

    Public IdMedicare As Integer = 7 'Medicare
    Public NameMedicare As String = "Medicare"
    Public CodeMedicare As String = "1C"

    Public IdMedicaid As Integer = 8 'Medicaid
    Public NameMedicaid As String = "Medicaid"
    Public CodeMedicaid As String = "1D"
    '************************
    Public IdMedicaidZZ As Integer = 20 'Medicaid
    Public NameMedicaidZZ As String = "Medicaid ZZ"
    Public CodeMedicaidZZ As String = "ZZ"
    '************************

    Public IdMedicaid9F As Integer = 19 'Medicaid
    Public NameMedicaid9F As String = "Medicaid 9F"
    Public CodeMedicaid9F As String = "9F"
    '************************

    Public IdProviderUPIN As Integer = 2 'Provider UPIN
    Public NameProviderUPIN As String = "Provider UPIN"
    Public CodeProviderUPIN As String = "1G"

    Public IdCHAMPUS As Integer = 9 'CHAMPUS
    Public NameCHAMPUS As String = "CHAMPUS"
    Public CodeCHAMPUS As String = "1H"

    Public IdPreferredProvider As Integer = 10 'Preferred Provider #
    Public NamePreferredProvider As String = "Preferred Provider #"
    Public CodePreferredProvider As String = "B3"

    Public IdHealthMaintenance As Integer = 11 'Health Maintenance
    Public NameHealthMaintenance As String = "Health Maintenance"
    Public CodeHealthMaintenance As String = "BQ"

    Public IdEmployersID As Integer = 12 'Employer's ID
    Public NameEmployersID As String = "Employer's ID"
    Public CodeEmployersID As String = "EI"

    Public IdClinic As Integer = 13 'Clinic #
    Public NameClinic As String = "Clinic #"
    Public CodeClinic As String = "FH"

    Public IdCommercial As Integer = 14 'Commercial
    Public NameCommercial As String = "Commercial"
    Public CodeCommercial As String = "G2"

    Public IdCommercialG5 As Integer = 18 'Commercial
    Public NameCommercialG5 As String = "Commercial-G5"
    Public CodeCommercialG5 As String = "G5"

    Public IdSSN As Integer = 15 'SSN
    Public NameSSN As String = "SSN"
    Public CodeSSN As String = "SY"

    Public IdUSIN As Integer = 16 'USIN
    Public NameUSIN As String = "USIN"
    Public CodeUSIN As String = "U3"

    Public IdStateIndustrialAccident As Integer = 17 'StateIndustrialAccident
    Public NameStateIndustrialAccident As String = "State Industrial Accident"
    Public CodeStateIndustrialAccident As String = "X5"

    ''' <summary>
    ''' Starts at -1 and keeps that value until LoadIds finds a matching INSTYPE row. Until then,
    ''' the database id for Workers Comp matches no Case here, and both lookups send it down the
    ''' Case Else path.
    ''' </summary>
    Public IdWorkersComp As Integer = -1 'WorkersComp
    Public NameWorkersComp As String = "Worker's Comp"
    Public CodeWorkersComp As String = "WC"

    Public IdBCBSFEP_OF As Integer = 21 'BCBSFEP_OF
    Public NameBCBSFEB_OF As String = "BCBSFEP OF"
    Public CodeBCBSFEP_OF As String = "OF"

    Public IdLocationNumber_LU As Integer = 22 'Location Number
    Public NameLocationNumber_LU As String = "Location Number"
    Public CodeLocationNumber_LU As String = "LU"

    ''' <summary>
    ''' Returns the code for a known id; for example, GetCodeById(7) matches IdMedicare and returns
    ''' "1C".
    ''' </summary>
    Public Function GetCodeById(ByVal IdType As Integer) As String
        Dim Result As String = ""
        ' The Case expressions are fields, not constants, so they are compared top to bottom and
        ' the first field equal to IdType wins. Changing any Id field at run time changes which
        ' branch is taken.
        Select Case IdType
            Case IdBlueCross
                Result = CodeBlueCross
            Case IdBlueShield
                Result = CodeBlueShield
            Case IdCHAMPUS
                Result = CodeCHAMPUS
            Case IdClinic
                Result = CodeClinic
            Case IdCommercial
                Result = CodeCommercial
            Case IdCommercialG5
                Result = CodeCommercialG5
            Case IdEmployersID
                Result = CodeEmployersID
            Case IdHealthMaintenance
                Result = CodeHealthMaintenance
            Case IdMedicaid
                Result = CodeMedicaid
            Case IdMedicaid9F
                Result = CodeMedicaid9F
            Case IdMedicaidZZ
                Result = CodeMedicaidZZ
            Case IdMedicare
                Result = CodeMedicare
            Case IdPreferredProvider
                Result = CodePreferredProvider
            Case IdProviderUPIN
                Result = CodeProviderUPIN
            Case IdSSN
                Result = CodeSSN
            Case IdStateIndustrialAccident
                Result = CodeStateIndustrialAccident
            Case IdStateLicense
                Result = CodeStateLicense
            Case IdUSIN
                Result = CodeUSIN
            Case IdWorkersComp
                Result = CodeWorkersComp
            Case IdBCBSFEP_OF
                Result = CodeBCBSFEP_OF
            Case IdLocationNumber_LU
                Result = CodeLocationNumber_LU
            Case Else
                ' Any id not held in a field here is resolved by the InsIdTypes lookup, so the
                ' result then depends entirely on that record.
                Result = Main.DM.InsIdTypes.GetInsIdType(IdType).Code
                '' just in-case our ins changes a license number id, lets avoid the bug ^
        End Select
        Return Result
    End Function

    ''' <summary>
    ''' Uses the same branch order and fallback as GetCodeById but returns the Name field; for
    ''' example, 21 returns "BCBSFEP OF" and 20 returns "Medicaid ZZ".
    ''' </summary>
    Public Function GetNameById(ByVal IdType As Integer) As String
        Dim Result As String = ""

        Select Case IdType
            Case IdBlueCross
                Result = NameBlueCross
            Case IdBlueShield
                Result = NameBlueShield
            Case IdCHAMPUS
                Result = NameCHAMPUS
            Case IdClinic
                Result = NameClinic
            Case IdCommercial
                Result = NameCommercial
            Case IdCommercialG5
                Result = NameCommercialG5
            Case IdEmployersID
                Result = NameEmployersID
            Case IdHealthMaintenance
                Result = NameHealthMaintenance
            Case IdMedicaid
                Result = NameMedicaid
            Case IdMedicaid9F
                Result = NameMedicaid9F
            Case IdMedicaidZZ
                Result = NameMedicaidZZ
            Case IdMedicare
                Result = NameMedicare
            Case IdPreferredProvider
                Result = NamePreferredProvider
            Case IdProviderUPIN
                Result = NameProviderUPIN
            Case IdSSN
                Result = NameSSN
            Case IdStateIndustrialAccident
                Result = NameStateIndustrialAccident
            Case IdStateLicense
                Result = NameStateLicense
            Case IdUSIN
                Result = NameUSIN
            Case IdWorkersComp
                Result = NameWorkersComp
            Case IdBCBSFEP_OF
                Result = NameBCBSFEB_OF
            Case IdLocationNumber_LU
                Result = NameLocationNumber_LU
            Case Else
                Result = Main.DM.InsIdTypes.GetInsIdType(IdType).Name
                '' just in-case our ins changes a license number id, lets avoid the bug ^
        End Select
        Return Result
    End Function

    ''' <summary>
    ''' Reads every INSTYPE row and sets IdWorkersComp from the row whose name matches, leaving it
    ''' unchanged if none does.
    ''' </summary>
    Public Sub LoadIds()

        Dim dv As DataView
        dv = Main.DM.GetData("select * from INSTYPE")

        Dim i As Integer
        For i = 0 To dv.Count - 1
            ' Both sides are trimmed and upper-cased, so a stored name of " worker's comp "
            ' matches. If several rows match, the loop keeps going and the last one's ID is kept.
            If CStr(dv(i)("NAME")).Trim.ToUpper = NameWorkersComp.Trim.ToUpper Then
                IdWorkersComp = CInt(dv(i)("ID"))
            End If
        Next


        ' The table behind the view is cleared and the view disposed once the id has been copied
        ' out, since only IdWorkersComp is needed from it.
        dv.Table.Clear()
        dv.Dispose()
        dv = Nothing
    End Sub

End Class
