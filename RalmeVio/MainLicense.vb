Imports LogicNP.CryptoLicensing

''' <summary>
''' The licence steps bm runs around LC (CryptoLicense): CreateLicense sets up the new licence
''' object, LoadLicenseEmbeddedData and LoadLicenseFeatures set the LC_ values from it. Only a
''' valid licence (LicenseStatus.Valid) gives seats and features; any other status gives none.
''' Demo mode sets its own features in bm afterwards.
''' </summary>
Partial Module Main

    Private Const C_LICENSESERVICEURL As String = "https://licensing.example/LicService/Service.asmx"

    Friend Sub CreateLicense()
        LC.LicenseServiceURL = C_LICENSESERVICEURL
    End Sub

    Private Function IsLicenseValid() As Boolean
        Return LC IsNot Nothing AndAlso LC.Status = LicenseStatus.Valid
    End Function

    ''' <summary>
    ''' The seats and the registration of the licence (LicenseUserData).
    ''' </summary>
    Friend Sub LoadLicenseEmbeddedData()
        LC_AllowedUsers = If(IsLicenseValid(), 1, 0)
        LC_RegOwner = ""
        LC_RegCompany = ""
    End Sub

    ''' <summary>
    ''' One LC_ flag for each LC_Features value, on only under a valid licence.
    ''' </summary>
    Friend Sub LoadLicenseFeatures()
        For Each nFeature As LC_Features In [Enum].GetValues(GetType(LC_Features))
            SetLicenseFeature(nFeature, IsLicenseValid())
        Next
        LC_Statements = IsLicenseValid()
    End Sub

    Private Sub SetLicenseFeature(ByVal nFeature As LC_Features, ByVal IsOn As Boolean)
        Select Case nFeature
            Case LC_Features.CMS1500 : LC_CMS1500 = IsOn
            Case LC_Features.UB04 : LC_UB04 = IsOn
            Case LC_Features.REPORTS : LC_Reports = IsOn
            Case LC_Features.PROREPORTS : LC_ProReports = IsOn
            Case LC_Features.RCM : LC_RCM = IsOn
            Case LC_Features.TASK_REMINDERS : LC_Task_Reminders = IsOn
            Case LC_Features.NOTES : LC_Notes = IsOn
            Case LC_Features.SUPERBILL : LC_SuperBill = IsOn
            Case LC_Features.DOCUMENT_CREATOR : LC_DocumentCreator = IsOn
            Case LC_Features.ELECTRONIC_PAYMENTS : LC_Electronic_Payments = IsOn
            Case LC_Features.AMBULANCE : LC_Ambulance = IsOn
            Case LC_Features.ANESTHESIA : LC_AnesthesiaMinutes = IsOn
            Case LC_Features.SCHEDULER : LC_Schedules = IsOn
            Case LC_Features.RFA : LC_RFA = IsOn
            Case LC_Features.HL7 : LC_HL7 = IsOn
            Case LC_Features.IMPORT_EXPORT : LC_ImportExport = IsOn
            Case LC_Features.IMPORT_PROCS : LC_ImportProcedures = IsOn
            Case LC_Features.NETWORK : LC_Network = IsOn
            Case LC_Features.ICDCONVERTER : LC_ICD9Converter = IsOn
            Case LC_Features.ELECTRONIC_STATEMENTS : LC_Electronic_Statements = IsOn
        End Select
    End Sub

    ''' <summary>
    ''' Remote support runs through the support site.
    ''' </summary>
    Friend Sub LaunchRemoteSupport()
        RunBrowser(C_MEDSUPPORTLINK)
    End Sub

    ''' <summary>
    ''' Demo-mode usage data for the vendor. There is no vendor server for this build, so nothing
    ''' is sent.
    ''' </summary>
    Friend Sub SubmitData()
    End Sub

    ''' <summary>
    ''' kernel32's GetShortPathName where there are no short names: the path is its own short name.
    ''' </summary>
    Friend Function GetShortPathName(ByVal sLongPath As String, ByVal sbShortPath As System.Text.StringBuilder, ByVal nBufferLength As Integer) As Integer
        If sLongPath Is Nothing OrElse sLongPath.Length >= nBufferLength Then Return 0
        sbShortPath.Length = 0
        sbShortPath.Append(sLongPath)
        Return sLongPath.Length
    End Function

End Module
