' Holds one shared set of table wrappers for the application and the helpers that read MySQL
' results into ADO.NET objects. The constructor first calls SetDatabaseVars and then builds every
' dataset wrapper, most from a table name with an optional flag. The read helpers all run a SQL
' string on GetConnection and copy the reader into a DataTable column by column. The scalar
' helpers then take the first cell, or use ExecuteScalar directly. Failures are reported through
' message boxes or Main.ms, Main.mse or Main.tr, and the helpers return Nothing, zero, False or an
' empty string instead of throwing.
Partial Friend Class DataManager

    'Added 08/08/2013---------------------
    Friend AdmHR As bsDbfDatasetAdmHR
    Friend AdmTypes As bsDbfDatasetAdmTypes
    '----------------------------------------------------------------
    'Named Datasets: AutoComplete, ClaimsAutoCodes, 
    'VisitTemplate, BillTypes, FacilitiesStruct, 
    'Occur, Phys, Transact, UBCodes, UBRevs, Users, ZipCodes
    '----------------------------------------------------------------------
    Friend AdmCodes As bsDbfDataset
    ''' <summary>
    ''' Declares two wrappers on one line; the constructor builds them over separate tables.
    ''' </summary>
    Friend AutoCodes, AutoCodesTransact As bsDbfDataset
    Friend AmbTransAddr As bsDbfDataset
    Friend VisitTemplate, VisitTemplLines As bsDbfDataset
    Friend AutoCompletes As AutoCompletes
    Friend BillTypes As bsDbfDataset
    Friend Checks As Checks
    Friend Clacon As bsDbfDatasetClacon
    Friend Claims, ClaimsCMN, ClaimsAmbulance As bsDbfDataset
    Friend CoPay, CoPayRefund, CoPayResult As bsDbfDataset
    ''' <summary>
    ''' Diagnos uses its own DiagCodes type, while Diagnos2 is a plain wrapper over the DIAGNOS
    ''' table.
    ''' </summary>
    Friend Diagnos As DiagCodes
    Friend Diagnos2 As bsDbfDataset
    Friend EmplStat As bsDbfDataset
    Friend Facility As bsDbfDataset
    Friend Fee As bsDbfDataset
    Friend ICD10GEM As bsDbfDataset  ' For ICD9 codes to ICD 10 codes mapping based on GEM file
    Friend InsIdTypes As InsIdTypes
    Friend InsIdTPS As bsDbfDataset
    Friend InsType As bsDbfDatasetInsType
    Friend Insur As bsDbfDataset
    Friend Insurs As Insurs
    Friend InsurDetails As bsDbfDataset
    Friend InventoryCategory, InventoryItem, InventoryVendor As bsDbfDataset
    Friend Marital As bsDbfDataset
    Friend Medicare As bsDbfDataset
    Friend Modifier As bsDbfDataset
    Friend Notes As Notes
    Friend NDCQualifiers As bsDbfDataset
    Friend Occur As bsDbfDataset
    Friend UBValueCodes As bsDbfDataset
    Friend ClaimsOccurNCond As bsDbfDataset
    Friend P_Key As bsDbfDataset
    Friend PatCond As bsDbfDataset
    Friend PatDef As bsDbfDataset
    Friend PatDocs As bsDbfDatasetPatDocs
    Friend PatExt As bsDbfDatasetPatExt
    Friend PatNotes As bsDbfDataset
    Friend PatGroup As bsDbfDataset
    Friend Patient As bsDbfDatasetPatient
    Friend PatIns As bsDbfDataset
    Friend PaynAdj, PaynAdjDetails, PayType As bsDbfDataset
    Friend Phys As bsDbfDatasetPhys
    Friend PhysIds As bsDbfDataset
    Friend PriorAut As bsDbfDataset
    Friend ProcCode As bsDbfDataset
    Friend Procs As Procs
    Friend ProvNPI As bsDbfDataset
    Friend Providers As Providers
    Friend RepSet As bsDbfDataset
    Friend Rooms As Rooms
    Friend ServPl As bsDbfDataset
    Friend ServTp As bsDbfDataset
    Friend States As bsDbfDataset
    Friend SysInfo As bsDbfDataset
    Friend Transact As bsDbfDataset
    Friend UBCodes As UBCodes
    Friend UBRevs As UBRevs
    Friend Users As bsDbfDatasetUsers
    Friend ZipCodes As bsDbfDataset
    '------MySQL data connection variables
    Friend DbConnection As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' These lists are not assigned in the constructor, so they stay Nothing until other code fills
    ''' them.
    ''' </summary>
    Friend AlDiagnos, AlECodeDiagnos, AlDiagnosV3, AlDiagnosV10, AlProcCode, AlZipCodes As ArrayList
    Friend InsTypePB33 As InsTypePB33
    Friend DiagGroup As DiagGroups
    Friend ProcGroup As ProcGroups
    Friend ProcPush, Login As bsDbfDataset
    Friend AuditTrail As bsDbfDataset
    ''' <summary>
    ''' These flags start False and are not read or set anywhere in this file.
    ''' </summary>
    Friend IsContainPushGroup As Boolean = False
    Friend IsActiveDiagnosisOnly As Boolean = False
    Friend ReloadDiagnosis As Boolean = False
    Friend UBProcs, ProcCodeInsur, ProcCodePhys As bsDbfDataset    'For master procedure file
    Friend PatPayGroups As bsDbfDataset
    Friend ProcCodePats, PhysFees, PhysAddress As bsDbfDataset      'For patient custom fee, phys custom fee and phys addresses
    Friend PatStat As bsDbfDataset
    Friend UB04Occur, UB04ClaimValueCodes As bsDbfDataset 'new UB04 datasets
    Friend UBInfoRelease As bsDbfDataset
    Friend UBBenefitsAssign As bsDbfDataset
    Friend UBCodesQualifier As bsDbfDataset
    Friend UBCodesDBF As bsDbfDataset
    Friend POACodes As bsDbfDataset
    Friend PWKTransType As bsDbfDataset
    Friend PWKRepType As bsDbfDataset

