' Reads providers (PHYS), their per-insurer ID codes (PHYSIDS) and insurer type names. It also
' keeps each user's provider access list in a link table, and answers whether ids, zip codes or
' rows are in use or selected. Nearly every method builds SQL text, runs it through Main.DM's
' GetData, GetDataRow, GetDataFieldInt or Execute, and reads the returned view or row. GetScu and
' SaveScu work as a pair on one arScu: GetScu fills its last item with providers and selection
' flags, the caller edits the flags, and SaveScu rewrites that user's link rows from them. A
' provider code is looked up for the exact insurer first and for the insurer's PB33 type second.
Imports MySql.Data.MySqlClient
Partial Class DataManager

    ''' <summary>
    ''' Appends to Providers one entry per PHYS row with the given ID, with all text fields trimmed;
    ''' nothing is added when no row matches. MiddleName, Title and Phone are set through ItemLast,
    ''' so each must follow its AddProvider call.
    ''' </summary>
    Private Sub _GetProvider(ByVal IdProvider As Integer, ByRef Providers As arProviders)
        Dim i As Int32
        Dim drvData As DataRowView
        Dim dvData As DataView = Main.DM.GetData("select ID, CODE, LASTNAME, FIRSTNAME, MIDDLENAME, TITLE, PHONE from PHYS where ID=" & IdProvider.ToString)
        For i = 0 To dvData.Count - 1
            drvData = dvData.Item(i)
            Providers.AddProvider(CInt(drvData.Item("ID")), CStr(drvData.Item("CODE")).Trim, CStr(drvData.Item("LASTNAME")).Trim, CStr(drvData.Item("FIRSTNAME")).Trim)
            Providers.ItemLast.MiddleName = CStr(drvData.Item("MIDDLENAME")).Trim
            Providers.ItemLast.Title = CStr(drvData.Item("TITLE")).Trim
            Providers.ItemLast.Phone = CStr(drvData.Item("PHONE")).Trim
        Next
        dvData.Table.Clear()
        dvData.Dispose()
        dvData = Nothing
        drvData = Nothing

    End Sub
    ''' <summary>
    ''' Returns a provider's code for one insurer from PHYSIDS, read from the column that nIdType
    ''' selects. An IdInsur below 1 returns "" with no query. A row for that exact insurer wins;
    ''' otherwise the first row whose IDTYPE equals the insurer's PB33 type is used; otherwise the
    ''' result is "".
    ''' </summary>
    Friend Function GetPhysInsIdCode(ByVal IdProvider As Integer, ByVal IdInsur As Integer, ByVal nIdType As bsDbfDatasetPhys.IDType) As String
        Dim sCodeId As String = ""
        If IdInsur < 1 Then Return ""
        Dim nCodeFieldName As String

        ' Maps the id type to a PHYSIDS column; ID33B and any unlisted type both read CODEEREF.
        Select Case nIdType
            Case bsDbfDatasetPhys.IDType.ID24JElectronic
                nCodeFieldName = "CODE24K"
            Case bsDbfDatasetPhys.IDType.ID31
                nCodeFieldName = "CODE31"
            Case bsDbfDatasetPhys.IDType.ID33
                nCodeFieldName = "CODE33"
            Case bsDbfDatasetPhys.IDType.ID33B
                nCodeFieldName = "CODEEREF"
            Case bsDbfDatasetPhys.IDType.ID33NPIGroup
                nCodeFieldName = "CODE33ANPI"
            Case bsDbfDatasetPhys.IDType.TAXID
                nCodeFieldName = "TAXID"
            Case Else
                nCodeFieldName = "CODEEREF"
        End Select

        ' Fetched before the loops because the second pass compares IDTYPE against it.
        Dim nIdTypeIns As Int32 = Main.DM.GetPB33TypeById(IdInsur)
        Dim i As Int32
        Dim drvData As DataRowView
        Dim dvData As DataView = Main.DM.GetData("select * from PHYSIDS where IDPHYS=" & IdProvider.ToString)
        ' An insurer-specific row beats any type-level row, so this loop must run before the one
        ' below. Example: for rows (IDINSUR 4, IDTYPE 2) and (IDINSUR 9, IDTYPE 2), IdInsur 9 of
        ' type 2 returns the second row's code, although the first row also matches by type.
        For i = 0 To dvData.Count - 1
            drvData = dvData.Item(i)
            If CInt(drvData.Item("IDINSUR")) = IdInsur Then
                sCodeId = CStr(drvData.Item(nCodeFieldName)).Trim
                dvData.Dispose()
                dvData = Nothing
                Return sCodeId
            End If
        Next
        ' Reached only when no row names this insurer; the first row sharing its PB33 type
        ' supplies the code.
        For i = 0 To dvData.Count - 1
            drvData = dvData.Item(i)
            If CInt(drvData.Item("IDTYPE")) = nIdTypeIns Then
                sCodeId = CStr(drvData.Item(nCodeFieldName)).Trim
                dvData.Dispose()
                dvData = Nothing
                Return sCodeId
            End If
        Next
        dvData.Dispose()
        dvData = Nothing
        Return sCodeId

    End Function
    ''' <summary>
    ''' Uses the same lookup and fallback order as GetPhysInsIdCode. The only difference is the
    ''' column map below: ID33NPIGroup is not listed, so it reads CODEEREF instead of CODE33ANPI.
    ''' </summary>
    Friend Function GetPhysInsIdCodeEB(ByVal IdProvider As Integer, ByVal IdInsur As Integer, ByVal nIdType As bsDbfDatasetPhys.IDType) As String
        Dim sCodeId As String = ""
        If IdInsur < 1 Then Return ""
        Dim nCodeFieldName As String

        Select Case nIdType
            Case bsDbfDatasetPhys.IDType.ID24JElectronic
                nCodeFieldName = "CODE24K"
            Case bsDbfDatasetPhys.IDType.ID31
                nCodeFieldName = "CODE31"
            Case bsDbfDatasetPhys.IDType.ID33
                nCodeFieldName = "CODE33"
            Case bsDbfDatasetPhys.IDType.TAXID
                nCodeFieldName = "TAXID"
            Case Else
                nCodeFieldName = "CODEEREF"
        End Select

        Dim nIdTypeIns As Int32 = Main.DM.GetPB33TypeById(IdInsur)
        Dim i As Int32
        Dim drvData As DataRowView
        Dim dvData As DataView = Main.DM.GetData("select * from PHYSIDS where IDPHYS=" & IdProvider.ToString)
        For i = 0 To dvData.Count - 1
            drvData = dvData.Item(i)
            If CInt(drvData.Item("IDINSUR")) = IdInsur Then
                sCodeId = CStr(drvData.Item(nCodeFieldName)).Trim
                dvData.Dispose()
                dvData = Nothing
                Return sCodeId
            End If
        Next
        For i = 0 To dvData.Count - 1
            drvData = dvData.Item(i)
            If CInt(drvData.Item("IDTYPE")) = nIdTypeIns Then
                sCodeId = CStr(drvData.Item(nCodeFieldName)).Trim
                dvData.Dispose()
                dvData = Nothing
                Return sCodeId
            End If
        Next
        dvData.Dispose()
        dvData = Nothing
        Return sCodeId

    End Function
    ''' <summary>
    ''' Resolves an insurer's NPI code by the name of its PB33 type. ProvNPI is searched first, and
    ''' InsIdTypes only when that gives "". An IdInsur of 0 passes an empty type name to both
    ''' lookups.
    ''' </summary>
    Friend Function GetInsurNPICode(ByVal IdInsur As Integer) As String
        Dim code As String = ""
        Dim PB33Type As String = GetInsurIdTypeAsString(IdInsur)

        code = Main.DM.ProvNPI.GetCodeByName(PB33Type)

        If code = "" Then ' try from insurtid

            code = Main.DM.InsIdTypes.GetCodeByName(PB33Type)

        End If

        Return code

    End Function
    ''' <summary>
    ''' Turns the insurer's numeric PB33 value from INSUR into its name through InsTypePB33. Only an
    ''' IdInsur of exactly 0 skips the query and returns "".
    ''' </summary>
    Friend Function GetInsurIdTypeAsString(ByVal IdInsur As Integer) As String
        Dim sPB33Type As String
        If IdInsur = 0 Then Return ""
        Dim nPB33Type As Int32 = Main.DM.GetDataFieldInt("select PB33 from INSUR where ID=" & IdInsur.ToString)
        sPB33Type = Main.DM.InsTypePB33.GetNameById(nPB33Type)
        Return sPB33Type
    End Function

    ''' <summary>
    ''' Inserts one link row that gives user nIdUser access to provider nIdProv, keyed by a fresh id
    ''' from Main.PK.GetNewId. No existing link is checked, so a second call for the same pair adds
    ''' a second row.
    ''' </summary>
    Friend Sub AddUserProv(ByVal nIdUser As Integer, ByVal nIdProv As Integer)
        Dim sTableName As String = ""
        ' The pieces join into PATOLD, the link table. Its IDPAT column holds the user, and IDCITY
        ' holds either a provider id or Main.C_ID_USERALLPROVIDERS.
        sTableName = sTableName & "PA"
        sTableName = sTableName & "TO"
        sTableName = sTableName & "LD"
        Dim nIdPATLD As Integer = Main.PK.GetNewId
        Main.DM.Execute("insert into " & sTableName & " (ID,IDPAT,IDCITY) values (" & nIdPATLD.ToString & "," & nIdUser.ToString & "," & nIdProv.ToString & ")")
    End Sub
    ''' <summary>
    ''' Builds a one-item arScu that lists every PHYS row flagged PROVIDER, each with its own
    ''' IsSelected flag. The item also carries the IsNewScu and IsAllProviders flags that SaveScu
    ''' later reads.
    ''' </summary>
    Friend Function GetScu(ByVal IdUser As Integer) As arScu
        Dim arScu As New arScu
        arScu.AddScu(IdUser)
        Dim sTableName As String = ""
        sTableName = sTableName & "PA"
        sTableName = sTableName & "TO"
        sTableName = sTableName & "LD"
        Dim dvProvCode As DataView = Nothing
        Dim dvProvAll As DataView = GetData("select ID,CODE,LASTNAME,FIRSTNAME from PHYS where PROVIDER")
        ' Tests only whether the link table holds any row at all, for any user; an empty table
        ' means provider security has never been saved.
        Dim drvPatld As DataRow = Main.DM.GetFirstRow(sTableName & " order by ID")
        ' User 0 always gets every provider selected and IsAllProviders set, whatever links exist.
        If IdUser = 0 Then
            Dim i As Int32
            Dim nId As Int32
            For i = 0 To dvProvAll.Count - 1
                nId = CInt(dvProvAll.Item(i).Item("ID"))
                arScu.ItemLast.Providers.AddProvider(nId, CStr(dvProvAll.Item(i).Item("CODE")), CStr(dvProvAll.Item(i).Item("LASTNAME")), CStr(dvProvAll.Item(i).Item("FIRSTNAME")))
                arScu.ItemLast.Providers.ItemLast.IsSelected = True
            Next
            If drvPatld Is Nothing Then
                arScu.ItemLast.IsNewScu = True
            Else
                arScu.ItemLast.IsNewScu = False
            End If
            arScu.ItemLast.IsAllProviders = True
        Else
            dvProvCode = GetData("select * from " & sTableName & " where IDPAT=" & IdUser.ToString)
            ' While the link table is empty, every user starts with all providers. Once any row
            ' exists, a user without rows gets none selected. Example: with providers 5, 7 and 9
            ' and one link row for this user with IDCITY 7, only provider 7 is selected.
            If drvPatld Is Nothing Then
                arScu.ItemLast.IsNewScu = True
                arScu.ItemLast.IsAllProviders = True
            Else
                arScu.ItemLast.IsNewScu = False
                arScu.ItemLast.IsAllProviders = False
            End If
            Dim i As Int32, j As Int32
            Dim nId As Int32
            Dim bIsSelected As Boolean
            Dim iNumRecs As Integer
            iNumRecs = dvProvAll.Count - 1
            For i = 0 To iNumRecs
                nId = CInt(dvProvAll(i)("ID"))
                bIsSelected = False
                For j = 0 To dvProvCode.Count - 1
                    If nId = CInt(dvProvCode.Item(j).Item("IDCITY")) Then
                        bIsSelected = True
                        Exit For
                    End If
                Next
                ' Keeps the all-providers default for a new setup even though the user has no link
                ' rows yet.
                If arScu.ItemLast.IsAllProviders Then bIsSelected = True
                arScu.ItemLast.Providers.AddProvider(nId, CStr(dvProvAll.Item(i).Item("CODE")), CStr(dvProvAll.Item(i).Item("LASTNAME")), CStr(dvProvAll.Item(i).Item("FIRSTNAME")))
                If bIsSelected Then
                    arScu.ItemLast.Providers.ItemLast.IsSelected = True
                Else
                    arScu.ItemLast.Providers.ItemLast.IsSelected = False
                End If
            Next
            ' A sentinel link row whose IDCITY is Main.C_ID_USERALLPROVIDERS overrides the
            ' per-provider flags set above and selects everything.
            For j = 0 To dvProvCode.Count - 1
                If CInt(dvProvCode.Item(j).Item("IDCITY")) = Main.C_ID_USERALLPROVIDERS Then
                    arScu.ItemLast.IsAllProviders = True
                    For i = 0 To arScu.ItemLast.Providers.Count - 1
                        arScu.ItemLast.Providers.Item(i).IsSelected = True
                    Next
                End If
            Next
            dvProvAll.Table.Clear()
            dvProvAll.Dispose()
            dvProvAll = Nothing
            dvProvCode.Table.Clear()
            dvProvCode.Dispose()
            dvProvCode = Nothing
        End If


        Return arScu
    End Function
    ''' <summary>
    ''' Replaces all link rows of the last item's user with its current selection, and always
    ''' returns True. IsAllProviders writes one sentinel row instead of one row per provider. With
    ''' nothing selected, no row is written, and GetScu then reads that user as having no providers
    ''' whenever other rows exist.
    ''' </summary>
    Friend Function SaveScu(ByVal aSc As arScu) As Boolean
        Dim sTableName As String = ""
        sTableName = sTableName & "PA"
        sTableName = sTableName & "TO"
        sTableName = sTableName & "LD"
        ' Deletes first so that deselected providers lose their rows, because the inserts below
        ' only add rows.
        Main.DM.Execute("delete from " & sTableName & " where IDPAT=" & aSc.ItemLast.IdUser.ToString)
        Dim i As Int32
        Dim nIdTable As Int32
        If aSc.ItemLast.IsAllProviders Then
            nIdTable = Main.PK.GetNewId
            aSc.ItemLast.Id = nIdTable
            Main.DM.Execute("insert into " & sTableName & " (ID,IDPAT,IDCITY) values (" & aSc.ItemLast.Id.ToString & "," & aSc.ItemLast.IdUser.ToString & "," & Main.C_ID_USERALLPROVIDERS.ToString & ")")
        Else
            For i = 0 To aSc.ItemLast.Providers.Count - 1
                If aSc.ItemLast.Providers.Item(i).IsSelected Then
                    nIdTable = Main.PK.GetNewId
                    ' ItemLast.Id is overwritten on each insert, so it ends up holding the key of
                    ' the last row written.
                    aSc.ItemLast.Id = nIdTable
                    Main.DM.Execute("insert into " & sTableName & " (ID,IDPAT,IDCITY) values (" & aSc.ItemLast.Id.ToString & "," & aSc.ItemLast.IdUser.ToString & "," & aSc.ItemLast.Providers.Item(i).Id.ToString & ")")
                End If
            Next
        End If
        ' The notice appears only on the first save after GetScu reported a new setup; clearing
        ' the flag keeps later saves silent.
        If aSc.ItemLast.IsNewScu Then
            aSc.ItemLast.IsNewScu = False
            MsgBox("Provider's Security Activated." & Chr(13) & "Please set up all users for Available Providers", MsgBoxStyle.Exclamation, Main.C_ZENTEVEL)
        End If
        Return True
    End Function
    Friend Function CheckMerchantWareHouseAccount() As Boolean
        ' The link opens in the browser, named as Help's links name it (Mono starts nothing for a bare
        ' link), if any of the three settings is empty; the function returns True in every case.
        If Main.SI.CredentialName.Length = 0 Or Main.SI.CredentialKey.Length = 0 Or Main.SI.SiteId.Length = 0 Then Process.Start("IExplore.exe", Main.C_MerchantWareHouseLink)
        Return True
    End Function

    ''' <summary>
    ''' Returns the trimmed CODE of the service place that the facility links to through IDSERVPL.
    ''' It returns "" when the join yields no row, either because the facility id is unknown or
    ''' because no SERVPL row matches.
    ''' </summary>
    Friend Function GetServicePlaceCodeByIdFacility(ByVal idFacility As Integer) As String
        Dim SQL As String
        Dim placeOfService As String = ""

        SQL = "SELECT S.CODE " &
              "FROM FACILITY F " &
              "INNER JOIN SERVPL S ON S.ID = F.IDSERVPL " &
              "WHERE F.ID = " & idFacility

        Dim dataRow As DataRow = Main.DM.GetDataRow(SQL)

        If Not dataRow Is Nothing Then
            placeOfService = dataRow.Item("CODE").ToString.Trim
        End If
        Return placeOfService

    End Function

    ''' <summary>
    ''' Opens FrShowDataInUse modally for the given data type, id and name, and disposes it once
    ''' RunModal returns.
    ''' </summary>
    Friend Sub ShowDataInUse(ByVal sTypeData As String, ByVal nIdData As Integer, ByVal sNameData As String)
        Dim FShowDataInUse As New FrShowDataInUse(sTypeData, nIdData, sNameData)
        Main.RF.RunModal(FShowDataInUse)
        FShowDataInUse.Dispose()
        FShowDataInUse = Nothing
    End Sub
    ''' <summary>
    ''' Returns True when at least one row of sTableName has sIdField equal to nIdCode. The table
    ''' and column names go into the SQL unquoted, so callers pass actual identifiers.
    ''' </summary>
    Friend Function IsIdInUse(ByVal nIdCode As Integer, ByVal sTableName As String, ByVal sIdField As String) As Boolean
        Dim bResult As Boolean
        Dim dvChck As DataView = GetData("select ID," & sIdField & " from " & sTableName & " where " & sIdField & "=" & nIdCode.ToString)
        bResult = False
        If dvChck Is Nothing Then
            bResult = False
        Else
            If dvChck.Count > 0 Then bResult = True
        End If
        dvChck.Dispose()
        dvChck = Nothing
        Return bResult
    End Function
    ''' <summary>
    ''' Returns True when the zip code appears in either patient2 or insurdetails.
    ''' </summary>
    Friend Function IsZipCodeInUse(ByVal code As String) As Boolean
        Dim bResult As Boolean
        ' Backslashes are doubled before quotes, so a quote that follows a backslash is still
        ' doubled. For example, a\'b becomes a\\''b, which MySQL reads back as the literal a\'b.
        Dim sCode As String = Replace(Replace(code, "\", "\\"), "'", "''")
        ' Only the stored column is trimmed and upper-cased; the argument is compared exactly as
        ' passed, so callers supply it already in that form.
        Dim dvChck As DataView = GetData("Select ZIPCODE from patient2 where upper(trim(ZIPCODE))  = '" & sCode & "'")
        Dim dvChck1 As DataView = GetData("Select ZIPCODE from insurdetails where upper(trim(ZIPCODE)) = '" & sCode & "'")
        bResult = False
        If dvChck Is Nothing And dvChck1 Is Nothing Then
            bResult = False
        Else
            If dvChck1.Count > 0 Or dvChck.Count > 0 Then bResult = True
        End If
        dvChck1.Dispose()
        dvChck1 = Nothing
        dvChck.Dispose()
        dvChck = Nothing
        Return bResult
    End Function
    ''' <summary>
    ''' Returns the row count of sTableName, or 0 when the count comes back as DBNull.
    ''' </summary>
    Friend Function GetRecCount(ByVal sTableName As String) As Integer
        Dim nResult As Int32
        Dim dvData As DataView = Main.DM.GetData("select count(*) as RECCOUNT from " & sTableName)
        If dvData(0).Item("RECCOUNT") Is DBNull.Value Then
            nResult = 0
        Else
            nResult = CInt(dvData(0).Item("RECCOUNT"))
        End If
        dvData.Table.Clear()
        dvData.Dispose()
        Return nResult
    End Function
    ''' <summary>
    ''' Reads the view's underlying Table.Rows rather than the view, so rows hidden by its filter
    ''' still count. Every row must have a _SELECT column that CBool can convert. The scan stops at
    ''' the first selected row.
    ''' </summary>
    Friend Function IsSomeSelected(ByVal dvData As DataView) As Boolean
        Dim b As Boolean = False
        Dim r As DataRow
        For Each r In dvData.Table.Rows
            If CBool(r.Item("_SELECT")) Then
                b = True
                Exit For
            End If
        Next
        Return b
    End Function
    ''' <summary>
    ''' Counts rows whose _SELECT is true across the whole underlying table, so the result can
    ''' exceed the view's Count when a filter is set. Example: a table of 10 rows, filtered to show
    ''' 3, with 5 selected overall returns 5.
    ''' </summary>
    Friend Function GetSelectedCount(ByVal dvData As DataView) As Integer
        Dim b As Integer = 0
        Dim r As DataRow
        For Each r In dvData.Table.Rows
            If CBool(r.Item("_SELECT")) Then
                b = b + 1
            End If
        Next
        Return b
    End Function
End Class
