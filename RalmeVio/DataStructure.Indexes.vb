' Builds and saves MySQL index definitions for one table at a time. CreateIndexForTable creates a
' MySQLIndexer for the named table, queues one AddIndex call per column chosen by a Select Case on
' the table name, and then calls Save once. The column lists are fixed in code, so a column only
' gets an index if a Case here names it, and any table name not listed still receives an index on
' ID. Failure is reported through the Boolean result after an error code is handed to Main.mse.
Imports MySql.Data.MySqlClient

Partial Public Class DataStructure
    Implements IDisposable

    ''' <summary>
    ''' Returns True only when the indexer's Save reports success, and the caller gets only that
    ''' Boolean, not which column failed. TableName is used both to construct the indexer and to
    ''' pick the column list, so the same string must name the table and match a Case label.
    ''' </summary>
    Public Function CreateIndexForTable(ByVal TableName As String) As Boolean
        ' One indexer per call: all the AddIndex calls below go to this instance before Save is
        ' called on it once at the end.
        Dim objIndexer As New MySQLIndexer(TableName)
        ' Exactly one branch runs, and its colon-separated AddIndex calls execute left to right,
        ' so a table gets only the columns of its own label. A name spelled differently from every
        ' label falls through to Case Else.
        Select Case TableName
            ' Most branches add only ID, which gives the same result as Case Else, so changing one
            ' of these lines only matters if its column list grows.
            Case "ADMHR" : objIndexer.AddIndex("ID")
            Case "ADMSOURCE" : objIndexer.AddIndex("ID")
            Case "ADMTYPES" : objIndexer.AddIndex("ID")
            ' Example: TableName "AUDITTRAIL" queues ID and then IDPATIENT, two AddIndex calls,
            ' before Save.
            Case "AUDITTRAIL" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPATIENT")
            Case "AUTOCOMPL" : objIndexer.AddIndex("ID")
            Case "BILLTYPES" : objIndexer.AddIndex("ID")
            Case "CHECKS" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPAYTYPE")
            Case "CHECKSPM" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPAYNADJ")
            Case "CLACON" : objIndexer.AddIndex("ID")
            ' CLAIMS queues nine columns: ID plus eight further columns whose names start with ID.
            Case "CLAIMS" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDRENDPROV") : objIndexer.AddIndex("IDPATIENT") : objIndexer.AddIndex("IDSTATE") : objIndexer.AddIndex("IDPRIORAUT") : objIndexer.AddIndex("IDINSURDET") : objIndexer.AddIndex("IDINSURPRI") : objIndexer.AddIndex("IDINSURSEC") : objIndexer.AddIndex("IDINSURTER")
            Case "CLAIMSAMBULANCE" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDCLAIMS")
            Case "CLAIMSAUTOCODES" : objIndexer.AddIndex("ID")
            Case "CLAIMSAUTOCODESTRANSACT" : objIndexer.AddIndex("ID")
            Case "AMBTRANSADDR" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPATIENT")
            Case "CLAIMOCCURNCOND" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDCLAIMS") : objIndexer.AddIndex("IDPATIENT")
            Case "CLAIMSSN" : objIndexer.AddIndex("ID")
            Case "COPAY" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPATIENT")
            Case "COPAYREFUND" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDCOPAY")
            Case "COPAYRESULT" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPATIENT")
            Case "DIAGGROUP" : objIndexer.AddIndex("ID")
            Case "DIAGGRPITEMS" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDDIAGNOSE") : objIndexer.AddIndex("IDDIAGGRP")
            Case "DIAGNOS" : objIndexer.AddIndex("ID")
            Case "EMPLSTAT" : objIndexer.AddIndex("ID")
            Case "FACILITY" : objIndexer.AddIndex("ID")
            Case "FEE" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDINSUR") : objIndexer.AddIndex("IDPROVIDER")
            Case "INSIDTPS" : objIndexer.AddIndex("ID")
            Case "INSTYPE" : objIndexer.AddIndex("ID")
            Case "INSUR" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDMEDICARE")
            Case "INSURDETAILS" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPATIENT") : objIndexer.AddIndex("IDINSUR") : objIndexer.AddIndex("IDPATINS")
            Case "INTPERCENT" : objIndexer.AddIndex("ID")
            Case "HOLIDAY" : objIndexer.AddIndex("ID")
            Case "MARITAL" : objIndexer.AddIndex("ID")
            Case "MEDICARE" : objIndexer.AddIndex("ID")
            Case "NDCQUALS" : objIndexer.AddIndex("ID")
            Case "MODIFIER" : objIndexer.AddIndex("ID")
            Case "NOTES" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPATIENT")
            Case "OCCUR" : objIndexer.AddIndex("ID")
            Case "P_KEY" : objIndexer.AddIndex("ID")
            Case "PAN_KEY" : objIndexer.AddIndex("ID")
            Case "PARIDS" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPAR")
            Case "PARTEXT" : objIndexer.AddIndex("ID")
            Case "PATCOND" : objIndexer.AddIndex("ID")
            Case "PATDEF" : objIndexer.AddIndex("ID")
            Case "PATDOCS" : objIndexer.AddIndex("ID")
            Case "PATEXM" : objIndexer.AddIndex("ID")
            Case "PATEXT" : objIndexer.AddIndex("ID")
            Case "PATGROUP" : objIndexer.AddIndex("ID")
            ' PATIENT1 is one of several tables that also index columns not prefixed with ID, here
            ' PAN, FIRSTNAME and LASTNAME, for four AddIndex calls in all.
            Case "PATIENT1" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("PAN") : objIndexer.AddIndex("FIRSTNAME") : objIndexer.AddIndex("LASTNAME")
            Case "PATIENT2" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPHYSPROV") : objIndexer.AddIndex("IDPHYSREF")
            Case "PATINS" : objIndexer.AddIndex("ID")
            Case "PATOLD" : objIndexer.AddIndex("ID")
            Case "PATPAYGRP" : objIndexer.AddIndex("ID")
            Case "PATSTAT" : objIndexer.AddIndex("ID")
            ' PAYNADJ queues nine columns, mixing PNBTYPE, PNBTYPE2 and PNBDATE with the
            ' ID-prefixed ones.
            Case "PAYNADJ" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPATIENT") : objIndexer.AddIndex("IDCLAIMS") : objIndexer.AddIndex("IDCOPAY") : objIndexer.AddIndex("PNBTYPE") : objIndexer.AddIndex("PNBTYPE2") : objIndexer.AddIndex("IDPMTYPE") : objIndexer.AddIndex("PNBDATE") : objIndexer.AddIndex("IDINSURDET")
            Case "INSURDEDUCTPERIOD" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPATIENT") : objIndexer.AddIndex("IDINSURDET")
            Case "PAYNADJDETAILS" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPAYNADJ") : objIndexer.AddIndex("IDTRANSACT")
            Case "PAYNBILL" : objIndexer.AddIndex("ID")
            Case "PAYTYPE" : objIndexer.AddIndex("ID")
            Case "PHYS" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDFACILITY")
            Case "PHYSADDRESS" : objIndexer.AddIndex("ID")
            Case "PHYSFEES" : objIndexer.AddIndex("ID")
            Case "PHYSIDS" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDINSUR") : objIndexer.AddIndex("IDPHYS")
            Case "PHYSSPECIALTY" : objIndexer.AddIndex("ID")
            Case "POACODES" : objIndexer.AddIndex("ID")
            Case "PRIORAUT" : objIndexer.AddIndex("ID")
            Case "PROCCODE" : objIndexer.AddIndex("ID")
            Case "PROCCODEINSUR" : objIndexer.AddIndex("ID")
            Case "PROCCODEPAT" : objIndexer.AddIndex("ID")
            Case "PROCCODEPHYS" : objIndexer.AddIndex("ID")
            Case "PROCGROUP" : objIndexer.AddIndex("ID")
            Case "PROCGRPITEMS" : objIndexer.AddIndex("ID")
            Case "PROCPUSH" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPROCCODE") : objIndexer.AddIndex("IDPROCCODECHILD")
            Case "PROVNPI" : objIndexer.AddIndex("ID")
            Case "PWKREPTYPE" : objIndexer.AddIndex("ID")
            Case "PWKTRANSTYPE" : objIndexer.AddIndex("ID")
            Case "REPPAR" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDUSER")
            Case "REPSET" : objIndexer.AddIndex("ID")
            Case "SCHEDADJ" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPROV") : objIndexer.AddIndex("DATE")
            ' SCHEDPAT queues six columns, ending with the non-ID column DATE.
            Case "SCHEDPAT" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPAT") : objIndexer.AddIndex("IDPROV") : objIndexer.AddIndex("IDREC") : objIndexer.AddIndex("IDCOLOR") : objIndexer.AddIndex("DATE")
            Case "SCHEDPAT_DEL" : objIndexer.AddIndex("ID")
            Case "SCHEDPAT_UPDATE" : objIndexer.AddIndex("ID")
            Case "SCHEDPROV" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDPROV")
            Case "SCHEDREC" : objIndexer.AddIndex("ID")
            Case "SCHEDSET" : objIndexer.AddIndex("ID")
            Case "SCHEDULESLOTTYPES" : objIndexer.AddIndex("ID")
            Case "SERVPL" : objIndexer.AddIndex("ID")
            Case "SERVTP" : objIndexer.AddIndex("ID")
            Case "STATES" : objIndexer.AddIndex("ID")
            Case "SYSINFO" : objIndexer.AddIndex("ID")
            Case "TODOLIST" : objIndexer.AddIndex("ID")
            ' TRANSACT has the longest list: twenty AddIndex calls, including six diagnosis
            ' columns, four modifier columns and the SERVFROM and SERVTO columns.
            Case "TRANSACT" : objIndexer.AddIndex("ID") : objIndexer.AddIndex("IDCLAIMS") : objIndexer.AddIndex("IDPATIENT") : objIndexer.AddIndex("IDUBCODE") : objIndexer.AddIndex("IDUBREV") : objIndexer.AddIndex("IDDIAGNOS") : objIndexer.AddIndex("IDDIAGNOS2") : objIndexer.AddIndex("IDDIAGNOS3") : objIndexer.AddIndex("IDDIAGNOS4") : objIndexer.AddIndex("IDDIAGNOS5") : objIndexer.AddIndex("IDDIAGNOS6") : objIndexer.AddIndex("IDMODIF1") : objIndexer.AddIndex("IDMODIF2") : objIndexer.AddIndex("IDMODIF3") : objIndexer.AddIndex("IDMODIF4") : objIndexer.AddIndex("IDPROCCODE") : objIndexer.AddIndex("IDRENDPROV") : objIndexer.AddIndex("IDSERVPL") : objIndexer.AddIndex("SERVFROM") : objIndexer.AddIndex("SERVTO")
            Case "UBREVS" : objIndexer.AddIndex("ID")
            Case "UBBENEFITCODES" : objIndexer.AddIndex("ID")
            Case "UBCODES" : objIndexer.AddIndex("ID")
            Case "UBCODESQUALIFIER" : objIndexer.AddIndex("ID")
            Case "UBINFORELCODES" : objIndexer.AddIndex("ID")
            Case "UBPROCS" : objIndexer.AddIndex("ID")
            Case "UBVALCODES" : objIndexer.AddIndex("ID")
            Case "UBVALUECODES" : objIndexer.AddIndex("ID")
            Case "USERDATA" : objIndexer.AddIndex("ID")
            Case "USERSET" : objIndexer.AddIndex("ID")
            Case "USERS" : objIndexer.AddIndex("ID")
            Case "LOGIN" : objIndexer.AddIndex("ID")
            Case "ZIPCODES" : objIndexer.AddIndex("ID")
            ' Any name not listed above still gets an ID index, so every path reaches Save with at
            ' least one column queued.
            Case Else : objIndexer.AddIndex("ID")
        End Select
        ' In a single-line If, the colon makes both Main.mse("Er187") and Return False part of the
        ' Then. They run together only when Save returns False, and the error code is passed on
        ' before the method reports failure.
        If Not objIndexer.Save Then Main.mse("Er187") : Return False
        ' Reached only after Save returned True.
        Return True
    End Function

End Class