#Region "Constructor"

    ''' <summary>
    ''' SetDatabaseVars runs before any wrapper is created, so whatever it sets is already in place
    ''' while each dataset is constructed. Wrappers built with a typed class take no table name
    ''' here. The others get an upper-case table name and, for some, a True or False second argument
    ''' that is passed through as is.
    ''' </summary>
    Friend Sub New()
        SetDatabaseVars()
        AdmHR = New bsDbfDatasetAdmHR
        AdmTypes = New bsDbfDatasetAdmTypes
        AdmCodes = New bsDbfDataset("ADMSOURCE")
        AmbTransAddr = New bsDbfDataset("AMBTRANSADDR")
        AutoCompletes = New AutoCompletes
        AutoCodes = New bsDbfDataset("CLAIMSAUTOCODES")
        AutoCodesTransact = New bsDbfDataset("CLAIMSAUTOCODESTRANSACT")
        VisitTemplate = New bsDbfDataset("VISITTEMPLATE")
        VisitTemplLines = New bsDbfDataset("VISITTEMPLLINES")
        ' The second constructor argument varies per table (True here, False for INSIDTPS,
        ' NDCQUALS and others), so check the bsDbfDataset constructor before changing it.
        BillTypes = New bsDbfDataset("BILLTYPES", True)
        Checks = New Checks
        Clacon = New bsDbfDatasetClacon
        Claims = New bsDbfDataset("CLAIMS")
        ClaimsCMN = New bsDbfDataset("CLAIMSCMN")
        ClaimsAmbulance = New bsDbfDataset("CLAIMSAMBULANCE")
        CoPay = New bsDbfDataset("COPAY")
        CoPayRefund = New bsDbfDataset("COPAYREFUND")
        CoPayResult = New bsDbfDataset("COPAYRESULT")
        Diagnos = New DiagCodes
        Diagnos2 = New bsDbfDataset("DIAGNOS")
        EmplStat = New bsDbfDataset("EMPLSTAT")
        Facility = New bsDbfDataset("FACILITY", True)
        Fee = New bsDbfDataset("FEE", True)
        ICD10GEM = New bsDbfDataset("ICD10GEM", True)
        InsIdTypes = New InsIdTypes
        InsIdTPS = New bsDbfDataset("INSIDTPS", False)
        InsType = New bsDbfDatasetInsType
        Insur = New bsDbfDataset("INSUR", True)
        Insurs = New Insurs
        InsurDetails = New bsDbfDataset("INSURDETAILS")
        InventoryCategory = New bsDbfDataset("INVCATEGORY")
        InventoryItem = New bsDbfDataset("INVITEMS")
        InventoryVendor = New bsDbfDataset("INVVENDORS")
        Marital = New bsDbfDataset("MARITAL", True)
        Medicare = New bsDbfDataset("MEDICARE", True)
        Modifier = New bsDbfDataset("MODIFIER", True)
        Notes = New Notes
        NDCQualifiers = New bsDbfDataset("NDCQUALS", False)
        Occur = New bsDbfDataset("OCCUR", False)
        UBValueCodes = New bsDbfDataset("UBVALCODES", False)
        ClaimsOccurNCond = New bsDbfDataset("CLAIMOCCURNCOND", False)
        PatCond = New bsDbfDataset("PATCOND", False)
        P_Key = New bsDbfDataset("P_KEY")
        PatDocs = New bsDbfDatasetPatDocs
        PatDef = New bsDbfDataset("PATDEF", False)
        PatExt = New bsDbfDatasetPatExt
        PatGroup = New bsDbfDataset("PATGROUP", True)
        Patient = New bsDbfDatasetPatient
        PatIns = New bsDbfDataset("PATINS", True)
        PatNotes = New bsDbfDataset("PATNOTES")
        PaynAdj = New bsDbfDataset("PAYNADJ")
        PaynAdjDetails = New bsDbfDataset("PAYNADJDETAILS")
        PayType = New bsDbfDataset("PAYTYPE")
        Phys = New bsDbfDatasetPhys
        PhysIds = New bsDbfDataset("PHYSIDS")
        PriorAut = New bsDbfDataset("PRIORAUT")
        ProcCode = New bsDbfDataset("PROCCODE", True)
        Procs = New Procs()
        ProvNPI = New bsDbfDataset("PROVNPI", True)
        Providers = New Providers
        RepSet = New bsDbfDataset("REPSET")
        Rooms = New Rooms
        ServPl = New bsDbfDataset("SERVPL", True)
        ServTp = New bsDbfDataset("SERVTP", True)
        States = New bsDbfDataset("STATES", True)
        SysInfo = New bsDbfDataset("SYSINFO")
        Transact = New bsDbfDataset("TRANSACT")
        UBCodes = New UBCodes()
        UBRevs = New UBRevs
        Users = New bsDbfDatasetUsers
        ZipCodes = New bsDbfDataset("ZIPCODES", True)
        InsTypePB33 = New InsTypePB33
        DiagGroup = New DiagGroups
        ProcGroup = New ProcGroups
        Login = New bsDbfDataset("LOGIN")
        AuditTrail = New bsDbfDataset("AUDITTRAIL")
        ProcPush = New bsDbfDataset("PROCPUSH")
        'Update 01/09/14----------------------------
        UBProcs = New bsDbfDataset("UBPROCS")
        'Update 08/28/2014
        ProcCodeInsur = New bsDbfDataset("PROCCODEINSUR")
        ProcCodePhys = New bsDbfDataset("PROCCODEPHYS")
        'Update 07/31/2015
        PatPayGroups = New bsDbfDataset("PATPAYGRP")
        'Update 10/20/2015
        ProcCodePats = New bsDbfDataset("PROCCODEPAT")
        PhysFees = New bsDbfDataset("PHYSFEES")
        'Update 11/24/2015
        PhysAddress = New bsDbfDataset("PHYSADDRESS")
        PatStat = New bsDbfDataset("PATSTAT")
        'Update 07/27/2018
        UB04Occur = New bsDbfDataset("OCCUR")
        ' The table name here is UBVALUECODES, which differs from the UBVALCODES table used by
        ' UBValueCodes.
        UB04ClaimValueCodes = New bsDbfDataset("UBVALUECODES")
        POACodes = New bsDbfDataset("POACODES")
        UBBenefitsAssign = New bsDbfDataset("UBBENEFITCODES")
        UBInfoRelease = New bsDbfDataset("UBINFORELCODES")
        UBCodesDBF = New bsDbfDataset("UBCODES")
        UBCodesQualifier = New bsDbfDataset("UBCODESQUALIFIER")
        ' Update 06/14/2023
        PWKRepType = New bsDbfDataset("PWKREPTYPE")
        PWKTransType = New bsDbfDataset("PWKTRANSTYPE")
    End Sub

