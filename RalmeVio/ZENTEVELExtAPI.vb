' Implements the IExtAPI interface as a session object that puts a login gate in front of its data
' calls and reports how the last call went through IsOk, IsError, ErrorCode and ErrorMessage,
' rather than through exceptions. Most public methods follow the same path. They call ClearErrors
' and refuse with E_NOTLOGINNED while _IsNotLogined is True. They then either read a lookup table
' through DM and copy its rows into a bl* collection, or hand the request to the
' underscore-prefixed helper with the same name. Login has to succeed before any gated call does
' real work. GetCurrentFolder and GetZENTEVELOfficeVersion skip the gate entirely.
Imports ExtAPI.ZENTEVEL
Imports ExtAPI

Partial Public Class ZENTEVELExtAPI
    Implements ExtAPI.ZENTEVEL.IExtAPI


#Region " Class Error codes "

    ' Access denied
    Private Const E_ACCSESSDENIED As Integer = 1

    ' User not loginned
    Private Const E_NOTLOGINNED As Integer = 2

    ' Empty object
    Private Const E_EMPTYOBJECT As Integer = 3

    ' Object no mandatory data was filled 
    Private Const E_NOMANDATORY As Integer = 4

    ' Saving data error 
    Private Const E_SAVINGDATA As Integer = 5

    ' Data already exist 
    Private Const E_SAVINGDATAEXIST As Integer = 6

    ' System error
    Private Const E_SYSTEMERROR As Integer = 7

    ' Claim not found
    Private Const E_CLAIMNOTFOUND As Integer = 8

    ' Unknown module
    Private Const E_UNKNOWMODULE As Integer = 9

    ' User already loginned 
    Private Const E_ALREADYLOGGINED As Integer = 10

    ' Empty user Id
    Private Const E_EMPTYUSERID As Integer = 11

    ' Empty user password 
    Private Const E_EMPTYUSERPASS As Integer = 12

    ' Login failed; user is unknown or password is invalid
    Private Const E_LOGINFAILED As Integer = 13

    ' System internal error
    Private Const E_INTERNALERROR As Integer = 14

    ' Empty SQL command
    Private Const E_EMPTYCOMMAND As Integer = 15

    ' Invalid SQL command
    Private Const E_INVALIDCOMMAND As Integer = 16

    ' No Data Found
    Private Const E_DATANOTFOUND As Integer = 17

    ' Provider Not Found
    Private Const E_PROVIDERNOTFOUND As Integer = 18

    ' Data Already Exist
    Private Const E_DATAEXISTALREADY As Integer = 19

    ' Have to be two primary insuances
    Private Const E_HAVETOWPRIMARY As Integer = 20

    ' More than Two Insurances:
    Private Const E_MORETHANTWO As Integer = 21

    ' Invalid code size 
    Private Const E_INVALIDCODESIZE As Integer = 22

#End Region

#Region " Private attributes "
    ''' <summary>
    ''' Read back through the IdUser and UserLoginId properties; they start at 0 and an empty
    ''' string.
    ''' </summary>
    Private _IdUser As Integer = 0
    Private _UserLoginId As String = ""
    Private _UserPassword As String = ""
    ''' <summary>
    ''' This is a negative flag. Because it starts True, every gated method answers E_NOTLOGINNED on
    ''' a new instance. IsLoginned inverts it for callers, and Login refuses when it is already
    ''' False.
    ''' </summary>
    Private _IsNotLogined As Boolean = True
    Private ExpAPIRunMode As ExtAPI.ZENTEVEL.IExtAPI.RunMode
    ''' <summary>
    ''' _IsOk starts False and _IsError starts True. Together with _ErrorCode below, a new instance
    ''' reports a failure before any call has run.
    ''' </summary>
    Private _IsOk As Boolean = False
    Private _IsError As Boolean = True
    Private _ErrorMessage As String = ""

    ''' <summary>
    ''' The initial code is 1 (access denied), not 0, so reading ErrorCode before the first call
    ''' does not look like success.
    ''' </summary>
    Private _ErrorCode As Integer = E_ACCSESSDENIED
    ''' <summary>
    ''' The error-code table. It is created in the constructor before FillErrorCodes is called.
    ''' </summary>
    Private ErrorCodes As blErrorCodes
#End Region

