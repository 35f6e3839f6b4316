' Copies fields from facility, service place, service type and provider objects into data rows
' from DM and saves them, returning True on success. On failure each method calls SetError and
' returns False, so callers check the Boolean before reading the error. Add methods write the id
' returned by SaveRowById back onto the passed object, and an id below 1 counts as a failed save.
' Adding a provider also rejects duplicate codes and resolves facility, service type and state to
' ids first.
Imports System.Web.Services
Imports ExtAPI
Imports ExtAPI.ZENTEVEL
Imports MySql.Data.MySqlClient

Partial Public Class ZENTEVELExtAPI
    Implements ExtAPI.ZENTEVEL.IExtAPI

#Region "CONSTANTS"

    ' errors

#End Region

#Region "FACILITIES"

    Private Function _AddFacility(ByVal oFacility As blFacilities.drFacility) As Boolean
        Dim o As DataRow = DM.Facility.GetNewRow
        o("ADDRESS") = oFacility.Address
        o("CITY") = oFacility.City
        o("CODE") = oFacility.Code
        o("FACILITY") = oFacility.Facility
        o("FACNPI") = oFacility.FacNpi
        o("FAX") = oFacility.Fax
        o("IDSERVPL") = oFacility.IdServicePlace
        o("IDSTATE") = oFacility.IdState
        o("PHONE") = oFacility.Phone
        o("ZIP") = oFacility.Zip
        o("ZIPEXT") = oFacility.ZipExt
        o("COMMERCID") = oFacility.CommercialId
        ' The returned id replaces the caller's Id even when the save fails, so after a False
        ' return oFacility.Id holds that failing value.
        oFacility.Id = DM.Facility.SaveRowById(o, oFacility.Id)
        If oFacility.Id < 1 Then
            SetError(5)
            Return False
        End If
        Return True
    End Function
    Private Function _UpdateFacility(ByVal oFacility As blFacilities.drFacility) As Boolean
        Dim o As DataRow = DM.Facility.GetRowById(oFacility.Id)
        If o IsNot Nothing Then
            o("ADDRESS") = oFacility.Address
            o("CITY") = oFacility.City
            o("CODE") = oFacility.Code
            o("FACILITY") = oFacility.Facility
            o("FACNPI") = oFacility.FacNpi
            o("FAX") = oFacility.Fax
            o("IDSERVPL") = oFacility.IdServicePlace
            o("IDSTATE") = oFacility.IdState
            o("PHONE") = oFacility.Phone
            o("ZIP") = oFacility.Zip
            o("ZIPEXT") = oFacility.ZipExt
            o("COMMERCID") = oFacility.CommercialId
        Else
            ' A missing row reports error 5, the code the add methods use for a failed save; a
            ' failed save here reports E_SAVINGDATA instead.
            SetError(5)
            Return False
        End If
        ' The saved id is only checked here, not written back to oFacility.
        If DM.Facility.SaveRowById(o, oFacility.Id) < 1 Then
            SetError(E_SAVINGDATA)
            Return False
        End If
        Return True
    End Function

#End Region

#Region "SERVICE PLACES"

    Private Function _AddServicePlace(ByVal oServicePlace As blServicePlaces.drServicePlace) As Boolean
        Dim o As DataRow = DM.ServPl.GetNewRow
        o("CODE") = oServicePlace.Code
        o("NAME") = oServicePlace.Name
        oServicePlace.Id = DM.ServPl.SaveRowById(o, oServicePlace.Id)
        If oServicePlace.Id < 1 Then
            SetError(5)
            Return False
        End If
        Return True
    End Function

#End Region

#Region "SERVICE TYPES"

    Private Function _AddServiceType(ByVal oServiceType As blServiceTypes.drServiceType) As Boolean
        Dim o As DataRow = DM.ServTp.GetNewRow
        o("CODE") = oServiceType.Code
        o("NAME") = oServiceType.Name
        oServiceType.Id = DM.ServTp.SaveRowById(o, oServiceType.Id)
        If oServiceType.Id < 1 Then
            SetError(5)
            Return False
        End If
        Return True
    End Function

#End Region

#Region "PROVIDER"

    'Adiciona providers a la tabla de PHYS
    Private Function _AddProvider(ByVal oProvider As blProviders.drProvider) As Boolean

        ' Both the stored CODE and the input are trimmed and upper-cased, so " ab" matches an
        ' existing "AB". EscapeString escapes the value for the quoted SQL literal.
        Dim o As DataView = DM.GetData("select * from phys where upper(trim(CODE))='" & MySqlHelper.EscapeString(oProvider.Code.Trim.ToUpper) & "'")
        If o IsNot Nothing AndAlso o.Count > 0 Then
            ' The view and its table are cleared and disposed on both the duplicate and
            ' non-duplicate paths before the method continues.
            o.Table.Clear()
            o.Dispose()
            o = Nothing
            SetError(E_DATAEXISTALREADY, oProvider.Code.Trim)
            Return False
        End If
        If o IsNot Nothing Then
            o.Table.Clear()
            o.Dispose()
            o = Nothing
        End If


        ' A new row is requested with id 0 and saved with id 0 below, so any Id already on
        ' oProvider is not used as the key.
        Dim obj As DataRow = DM.Phys.GetRowAddById(0)
        obj("CODE") = oProvider.Code.Trim
        obj("ADDRESS1") = oProvider.Address1.Trim
        obj("ADDRESS2") = oProvider.Address2.Trim
        obj("FAX") = oProvider.Fax.Trim
        obj("CELL") = oProvider.Cell.Trim
        obj("CITY") = oProvider.City.Trim
        obj("FIRSTNAME") = oProvider.FirstName.Trim
        obj("LASTNAME") = oProvider.LastName.Trim
        obj("LICENSE") = oProvider.License.Trim
        obj("MIDDLENAME") = oProvider.MiddleName
        obj("PHONE") = oProvider.Phone.Trim
        obj("IDSTATE") = _GetIdState(oProvider.State)
        obj("TAXID") = oProvider.Taxid.Trim
        obj("TITLE") = oProvider.Title.Trim
        obj("ZIP") = oProvider.Zip.Trim
        obj("ZIPEXT") = oProvider.ZipExt.Trim
        obj("PROVIDER") = oProvider.IsRenderingProvider
        obj("PROVNPI") = oProvider.NPI.Trim
        obj("BILLNPI") = oProvider.BillingNPI.Trim
        obj("COMMERCID") = oProvider.CommercialID.Trim
        obj("CELL") = oProvider.Cell.Trim
        ' Facility and service type are looked up by code. The ids returned by GetIdByCode are
        ' stored as they come, without a check.
        obj("IDFACILITY") = DM.Facility.GetIdByCode(oProvider.FacilityCode)
        obj("IDSERVTP") = DM.ServTp.GetIdByCode(oProvider.ServiceTypeCode)

        ' PROVREF always holds the opposite of PROVIDER: a rendering provider gets False, any
        ' other provider gets True.
        If oProvider.IsRenderingProvider = True Then
            obj("PROVREF") = False
        Else
            obj("PROVREF") = True
        End If


        oProvider.Id = DM.Phys.SaveRowById(obj, 0)
        If oProvider.Id < 1 Then
            SetError(5)
            Return False
        End If
        Return True

    End Function

#End Region
End Class