#End Region

#Region "Utilities"

    'Update 09/04/2024
    Friend Function GetProviderId(ByVal rwProv As DataRow) As String
        ' Picks a provider id qualifier from which id columns are non-blank. The three columns
        ' must hold strings, because a DBNull cell cannot be converted by CType and would throw.
        Dim tLabel As String = ""
        ' UPIN is checked first, then LICENSE, and only if both are blank does the fallback label
        ' apply.
        If Not CType(rwProv.Item("PROVUPIN"), String).Trim = "" Then
            tLabel = "1G"
        ElseIf Not CType(rwProv.Item("LICENSE"), String).Trim = "" Then
            tLabel = "0B"
        Else
            tLabel = "1C"
        End If
        ' This check runs after the If chain, so a non-blank PROVNPI overrides any earlier choice.
        ' For example, a row with UPIN set and NPI set returns XX, not 1G.
        If Not CType(rwProv.Item("PROVNPI"), String).Trim = "" Then tLabel = "XX"
        Return tLabel
    End Function
    '02/26/2014****************************************************************
    ' Get all tables and replace nulls to empty strings for backward compatibility
    Friend Sub ClearNulls()
        ' Goes through every table reported by the server and updates NULL columns in place, typed
        ' by each column's declared SQL type.
        Dim dvTables As DataView
        Dim cCurrTable As String = ""
        ' Calls go through the shared Main.DM instance rather than Me, so they use whatever
        ' connection that instance holds.
        dvTables = Main.DM.GetData("SHOW TABLES")
        For I As Integer = 0 To dvTables.Count - 1
            ' The first column of each SHOW TABLES row holds the table name.
            cCurrTable = dvTables(I)(0).ToString.Trim
            ' Tables whose names begin with an underscore are left untouched.
            If Not cCurrTable.StartsWith("_") Then ' Strip system backup tables from updates
                ' Errors are caught per table, so a failed DESC or UPDATE is traced and the loop
                ' moves on to the next table.
                Try
                    Dim dvTableStruct As DataView = Main.DM.GetData("DESC " & cCurrTable)
                    If Not dvTableStruct Is Nothing Then
                        For l As Integer = 0 To dvTableStruct.Count - 1
                            ' DESC reports types such as varchar(40). Splitting on the open
                            ' bracket and upper-casing gives VARCHAR. Only the exact names listed
                            ' match, so int(11) becomes INT and is handled, while tinyint(1)
                            ' becomes TINYINT and falls through unchanged.
                            Select Case dvTableStruct(l)("TYPE").ToString.Split("("c)(0).ToUpper.Trim
                                Case "CHAR", "VARCHAR"
                                    ' The column name comes from DESC's Field column and is
                                    ' spliced directly into the statement text.
                                    Main.DM.Execute("UPDATE " & cCurrTable & " SET " & dvTableStruct(l)("Field").ToString & " = '" & "" & "' WHERE " & dvTableStruct(l)("Field").ToString & " IS NULL;")
                                Case "INT"
                                    Main.DM.Execute("UPDATE " & cCurrTable & " SET " & dvTableStruct(l)("Field").ToString & " = 0 WHERE " & dvTableStruct(l)("Field").ToString & " IS NULL;")
                                Case "DATETIME"
                                    ' NULL datetimes get the same fixed DateTime that
                                    ' ClearFieldsInNewRow uses for new rows. It is formatted with
                                    ' the invariant culture so the literal does not depend on the
                                    ' machine's date settings.
                                    Main.DM.Execute("UPDATE " & cCurrTable & " SET " & dvTableStruct(l)("Field").ToString & " = '" & New DateTime(1899, 12, 30).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' WHERE " & dvTableStruct(l)("Field").ToString & " IS NULL;")
                                    ' A second pass also replaces stored year-one values with that
                                    ' same fixed DateTime, so both kinds of empty date end up with
                                    ' one value.
                                    Main.DM.Execute("UPDATE " & cCurrTable & " SET " & dvTableStruct(l)("Field").ToString & " = '" & New DateTime(1899, 12, 30).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' WHERE " & dvTableStruct(l)("Field").ToString & " = '0001-01-01';")
                            End Select
                        Next l
                    End If
                Catch ex As Exception
                    Main.tr(ex.Message)
                End Try
            End If
        Next I
    End Sub '***************************************************************
    ''' <summary>
    ''' Fills only the cells that are still DBNull, leaving values already set by the caller alone.
    ''' The default for each cell is chosen from its column's .NET type.
    ''' </summary>
    Friend Sub ClearFieldsInNewRow(ByVal rw As DataRow, ByVal TableName As String)
        Dim c As Integer
        Dim d As Type

        With rw
            For c = 0 To .Table.Columns.Count - 1
                d = .Table.Columns(c).DataType
                ' The DBNull test is what separates this overload from the older one below, which
                ' overwrites every column.
                If TypeOf (rw.Item(c)) Is System.DBNull Then
                    Select Case Trim(d.FullName.ToUpper)
                        Case "SYSTEM.STRING"
                            ' The column name is trimmed and upper-cased before the length lookup,
                            ' so lookups do not depend on the case the reader reported.
                            Dim cMaxLen As Integer = Main.DS.GetFieldMaxLen(TableName, rw.Table.Columns(c).ColumnName.Trim.ToUpper)
                            If cMaxLen > 0 Then
                                ' String cells are padded to the field's maximum length. A length
                                ' of 10 gives ten spaces, and a length of 0 or less gives an empty
                                ' string.
                                rw.Item(c) = Space(cMaxLen)
                            Else
                                rw.Item(c) = ""
                            End If
                        ' Numeric types not listed here, such as Int64 and Double, go to Case
                        ' Else. They are reported and their cells stay DBNull.
                        Case "SYSTEM.SBYTE", "SYSTEM.BYTE", "SYSTEM.INT16", "SYSTEM.UINT16", "SYSTEM.INT32", "SYSTEM.UINT64", "SYSTEM.UINT32", "SYSTEM.SINGLE"
                            rw.Item(c) = 0
                        Case "SYSTEM.DECIMAL"
                            rw.Item(c) = 0D
                        Case "SYSTEM.BOOLEAN"
                            rw.Item(c) = False
                        Case "SYSTEM.DATETIME"
                            ' Dates default to a fixed DateTime rather than staying DBNull.
                            rw.Item(c) = New DateTime(1899, 12, 30)
                        Case Else
                            ' Unknown column types are only reported through Main.ms with the
                            ' type's full name; the loop continues with the next column.
                            Main.ms("Er412:" & d.FullName)
                    End Select
                End If
            Next
        End With
    End Sub

    'This is old procedure----------------------------------
    Friend Sub ClearFieldsInNewRow(ByVal rw As DataRow)
        ' Sets every column to a default whatever it already holds, so any values set before the
        ' call are lost. Only five types are handled, and strings get an empty string instead of
        ' padding.
        Dim c As Integer
        Dim d As Type

        With rw
            For c = 0 To .Table.Columns.Count - 1
                d = .Table.Columns(c).DataType
                Select Case Trim(d.FullName.ToUpper)
                    Case "SYSTEM.STRING"
                        rw.Item(c) = ""
                    Case "SYSTEM.INT32"
                        rw.Item(c) = 0
                    Case "SYSTEM.DECIMAL"
                        ' Assigning the Integer 0 to a Decimal column still stores a Decimal zero,
                        ' because the DataRow converts it to the column type.
                        rw.Item(c) = 0
                    Case "SYSTEM.BOOLEAN"
                        rw.Item(c) = False
                    Case "SYSTEM.DATETIME"
                        rw.Item(c) = New DateTime(1899, 12, 30)
                    Case Else
                        Main.ms("Er412:" & d.FullName)
                End Select
            Next
        End With
    End Sub


#End Region

#Region "GetData"

    'Added 06/03/2014--------------------------
    Friend Function GetDataFieldDec(ByVal cSQLcommand As String) As Decimal
        ' Returns the first column of the first row as a Decimal. If the query fails, returns no
        ' rows or gives DBNull, the result is 0. For example, SELECT SUM(x) on an empty table
        ' yields one DBNull row, so the result is 0.
        Dim lResult As Decimal = 0
        Dim dvData As DataView
        dvData = GetData(cSQLcommand)
        ' GetData returns Nothing after it has already shown its own error box, so this only stops
        ' a second failure here.
        If dvData Is Nothing Then Return lResult

        If dvData.Table.Rows.Count = 0 Then Return lResult
        If TypeOf (dvData.Table.Rows(0).Item(0)) Is System.DBNull Then Return lResult

        ' The cell is converted implicitly, so a value that cannot be turned into a Decimal throws
        ' to the caller.
        lResult = dvData.Table.Rows(0).Item(0)
        dvData = Nothing
        Return lResult
    End Function
    Friend Function GetDataFieldInt(ByVal cSQLcommand As String) As Integer
        ' Same pattern as GetDataFieldDec: failed query, no rows or DBNull give 0, and otherwise
        ' the first cell is converted to Integer.
        Dim lResult As Integer = 0
        Dim dvData As DataView
        dvData = GetData(cSQLcommand)
        If dvData Is Nothing Then Return lResult

        If dvData.Table.Rows.Count = 0 Then Return lResult
        If TypeOf (dvData.Table.Rows(0).Item(0)) Is System.DBNull Then Return lResult

        lResult = dvData.Table.Rows(0).Item(0)
        dvData = Nothing
        Return lResult
    End Function
    Friend Function GetDataFieldBool(ByVal cSQLcommand As String) As Boolean
        ' Same pattern, returning False for a failed query, no rows or DBNull. A numeric cell such
        ' as 1 or 0 converts implicitly to True or False.
        Dim lResult As Boolean = False
        Dim dvData As DataView
        dvData = GetData(cSQLcommand)
        If dvData Is Nothing Then Return lResult

        If dvData.Table.Rows.Count = 0 Then Return lResult
        If TypeOf (dvData.Table.Rows(0).Item(0)) Is System.DBNull Then Return lResult

        lResult = dvData.Table.Rows(0).Item(0)
        dvData = Nothing
        Return lResult
    End Function
    Friend Function GetDataFieldString(ByVal cSQLcommand As String) As String
        ' Same pattern, returning an empty string for a failed query, no rows or DBNull. Values
        ' that are not strings are converted by the implicit assignment.
        Dim lResult As String = ""
        Dim dvData As DataView
        dvData = GetData(cSQLcommand)
        If dvData Is Nothing Then Return lResult

        If dvData.Table.Rows.Count = 0 Then Return lResult
        If TypeOf (dvData.Table.Rows(0).Item(0)) Is System.DBNull Then Return lResult

        lResult = dvData.Table.Rows(0).Item(0)
        dvData = Nothing
        Return lResult
    End Function

    ''' <summary>
    ''' Runs the command with ExecuteScalar and casts the single value to Integer. Any exception,
    ''' including a failed cast, is shown through Main.mse with the code Er009 and the stack trace,
    ''' and 0 is returned.
    ''' </summary>
    Friend Function GetDataCount(ByVal cSQLcommand As String) As Integer
        Dim rtn As Integer = 0
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand =
            New MySql.Data.MySqlClient.MySqlCommand(cSQLcommand, GetConnection)
        Try
            rtn = CType(cmd.ExecuteScalar(), Integer)
        Catch ex As Exception
            Main.mse("Er009" & Main.en & ex.Message & Main.en &
                     "SQL command:" & Main.en & cSQLcommand & Main.en &
                      ex.StackTrace)
        End Try
        ' The command is disposed on both the success path and the error path, since the Try block
        ' does not return early.
        cmd.Dispose()
        cmd = Nothing
        Return rtn
    End Function
    Friend Function GetDataSum(ByVal cSQLcommand As String) As Decimal
        ' Like GetDataCount, but a DBNull scalar is checked first and left as 0. For example, SUM
        ' over no matching rows returns 0 rather than raising a cast error.
        Dim rtn As Decimal = 0
        Dim cmd As MySql.Data.MySqlClient.MySqlCommand =
            New MySql.Data.MySqlClient.MySqlCommand(cSQLcommand, GetConnection)
        Try
            Dim obj As Object
            obj = cmd.ExecuteScalar()
            If Not TypeOf obj Is DBNull Then
                rtn = CType(obj, Decimal)
            End If
            obj = Nothing
        Catch ex As Exception
            ' Errors here are reported with the code Er010 so they can be told apart from count
            ' failures.
            Main.mse("Er010" & Main.en & ex.Message & Main.en &
                     "SQL command:" & Main.en & cSQLcommand & Main.en &
                      ex.StackTrace)
        End Try
        cmd.Dispose()
        cmd = Nothing
        Return rtn
    End Function

    ''' <summary>
    ''' Reads the whole result into a temporary table and returns only its first row, or Nothing if
    ''' there are no rows or an error occurs. The returned row still belongs to that table after
    ''' Dispose.
    ''' </summary>
    Friend Function GetDataRow(ByVal cSQLcommand As String) As DataRow

        Dim dtData As New DataTable("DATATABLE")
        Dim rdrData As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim objITemArray() As Object

        ' GetConnection is used as returned; unlike GetData, this method does not open the
        ' connection itself.
        Dim cmdData As New MySql.Data.MySqlClient.MySqlCommand(cSQLcommand, GetConnection())

        Try
            rdrData = cmdData.ExecuteReader()
        Catch e As Exception
            ' Errors while executing are shown with the code MySQL Error 06, which is distinct
            ' from the code 03 used by GetData for the same step.
            MessageBox.Show(e.Message & _
            Main.en & "SQL command:" & Main.en & _
            cSQLcommand & Main.en & _
            e.StackTrace, "MySQL Error 06", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try

        Dim I As Integer
        For I = 0 To rdrData.FieldCount - 1
            ' Unlike GetData, duplicate column names are not renamed here, so a result with two
            ' columns of the same name cannot be loaded into the table.
            dtData.Columns.Add(rdrData.GetName(I), rdrData.GetFieldType(I))
        Next
        ' The buffer is sized once to the field count and reused for every row; Rows.Add copies
        ' its values, so reuse does not alter rows already added.
        ReDim objITemArray(rdrData.FieldCount - 1)
        Try
            While rdrData.Read()
                rdrData.GetValues(objITemArray)
                dtData.Rows.Add(objITemArray)
            End While
        Catch ex As Exception
            MessageBox.Show("SQL command failed:" & vbCr & cSQLcommand & vbCr & ex.ToString, "MySQL Error 04", MessageBoxButtons.OK, MessageBoxIcon.Error)
            rdrData.Close()
            Return Nothing
        End Try
        rdrData.Close()
        Dim rw As DataRow = Nothing
        If dtData.Rows.Count > 0 Then rw = dtData.Rows(0)
        dtData.Dispose()
        dtData = Nothing
        Return rw


    End Function
    Friend Function GetData(ByVal cSQLcommand As String) As DataView
        ' Uses the shared connection.
        Return GetData(cSQLcommand, False)
    End Function
    ''' <summary>
    ''' When IsNewConnection is True, the command runs on the connection from
    ''' GetNewConnectionForAdapter. Otherwise it uses the shared connection, which is opened here
    ''' only if it is not already open. The result is copied into a detached DataTable, so the
    ''' returned view stays usable after the reader closes.
    ''' </summary>
    Friend Function GetData(ByVal cSQLcommand As String, ByVal IsNewConnection As Boolean) As DataView

        Dim dvData As DataView
        Dim dtData As New DataTable("DATATABLE")
        Dim rdrData As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim objITemArray() As Object

        Dim cmdData As MySql.Data.MySqlClient.MySqlCommand
        If IsNewConnection Then
            cmdData = New MySql.Data.MySqlClient.MySqlCommand(cSQLcommand, GetNewConnectionForAdapter())
        Else
            cmdData = New MySql.Data.MySqlClient.MySqlCommand(cSQLcommand, GetConnection())
            If cmdData.Connection.State <> ConnectionState.Open Then
                cmdData.Connection.Open()
            End If
        End If

        Try
            rdrData = cmdData.ExecuteReader()
        Catch ex As Exception
            ' The inner exception's message is preferred for the Main.ms call, and the full
            ' details then follow in the message box.
            If Not ex.InnerException Is Nothing Then
                Main.ms(ex.InnerException.Message.ToString)
            Else
                Main.ms(ex.Message.ToString)
            End If

            MessageBox.Show(
                ex.Message & Main.en &
                "SQL command:" & Main.en & cSQLcommand & Main.en & ex.StackTrace,
                "MySQL Error 03", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
        Dim I As Integer
        For I = 0 To rdrData.FieldCount - 1
            Try
                ' Column names must be unique in a DataTable.
                dtData.Columns.Add(rdrData.GetName(I), rdrData.GetFieldType(I))
            Catch ex As DuplicateNameException
                ' On a duplicate name the column is added with an empty name, which the DataTable
                ' replaces with a generated name. For example, SELECT a.ID, b.ID keeps the first
                ' ID column and gives the second an automatic name.
                dtData.Columns.Add("", rdrData.GetFieldType(I))
            Catch ex As Exception
            End Try
        Next
        ' Each row is read into one reused array and added in column order, so the row values line
        ' up with the columns added above.
        ReDim objITemArray(rdrData.FieldCount - 1)
        Try
            While rdrData.Read()
                rdrData.GetValues(objITemArray)
                dtData.Rows.Add(objITemArray)
            End While
        Catch ex As Exception
            ' A failure while reading rows discards the partial table, closes the reader and
            ' returns Nothing.
            MessageBox.Show("SQL command failed:" & vbCr & cSQLcommand & vbCr & ex.ToString, "MySQL Error 04", MessageBoxButtons.OK, MessageBoxIcon.Error)
            rdrData.Close()
            Return Nothing
        End Try
        ' The view is built before the reader closes; the rows are already copied, so this order
        ' does not change the result.
        dvData = New DataView(dtData)
        rdrData.Close()
        Return dvData

    End Function
    ''' <summary>
    ''' Same load steps as GetData, but returns the DataTable itself on the shared connection
    ''' without opening it first. As in GetDataRow, column names are not deduplicated.
    ''' </summary>
    Friend Function GetDataTable(ByVal cSQLcommand As String) As DataTable
        Dim dtData As New DataTable("DATATABLE")
        Dim rdrData As MySql.Data.MySqlClient.MySqlDataReader = Nothing
        Dim objITemArray() As Object
        Dim cmdData As New MySql.Data.MySqlClient.MySqlCommand(cSQLcommand, GetConnection())
        Try
            rdrData = cmdData.ExecuteReader()
        Catch ex As Exception
            MessageBox.Show(
                ex.Message & Main.en &
                "SQL command:" & Main.en & cSQLcommand & Main.en & ex.StackTrace,
                "MySQL Error 03", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
        Dim I As Integer
        For I = 0 To rdrData.FieldCount - 1
            dtData.Columns.Add(rdrData.GetName(I), rdrData.GetFieldType(I))
        Next
        ReDim objITemArray(rdrData.FieldCount - 1)
        Try
            While rdrData.Read()
                rdrData.GetValues(objITemArray)
                dtData.Rows.Add(objITemArray)
            End While
        Catch ex As Exception
            ' As in GetData, a read failure closes the reader and returns Nothing instead of a
            ' partly filled table.
            MessageBox.Show("SQL command failed:" & vbCr & cSQLcommand & vbCr & ex.ToString, "MySQL Error 04", MessageBoxButtons.OK, MessageBoxIcon.Error)
            rdrData.Close()
            Return Nothing
        End Try
        rdrData.Close()
        Return dtData
    End Function
    ''' <summary>
    ''' When asked, writes the SQL text to the trace through Main.tr before running it. The result
    ''' is whatever the one-argument Execute overload returns.
    ''' </summary>
    Friend Function Execute(ByVal cSQLcommand As String, ByVal lShowSQLCommand As Boolean) As Boolean
        If lShowSQLCommand Then Main.tr(cSQLcommand)
        Return Execute(cSQLcommand)
    End Function


#End Region

End Class