#Region " Public properties "

    ReadOnly Property IdUser() As Integer Implements ExtAPI.ZENTEVEL.IExtAPI.IdUser
        Get
            Return _IdUser
        End Get
    End Property

    ' User login id
    ReadOnly Property UserLoginId() As String Implements ExtAPI.ZENTEVEL.IExtAPI.UserLoginId
        Get
            Return _UserLoginId
        End Get
    End Property

    ' Return true if use loginned
    ReadOnly Property IsLoginned() As Boolean Implements ExtAPI.ZENTEVEL.IExtAPI.IsLoginned
        Get
            ' Inverts the stored negative flag so callers get a positive answer.
            Return Not _IsNotLogined
        End Get
    End Property

    ' Return true if no errors
    ReadOnly Property IsOk() As Boolean Implements ExtAPI.ZENTEVEL.IExtAPI.IsOk
        Get
            Return _IsOk
        End Get
    End Property

    ' Return true if error
    ReadOnly Property IsError() As Boolean Implements ExtAPI.ZENTEVEL.IExtAPI.IsError
        Get
            Return _IsError
        End Get
    End Property


    ' Error message
    ReadOnly Property ErrorMessage() As String Implements ExtAPI.ZENTEVEL.IExtAPI.ErrorMessage
        Get
            Return _ErrorMessage
        End Get
    End Property

    ' Error code; see above constants
    ReadOnly Property ErrorCode() As Integer Implements ExtAPI.ZENTEVEL.IExtAPI.ErrorCode
        Get
            ' Compare this against the constants in the error-code region. Its starting value is
            ' E_ACCSESSDENIED.
            Return _ErrorCode
        End Get
    End Property

#End Region


#Region "  Constructor "

    ''' <summary>
    ''' ErrorCodes is assigned before FillErrorCodes is called. No login happens here, so the
    ''' instance starts with _IsNotLogined True and every gated call is refused until Login runs.
    ''' </summary>
    Public Sub New()
        ErrorCodes = New blErrorCodes
        FillErrorCodes()
    End Sub
#End Region

