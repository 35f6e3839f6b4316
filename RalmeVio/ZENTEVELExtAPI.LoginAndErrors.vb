' Exposes a login-gated external API over the billing application: a caller logs in, opens screens
' either hosted by the main form or as standalone modal dialogs, and logs out again.
' LaunchZENTEVEL and LoginToZENTEVEL report their outcome through shared error state (_ErrorCode,
' _ErrorMessage, _IsError, _IsOk), which ClearErrors resets at the start and SetError fills from
' the ErrorCodes list. FillErrorCodes builds that list and GetCode searches it, so the list must
' exist before any SetError call. _IsNotLogined links the session steps: LoginToZENTEVEL clears it
' on success, Logout sets it, and LaunchZENTEVEL refuses with code 2 while it is set. GetFunctions
' publishes a catalogue of the API functions together with the error codes listed for each.
Imports System.Reflection

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
Partial Public Class ZENTEVELExtAPI
    Implements ExtAPI.ZENTEVEL.IExtAPI

    '========================================================
    '========================================================
    '----------------------------------------------------------

    <CLSCompliant(False)>
    Public Sub Logout() Implements ExtAPI.ZENTEVEL.IExtAPI.Logout
        ' The flag is set first, so any LaunchZENTEVEL call made after this point fails with code 2
        ' even if the teardown below throws.
        _IsNotLogined = True
        ' Each teardown step is guarded against Nothing, because a login that stopped early can
        ' leave oFrMain, US or DM unset; oFrMain in particular exists only when SC.IsLogged was
        ' True at login.
        If oFrMain IsNot Nothing Then
            oFrMain.Dispose()
        End If

        If US IsNot Nothing Then
            US.SaveSettings()
        End If
        ' Clearing the reference means a later login builds a fresh FrMain instead of reaching the
        ' disposed one.
        oFrMain = Nothing
        If DM IsNot Nothing Then
            DM.CloseConnection()
        End If
        Main.Dispose()
    End Sub

    ''' <summary>
    ''' Opens one screen either through the main form (MDI mode) or as its own modal dialog.
    ''' Returns True for None without opening anything.
    ''' </summary>
    <CLSCompliant(False)>
    Public Function LaunchZENTEVEL(ByVal nModule As ExtAPI.ZENTEVEL.IExtAPI.ModuleCode, ByVal nRunMode As ExtAPI.ZENTEVEL.IExtAPI.RunMode) As Boolean Implements ExtAPI.ZENTEVEL.IExtAPI.LaunchZENTEVEL
        Dim fr As FrPatient
        Dim frProv As FrProviders
        Dim frReindex As FrReindex
        ' The run mode is stored before the login check, so it records the last requested mode
        ' even when the call is refused.
        ExpAPIRunMode = nRunMode
        ' Resetting the error state here keeps an error from an earlier call from being reported
        ' for this one.
        ClearErrors()
        If _IsNotLogined Then
            SetError(2)
            Return False
        End If
        ' Each module has two paths: MDI hands the module to the existing main form and shows it
        ' modally, while any other run mode builds the module's own form and shows it by itself.
        Select Case nModule
            Case ExtAPI.ZENTEVEL.IExtAPI.ModuleCode.Patients
                If nRunMode = ExtAPI.ZENTEVEL.IExtAPI.RunMode.MDI Then
                    ' MDI mode needs oFrMain, which LoginToZENTEVEL creates only when SC.IsLogged is
                    ' True.
                    oFrMain.RunFormExtAPI(nModule)
                    ' ShowDialog blocks until the main form closes, so the call returns only after
                    ' the user leaves it.
                    oFrMain.ShowDialog()
                Else
                    fr = New FrPatient()
                    ' Patients and Providers go through RF.RunModal, whereas Reindex below shows
                    ' and disposes its form directly.
                    RF.RunModal(fr)
                End If
            Case ExtAPI.ZENTEVEL.IExtAPI.ModuleCode.Providers
                If nRunMode = ExtAPI.ZENTEVEL.IExtAPI.RunMode.MDI Then
                    oFrMain.RunFormExtAPI(nModule)
                    oFrMain.ShowDialog()
                Else
                    frProv = New FrProviders()
                    RF.RunModal(frProv)
                End If
            Case ExtAPI.ZENTEVEL.IExtAPI.ModuleCode.Reindex
                If nRunMode = ExtAPI.ZENTEVEL.IExtAPI.RunMode.MDI Then
                    oFrMain.RunFormExtAPI(nModule)
                    oFrMain.ShowDialog()
                Else
                    frReindex = New FrReindex()
                    ' The reindex form is disposed right after its modal session ends, since
                    ' nothing reads it afterwards.
                    frReindex.ShowDialog()
                    frReindex.Dispose()
                End If
                ' After a reindex, either flag makes the call close the main form and report
                ' success without the shutdown or refresh steps below.
                If IsNeedReRun Or IsCloseMELVENIABegin Then
                    oFrMain.Close()
                    Return True
                End If
                ' When no shutdown is pending, SysInfo and Schedules are rebuilt, replacing the
                ' instances LoginToZENTEVEL created before the reindex.
                If IsShutDownStart Then
                    oFrMain.CloseMELVENIA()
                    ShutDownWindows()
                Else
                    SI = New SysInfo
                    SH = New Schedules
                End If
            ' None falls through to Return True with the error state still clear.
            Case ExtAPI.ZENTEVEL.IExtAPI.ModuleCode.None
            Case Else
                ' Code 9 is the "Unknown Module type" entry, so any value other than the three
                ' modules and None fails here.
                SetError(9)
                Return False
        End Select

        Return True
    End Function
    '===================================================================
    Private Sub FillErrorCodes()
        ' A new list is created on every call, so repeated calls rebuild the codes rather than
        ' appending duplicates to an old list.
        ErrorCodes = New ExtAPI.blErrorCodes
        ' Codes 1 to 9 use literal ids that other methods pass directly, for example SetError(2)
        ' in LaunchZENTEVEL and SetError(4, "FirstName") in _CheckPatient, so these numbers must
        ' keep their meaning.
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(1, "Access denied!"))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(2, "User is not logined! Use function Login at first."))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(3, "Empty object! Create object and fill mandatory properties."))
        ' Messages ending in a colon, such as code 4, E_INVALIDCOMMAND and E_PROVIDERNOTFOUND, are
        ' meant to be followed by the sInfo text of the two-argument SetError.
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(4, "No mandatory data! Fill mandatory properties: "))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(5, "Error saving data!"))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(6, "Error saving data! Data is not exist."))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(7, "Internal Pro Health Billing error!"))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(8, "Claim data not found!"))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(9, "Unknown Module type"))

        ' The named constants are registered after the literal codes; GetCode finds them by Id,
        ' not by position in the list.
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(E_ALREADYLOGGINED, "Already Logined"))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(E_EMPTYUSERID, "Empty UserID!"))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(E_EMPTYUSERPASS, "Empty Password!"))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(E_LOGINFAILED, "Login failed!"))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(E_INTERNALERROR, "Internal Error"))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(E_EMPTYCOMMAND, "Empty command"))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(E_INVALIDCOMMAND, "Invalid command:"))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(E_DATANOTFOUND, "Data is not found."))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(E_PROVIDERNOTFOUND, "Provider not found: "))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(E_DATAEXISTALREADY, "Data exist already!"))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(E_HAVETOWPRIMARY, "You can't Add Secondary, You have two Primary"))
        ErrorCodes.AddErrorCode(New ExtAPI.blErrorCodes.drErrorCode(E_MORETHANTWO, "You have two Primary, You can't have more"))
    End Sub
    '====================================================================
    Private Function GetCode(ByVal nId As Integer) As ExtAPI.blErrorCodes.drErrorCode
        ' Linear search by Id; the first entry with a matching Id wins, and Nothing comes back
        ' when no entry matches.
        Dim i As Integer
        Dim oCode As ExtAPI.blErrorCodes.drErrorCode = Nothing
        ' ErrorCodes must already be built by FillErrorCodes, since the loop reads its Count.
        For i = 0 To ErrorCodes.Count - 1
            If ErrorCodes(i).Id = nId Then
                oCode = ErrorCodes(i)
                Exit For
            End If
        Next

        Return oCode
    End Function
    '===================================================================
    Public Function GetErrorCodes() As ExtAPI.blErrorCodes Implements ExtAPI.ZENTEVEL.IExtAPI.GetErrorCodes
        ' The list is rebuilt before it is returned, so the caller gets a new instance on each
        ' call.
        FillErrorCodes()
        Return ErrorCodes
    End Function
    '===================================================================
    Public Function GetFunctions() As ExtAPI.blExtAPIFunctions Implements ExtAPI.ZENTEVEL.IExtAPI.GetFunctions
        ' Called for its side effect of filling ErrorCodes, which every GetCode call below
        ' searches.
        GetErrorCodes()
        Dim blFunc As ExtAPI.blExtAPIFunctions = New ExtAPI.blExtAPIFunctions
        ' Judging by the values passed, each entry takes an ordinal id, a name, a description, a
        ' parameter list, a group and a description of what comes back; the ids run 1 to 29 in
        ' registration order.
        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(1, "GetCurrentFolder",
                                                                               "Get Pro Health Billing current EXE folder", "", "System Functions", "Current folder, Example: C:\IxrevanPM\, ErrorCode, ErrorMessage"))
        ' ItemLast refers to the entry just added, so each block of AddErrorCode calls must follow
        ' its own AddExtAPIFunction call; moving a block would attach its codes to the wrong
        ' function.
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_INTERNALERROR))

        ' Entries with no AddErrorCode calls after them, such as this one, GetErrorCodes,
        ' GetFunctions and Logout, list no error codes.
        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(2, "GetZENTEVELOfficeVersion",
                                                                               "Return Pro Health Billing release version", "", "System Functions", "string, Example: 4.3.25"))
        '=====================================================================================================
        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(3, "GetErrorCodes", "Return BindingList of Error Codes", "", "System Functions", "blErrorCodes"))
        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(4, "GetFunctions", "Return BindingList of ExtAPI Public Functions and Error Codes", "", "System Functions", "blExtAPIFunctions"))
        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(5, "Login", "Login to Pro Health Billing", "sUserLoginId,sPassword", "System Functions", "True is OK, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_ALREADYLOGGINED))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_EMPTYUSERID))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_EMPTYUSERPASS))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_LOGINFAILED))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_INTERNALERROR))
        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(6, "Logout", "Logout and close Pro Health Billing, save changes", "", "System Functions", ""))
        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(7, "LaunchZENTEVEL", "Login and Lauch Pro Health Billing", "nModule,nRunMode", "System Functions", "True is OK, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_ALREADYLOGGINED))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_EMPTYUSERID))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_EMPTYUSERPASS))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_LOGINFAILED))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_INTERNALERROR))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(9))

        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(8, "GetInsurances", "Return BindingList of Insurances", "", "Get Data Functions", "blInsurances, ErrorCode, ErrorMessage"))
        ' The Get Data functions share code 2 (user not logged in) and code 7 (internal error) as
        ' their common entries.
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(7))

        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(9, "GetProviders", "Return BindingList of Providers", "", "Get Data Functions", "blProviders, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(7))

        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(10, "GetData", "Execute SQL 'select...' command", "", "Get Data Functions", "Datatable, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(7))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_EMPTYCOMMAND))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_INVALIDCOMMAND))

        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(11, "GetPatient", "Return Patient Data", "sPAN", "Get Data Functions", "drPatient, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_DATANOTFOUND))
        ' The check, add and update functions share codes 2, 3 and 4: not logged in, empty object,
        ' and a missing mandatory property.
        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(12, "CheckPatient", "Check Patient Data", "drPatient", "SaveData Functions", "True is OK, drPatient, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(3))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(4))
        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(13, "AddPatient", "Add New Patient Data", "drPatient", "SaveData Functions", "True is OK, drPatient, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(3))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(4))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_PROVIDERNOTFOUND))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(5))
        ' E_DATAEXISTALREADY is the code _CheckPatient sets when a patient with the same PAN is
        ' already stored.
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_DATAEXISTALREADY))

        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(14, "UpdatePatient", "Update Exist Patient Data", "drPatient", "SaveData Functions", "True is OK, drPatient, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(3))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(4))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_PROVIDERNOTFOUND))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(5))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_DATANOTFOUND))
        '=====================================================================================================
        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(15, "AddClaim", "Add New Claim Data", "drClaim", "SaveData Functions", "True is OK, drClaim, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(3))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(4))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(5))

        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(16, "CheckClaim", "Check Claim Data", "drClaim", "SaveData Functions", "True is OK, drClaim, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(3))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(4))

        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(17, "DeleteClaim", "Delete Claim, Procedures, Payments Data via Claim.Id", "drClaim", "SaveData Functions", "True is OK, drClaim, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(3))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(4))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(7))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(8))

        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(18, "UpdateClaim", "Update exist Claim Data", "drClaim", "SaveData Functions", "True is OK, drClaim, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(3))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(4))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(7))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(8))
        '=====================================================================================================
        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(19, "GetFacilities", "Return BindingList of Facilities", "", "Get Data Functions", "blFacilities, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(7))

        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(20, "GetServicePlaces", "Return BindingList of ServicePlaces", "", "Get Data Functions", "blServicePlaces, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(7))

        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(21, "GetServiceTypes", "Return BindingList of ServiceTypes", "", "Get Data Functions", "blServiceTypes, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(7))
        '=====================================================================================================
        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(22, "AddFacility", "Add New Facility Data", "drFacility", "SaveData Functions", "True is OK, drFacility, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(3))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(4))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(5))

        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(23, "AddServicePlace", "Add New ServicePlace Data", "drServicePlace", "SaveData Functions", "True is OK, drServicePlace, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(3))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(4))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(5))

        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(24, "AddServiceType", "Add New ServiceType Data", "drServiceType", "SaveData Functions", "True is OK, drServiceType, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(3))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(4))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(5))
        '=====================================================================================================
        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(25, "GetPlaceOfServiceId", "Return Place Of Service Id", "Code", "Get Data Functions", "Integer, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(17))

        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(26, "GetTypeOfServiceId", "Return Type Of Service Id", "Code", "Get Data Functions", "Integer, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(17))

        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(27, "GetFacilityId", "Return Facility Id", "Code", "Get Data Functions", "Integer, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(17))
        '=====================================================================================================
        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(28, "AddPatientGetPAN", "Add New Patient Data and create new PAN", "drPatient", "SaveData Functions", "True is OK, drPatient, PAN, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(3))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(4))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_PROVIDERNOTFOUND))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(5))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(E_DATAEXISTALREADY))

        blFunc.AddExtAPIFunction(New ExtAPI.blExtAPIFunctions.drExtAPIFunction(29, "AddClaimWithPAN", "Add New Claim Data", "drClaim", "SaveData Functions", "True is OK, drClaim, ErrorCode, ErrorMessage"))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(2))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(3))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(4))
        blFunc.ItemLast.ErrorCodes.AddErrorCode(GetCode(5))

        ' The catalogue is built anew on each call and is not kept by the class.
        Return blFunc
    End Function
    '===================================================================
    Private Sub ClearErrors()
        ' Resets to the success state: code 0, empty message, _IsError False and _IsOk True;
        ' SetError later switches the last two flags.
        _ErrorCode = 0
        _ErrorMessage = ""
        _IsError = False
        _IsOk = True
    End Sub
    Private Sub SetError(ByVal nId As Integer)
        Dim oCode As ExtAPI.blErrorCodes.drErrorCode

        ' An id above the number of registered codes is stored with an empty message, shown in a
        ' message box, and the method returns before _IsError and _IsOk are changed.
        If nId > ErrorCodes.Count Then
            _ErrorCode = nId
            _ErrorMessage = ""
            MsgBox("Error Code:" & nId.ToString())
            Exit Sub
        End If

        ' Otherwise the message comes from GetCode, so nId has to match a registered Id.
        oCode = GetCode(nId)
        _ErrorCode = nId
        _ErrorMessage = oCode.Message
        _IsError = True
        _IsOk = False
    End Sub

    Private Sub SetError(ByVal nId As Integer, ByVal sInfo As String)
        Dim oCode As ExtAPI.blErrorCodes.drErrorCode

        If nId > ErrorCodes.Count Then
            _ErrorCode = nId
            _ErrorMessage = ""
            MsgBox("Error Code:" & nId.ToString())
            Exit Sub
        End If

        oCode = GetCode(nId)
        _ErrorCode = nId
        ' The extra text is appended with no separator, so code 4 with sInfo "FirstName" gives "No
        ' mandatory data! Fill mandatory properties: FirstName".
        _ErrorMessage = oCode.Message & sInfo
        _IsError = True
        _IsOk = False
    End Sub

    Private Function LoginToZENTEVEL(ByVal sUserId As String, ByVal sPassword As String) As Boolean
        ' The flag is set before the credentials are checked, so it is already True even when
        ' login is refused.
        Main.IsRunFromExtAPI = True
        ClearErrors()

        ' Whitespace-only values count as empty because they are trimmed first; the id is checked
        ' before the password, so with both empty only E_EMPTYUSERID is reported.
        If sUserId.Trim() = "" Then
            SetError(E_EMPTYUSERID)
            Return False
        End If
        If sPassword.Trim() = "" Then
            SetError(E_EMPTYUSERPASS)
            Return False
        End If
        System.Windows.Forms.Application.EnableVisualStyles()
        ' Scale relative to the 96 DPI Windows baseline, for example 144 DPI gives 1.5 and 96 DPI
        ' gives 1.
        ScrDpi = GetDpi() / 96
        IsNeedReRun = False
        IsCloseMELVENIABegin = False
        ' ExePath comes from the process's current working directory, passed through
        ' CheckFolderPath.
        ExePath = CheckFolderPath(System.IO.Directory.GetCurrentDirectory)

        Dim tFiles As System.CodeDom.Compiler.TempFileCollection
        tFiles = New System.CodeDom.Compiler.TempFileCollection
        ' TempPath is the folder holding the temp collection's base path, with a trailing
        ' backslash appended.
        TempPath = System.IO.Path.GetDirectoryName(tFiles.BasePath.Trim()) & "\"

        ' The session starts as a plain user with development, support, reindex and backup modes
        ' off.
        IsDev = False
        IsEssj = False
        IsSupport = False
        IsUser = True
        IsReindex = False
        IsBackup = False
        EMPTYDATE2 = Nothing
        nFormRefreshDelay = 5

        LoadIniFile()

        ' These shared managers are created before the connection test and the login below, which
        ' calls SC.
        CN = New Constants()
        RM = New ResourceManager()
        RF = New RunnedForms()
        IC = New Icons()
        DS = New DataStructure()
        DM = New DataManager()
        FN = New bsFonts()
        PN = New bsPens()
        PK = New PrimaryKeys()
        RL = New RandLib()
        SC = New Security()
        TL = New TimeLog()
        US = New UserSet()
        FI = New Find()
        TD = New TodoList()
        WM = New WordManager()

        If Not LoadIniFile() Then
            Return False
        End If

        If Not TestConnection() Then
            Return False
        End If

        IsOkVer = True
        SI = New SysInfo
        IsOkVer = True
        If IsOkVer = False Then
            Return False
        End If

        SH = New Schedules
        RP = New ReportParams

        Dim bTmp As Boolean = False
        Dim bLikVer As Boolean = False
        bTmp = True
        bLikVer = True

        While bLikVer
            bLikVer = False

            LC = New LogicNP.CryptoLicensing.CryptoLicense("YOUR_LICENSE_VALIDATION_KEY")

            If IsDev Then
                bTmp = True
            End If
        End While

        If bTmp = False Then
            IsNeedReRun = True
            Return True
        End If

        If IsUser Then
            ' Credentials are passed trimmed, so surrounding spaces in the id or password are
            ' ignored; a rejected login sets E_LOGINFAILED.
            If SC.Login(sUserId.Trim(), sPassword.Trim()) = False Then
                SetError(E_LOGINFAILED)
                Return False
            End If
            ' Demo mode turns on every feature flag listed below and allows five users.
            If IsDemoMode Then
                LC_AllowedUsers = 5
                LC_AnesthesiaMinutes = True
                LC_CMS1500 = True
                LC_UB04 = True
                LC_Statements = True
                LC_Reports = True
                LC_Schedules = True
                LC_Network = True
                LC_ImportExport = True
                LC_SuperBill = True
                LC_Ambulance = True
                LC_DocumentCreator = True
                LC_Electronic_Payments = True
                LC_Electronic_Statements = True
                LC_HL7 = True
                LC_ImportProcedures = True
                LC_Notes = True
                LC_ProReports = True
                LC_RCM = True
                LC_RFA = True
                LC_Task_Reminders = True
                LC_ICD9Converter = True
            End If
        Else
            ' Marks the session as not logged in, so LaunchZENTEVEL refuses with code 2.
            _IsNotLogined = True
            SetError(E_INTERNALERROR)
            Return False
        End If
        If IsUser Then
            ' Demo mode also marks the tutorial as active for user sessions.
            If IsDemoMode Then
                IsDemoTutorial = True
            End If
        End If

        C_MEDICARE = "Clearinghouse"
        ' oFrMain is created only here. Without it, LaunchZENTEVEL's MDI mode has no form to run.
        If SC.IsLogged Then
            US.SetUser(IdUser)
            US.LoadSettings()
            oFrMain = New FrMain()
        End If

        ' Success clears the not-logged-in flag that LaunchZENTEVEL checks, and copies the user id
        ' from Main.
        _IsNotLogined = False
        _IdUser = Main.IdUser
        Return True

    End Function
    '==========================================================================================

    Private Function _CheckPatient(ByVal oPatient As ExtAPI.blPatients.drPatient, ByVal IsCheckPAN As Boolean) As Boolean
        ' Two modes: with IsCheckPAN it looks for a stored patient with the same PAN and returns
        ' True only when one is found; without it, it validates mandatory fields and returns True
        ' only when all are filled. The same True therefore means "duplicate" in one mode and
        ' "valid" in the other.
        Dim dvData As DataView
        If IsCheckPAN Then
            ' The match ignores case and surrounding spaces on both sides; a PAN of " ab12 " is
            ' looked up as 'AB12' against the trimmed upper-case column, and EscapeString escapes
            ' quotes in the value before it goes into the literal.
            dvData = DM.GetData("select * from PATIENT1 where upper(trim(PAN))='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(oPatient.PAN.Trim().ToUpper()) & "'")
            If dvData IsNot Nothing Then
                If dvData.Count > 0 Then
                    ' The view's table is cleared and the view disposed before reporting, since
                    ' only the row count was needed.
                    dvData.Table.Clear()
                    dvData.Dispose()
                    dvData = Nothing
                    ' The info text becomes "LastName FirstName, PAN", each part trimmed, appended
                    ' to the already-exists message.
                    SetError(E_DATAEXISTALREADY, oPatient.LastName.Trim() & " " & oPatient.FirstName.Trim() & ", " & oPatient.PAN.Trim())
                    Return True
                Else
                    ' No match, or no view returned by GetData, both return False without setting
                    ' an error.
                    Return False
                End If
            Else
                Return False
            End If
        Else
            If oPatient Is Nothing Then
                SetError(3)
                Return False
            End If

            ' Fields are checked in a fixed order (FirstName, LastName, Address1, City, State,
            ' Sex, Zip, DOB) and only the first missing one is reported, its name passed as sInfo
            ' to code 4.
            If oPatient.FirstName.Trim() = "" Then
                SetError(4, "FirstName")
                Return False
            End If
            If oPatient.LastName.Trim() = "" Then
                SetError(4, "LastName")
                Return False
            End If
            If IsCheckPAN Then
                If oPatient.PAN.Trim() = "" Then
                    SetError(4, "PAN")
                    Return False
                End If
            End If
            If oPatient.Address1.Trim() = "" Then
                SetError(4, "Address1")
                Return False
            End If
            If oPatient.City.Trim() = "" Then
                SetError(4, "City")
                Return False
            End If
            If oPatient.State.Trim() = "" Then
                SetError(4, "State")
                Return False
            End If
            If oPatient.Sex.Trim() = "" Then
                SetError(4, "Sex")
                Return False
            End If
            If oPatient.Zip.Trim() = "" Then
                SetError(4, "Zip")
                Return False
            End If
            ' DOB counts as missing when it equals Nothing, which is its type's default value.
            If oPatient.DOB = Nothing Then
                SetError(4, "DOB")
                Return False
            End If
        End If

        Return True
    End Function

End Class