#Region " Functions to get dictioary tables data "

    '------------------------------------------------------------------------------
    ' Function....: GetInsurances
    ' Purpose.....: Function returun insurances list
    ' Returns.....:
    ' Parameters..:

    <CLSCompliant(False)>
    Public Function GetInsurances() As ExtAPI.blInsurances Implements IExtAPI.GetInsurances


        ' The public entry points start with ClearErrors so that the error properties read
        ' afterwards describe this call and not an earlier one.
        ClearErrors()

        ' When not logged in, this returns an empty collection rather than Nothing. Callers can
        ' loop over the result without a null check, but they must read IsError to tell a refusal
        ' apart from an empty table.
        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return New ExtAPI.blInsurances
        End If

        ' A system error is preset before the database is touched. If DM.GetData or any column
        ' conversion throws, control leaves before the final ClearErrors, so the caller sees
        ' E_SYSTEMERROR instead of a success state.
        SetError(E_SYSTEMERROR)

        Dim ds As DataView

        ' Rows come back sorted by NAME. The collection keeps that order because rows are appended
        ' one at a time.
        ds = DM.GetData("select * from INSUR order by NAME")

        Dim oInss As New ExtAPI.blInsurances
        For ind As Integer = 0 To ds.Count - 1
            Dim dr As DataRowView = ds.Item(ind)

            ' AddInsurance appends a blank entry and ItemLast points at it, so each assignment
            ' below fills the row just added.
            oInss.AddInsurance()
            oInss.ItemLast.Id = dr("ID")
            ' CStr followed by Trim strips padding from the text columns. A DBNull in any of these
            ' columns makes CStr throw, which leaves the preset E_SYSTEMERROR in place.
            oInss.ItemLast.Code = CStr(dr("CODE")).Trim
            oInss.ItemLast.Name = CStr(dr("NAME")).Trim
            oInss.ItemLast.Address = CStr(dr("ADDRESS")).Trim
            oInss.ItemLast.Address2 = CStr(dr("ADDRESS2")).Trim
            oInss.ItemLast.Billtype = CStr(dr("BILLTYPE")).Trim
            oInss.ItemLast.City = CStr(dr("CITY")).Trim
            oInss.ItemLast.Fax = CStr(dr("FAX")).Trim
            oInss.ItemLast.Phone = CStr(dr("PHONE")).Trim
            oInss.ItemLast.Zip = CStr(dr("ZIP")).Trim
            oInss.ItemLast.ZipExt = CStr(dr("ZIPEXT")).Trim
        Next

        ' By this point every row has been copied into oInss. The loaded table is emptied and the
        ' view disposed, and the returned collection does not depend on ds.
        ds.Table.Clear()
        ds.Dispose()
        ds = Nothing

        ' This line is reached only when every row was copied, so the preset system error is
        ' replaced by a success state.
        ClearErrors()

        Return oInss

    End Function
    '------------------------------------------------------------------------------
    ' Function....: GetProviders
    ' Purpose.....: Function returun providers list
    ' Returns.....:
    ' Parameters..:

    <CLSCompliant(False)>
    Public Function GetProviders(ByVal IsLoadAllProviders As Boolean) As blProviders Implements IExtAPI.GetProviders
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return New blProviders
        End If

        SetError(E_SYSTEMERROR)

        Dim ds As DataView
        Dim dr As DataRowView

        ' When IsLoadAllProviders is True, every PHYS row is read. When it is False, only rows
        ' whose PROVIDER column is true are kept. Both queries sort by CODE.
        If IsLoadAllProviders Then
            ds = DM.GetData("select * from PHYS order by CODE")
        Else
            ds = DM.GetData("select * from PHYS where PROVIDER order by CODE")
        End If

        Dim oProvs As New blProviders
        For ind As Integer = 0 To ds.Count - 1
            dr = ds.Item(ind)

            oProvs.AddProvider()
            oProvs.ItemLast.Id = dr("ID")
            oProvs.ItemLast.Code = CStr(dr("CODE")).Trim
            oProvs.ItemLast.Address1 = CStr(dr("ADDRESS1")).Trim()
            oProvs.ItemLast.Address2 = CStr(dr("ADDRESS2")).Trim()
            oProvs.ItemLast.City = CStr(dr("CITY")).Trim()
            oProvs.ItemLast.Phone = CStr(dr("PHONE")).Trim()
            oProvs.ItemLast.Zip = CStr(dr("ZIP"))
            oProvs.ItemLast.ZipExt = CStr(dr("ZIPEXT"))

            oProvs.ItemLast.Cell = CStr(dr("CELL")).Trim()
            oProvs.ItemLast.Fax = CStr(dr("FAX")).Trim()
            oProvs.ItemLast.FirstName = CStr(dr("FIRSTNAME")).Trim()
            oProvs.ItemLast.LastName = CStr(dr("LASTNAME")).Trim()
            oProvs.ItemLast.License = CStr(dr("LICENSE")).Trim()
            oProvs.ItemLast.MiddleName = CStr(dr("MIDDLENAME")).Trim()
            ' The state is not read as text from PHYS. Instead IDSTATE is looked up in DM.States,
            ' and the CODE column of the matching row is taken through rwStr.
            oProvs.ItemLast.State = rwStr(DM.States.GetRowById2(dr("IDSTATE")), "CODE")
            oProvs.ItemLast.Taxid = CStr(dr("TAXID")).Trim()
            oProvs.ItemLast.Title = CStr(dr("TITLE")).Trim()
        Next


        ds.Table.Clear()
        ds.Dispose()
        ds = Nothing

        ' Success is reported only after the whole loop, including every state lookup, has
        ' finished.
        ClearErrors()

        Return oProvs

    End Function

    '------------------------------------------------------------------------------
    ' Function....: GetFacilities
    ' Purpose.....: Function returun facilities list 
    ' Returns.....:
    ' Parameters..:
    <CLSCompliant(False)>
    Public Function GetFacilities() As blFacilities Implements IExtAPI.GetFacilities
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return New blFacilities
        End If

        SetError(E_SYSTEMERROR)

        Dim ds As DataView

        ' There is no filter here, unlike the GetProviders branch, so every FACILITY row is
        ' returned, ordered by CODE.
        ds = DM.GetData("select * from FACILITY order by CODE")

        Dim oFacs As New blFacilities
        For ind As Integer = 0 To ds.Count - 1
            Dim dr As DataRowView = ds.Item(ind)

            oFacs.AddFacility()
            oFacs.ItemLast.Id = dr("ID")
            oFacs.ItemLast.Code = CStr(dr("CODE")).Trim
            oFacs.ItemLast.Address = CStr(dr("ADDRESS")).Trim
            oFacs.ItemLast.City = CStr(dr("CITY")).Trim
            oFacs.ItemLast.Facility = CStr(dr("FACILITY")).Trim
            oFacs.ItemLast.FacNpi = CStr(dr("FACNPI")).Trim
            oFacs.ItemLast.Fax = CStr(dr("FAX")).Trim
            ' IdServicePlace and IdState are copied as raw ids, with no trim or lookup, unlike the
            ' text columns around them.
            oFacs.ItemLast.IdServicePlace = dr("IDSERVPL")
            oFacs.ItemLast.IdState = dr("IDSTATE")
            oFacs.ItemLast.Phone = CStr(dr("PHONE")).Trim
            oFacs.ItemLast.Zip = CStr(dr("ZIP")).Trim
            oFacs.ItemLast.ZipExt = CStr(dr("ZIPEXT")).Trim
            oFacs.ItemLast.CommercialId = CStr(dr("COMMERCID")).Trim
        Next

        ds.Table.Clear()
        ds.Dispose()
        ds = Nothing

        ClearErrors()

        Return oFacs

    End Function


    ''' <summary>
    ''' Finds one facility by code, ignoring case and surrounding spaces on both the input and the
    ''' stored column. When no row matches, it returns an empty drFacility with E_DATANOTFOUND.
    ''' </summary>
    <CLSCompliant(False)>
    Public Function GetFacility(ByVal FacilityCode As String) As blFacilities.drFacility Implements IExtAPI.GetFacility


        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return New blFacilities.drFacility
        End If

        Dim dr As DataRow
        ' The input is trimmed and upper-cased, then backslashes are doubled, then single quotes
        ' are doubled, before it is placed inside the literal. The column side is trimmed and
        ' upper-cased as well. Example: " ab'c " becomes AB''C, which matches a stored code of
        ' "Ab'c  ".
        dr = DM.GetDataRow("select * from FACILITY WHERE UPPER(TRIM(CODE)) = '" & Replace(Replace(UCase(Trim(FacilityCode)), "\", "\\"), "'", "''") & "'")

        ' DM.GetDataRow gives Nothing when no row matches. The message quotes the caller's
        ' original, unescaped code.
        If dr Is Nothing Then   ' facility not found
            SetError(E_DATANOTFOUND, " Code: " & FacilityCode & " does not exist.")
            Return New blFacilities.drFacility
        End If

        Dim oFacility As New blFacilities.drFacility

        ' Fields are copied in the same way as in GetFacilities, so both methods produce the same
        ' shape of drFacility.
        oFacility.Id = dr("ID")
        oFacility.Code = CStr(dr("CODE")).Trim
        oFacility.Address = CStr(dr("ADDRESS")).Trim
        oFacility.City = CStr(dr("CITY")).Trim
        oFacility.Facility = CStr(dr("FACILITY")).Trim
        oFacility.FacNpi = CStr(dr("FACNPI")).Trim
        oFacility.Fax = CStr(dr("FAX")).Trim
        oFacility.IdServicePlace = dr("IDSERVPL")
        oFacility.IdState = dr("IDSTATE")
        oFacility.Phone = CStr(dr("PHONE")).Trim
        oFacility.Zip = CStr(dr("ZIP")).Trim
        oFacility.ZipExt = CStr(dr("ZIPEXT")).Trim
        oFacility.CommercialId = CStr(dr("COMMERCID")).Trim

        ClearErrors()

        Return oFacility

    End Function

    '------------------------------------------------------------------------------
    ' Function....: GetServicePlaces
    ' Purpose.....: Function returun place of services list 
    ' Returns.....:
    ' Parameters..:
    <CLSCompliant(False)>
    Public Function GetServicePlaces() As blServicePlaces Implements IExtAPI.GetServicePlaces
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return New blServicePlaces
        End If

        SetError(E_SYSTEMERROR)

        Dim ds As DataView

        ' Sorted by CODE. Only ID, CODE and NAME are copied into each entry.
        ds = DM.GetData("select * from SERVPL order by CODE")

        Dim oServicePlaces As New blServicePlaces
        For ind As Integer = 0 To ds.Count - 1
            Dim dr As DataRowView = ds.Item(ind)
            oServicePlaces.AddServicePlace()
            oServicePlaces.ItemLast.Id = dr("ID")
            oServicePlaces.ItemLast.Code = CStr(dr("CODE")).Trim
            oServicePlaces.ItemLast.Name = CStr(dr("NAME")).Trim
        Next

        ds.Table.Clear()
        ds.Dispose()
        ds = Nothing

        ClearErrors()

        Return oServicePlaces

    End Function

    '------------------------------------------------------------------------------
    ' Function....: GetServiceTypes
    ' Purpose.....: Function returun type of service list 
    ' Returns.....:
    ' Parameters..:
    <CLSCompliant(False)>
    Public Function GetServiceTypes() As blServiceTypes Implements IExtAPI.GetServiceTypes
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return New blServiceTypes
        End If

        ' Reads every SERVTP row sorted by CODE and copies the same three fields as
        ' GetServicePlaces.
        Dim ds As DataView = DM.GetData("select * from SERVTP order by CODE")

        Dim oServiceTypes As New blServiceTypes
        For ind As Integer = 0 To ds.Count - 1
            Dim dr As DataRowView = ds.Item(ind)
            oServiceTypes.AddServiceType()
            oServiceTypes.ItemLast.Id = dr("ID")
            oServiceTypes.ItemLast.Code = CStr(dr("CODE")).Trim
            oServiceTypes.ItemLast.Name = CStr(dr("NAME")).Trim
        Next


        ds.Table.Clear()
        ds.Dispose()
        ds = Nothing

        ClearErrors()

        Return oServiceTypes

    End Function


    ''' <summary>
    ''' Runs a caller-supplied query and returns the raw DataTable. Every rejection or failure
    ''' returns an empty table named NODATA instead of Nothing, with E_EMPTYCOMMAND or
    ''' E_INVALIDCOMMAND recorded.
    ''' </summary>
    <CLSCompliant(False)>
    Public Function GetData(ByVal sSQLCommand As String) As DataTable Implements IExtAPI.GetData
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return New DataTable("NODATA")
        End If

        ' Trimming first means the emptiness test and the SELECT-prefix test below ignore leading
        ' and trailing whitespace.
        sSQLCommand = sSQLCommand.Trim

        If sSQLCommand = "" Then
            SetError(E_EMPTYCOMMAND)
            Return New DataTable("NODATA")
        End If

        ' Accepts only text that starts with SELECT, in any case, and has no semicolon apart from
        ' trailing ones. Example: "select * from X;;" trims to "select * from X" and passes.
        ' "select 1; delete from X" still has a semicolon at index 8 after the trailing trim, so
        ' it is rejected, and the command text becomes the message.
        If Not sSQLCommand.ToUpper.StartsWith("SELECT") OrElse sSQLCommand.TrimEnd(";"c).IndexOf(";") > (-1) Then
            SetError(E_INVALIDCOMMAND, sSQLCommand)
            Return New DataTable("NODATA")
        End If

        ' This and the INSERT test are plain substring searches on the upper-cased text. The words
        ' are rejected wherever they appear, including inside identifiers or string literals; for
        ' example, a column named LASTUPDATE also fails.
        If sSQLCommand.ToUpper.IndexOf("UPDATE") > (-1) Then
            SetError(E_INVALIDCOMMAND, sSQLCommand)
            Return New DataTable("NODATA")
        End If

        If sSQLCommand.ToUpper.IndexOf("INSERT") > (-1) Then
            SetError(E_INVALIDCOMMAND, sSQLCommand)
            Return New DataTable("NODATA")
        End If

        ' Preset for the database call. It is cleared only after a table that is not Nothing comes
        ' back.
        SetError(E_SYSTEMERROR)

        Dim ResultTable As DataTable

        Try
            ResultTable = DM.GetDataTable(sSQLCommand)
        Catch ex As Exception
            SetError(E_INVALIDCOMMAND, sSQLCommand)
            ResultTable = New DataTable("NODATA")
            Return ResultTable
        End Try

        ' Handles a Nothing result from DM.GetDataTable so the caller still receives an empty
        ' NODATA table.
        If ResultTable Is Nothing Then
            SetError(E_INVALIDCOMMAND, sSQLCommand)
            Return New DataTable("NODATA")
        End If

        ClearErrors()

        Return ResultTable

    End Function

#End Region

#Region " Functions to work with patients "

    ' Patients
    ' Check for correct public patient data 
    <CLSCompliant(False)>
    Public Function CheckPatient(ByVal oPatient As ExtAPI.blPatients.drPatient) As Boolean Implements IExtAPI.CheckPatient
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        ' Validation only. It passes True as the second argument, while AddPatient,
        ' AddPatientGetPAN and UpdatePatient call _CheckPatient with False, so the two paths run
        ' the check with different flags.
        Return _CheckPatient(oPatient, True)

    End Function

    ''' <summary>
    ''' Returns Nothing, not an empty record, when not logged in. Otherwise the result comes
    ''' straight from _GetPatient, so callers must null-check before using it.
    ''' </summary>
    <CLSCompliant(False)>
    Public Function GetPatient(ByVal sPAN As String) As ExtAPI.blPatients.drPatient Implements IExtAPI.GetPatient
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return Nothing
        End If

        Return _GetPatient(sPAN)
    End Function


    ' Patients; add new patient
    <CLSCompliant(False)>
    Public Function AddPatient(ByVal oPatient As ExtAPI.blPatients.drPatient) As Boolean Implements IExtAPI.AddPatient
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        ' Validation runs before the insert. If it fails, the method returns False without calling
        ' _AddPatient.
        If Not _CheckPatient(oPatient, False) Then
            Return False
        End If
        Return _AddPatient(oPatient)

    End Function

    ' Patients; add new patient
    <CLSCompliant(False)>
    Public Function AddPatientGetPAN(ByVal oPatient As ExtAPI.blPatients.drPatient) As Boolean Implements IExtAPI.AddPatientGetPAN
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        If Not _CheckPatient(oPatient, False) Then
            Return False
        End If
        ' The checks are the same as in AddPatient, with the same False flag. The only difference
        ' is that the insert goes through _AddPatientGetPAN.
        Return _AddPatientGetPAN(oPatient)

    End Function


    ' Patients; update patient data
    <CLSCompliant(False)>
    Public Function UpdatePatient(ByVal oPatient As ExtAPI.blPatients.drPatient) As Boolean Implements IExtAPI.UpdatePatient
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        If Not _CheckPatient(oPatient, False) Then
            Return False
        End If
        ' The update is validated with the same False flag as the two add paths before
        ' _UpdatePatient runs.
        Return _UpdatePatient(oPatient)

    End Function

#End Region

#Region " Functions to work with claims "

    ' Claims; check for correct public claim data 
    ' if Patient id is empty and Patient PAN is empty than check with Patient data
    ' To check for empty PAN field, set this field as ""
    <CLSCompliant(False)>
    Public Function CheckClaim(ByVal oClaim As ExtAPI.blClaims.drClaim) As Boolean Implements IExtAPI.CheckClaim
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        ' Passes True, as AddClaim and UpdateClaim do. AddClaimWithPAN is the path that checks and
        ' adds with False.
        Return _CheckClaim(oClaim, True)

    End Function

    ' Credits; add new credit
    <CLSCompliant(False)>
    Public Function AddCredit(ByVal oCredit As blCredit.drCredit) As Integer Implements IExtAPI.AddCredit
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return 0
        End If

        ' The result is an Integer rather than a Boolean. The not-logged-in branch above returns
        ' 0; otherwise the value comes from _AddCredit.
        Return _AddCredit(oCredit)

    End Function

    ' Credits; get patient credits
    <CLSCompliant(False)>
    Public Function GetCredit(ByVal PAN As String) As DataView Implements IExtAPI.GetCredit
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            ' Returns Nothing when not logged in, so callers must null-check before reading the
            ' view.
            Return Nothing
        End If

        Return _GetCredit(PAN)

    End Function


    ' Credits Delete
    <CLSCompliant(False)>
    Public Function DeleteCredit(ByVal IdCredit As Integer) As Boolean Implements IExtAPI.DeleteCredit
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        ' Ids of zero or below are rejected before any delete and reported as E_INVALIDCOMMAND.
        ' For example, DeleteCredit(0) returns False without calling _DeleteCredit.
        If IdCredit <= 0 Then
            SetError(E_INVALIDCOMMAND)
            Return False
        End If

        Return _DeleteCredit(IdCredit)

    End Function

    <CLSCompliant(False)>
    Public Function UpdateCredit(ByVal IdCredit As Integer, ByVal oCredit As blCredit.drCredit) As Boolean Implements IExtAPI.UpdateCredit
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        Return _UpdateCredit(IdCredit, oCredit)

    End Function


    <CLSCompliant(False)>
    Public Function AddProcedureLine(ByVal PAN As String, ByVal oProcLine As blProcedureLines.drProcedureLine, ByVal nClaimType As IExtAPI.ClaimType) As Boolean Implements IExtAPI.AddProcedureLine
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        ' PAN, the line and nClaimType are forwarded unchanged. No validation of the line happens
        ' at this level.
        Return _AddProcedureLine(PAN, oProcLine, nClaimType)

    End Function

    <CLSCompliant(False)>
    Public Function AddClaim(ByVal oClaim As ExtAPI.blClaims.drClaim) As Boolean Implements IExtAPI.AddClaim
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If
        ' Both the check and the add receive True, so validation and insert run in the same mode.
        If Not _CheckClaim(oClaim, True) Then
            Return False
        End If

        Return _AddClaim(oClaim, True)

    End Function

    ' Claims; add new claim, patient Pan is used insted of Patient ID if they both filled
    ' if Patient id is empty and Patient PAN is empty than add with Patient data
    <CLSCompliant(False)>
    Public Function AddClaimWithPAN(ByVal oClaim As ExtAPI.blClaims.drClaim) As Boolean Implements IExtAPI.AddClaimWithPAN
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        ' Here False goes to both _CheckClaim and _AddClaim, again keeping the check and the
        ' insert in the same mode.
        If Not _CheckClaim(oClaim, False) Then
            Return False
        End If

        Return _AddClaim(oClaim, False)

    End Function

    ' Claims; update claim data
    <CLSCompliant(False)>
    Public Function UpdateClaim(ByVal oClaim As ExtAPI.blClaims.drClaim) As Boolean Implements IExtAPI.UpdateClaim
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        ' The update reuses the True-flag claim check that AddClaim runs before its insert.
        If Not _CheckClaim(oClaim, True) Then
            Return False
        End If

        Return _UpdateClaim(oClaim)

    End Function

    ' delete claim
    <CLSCompliant(False)>
    Public Function DeleteClaim(ByVal oClaim As ExtAPI.blClaims.drClaim) As Boolean Implements IExtAPI.DeleteClaim
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        ' No _CheckClaim call happens before the delete, unlike the add and update paths; the
        ' claim goes straight to _DeleteClaim.
        Return _DeleteClaim(oClaim)

    End Function


#End Region

#Region " Functions to work with dictionary tables "

    ' Facilities; add new facility
    <CLSCompliant(False)>
    Public Function AddFacility(ByVal oFacility As blFacilities.drFacility) As Boolean Implements IExtAPI.AddFacility
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        ' _CheckFacility gates both AddFacility and UpdateFacility, so new and changed facilities
        ' pass the same rules.
        If Not _CheckFacility(oFacility) Then
            Return False
        End If
        Return _AddFacility(oFacility)

    End Function

    ' Facilities; update new facility data
    <CLSCompliant(False)>
    Public Function UpdateFacility(ByVal oFacility As blFacilities.drFacility) As Boolean Implements IExtAPI.UpdateFacility
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        If Not _CheckFacility(oFacility) Then
            Return False
        End If
        Return _UpdateFacility(oFacility)

    End Function


    ' Service Places; add new service place
    <CLSCompliant(False)>
    Public Function AddServicePlace(ByVal oServicePlace As blServicePlaces.drServicePlace) As Boolean Implements IExtAPI.AddServicePlace
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        ' A service place must pass _CheckServicePlace before _AddServicePlace is called.
        If Not _CheckServicePlace(oServicePlace) Then
            Return False
        End If

        Return _AddServicePlace(oServicePlace)

    End Function

    ' Type of service; add new service type
    <CLSCompliant(False)>
    Public Function AddServiceType(ByVal oServiceType As blServiceTypes.drServiceType) As Boolean Implements IExtAPI.AddServiceType
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        ' A service type must pass _CheckServiceType before _AddServiceType is called.
        If Not _CheckServiceType(oServiceType) Then
            Return False
        End If
        Return _AddServiceType(oServiceType)

    End Function

#End Region

#Region " Functions to get table fields' Id by table fields' code "

    ' Return place of service Id by place of service code. If no found return 0
    <CLSCompliant(False)>
    Public Function GetPlaceOfServiceId(ByVal sCode As String) As Integer Implements IExtAPI.GetPlaceOfServiceId
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return 0
        End If

        ' The lookup-by-code wrappers in this region all have this shape: 0 when not logged in,
        ' otherwise the helper's id. Since 0 also means "not found", only ErrorCode tells the two
        ' cases apart.
        Return _GetPlaceOfServiceId(sCode)

    End Function

    ' Returns service type Id by service type code. If no found return 0
    <CLSCompliant(False)>
    Public Function GetTypeOfServiceId(ByVal sCode As String) As Integer Implements IExtAPI.GetTypeOfServiceId
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return 0
        End If

        Return _GetTypeOfServiceId(sCode)

    End Function

    ' Returns facility Id by facility code. If no found return 0
    <CLSCompliant(False)>
    Public Function GetFacilityId(ByVal sCode As String) As Integer Implements IExtAPI.GetFacilityId
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return 0
        End If

        Return _GetFacilityId(sCode)

    End Function

    ' Returns rendering provider Id by provider code. If no found return 0
    <CLSCompliant(False)>
    Public Function GetRenderingProviderId(ByVal sCode As String) As Integer Implements IExtAPI.GetRenderingProviderId
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return 0
        End If

        Return _GetRenderingProviderId(sCode)

    End Function

    ' Returns insurance id by insurance code. If no found return 0
    <CLSCompliant(False)>
    Public Function GetInsuranceId(ByVal sCode As String) As Integer Implements IExtAPI.GetInsuranceId
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return 0
        End If

        Return _GetInsuranceId(sCode)

    End Function

    ' Returns revenue code id by revenue code code. If no found return 0
    <CLSCompliant(False)>
    Public Function GetRevenueId(ByVal sCode As String) As Integer Implements IExtAPI.GetRevenueId
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return 0
        End If

        Return _GetRevenueId(sCode)

    End Function

    ' Returns HPPS code id by HPPS code code. If no found return 0
    <CLSCompliant(False)>
    Public Function GetHPPSId(ByVal sCode As String) As Integer Implements IExtAPI.GetHPPSId
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return 0
        End If

        Return _GetHPPSId(sCode)

    End Function

#End Region

#Region " other commands "

    ' Dictionary; add new insurance
    <CLSCompliant(False)>
    Public Function AddInsurance(ByVal oInsurance As ExtAPI.blInsurances.drInsurance) As Boolean Implements IExtAPI.AddInsurance
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        ' The insurance, procedure code, revenue code, HPPS and provider wrappers in this region
        ' do no checking of their own. Only the login gate runs before the helper.
        Return _AddInsurance(oInsurance)

    End Function

    ' Dictionary; update insurance
    <CLSCompliant(False)>
    Public Function UpdateInsurance(ByVal oInsurance As ExtAPI.blInsurances.drInsurance) As Boolean Implements IExtAPI.UpdateInsurance
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        Return _UpdateInsurance(oInsurance)

    End Function

    ' Dictionary; add new procedure code
    <CLSCompliant(False)>
    Public Function AddProcedureCode(ByVal oProcCode As blProcedureCodes.drProcedureCode) As Boolean Implements IExtAPI.AddProcedureCode
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        Return _AddProcedureCode(oProcCode)

    End Function

    ' Dictionary; update procedure code
    <CLSCompliant(False)>
    Public Function UpdateProcedureCode(ByVal oProcCode As blProcedureCodes.drProcedureCode) As Boolean Implements IExtAPI.UpdateProcedureCode
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        Return _UpdateProcedureCode(oProcCode)

    End Function

    ' Dictionary; add new revenue code
    <CLSCompliant(False)>
    Public Function AddRevenueCode(ByVal oRevenue As blRevenues.drRevenue) As Boolean Implements IExtAPI.AddRevenueCode
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        Return _AddRevenueCode(oRevenue)

    End Function

    ' Dictionary; update revenue code
    <CLSCompliant(False)>
    Public Function UpdateRevenueCode(ByVal oRevenue As blRevenues.drRevenue) As Boolean Implements IExtAPI.UpdateRevenueCode
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        Return _UpdateRevenueCode(oRevenue)

    End Function
    ' Dictionary; update provider
    <CLSCompliant(False)>
    Public Function UpdateProvider(ByVal oProvider As blProviders.drProvider) As Boolean Implements IExtAPI.UpdateProvider
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        Return _UpdateProvider(oProvider)

    End Function

    ' Dictionary; add new HPPS code
    <CLSCompliant(False)>
    Public Function AddHPPSCode(ByVal oHPPS As blHPPS.drHPPS) As Boolean Implements IExtAPI.AddHPPSCode
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        Return _AddHPPSCode(oHPPS)

    End Function

    ' Dictionary; update HPPS code
    <CLSCompliant(False)>
    Public Function UpdateHPPSCode(ByVal oHPPS As blHPPS.drHPPS) As Boolean Implements IExtAPI.UpdateHPPSCode
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        Return _UpdateHPPSCode(oHPPS)

    End Function

    ' Dictionary; add new provider
    <CLSCompliant(False)>
    Public Function AddProvider(ByVal oProvider As blProviders.drProvider) As Boolean Implements IExtAPI.AddProvider
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        Return _AddProvider(oProvider)

    End Function


    ''' <summary>
    ''' Adds each schedule entry on its own and returns one flag per input, index for index. A
    ''' failing entry does not stop the loop, so later entries are still attempted.
    ''' </summary>
    <CLSCompliant(False)>
    Public Function AddSchedulePatients(ByVal arSchedulePatients As blSchedulePatients.drSchedulePatient()) As AddSchedulePatienFlag() Implements IExtAPI.AddSchedulePatients

        Dim RetVal As AddSchedulePatienFlag()
        ' Sized from the input before the login check. An empty input array gives a zero-length
        ' result, because the upper bound is Length - 1 = -1.
        Dim arAddSchedulePatients(arSchedulePatients.Length - 1) As AddSchedulePatienFlag

        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            ' When not logged in, the result is Nothing rather than an array of flags.
            Return Nothing
        End If

        For ind As Integer = 0 To arSchedulePatients.Length - 1
            Dim oSchedulePatient As blSchedulePatients.drSchedulePatient = arSchedulePatients(ind)

            arAddSchedulePatients(ind) = _AddSchedulePatient(oSchedulePatient)

        Next
        RetVal = arAddSchedulePatients

        Return RetVal

    End Function

#End Region

#Region " Patients "

    <CLSCompliant(False)>
    Public Function DeletePatient(ByVal PAN As String) As Boolean Implements IExtAPI.DeletePatient
        ClearErrors()

        If _IsNotLogined Then
            SetError(E_NOTLOGINNED)
            Return False
        End If

        ' A whitespace-only PAN is treated as not found, so _DeletePatient never receives an empty
        ' key. For example, "   " trims to length 0 and returns False with E_DATANOTFOUND.
        If PAN.Trim().Length = 0 Then
            SetError(E_DATANOTFOUND)
            Return False
        End If

        Return _DeletePatient(PAN)

    End Function

#End Region

#Region " RHT Server DB functions "

    ' Returns current folder full name 
    ' return "" if error
    Public Function GetCurrentFolder() As String Implements IExtAPI.GetCurrentFolder
        ' There is no login check and no ClearErrors, so the error state from the previous call
        ' stays as it was unless this lookup fails. On failure the result is an empty string and
        ' E_INTERNALERROR is recorded.
        Try
            Return System.IO.Directory.GetCurrentDirectory()
        Catch ex As Exception
            ' Assigning to the function name sets the return value. Execution then leaves the
            ' Catch and the method returns that value.
            GetCurrentFolder = ""
            SetError(E_INTERNALERROR)
        End Try
    End Function

    ' Returns current ZENTEVEL Office version
    Public Function GetZENTEVELOfficeVersion() As String Implements IExtAPI.GetZENTEVELOfficeVersion
        ' Available without logging in. The text comes from Main.pcFullVersion unchanged.
        Return Main.pcFullVersion
    End Function


    <CLSCompliant(False)>
    Public Function Login(ByVal sUserId As String, ByVal sPassword As String) As Boolean Implements IExtAPI.Login
        ClearErrors()

        ' A second Login on an instance that is already logged in is refused with
        ' E_ALREADYLOGGINED and returns False, leaving the current session as it is.
        If Not _IsNotLogined Then
            SetError(E_ALREADYLOGGINED)
            Return False
        End If

        ' The credentials are passed to LoginToZENTEVEL unchanged, and its result is returned.
        ' Nothing in this file changes _IsNotLogined, so whether the gate opens depends on that
        ' routine.
        Return LoginToZENTEVEL(sUserId, sPassword)

    End Function

#End Region

End Class
