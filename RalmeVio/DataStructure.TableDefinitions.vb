' Declares the columns of every table in the program's data set, one table at a time, after an
' empty-structure step has succeeded. A single routine walks through the tables in a fixed
' sequence. For each table it first names the table in the shared CurTable member, then adds that
' table's columns. Each column is a name, a one-letter type and two numbers. They are either
' packed into one space-aligned string for _Add or passed as four separate arguments to _AddField.
' Neither call names a table, so the CurTable value set just before a run of calls decides where
' those columns go, and the routine reports failure only when the empty-structure step does.
Partial Public Class DataStructure
    Implements IDisposable

    ''' <summary>
    ''' Gets its result from the first check alone: False from _CreateEmptyDatasetTablesStructure is
    ''' passed straight back, and otherwise every block runs and True is returned. Each block keeps
    ''' one pattern: assign CurTable, then add that table's columns in the order listed. A new table
    ''' needs a new block with its own CurTable line. A new column for an existing table must sit
    ''' after that table's CurTable line and before the next CurTable assignment, or it lands in a
    ''' different table.
    ''' </summary>
    Private Function _CreateTablesStructure() As Boolean

        ' The empty-structure step has to run first and succeed. When it returns False, the method
        ' stops before any table name is set or any column is added, so no partial column layout
        ' is built on top of a failed base.
        If Not _CreateEmptyDatasetTablesStructure() Then Return False

#Region "ADMHR"
        ' Most blocks use the fixed-width spec string shown here. The column name is padded with
        ' spaces so the type letter always falls on the 22nd character. The two numbers follow,
        ' each right-aligned in a four-character slot. For example, "ID                   I   4
        ' 0" is ID plus 19 spaces, type I, then 4 and 0, the same four parts that _AddField("ID",
        ' "I"c, 4, 0) passes as separate arguments in the newer blocks.
        CurTable = "ADMHR"
        _Add("ID                   I   4   0")
        _Add("NAME                 C  30   0")
#End Region
#Region "ADMSOURCE"
        ' ADMSOURCE and ADMTYPES are declared with identical columns and sizes (ID I 4, CODE C 5,
        ' NAME C 30), while ADMHR has no CODE column. CLAIMS carries IDADMHR, IDADMSRC and
        ' IDADMTYPE, and INSUR carries IDADMHR, IDADMSOURCE and IDADMTYPE. All of them are
        ' declared I 4, the same as the ID columns in these three tables, and the two spellings of
        ' the source column must be used exactly as they stand.
        CurTable = "ADMSOURCE"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   5   0")
        _Add("NAME                 C  30   0")
#End Region
#Region "ADMTYPES"
        CurTable = "ADMTYPES"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   5   0")
        _Add("NAME                 C  30   0")
#End Region
#Region "AMBTRANSADDR"
        ' ADDRESS1 and ADDRESS2 at C 255 match the sizes of the same two columns in PATIENT2. ZIP
        ' C 10 with ZIPEXT C 4 is the same pair of sizes declared in INSUR, PHYS, FACILITY and
        ' SYSINFO. IDSTATE and IDPATIENT are I 4, like STATES.ID and the ID of the patient tables.
        ' REFID C 100 has the same name and size as CLAIMS.REFID.
        CurTable = "AMBTRANSADDR"
        _Add("ID                   I   4   0")
        _Add("NAME                 C  99   0")
        _Add("ADDRESS1             C 255   0")
        _Add("ADDRESS2             C 255   0")
        _Add("ZIP                  C  10   0")
        _Add("ZIPEXT               C   4   0")
        _Add("CITY                 C  45   0")
        _Add("IDSTATE              I   4   0")
        _Add("IDPATIENT            I   4   0")
        _Add("REFID                C 100   0")
        _Add("ISSHARED             L   1   0")
#End Region
#Region "AUDITTRAIL"
        CurTable = "AUDITTRAIL"
        _Add("ID                   I   4   0")
        _Add("DACTION              D   0   0")
        _Add("TIME                 C   8   0")
        _Add("IDPATIENT            I   4   0")
        _Add("MODULE               C  20   0")
        _Add("DATE                 D   0   0")
        _Add("ACTION               C  25   0")
        _Add("DATA                 C  10   0")
        _Add("USER                 C  20   0")
#End Region
#Region "AUTOCOMPL"
        ' AUTOCOMPL holds only an ID and a 10-character SHORTCUT. No other column is declared for
        ' it here, so anything else the program stores about an entry lives in some other table.
        CurTable = "AUTOCOMPL"
        _Add("ID                   I   4   0")
        _Add("SHORTCUT             C  10   0")
#End Region
#Region "BILLTYPES"
        ' BILLTYPES pairs a 4-character CODE with a 50-character NAME. CLAIMS.IDBILLTYPE is
        ' declared I 4, matching this ID. INSUR instead has a BILLTYPE column declared as C 10
        ' text, so the two tables record a bill type in different forms.
        CurTable = "BILLTYPES"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   4   0")
        _Add("NAME                 C  50   0")
#End Region
#Region "CHECKS"
        ' BALANCE and AMOUNT use N with 10 and 2, the pair this file gives to most money-like
        ' columns (CLAIMS, COPAY, PAYNADJ, TRANSACT among them). IDPAYTYPE is I 4 like PAYTYPE.ID.
        ' The CHECKSPM block below holds nothing but an ID and an IDPAYNADJ column of the same
        ' type as PAYNADJ.ID.
        CurTable = "CHECKS"
        _Add("ID                   I   4   0")
        _Add("DATE                 D   0   0")
        _Add("NAME                 C  40   0")
        _Add("IDPAYTYPE            I   4   0")
        _Add("BALANCE              N  10   2")
        _Add("AMOUNT               N  10   2")
#End Region
#Region "CHECKSPM"
        CurTable = "CHECKSPM"
        _Add("ID                   I   4   0")
        _Add("IDPAYNADJ            I   4   0")
#End Region
#Region "CLACON"
        ' CLACON is declared with only ID and a 30-character NAME, the same shape as EMPLSTAT,
        ' MARITAL and INSTYPE. CLAIMS.IDCLACON is the I 4 column that matches this ID.
        CurTable = "CLACON"
        _Add("ID                   I   4   0")
        _Add("NAME                 C  30   0")
#End Region
#Region "CLAIMOCCURNCOND"
        ' CLAIMOCCURNCOND holds fixed numbered slots rather than child rows: eight IDOCRCODE
        ' columns, eight OCRDATE columns, four IDOCRSPAN columns each with an OCRSPANDT and an
        ' OCRSPANDF date, and eleven condition-code columns. With ID, IDCLAIMS and IDPATIENT that
        ' is 3 + 8 + 8 + 4 + 4 + 4 + 11 = 42 columns. Adding a ninth occurrence slot means adding
        ' both its IDOCRCODE and its OCRDATE line so the numbers stay paired.
        CurTable = "CLAIMOCCURNCOND"
        _Add("ID                   I   4   0")
        _Add("IDCLAIMS             I   4   0")
        _Add("IDPATIENT            I   4   0")
        _Add("IDOCRCODE1           I   4   0")
        _Add("IDOCRCODE2           I   4   0")
        _Add("IDOCRCODE3           I   4   0")
        _Add("IDOCRCODE4           I   4   0")
        _Add("IDOCRCODE5           I   4   0")
        _Add("IDOCRCODE6           I   4   0")
        _Add("IDOCRCODE7           I   4   0")
        _Add("IDOCRCODE8           I   4   0")
        _Add("OCRDATE1             D   0   0")
        _Add("OCRDATE2             D   0   0")
        _Add("OCRDATE3             D   0   0")
        _Add("OCRDATE4             D   0   0")
        _Add("OCRDATE5             D   0   0")
        _Add("OCRDATE6             D   0   0")
        _Add("OCRDATE7             D   0   0")
        _Add("OCRDATE8             D   0   0")
        _Add("IDOCRSPAN1           I   4   0")
        _Add("IDOCRSPAN2           I   4   0")
        _Add("IDOCRSPAN3           I   4   0")
        _Add("IDOCRSPAN4           I   4   0")
        _Add("OCRSPANDT1           D   0   0")
        _Add("OCRSPANDT2           D   0   0")
        _Add("OCRSPANDT3           D   0   0")
        _Add("OCRSPANDT4           D   0   0")
        _Add("OCRSPANDF1           D   0   0")
        _Add("OCRSPANDF2           D   0   0")
        _Add("OCRSPANDF3           D   0   0")
        _Add("OCRSPANDF4           D   0   0")
        _Add("IDCNDCODE1           I   4   0")
        _Add("IDCNDCODE2           I   4   0")
        _Add("IDCNDCODE3           I   4   0")
        _Add("IDCNDCODE4           I   4   0")
        _Add("IDCNDCODE5           I   4   0")
        _Add("IDCNDCODE6           I   4   0")
        _Add("IDCNDCODE7           I   4   0")
        _Add("IDCNDCODE8           I   4   0")
        _Add("IDCNDCODE9           I   4   0")
        ' The tenth and eleventh condition slots are spelled IDCNDCOD10 and IDCNDCOD11, dropping
        ' the E. That keeps every one of the eleven names at ten characters, the same length as
        ' IDCNDCODE1. Code that looks these columns up by name has to use these spellings, not
        ' IDCNDCODE10.
        _Add("IDCNDCOD10           I   4   0")
        _Add("IDCNDCOD11           I   4   0")
#End Region
#Region "CLAIMS"
        ' CLAIMS is the widest block. Unlike most tables, its ID is the twelfth column declared
        ' rather than the first, after ANESFROM through HOSPTO. DIAGNOS, FACILITY, INSUR,
        ' MODIFIER, PAYNADJ, SERVPL, SERVTP, STATES, SYSINFO and TRANSACT also declare ID
        ' somewhere other than first. Columns are added in exactly the order listed here.
        CurTable = "CLAIMS"
        _Add("ANESFROM             C   5   0")
        _Add("ANESTO               C   5   0")
        ' TOTMINUTES, CHARGES1, CHARGES2, MININUNITS and MINUTCHARG are all N with 10 and 2.
        ' ANESFROM and ANESTO just above are 5-character C text rather than D or N columns.
        _Add("TOTMINUTES           N  10   2")
        _Add("CHARGES1             N  10   2")
        _Add("CHARGES2             N  10   2")
        _Add("CURRILLNES           D   0   0")
        _Add("EPROCESSED           L   1   0")
        _Add("FILEDATE             D   0   0")
        _Add("FIRSTDATE            D   0   0")
        _Add("HOSPFROM             D   0   0")
        _Add("HOSPTO               D   0   0")
        _Add("ID                   I   4   0")
        _Add("IDCLACON             I   4   0")
        _Add("IDFACILITY           I   4   0")
        _Add("IDPATIENT            I   4   0")
        _Add("IDSTATE              I   4   0")
        _Add("LASTSEEN             D   0   0")
        _Add("ACUTEMAN             D   0   0")
        _Add("LOCALUSE2            C  27   0")
        _Add("MEDCODE              C  10   0")
        _Add("MININUNITS           N  10   2")
        _Add("MINUTCHARG           N  10   2")
        _Add("ORIGREF              C  18   0")
        _Add("OUTSIDELAB           L   1   0")
        _Add("PAID                 L   1   0")
        _Add("PROCESSED            L   1   0")
        _Add("TOTALCHARG           N  10   2")
        _Add("UNFROM               D   0   0")
        _Add("UNTO                 D   0   0")
        _Add("STATSHOW             L   1   0")
        _Add("HIDESTATEMENT        L   1   0")
        _Add("DOS                  D   0   0")
        _Add("BALANCE              N  10   2")
        _Add("PATPORT              N  10   2")
        ' The billing flags come in fixed families. There are six IS...BILL flags and six
        ' IS...PAID flags for PRI, SEC, TER, IND, PAT and LAW, but only four IS...ADJ flags, for
        ' PRI, SEC, TER and IND. A new payer kind would need its own flag in each family it takes
        ' part in.
        _Add("ISPRIBILL            L   1   0")
        _Add("ISSECBILL            L   1   0")
        _Add("ISTERBILL            L   1   0")
        _Add("ISINDBILL            L   1   0")
        _Add("ISPATBILL            L   1   0")
        _Add("ISLAWBILL            L   1   0")
        _Add("ISPRIPAID            L   1   0")
        _Add("ISSECPAID            L   1   0")
        _Add("ISTERPAID            L   1   0")
        _Add("ISINDPAID            L   1   0")
        _Add("ISPATPAID            L   1   0")
        _Add("ISLAWPAID            L   1   0")
        _Add("ISPRIADJ             L   1   0")
        _Add("ISSECADJ             L   1   0")
        _Add("ISTERADJ             L   1   0")
        _Add("ISINDADJ             L   1   0")
        _Add("ISPATREASS           L   1   0")
        _Add("ISPAYNREC            L   1   0")
        _Add("ISPATRESP            L   1   0")
        _Add("ISNOTBILL            L   1   0")
        _Add("IDPRIORAUT           I   4   0")
        _Add("LOCDATE              D   0   0")
        _Add("ISUB04               L   1   0")
        _Add("IDBILLTYPE           I   4   0")
        _Add("IDADMHR              I   4   0")
        _Add("IDADMTYPE            I   4   0")
        _Add("DATEPROC             D   0   0")
        _Add("IDORDPROV            I   4   0")
        _Add("IDRENDPROV           I   4   0")
        _Add("ISRENASPRO           L   1   0")
        ' The claim keeps several I 4 insurance references side by side: IDINSUR, IDINSURDET,
        ' IDINSURPRI, IDINSURSEC and IDINSURTER. Further down, three C 40 columns, DCNPRI, DCNSEC
        ' and DCNTER, follow the same PRI/SEC/TER naming.
        _Add("IDINSUR              I   4   0")
        _Add("NOTBILLPAT           L   1   0")
        _Add("IDREFPROV            I   4   0")
        _Add("IDSVPROV             I   4   0")
        _Add("CONDINDEX            I   4   0")
        _Add("BOX10D               C  21   0")
        _Add("BOX19                C  80   0")
        _Add("ISXRAYS              L   1   0")
        _Add("CLAIMSN              I   4   0")
        _Add("CLAIMSNTXT           C  10   0")
        _Add("REMARKS              C  85   0")
        _Add("IDADMSRC             I   4   0")
        _Add("IDPATSTAT            I   4   0")
        _Add("IDINSURDET           I   4   0")
        _Add("IDINSURPRI           I   4   0")
        _Add("IDINSURSEC           I   4   0")
        _Add("IDINSURTER           I   4   0")
        _Add("ISSCRUBBED           L   1   0")
        _Add("IDDISCRGHR           I   4   0")
        ' IDECODEA to IDECODEC and IDPOAECODA to IDPOAECODC form two groups of three I 4 columns
        ' lettered A to C. Each lettered E code has a same-lettered POA column beside it.
        _Add("IDECODEA             I   4   0")
        _Add("IDECODEB             I   4   0")
        _Add("IDECODEC             I   4   0")
        _Add("IDPOAECODA           I   4   0")
        _Add("IDPOAECODB           I   4   0")
        _Add("IDPOAECODC           I   4   0")
        _Add("IDOTHRPROV           I   4   0")
        ' The diagnosis slots are IDPRINDIAG followed by IDDIAGNOS1 to IDDIAGNOS6 and then
        ' IDDIAGNOSG to IDDIAGNOSQ. There is no A to F in this lettered run. That is 6 + 11 = 17
        ' numbered or lettered slots plus the principal one.
        _Add("IDPRINDIAG           I   4   0")
        _Add("IDDIAGNOS1           I   4   0")
        _Add("IDDIAGNOS2           I   4   0")
        _Add("IDDIAGNOS3           I   4   0")
        _Add("IDDIAGNOS4           I   4   0")
        _Add("IDDIAGNOS5           I   4   0")
        _Add("IDDIAGNOS6           I   4   0")
        _Add("IDDIAGNOSG           I   4   0")
        _Add("IDDIAGNOSH           I   4   0")
        _Add("IDDIAGNOSI           I   4   0")
        _Add("IDDIAGNOSJ           I   4   0")
        _Add("IDDIAGNOSK           I   4   0")
        _Add("IDDIAGNOSL           I   4   0")
        _Add("IDDIAGNOSM           I   4   0")
        _Add("IDDIAGNOSN           I   4   0")
        _Add("IDDIAGNOSO           I   4   0")
        _Add("IDDIAGNOSP           I   4   0")
        _Add("IDDIAGNOSQ           I   4   0")
        _Add("PPSCODE              C   4   0")
        ' IDPOACODEA to IDPOACODEQ give 17 lettered POA columns, the same count as the 17
        ' diagnosis slots above, with IDPOAPRIN standing beside IDPRINDIAG. The POA letters run
        ' from A while the diagnosis letters start at G, so the two sets are matched by count, not
        ' by letter.
        _Add("IDPOACODEA           I   4   0")
        _Add("IDPOACODEB           I   4   0")
        _Add("IDPOACODEC           I   4   0")
        _Add("IDPOACODED           I   4   0")
        _Add("IDPOACODEE           I   4   0")
        _Add("IDPOACODEF           I   4   0")
        _Add("IDPOACODEG           I   4   0")
        _Add("IDPOACODEH           I   4   0")
        _Add("IDPOACODEI           I   4   0")
        _Add("IDPOACODEJ           I   4   0")
        _Add("IDPOACODEK           I   4   0")
        _Add("IDPOACODEL           I   4   0")
        _Add("IDPOACODEM           I   4   0")
        _Add("IDPOACODEN           I   4   0")
        _Add("IDPOACODEO           I   4   0")
        _Add("IDPOACODEP           I   4   0")
        _Add("IDPOACODEQ           I   4   0")
        _Add("IDPOAPRIN            I   4   0")
        _Add("COPAY                N  10   2")
        _Add("IDINFOREL            I   4   0")
        _Add("IDBENASSGN           I   4   0")
        _Add("IDCLMFREQ            I   4   0")
        _Add("DCNPRI               C  40   0")
        _Add("DCNSEC               C  40   0")
        _Add("DCNTER               C  40   0")
        ' The four IDUBCODEQA to IDUBCODEQD I 4 columns and the four UBCODEQA1 to UBCODEQD1 C 30
        ' columns further down have the same names, types and sizes as the matching columns in
        ' INSUR. A value copied between the two tables fits as declared.
        _Add("IDUBCODEQA           I   4   0")
        _Add("IDUBCODEQB           I   4   0")
        _Add("IDUBCODEQC           I   4   0")
        _Add("IDUBCODEQD           I   4   0")
        _Add("CLMFREQREF           C  20   0")
        _Add("IDATNDPROV           I   4   0")
        _Add("REFID                C 100   0")
        _Add("CASUALITYNUMBER      C  50   0")
        _Add("XRAYDATE             D   0   0")
        _Add("PCCNREF              C  50   0")
        _Add("UBCODEQA1            C  30   0")
        _Add("UBCODEQB1            C  30   0")
        _Add("UBCODEQC1            C  30   0")
        _Add("UBCODEQD1            C  30   0")
        ' IDPWKREPTYPE and IDPWKTRANSTYPE are I 4, the same type as the ID columns of the
        ' PWKREPTYPE and PWKTRANSTYPE lookup tables declared later. PWKCONTROLNUMBER is held as
        ' 80-character text.
        _Add("IDPWKREPTYPE         I   4   0")
        _Add("IDPWKTRANSTYPE       I   4   0")
        _Add("PWKCONTROLNUMBER     C  80   0")
        ' CURILLNESSQUALIFIER, OTHERDATEQUALIFIER and CONDITIONINDICATOR are integer columns, not
        ' text. CURILLNESSQUALIFIER and CASUALITYNUMBER also appear in PATDEF with the same types
        ' and sizes.
        _Add("CURILLNESSQUALIFIER  I   4   0")
        _Add("ISICD10              L   1   0")
        _Add("OTHERDATEQUALIFIER   I   4   0")
        _Add("EPDST                C   3   0")
        _Add("CONDITIONINDICATOR   I   4   0")
        ' _AddField takes the same four parts as the padded strings, as separate arguments.
        ' RCMFOLLOWUPSNOOZEUNTIL is 22 characters, two more than the 20 that fit before the type
        ' letter in the padded layout. The five columns here use _AddField and VISITTYPE after
        ' them goes back to _Add, which shows both forms can be mixed inside one table's block.
        _AddField("RCMFOLLOWUPSNOOZEUNTIL", "D"c, 0, 0)
        _AddField("NEEDSREBILLED", "L"c, 1, 0)
        ' REBILLREASON uses type V, the letter used throughout CLAIMRESPONSEIMPORTS,
        ' CLAIMRESPONSEEVENTS and DATABASEIDENTITY for text. The older text columns of CLAIMS use
        ' C. The two letters are distinct types as declared, so this table now mixes both.
        _AddField("REBILLREASON", "V"c, 255, 0)
        _AddField("REBILLDATE", "D"c, 0, 0)
        _AddField("REBILLBY", "I"c, 4, 0)
        ' VISITTYPE C 10 has the same name, type and size as the VISITTYPE column in SCHEDPAT,
        ' SCHEDPAT_DEL and SCHEDPAT_UPDATE.
        _Add("VISITTYPE            C  10   0")
#End Region
#Region "CLAIMSAMBULANCE"
        ' IDCLAIMS is I 4 like CLAIMS.ID. IDAMBDROP and IDAMBPICK are I 4 like AMBTRANSADDR.ID,
        ' and IDAMBCOND1 to IDAMBCOND5 give five fixed slots. WEIGHT N 8 2 matches PATIENT2.WEIGHT
        ' and HEIGHT, while MILES is one wider at N 9 2.
        CurTable = "CLAIMSAMBULANCE"
        _Add("ID                   I   4   0")
        _Add("IDCLAIMS             I   4   0")
        _Add("WEIGHT               N   8   2")
        _Add("MILES                N   9   2")
        _Add("IDTRNSCODE           I   4   0")
        _Add("IDTRNSRSN            I   4   0")
        _Add("ISCERT               L   1   0")
        _Add("IDNATCOND            I   4   0")
        _Add("ISXRAY               L   1   0")
        _Add("STRETDESC            C  80   0")
        _Add("PATCOND              C  80   0")
        _Add("ROUNDDESC            C  80   0")
        _Add("IDAMBCOND1           I   4   0")
        _Add("IDAMBCOND2           I   4   0")
        _Add("IDAMBCOND3           I   4   0")
        _Add("IDAMBCOND4           I   4   0")
        _Add("IDAMBCOND5           I   4   0")
        _Add("IDAMBDROP            I   4   0")
        _Add("IDAMBPICK            I   4   0")
        _Add("ISUSEPAT1            L   1   0")
        _Add("ISUSEPAT2            L   1   0")
#End Region
#Region "CLAIMRESPONSEIMPORTS"
        ' This block and the two after it sit out of alphabetical order between CLAIMSAMBULANCE
        ' and CLAIMSAUTOCODES. Each still sets CurTable before its own columns, which is what ties
        ' the columns to the right table. Every column here is added through _AddField.
        ' IMPORTEDFILENAME V 255 and FILEHASH V 64 are repeated with the same sizes in
        ' CLAIMRESPONSEEVENTS.
        CurTable = "CLAIMRESPONSEIMPORTS"
        _AddField("ID", "I"c, 4, 0)
        _AddField("IMPORTEDFILENAME", "V"c, 255, 0)
        _AddField("FILEHASH", "V"c, 64, 0)
        ' CLAIMSPARSED, REJECTEDCLAIMS and UNMATCHEDCLAIMS are three I 4 counters kept on the
        ' import row itself. CREATEDAT is the only date column this table declares.
        _AddField("CLAIMSPARSED", "I"c, 4, 0)
        _AddField("REJECTEDCLAIMS", "I"c, 4, 0)
        _AddField("UNMATCHEDCLAIMS", "I"c, 4, 0)
        _AddField("CREATEDAT", "D"c, 0, 0)
#End Region
#Region "CLAIMRESPONSEEVENTS"
        ' Each event row carries two kinds of claim reference. IDCLAIMINTERNAL and IDPATIENT are I
        ' 4 like the ID columns of CLAIMS and the patient tables. CLAIMID V 50 and
        ' PATIENTACCOUNTNUMBER V 75 hold the same references as text. PATIENTACCOUNTNUMBER is
        ' exactly 20 characters long, the most the padded string layout could hold.
        CurTable = "CLAIMRESPONSEEVENTS"
        _AddField("ID", "I"c, 4, 0)
        _AddField("IDCLAIMINTERNAL", "I"c, 4, 0)
        _AddField("IDPATIENT", "I"c, 4, 0)
        _AddField("CLAIMID", "V"c, 50, 0)
        _AddField("PATIENTACCOUNTNUMBER", "V"c, 75, 0)
        _AddField("PATIENTNAME", "V"c, 150, 0)
        ' AMOUNT is N with 12 and 2, where the money columns of CHECKS, COPAY, PAYNADJ and CLAIMS
        ' are declared with 10 and 2.
        _AddField("AMOUNT", "N"c, 12, 2)
        _AddField("PRACTICEID", "V"c, 50, 0)
        _AddField("TAXID", "V"c, 50, 0)
        _AddField("PAYERID", "V"c, 50, 0)
        _AddField("PAYERNAME", "V"c, 150, 0)
        _AddField("PAYERPROCESSDATE", "D"c, 0, 0)
        _AddField("PAYERREFERENCEID", "V"c, 100, 0)
        _AddField("STATUS", "V"c, 25, 0)
        _AddField("SOURCETYPE", "V"c, 25, 0)
        ' RESPONSETEXT and CLEANREASON use type T with both numbers 0. The only other T columns in
        ' this method are PATNOTES.NOTE and ENTERPRISELICENSE.LICENSEBLOB, and all four T columns
        ' are declared with 0 and 0.
        _AddField("RESPONSETEXT", "T"c, 0, 0)
        _AddField("CLEANREASON", "T"c, 0, 0)
        _AddField("FILEID", "V"c, 50, 0)
        _AddField("IMPORTEDFILENAME", "V"c, 255, 0)
        _AddField("FILEHASH", "V"c, 64, 0)
        _AddField("DATERECEIVED", "D"c, 0, 0)
        ' ISMATCHED and ISRESOLVED are L flags. They sit beside RESOLVEDDATE, RESOLUTIONSTATUS V
        ' 25 and RESOLUTIONNOTE V 255. STATUS and SOURCETYPE above are also 25-character V
        ' columns.
        _AddField("ISMATCHED", "L"c, 1, 0)
        _AddField("ISRESOLVED", "L"c, 1, 0)
        _AddField("RESOLVEDDATE", "D"c, 0, 0)
        _AddField("CREATEDAT", "D"c, 0, 0)
        _AddField("RESOLUTIONSTATUS", "V"c, 25, 0)
        _AddField("RESOLUTIONNOTE", "V"c, 255, 0)
        _AddField("REBUILTDATE", "D"c, 0, 0)
#End Region
#Region "DATABASEIDENTITY"
        ' DATABASEGUID is V 36, the length of a GUID in its standard text form: 32 hex digits plus
        ' 4 hyphens. SYSINFO.INSTALLATIONGUID and ENTERPRISELICENSE.INSTALLATIONGUID are C 40,
        ' four characters wider. SECURITYCUSTOMIZED is the only L flag in this table.
        CurTable = "DATABASEIDENTITY"
        _AddField("ID", "I"c, 4, 0)
        _AddField("DATABASEGUID", "V"c, 36, 0)
        _AddField("DATABASETYPE", "V"c, 20, 0)
        _AddField("DISPLAYNAME", "V"c, 100, 0)
        _AddField("MASTERANCHORDATE", "D"c, 0, 0)
        _AddField("LASTREBASERESETDATE", "D"c, 0, 0)
        _AddField("CREATEDAT", "D"c, 0, 0)
        _AddField("CREATEDBYAPPVERSION", "V"c, 30, 0)
        _AddField("SECURITYCUSTOMIZED", "L"c, 1, 0)
#End Region
#Region "CLAIMSAUTOCODES"
        ' CLAIMSAUTOCODES uses the diagnosis slots IDDIAGNOS1 to IDDIAGNOS6 and IDDIAGNOSG to
        ' IDDIAGNOSL, twelve in all. These are the first twelve names of the CLAIMS slots, which
        ' continue to Q. ISICD10, ISUB04 and TOTALCHARG have the same types and sizes as in
        ' CLAIMS.
        CurTable = "CLAIMSAUTOCODES"
        _Add("ID                   I   4   0")
        _Add("NAME                 C  30   0")
        _Add("IDDIAGNOS1           I   4   0")
        _Add("IDDIAGNOS2           I   4   0")
        _Add("IDDIAGNOS3           I   4   0")
        _Add("IDDIAGNOS4           I   4   0")
        _Add("IDDIAGNOS5           I   4   0")
        _Add("IDDIAGNOS6           I   4   0")
        _Add("IDDIAGNOSG           I   4   0")
        _Add("IDDIAGNOSH           I   4   0")
        _Add("IDDIAGNOSI           I   4   0")
        _Add("IDDIAGNOSJ           I   4   0")
        _Add("IDDIAGNOSK           I   4   0")
        _Add("IDDIAGNOSL           I   4   0")
        _Add("ISICD10              L   1   0")
        _Add("ISUB04               L   1   0")
        _Add("TOTALCHARG           N  10   2")
        _Add("ISOVERWRITEPATDEF    L   1   0")
        _Add("ISTELEHEALTH         L   1   0")
        ' IDPRINCIPLEDIAG and IDADMITDIAG are spelled differently from CLAIMS.IDPRINDIAG and
        ' UBPROCS.IDADMITDX, though all are I 4. Each name has to be used as written for its own
        ' table.
        _Add("IDPRINCIPLEDIAG      I   4   0")
        _Add("IDADMITDIAG          I   4   0")
#End Region
#Region "CLAIMSAUTOCODESTRANSACT"
        ' IDCLAIMSAUTOCODES is I 4 like CLAIMSAUTOCODES.ID. Most columns here repeat TRANSACT
        ' columns with the same type and size: IDMODIF1 to IDMODIF4, IDPROCCODE, IDSERVPL,
        ' SERVFROM, SERVTO, UNITSCHARG, UNITSDAYS, NDCUNITS C 25, NOTE C 80, RXNO C 50, EMG and
        ' FAMILYPLAN C 2. TRANSACT's G to L slots have no counterpart here, so only its first six
        ' diagnosis values have somewhere to go in this table.
        CurTable = "CLAIMSAUTOCODESTRANSACT"
        _Add("ID                   I   4   0")
        _Add("IDCLAIMSAUTOCODES    I   4   0")
        _Add("IDDIAGNOS            I   4   0")
        _Add("IDDIAGNOS2           I   4   0")
        _Add("IDDIAGNOS3           I   4   0")
        _Add("IDDIAGNOS4           I   4   0")
        _Add("IDDIAGNOS5           I   4   0")
        _Add("IDDIAGNOS6           I   4   0")
        _Add("IDMODIF1             I   4   0")
        _Add("IDMODIF2             I   4   0")
        _Add("IDMODIF3             I   4   0")
        _Add("IDMODIF4             I   4   0")
        _Add("IDPROCCODE           I   4   0")
        _Add("IDSERVPL             I   4   0")
        _Add("SERVFROM             D   0   0")
        _Add("SERVTO               D   0   0")
        _Add("UNITSCHARG           N  10   2")
        _Add("UNITSDAYS            N  10   2")
        _Add("NDCUNITS             C  25   0")
        _Add("NOTE                 C  80   0")
        _Add("PATIENTCOUNT         I   4   0")
        _Add("RXNO                 C  50   0")
        _Add("EMG                  C   2   0")
        _Add("FAMILYPLAN           C   2   0")
        _Add("ISSUPERVISING        L   1   0")
        _Add("IDREVCODE            I   4   0")
        _Add("IDHPPSCODE           I   4   0")
        ' UNITS, DOLLARS and NONCOVERED are N 10 2 columns that TRANSACT does not declare under
        ' these names. TRANSACT has NONCVRCHRG N 10 2 instead of NONCOVERED.
        _Add("UNITS                N  10   2")
        _Add("DOLLARS              N  10   2")
        _Add("NONCOVERED           N  10   2")
#End Region
#Region "CLAIMSCMN"
        ' Most of the numbered answer columns are 4-character C text. Q1C and Q6C are D columns
        ' instead. Questions 1 and 6 are split into A, B and C parts, while the other numbered
        ' answers are single columns.
        CurTable = "CLAIMSCMN"
        _Add("ID                   I   4   0")
        _Add("IDCLAIMS             I   4   0")
        _Add("IDCMNTYPE            I   4   0")
        _Add("LENGTHOFNEED         C   4   0")
        _Add("INITIALDATE          D   0   0")
        _Add("REVISEDDATE          D   0   0")
        _Add("IDCMNINDICATOR       I   4   0")
        _Add("ISREPLACEMENT        L   1   0")
        _Add("SIGNATUREDATE        D   0   0")
        _Add("Q1A                  C   4   0")
        _Add("Q1B                  C   4   0")
        _Add("Q1C                  D   0   0")
        _Add("Q2                   C   4   0")
        _Add("Q3                   C   4   0")
        _Add("Q4                   C   4   0")
        _Add("Q5                   C   4   0")
        _Add("Q6A                  C   4   0")
        _Add("Q6B                  C   4   0")
        _Add("Q6C                  D   0   0")
        _Add("Q7                   C   4   0")
        _Add("Q8                   C   4   0")
        _Add("Q9                   C   4   0")
#End Region
#Region "CLAIMSSN"
        CurTable = "CLAIMSSN"
        _Add("ID                   I   4   0")
        _Add("GUID                 I   4   0")
        _Add("P_KEY                I   4   0")
#End Region
#Region "COPAY"
        ' COPAY uses IDPMTYPE where CHECKS uses IDPAYTYPE. PAYNADJ declares both names. CHECKNO C
        ' 50 has the same size here, in COPAYREFUND and in PAYNADJ.
        CurTable = "COPAY"
        _Add("ID                   I   4   0")
        _Add("IDPATIENT            I   4   0")
        _Add("DATE                 D   0   0")
        _Add("AMOUNT               N  10   2")
        _Add("BALANCE              N  10   2")
        _Add("IDPMTYPE             I   4   0")
        _Add("CHECKNO              C  50   0")
        _Add("IDPROVIDER           I   4   0")
#End Region
#Region "COPAYREFUND"
        ' Each refund row carries IDCOPAY, I 4 like COPAY.ID, with its own DATEREFUND, REFUND N 10
        ' 2, IDPMTYPE and CHECKNO. Several refund rows can therefore be declared against one COPAY
        ' row.
        CurTable = "COPAYREFUND"
        _Add("ID                   I   4   0")
        _Add("IDCOPAY              I   4   0")
        _Add("DATEREFUND           D   0   0")
        _Add("REFUND               N  10   2")
        _Add("IDPMTYPE             I   4   0")
        _Add("CHECKNO              C  50   0")
#End Region
#Region "COPAYRESULT"
        ' COPAYRESULT keeps REFNUM C 30 and AUTHCODE C 100 with IDPATIENT and IDTRANS. Two L
        ' flags, ISPAYNADJ and ISCREDIT, complete the row.
        CurTable = "COPAYRESULT"
        _Add("ID                   I   4   0")
        _Add("REFNUM               C  30   0")
        _Add("AUTHCODE             C 100   0")
        _Add("IDPATIENT            I   4   0")
        _Add("IDTRANS              I   4   0")
        _Add("ISPAYNADJ            L   1   0")
        _Add("ISCREDIT             L   1   0")
#End Region
#Region "DIAGGROUP"
        ' DIAGGROUP and PROCGROUP are declared with identical columns and sizes. DIAGGRPITEMS and
        ' PROCGRPITEMS likewise each hold an ID, an item reference and a group reference. The
        ' diagnosis item column is spelled IDDIAGNOSE, the same name PATDEF and VISITTEMPLATE use
        ' for their E-lettered slot.
        CurTable = "DIAGGROUP"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   5   0")
        _Add("NAME                 C  50   0")
        _Add("ISSELECTED           L   1   0")
        _Add("PRINTCOL             I   4   0")
#End Region
#Region "DIAGGRPITEMS"
        CurTable = "DIAGGRPITEMS"
        _Add("ID                   I   4   0")
        _Add("IDDIAGNOSE           I   4   0")
        _Add("IDDIAGGRP            I   4   0")
#End Region
#Region "DIAGNOS"
        ' DIAGNOS shares CODE C 10, INFORMAL L and SCUT C 8 with PROCCODE. NAME is 255 characters
        ' wide.
        CurTable = "DIAGNOS"
        _Add("CODE                 C  10   0")
        _Add("ID                   I   4   0")
        _Add("INFORMAL             L   1   0")
        _Add("NAME                 C 255   0")
        _Add("CSTATUS              C   1   0")
        _Add("SCUT                 C   8   0")
        _Add("ISINACTIVE           L   1   0")
        _Add("ISUSERDIAG           L   1   0")
        _Add("VER                  I   1   0")
#End Region
#Region "EMPLSTAT"
        ' EMPLSTAT, MARITAL and INSTYPE all have the same two columns as ADMHR and CLACON: ID I 4
        ' and NAME C 30. PATIENT2.IDEMPLSTAT and PATIENT2.IDMARITAL are the I 4 columns that match
        ' the first two.
        CurTable = "EMPLSTAT"
        _Add("ID                   I   4   0")
        _Add("NAME                 C  30   0")
#End Region
#Region "FACILITY"
        ' FACILITY repeats its address under a P prefix: PNAME, PADDRESS, PCITY, PIDSTATE, PZIP,
        ' PZIPEXT, PPHONE and PFAX. PZIPEXT is C 10 where ZIPEXT is C 4. One column has the same
        ' name as the table, FACILITY C 35. FACNPI and PNPI are C 20, like PHYS.PROVNPI and
        ' PHYS.BILLNPI.
        CurTable = "FACILITY"
        _Add("ADDRESS              C  55   0")
        _Add("CITY                 C  45   0")
        _Add("CODE                 C   5   0")
        _Add("FACILITY             C  35   0")
        _Add("FAX                  C  24   0")
        _Add("ID                   I   4   0")
        _Add("IDSERVPL             I   4   0")
        _Add("IDSTATE              I   4   0")
        _Add("COMMERCID            C  15   0")
        _Add("PHONE                C  24   0")
        _Add("ZIP                  C  10   0")
        _Add("ZIPEXT               C   4   0")
        _Add("FACNPI               C  20   0")
        _Add("PNAME                C  35   0")
        _Add("PADDRESS             C  55   0")
        _Add("PCITY                C  45   0")
        _Add("PIDSTATE             I   4   0")
        _Add("PZIP                 C  10   0")
        _Add("PZIPEXT              C  10   0")
        _Add("PPHONE               C  24   0")
        _Add("PFAX                 C  24   0")
        _Add("PTAXID               C  30   0")
        _Add("PISEIN               L   1   0")
        _Add("PNPI                 C  20   0")
        _Add("INSTITUTE            L   1   0")
        _Add("STATENO              C  20   0")
        _Add("LOCATIONNO           C  20   0")
#End Region
#Region "FEE"
        ' FEE holds five rate slots, RATE1 to RATE5, as N 10 2. SYSINFO declares columns with the
        ' same five names as C 4 text. Code reading a RATEn column has to know which of the two
        ' tables it is reading from.
        CurTable = "FEE"
        _Add("ID                   I   4   0")
        _Add("IDINSUR              I   4   0")
        _Add("IDPROVIDER           I   4   0")
        _Add("NAME                 C  25   0")
        _Add("RATE1                N  10   2")
        _Add("RATE2                N  10   2")
        _Add("RATE3                N  10   2")
        _Add("RATE4                N  10   2")
        _Add("RATE5                N  10   2")
#End Region
#Region "HOLIDAY"
        CurTable = "HOLIDAY"
        _Add("ID                   I   4   0")
        _Add("DATE                 D   0   0")
        _Add("NAME                 C  30   0")
#End Region
#Region "ICD10GEM"
        ' ICD10GEM pairs an ICD9 code of up to 6 characters with an ICD10 code of up to 8.
        ' DIAGNOS.CODE is declared C 10, wide enough for either as declared. FLAGS is a
        ' 5-character text column.
        CurTable = "ICD10GEM"
        _Add("ID                   I   4   0")
        _Add("ICD9                 C   6   0")
        _Add("ICD10                C   8   0")
        _Add("FLAGS                C   5   0")
#End Region
#Region "INSIDTPS"
        ' INSIDTPS uses a 2-character CODE. STATES, SERVPL, SERVTP, PROVNPI, UBBENEFITCODES and
        ' the UB qualifier tables also use 2-character codes.
        CurTable = "INSIDTPS"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   2   0")
        _Add("NAME                 C  30   0")
#End Region
#Region "INSTYPE"
        CurTable = "INSTYPE"
        _Add("ID                   I   4   0")
        _Add("NAME                 C  30   0")
#End Region
#Region "INSUR"
        ' INSUR is mostly L flags. ID is the thirteenth column declared. CODE is C 9, IDENTIF and
        ' PAYORIDUB04 are C 20, and IDMODIF and IDMODIF2 are I 4 like MODIFIER.ID.
        CurTable = "INSUR"
        _Add("ADDRESS              C  65   0")
        _Add("ADDRESS2             C  65   0")
        _Add("ASSIGNMENT           C   1   0")
        _Add("BILLTYPE             C  10   0")
        _Add("CALCANESM            L   1   0")
        _Add("CALCUNITS            L   1   0")
        _Add("ANES1500             L   1   0")
        _Add("CITY                 C  45   0")
        _Add("CODE                 C   9   0")
        _Add("CONTACT              C  24   0")
        _Add("FAX                  C  24   0")
        ' FEERATE is N with 1 and 0. Together with USERSET.S009 it is the narrowest N column in
        ' this method.
        _Add("FEERATE              N   1   0")
        _Add("ID                   I   4   0")
        _Add("IDENTIF              C  20   0")
        _Add("PAYORIDUB04          C  20   0")
        _Add("IDINSTYPE            I   4   0")
        _Add("IDMODIF              I   4   0")
        _Add("IDMODIF2             I   4   0")
        _Add("IDUBREV              I   4   0")
        _Add("IDSTATE              I   4   0")
        _Add("INPHIDTYPE           L   1   0")
        _Add("NAME                 C  50   0")
        _Add("PB33                 I   4   0")
        _Add("PHONE                C  24   0")
        _Add("ZIP                  C  10   0")
        _Add("ZIPEXT               C   4   0")
        _Add("REF19BOX             L   1   0")
        _Add("IDMEDICARE           I   4   0")
        _Add("ISPATBOX32           L   1   0")
        _Add("ISONLY1PT            L   1   0")
        _Add("ISBLANK31            L   1   0")
        _Add("CLMOFFICE            C   4   0")
        _Add("ISPAYM1500           L   1   0")
        _Add("ISNOT24J             L   1   0")
        _Add("YRFMT4DGT            L   1   0")
        _Add("IS11BLANK            L   1   0")
        _Add("ABCD11BLNK           L   1   0")
        _Add("PRNTTAXID            L   1   0")
        _Add("ISPRNTSEC            L   1   0")
        _Add("ISNOTTAXN            L   1   0")
        _Add("REFIDBOX23           L   1   0")
        _Add("STARTCHAR            C   2   0")
        _Add("ISUSECHAR            L   1   0")
        _Add("COUNTRY              C  45   0")
        _Add("ISPRINTNDC           L   1   0")
        _Add("ISPRNTTAXO           L   1   0")
        _Add("RENDINSRV            L   1   0")
        _Add("ISREMSLASH           L   1   0")
        _Add("ISNOTSBR             L   1   0")
        _Add("ISMEDICAL            L   1   0")
        _Add("ISSECADDR            L   1   0")
        _Add("ISTOPBLANK           L   1   0")
        _Add("ISIDBOX11            L   1   0")
        _Add("CHOUSEID             C  20   0")
        _Add("ISBOX26              L   1   0")
        _Add("BOX26                C  10   0")
        _Add("ISSV1POS             L   1   0")
        _Add("ISNOTPRFAC           L   1   0")
        _Add("ISNOTPRINTRENDPROV   L   1   0")
        _Add("ISNOTPRINTINSURED    L   1   0")
        ' ISNOTPRINTINSUREDADD is exactly 20 characters, so it fills the whole name field. Only
        ' one space separates it from the L, which still falls on the 22nd character. A longer
        ' name cannot be written in this padded form, which is why the longer names elsewhere go
        ' through _AddField.
        _Add("ISNOTPRINTINSUREDADD L   1   0")
        _Add("IDADMHR              I   4   0")
        _Add("IDADMSOURCE          I   4   0")
        _Add("IDADMTYPE            I   4   0")
        ' The four IDUBCODEQx I 4 columns, each followed by a UBCODEQx1 C 30 column, have the same
        ' names, types and sizes as the matching group in CLAIMS.
        _Add("IDUBCODEQA           I   4   0")
        _Add("UBCODEQA1            C  30   0")
        _Add("IDUBCODEQB           I   4   0")
        _Add("UBCODEQB1            C  30   0")
        _Add("IDUBCODEQC           I   4   0")
        _Add("UBCODEQC1            C  30   0")
        _Add("IDUBCODEQD           I   4   0")
        _Add("UBCODEQD1            C  30   0")
        _Add("ISPRINTUSERINBOX31   L   1   0")
        _Add("ISPRINTINSURBOX80    L   1   0")
        _Add("ISPRINTINSURBOX38    L   1   0")
        _Add("ISPRINTCOINSUR       L   1   0")
        _Add("ISNOTPRINT33BQUAL    L   1   0")
        _Add("ISNOTPRINTPROVBOX31  L   1   0")
        _Add("RFACONTACT           C  50   0")
        _Add("ISUSEINSURIDSBR09    L   1   0")
        _Add("NONPAYMENTALERTDAYS  I   4   0")
        _Add("PRINTTAXONOMYIN24J   L   1   0")
        _Add("ISMCCROSSOVER        L   1   0")
        _Add("ISNOTPRINTDXDECIMAL  L   1   0")
        _Add("ISPRINTPAYORIDBOX51  L   1   0")
        _Add("ISPRINTTAXONOMY33B   L   1   0")
        _Add("ISPRINTTAXONOMY32B   L   1   0")
        _Add("ISPRINTSSN           L   1   0")
        _Add("ISPRINTUBPATNAME8B   L   1   0")
        _Add("ISPRINTYINBOX27      L   1   0")
        _Add("INCLUDESTATEEMPLOY   L   1   0")
#End Region
#Region "INSURDETAILS"
        ' LASTNAME C 18 and FIRSTNAM C 15 are the same sizes SCHEDPAT uses. PATIENT1 declares its
        ' names as C 100, so a patient name longer than these sizes does not fit here as declared.
        ' IDPATINS is I 4 like PATINS.ID, and IDINSUR is I 4 like INSUR.ID.
        CurTable = "INSURDETAILS"
        _Add("ID                   I   4   0")
        _Add("IDPATIENT            I   4   0")
        _Add("INSTYPE              C  30   0")
        _Add("ISACTIVE             L   1   0")
        _Add("IDINSUR              I   4   0")
        _Add("IDNO                 C  30   0")
        _Add("GROUPNO              C  30   0")
        _Add("EMPLOYER             C  30   0")
        _Add("STDATE               D   0   0")
        _Add("EXPDATE              D   0   0")
        ' The copay can be declared both ways: COPAYDOL as N 10 2, and COPAYPER as N 3 0, with the
        ' COPAYIND flag before them. ISMCCROSSOVER is also declared in INSUR with the same type.
        _Add("COPAYIND             L   1   0")
        _Add("COPAYDOL             N  10   2")
        _Add("COPAYPER             N   3   0")
        _Add("ASSAME               L   1   0")
        _Add("LASTNAME             C  18   0")
        _Add("FIRSTNAM             C  15   0")
        _Add("ADDRESS              C  55   0")
        _Add("CITY                 C  45   0")
        _Add("IDSTATE              I   4   0")
        _Add("ZIPCODE              C  10   0")
        _Add("ZIPEXT               C   4   0")
        _Add("IDPATINS             I   4   0")
        _Add("ISSIGN               L   1   0")
        _Add("DOB                  D   0   0")
        _Add("SEX                  C   1   0")
        _Add("CARIERCODE           C   5   0")
        _Add("INSPLANNAM           C  30   0")
        _Add("IDRSNCODE            I   4   0")
        _Add("ISMCCROSSOVER        L   1   0")
        ' DEDUCTIBLE, DEDPERSTART and DEDPEREND hold one deductible period on the row itself.
        ' INSURDEDUCTPERIOD below stores the same three values as separate rows. Those rows point
        ' back to this table through IDINSURDET.
        _Add("DEDUCTIBLE           N  10   2")
        _Add("DEDPERSTART          D   0   0")
        _Add("DEDPEREND            D   0   0")
        _Add("WCCLAIMNO            C  50   0")
        _Add("WCEMPLOYER           C 100   0")
        _Add("WCADJUSTER           C 100   0")
        _Add("WCDATEINJURY         D  0    0")
        _Add("WCSTATE              C  10   0")
#End Region
#Region "INSURDEDUCTPERIOD"
        ' Each period row carries both IDPATIENT and IDINSURDET, with PERIODSTART, PERIODEND and
        ' DEDUCTIBLE N 10 2. CREATEDATE is a date column stamped on the row.
        CurTable = "INSURDEDUCTPERIOD"
        _Add("ID                   I   4   0")
        _Add("IDPATIENT            I   4   0")
        _Add("IDINSURDET           I   4   0")
        _Add("PERIODSTART          D   0   0")
        _Add("PERIODEND            D   0   0")
        _Add("DEDUCTIBLE           N  10   2")
        _Add("CREATEDATE           D   0   0")
#End Region
#Region "INTPERCENT"
        ' PERAMOUNT is N with 6 and 2, narrower than the N 10 2 money columns. IDPAYNADJ links it
        ' by type to PAYNADJ.ID.
        CurTable = "INTPERCENT"
        _Add("ID                   I   4   0")
        _Add("IDPAYNADJ            I   4   0")
        _Add("PERAMOUNT            N   6   2")
#End Region
#Region "LOGIN"
        CurTable = "LOGIN"
        _Add("ID                   I   4   0")
        _Add("USERMAC              C  60   0")
#End Region
#Region "MARITAL"
        CurTable = "MARITAL"
        _Add("ID                   I   4   0")
        _Add("NAME                 C  30   0")
#End Region
#Region "MEDICARE"
        ' MEDICARE pairs on/off flags with their values: ISSENDCODE/SENDCODE, ISVENDCODE/VENDCODE,
        ' ISLOOP1000/LOOP1000, ISLP1000A/LOOP1000A, ISQUALCODE/QUALCODE, ISWEBURL/WEBURL and
        ' ISGS03/GS03. The flag for LOOP1000A is spelled ISLP1000A. FTPPORT is declared as
        ' 70-character text, not a number.
        CurTable = "MEDICARE"
        _Add("ID                   I   4   0")
        _Add("CODE                 C  10   0")
        _Add("RECEIVER             C  35   0")
        _Add("RECEIVERID           C  15   0")
        _Add("SUBMITTER            C  15   0")
        _Add("TYPE                 I   4   0")
        _Add("DEFMED               L   1   0")
        _Add("IS004010             L   1   0")
        _Add("ISA07VALUE           C   2   0")
        _Add("ISSENDCODE           L   1   0")
        _Add("SENDCODE             C  30   0")
        _Add("ISVENDCODE           L   1   0")
        _Add("VENDCODE             C  30   0")
        _Add("ISLOOP1000           L   1   0")
        _Add("LOOP1000             C  30   0")
        _Add("ISLP1000A            L   1   0")
        _Add("LOOP1000A            C  30   0")
        _Add("ISQUALCODE           L   1   0")
        _Add("QUALCODE             C  30   0")
        _Add("ISWEBURL             L   1   0")
        _Add("WEBURL               C  60   0")
        _Add("ISMPMEDI             L   1   0")
        _Add("ISZEROCLM            L   1   0")
        _Add("ISZEROSVC            L   1   0")
        _Add("ISGS03               L   1   0")
        _Add("GS03                 C  30   0")
        _Add("ISFTPACTIVE          L   1   0")
        _Add("FTPHOST              C  70   0")
        _Add("FTPUSERNAME          C  70   0")
        _Add("FTPPASSWORD          C  70   0")
        _Add("FTPPORT              C  70   0")
        _Add("FTPSENDFROMFOLDER    C  99   0")
        _Add("FTPSENDTOFOLDER      C  99   0")
        _Add("FTPRCVFILEFOLDER     C  99   0")
#End Region
#Region "MODIFIER"
        ' UNITADJ and UNITADJPER are N with 10 and 0. The split-billing group is ISSPLITBILL,
        ' IDPAIRSPLITMODIF, PRIMSPLITPCT, SECSPLITPCT and ISSECPROVREQ. IDPAIRSPLITMODIF is I 4,
        ' the type of this table's own ID. The two percent columns are N 5 2.
        CurTable = "MODIFIER"
        _Add("CODE                 C   4   0")
        _Add("ID                   I   4   0")
        _Add("NAME                 C  55   0")
        _Add("UNITADJ              N  10   0")
        _Add("UNITADJPER           N  10   0")
        _Add("ISSPLITBILL          L   1   0")
        _Add("IDPAIRSPLITMODIF     I   4   0")
        _Add("PRIMSPLITPCT         N   5   2")
        _Add("SECSPLITPCT          N   5   2")
        _Add("ISSECPROVREQ         L   1   0")
#End Region
#Region "NDCQUALS"
        CurTable = "NDCQUALS"
        _Add("ID                   I   4   0")
        _Add("NAME                 C   5   0")
#End Region
#Region "NOTES"
        ' NOTES uses IDCLAIM, singular, where most tables use IDCLAIMS. PATDOCS uses IDCLAIM too.
        ' FILEFNAME is a 100-character text column, and NOTE holds 50 characters.
        CurTable = "NOTES"
        _Add("ID                   I   4   0")
        _Add("IDPATIENT            I   4   0")
        _Add("IDCLAIM              I   4   0")
        _Add("DOS                  D   0   0")
        _Add("CODE                 C  20   0")
        _Add("NOTE                 C  50   0")
        _Add("FILEFNAME            C 100   0")
#End Region
#Region "OCCUR"
        ' OCCUR, PATCOND and PATSTAT are declared with identical columns: ID I 4, CODE C 5 and
        ' NAME C 100. PWKREPTYPE and PWKTRANSTYPE share a similar shape with CODE C 6.
        ' UBCODESQUALIFIER and UBINFORELCODES share it with CODE C 2.
        CurTable = "OCCUR"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   5   0")
        _Add("NAME                 C 100   0")
#End Region
#Region "P_KEY"
        ' P_KEY has a column with the same name as the table, alongside ID and GUID. The column
        ' layout is the same as CLAIMSSN and PAN_KEY.
        CurTable = "P_KEY"
        _Add("ID                   I   4   0")
        _Add("GUID                 I   4   0")
        _Add("P_KEY                I   4   0")
#End Region
#Region "PAN_KEY"
        CurTable = "PAN_KEY"
        _Add("ID                   I   4   0")
        _Add("GUID                 I   4   0")
        _Add("P_KEY                I   4   0")
#End Region
#Region "PARIDS"
        CurTable = "PARIDS"
        _Add("ID                   I   4   0")
        _Add("IDPAR                I   4   0")
        _Add("PARORDER             I   4   0")
#End Region
#Region "PARTEXT"
        ' PARTEXT and PATEXT have the same shape: an ID, a 250-character text column and an
        ' integer BLOCK. REPPAR.IDPARTEXT1 and IDPARTEXT2 are I 4 like PARTEXT.ID. PARIDS pairs
        ' IDPAR with a PARORDER integer.
        CurTable = "PARTEXT"
        _Add("ID                   I   4   0")
        _Add("BLTEXT               C 250   0")
        _Add("BLOCK                I   4   0")
#End Region
#Region "PATCOND"
        CurTable = "PATCOND"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   5   0")
        _Add("NAME                 C 100   0")
#End Region
#Region "PATDEF"
        ' PATDEF has eighteen diagnosis slots: IDDIAGNOS1 to IDDIAGNOS6 plus IDDIAGNOSA to
        ' IDDIAGNOSL. CLAIMS uses 1 to 6 plus G to Q, so the lettered names the two tables share
        ' are only G to L. IDOTHERPROVIDER here differs from CLAIMS.IDOTHRPROV, though both are I
        ' 4.
        CurTable = "PATDEF"
        _Add("ID                   I   4   0")
        _Add("IDDIAGNOS1           I   4   0")
        _Add("IDDIAGNOS2           I   4   0")
        _Add("IDDIAGNOS3           I   4   0")
        _Add("IDDIAGNOS4           I   4   0")
        _Add("IDDIAGNOS5           I   4   0")
        _Add("IDDIAGNOS6           I   4   0")
        _Add("IDDIAGNOSA           I   4   0")
        _Add("IDDIAGNOSB           I   4   0")
        _Add("IDDIAGNOSC           I   4   0")
        _Add("IDDIAGNOSD           I   4   0")
        _Add("IDDIAGNOSE           I   4   0")
        _Add("IDDIAGNOSF           I   4   0")
        _Add("IDDIAGNOSG           I   4   0")
        _Add("IDDIAGNOSH           I   4   0")
        _Add("IDDIAGNOSI           I   4   0")
        _Add("IDDIAGNOSJ           I   4   0")
        _Add("IDDIAGNOSK           I   4   0")
        _Add("IDDIAGNOSL           I   4   0")
        _Add("LASTSEEN             D   0   0")
        _Add("CURILL               D   0   0")
        _Add("IDCONDREL            I   4   0")
        _Add("IDSTATE              I   4   0")
        _Add("NOTBILL              L   1   0")
        _Add("IDPRIORAUT           I   4   0")
        _Add("BOX19                C  80   0")
        _Add("LOCDATE              D   0   0")
        _Add("CLIAID               C  15   0")
        _Add("RECALL               D   0   0")
        _Add("RECALLNOTE           C  80   0")
        _Add("ISNOTINTRS           L   1   0")
        _Add("ISNOTFILIN           L   1   0")
        _Add("IDOTHERPROVIDER      I   4   0")
        _Add("CURILLNESSQUALIFIER  I   4   0")
        _Add("CASUALITYNUMBER      C  50   0")
#End Region
#Region "PATDOCS"
        ' PATDOCS links a document to the patient, claim and transaction through IDPAT, IDCLAIM
        ' and IDTRANSACT, all I 4. The file location is kept in SAVEDPATH C 200.
        CurTable = "PATDOCS"
        _Add("ID                   I   4   0")
        _Add("IDPAT                I   4   0")
        _Add("IDCLAIM              I   4   0")
        _Add("IDTRANSACT           I   4   0")
        _Add("DATE                 D   0   0")
        _Add("NAME                 C  80   0")
        _Add("SAVEDPATH            C 200   0")
#End Region
#Region "PATEXM"
        CurTable = "PATEXM"
        _Add("ID                   I   4   0")
        _Add("PATSEL               L   1   0")
        _Add("PATNOTE              C 252   0")
#End Region
#Region "PATEXT"
        CurTable = "PATEXT"
        _Add("ID                   I   4   0")
        _Add("NOTE                 C 250   0")
        _Add("BLOCK                I   4   0")
#End Region
#Region "PATGROUP"
        CurTable = "PATGROUP"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   5   0")
        _Add("NAME                 C  50   0")
#End Region
#Region "PATIENT1"
        ' _COPAYPRI begins with an underscore, and any lookup by name has to include it. NLOCK I 4
        ' is also declared in the three SCHEDPAT tables. Every name column here is 100 characters
        ' wide.
        CurTable = "PATIENT1"
        _Add("ID                   I   4   0")
        _Add("FIRSTNAME            C 100   0")
        _Add("LASTNAME             C 100   0")
        _Add("MIDDLENAME           C 100   0")
        _Add("PAN                  C 100   0")
        _Add("_COPAYPRI            C   8   0")
        _Add("NLOCK                I   4   0")
        _Add("PATRECNUM            C  12   0")
        _Add("SUFFIXNAME           C  10   0")
        _Add("ISHL7                L   1   0")
#End Region
#Region "PATIENT2"
        ' PATIENT2 is a second table for the patient, also keyed by an ID column. The GR-prefixed
        ' columns repeat the name and address layout with the same sizes: GRLASTNAME, GRFIRSTNAM
        ' and GRMIDNAME at C 100 as in PATIENT1, GRADDRESS1 and GRADDRESS2 at C 255, and GRZIPCODE
        ' and GRZIPEXT at 10 and 4.
        CurTable = "PATIENT2"
        _Add("ID                   I   4   0")
        _Add("ADDRESS1             C 255   0")
        _Add("ADDRESS2             C 255   0")
        _Add("COUNTRY              C  45   0")
        _Add("CITY                 C  45   0")
        _Add("CONPHONE             C  24   0")
        _Add("CONREL               C  35   0")
        _Add("CONTACT              C  40   0")
        _Add("DATE                 D   0   0")
        _Add("DOB                  D   0   0")
        _Add("HOMEPHONE            C  24   0")
        _Add("IDEMPLSTAT           I   4   0")
        _Add("IDMARITAL            I   4   0")
        _Add("IDPHYSPROV           I   4   0")
        _Add("IDPHYSREF            I   4   0")
        _Add("IDSTATE              I   4   0")
        _Add("ISSIGN               L   1   0")
        _Add("SEX                  C   1   0")
        ' SSN is C 11, the length of nine digits written with two hyphens in the usual 3-2-4
        ' grouping. The nine digits alone would need only 9.
        _Add("SSN                  C  11   0")
        _Add("WORKPHONE            C  24   0")
        _Add("ZIPCODE              C  10   0")
        _Add("ZIPEXT               C   4   0")
        _Add("NOINSUR              L   1   0")
        _Add("ISRETIRE             L   1   0")
        _Add("EMERGENCYCONTACT     C 150   0")
        _Add("EMERGENCYPHONE       C  40   0")
        _Add("ISGRN                L   1   0")
        _Add("GRLASTNAME           C 100   0")
        _Add("GRFIRSTNAM           C 100   0")
        _Add("GRMIDNAME            C 100   0")
        _Add("GRADDRESS1           C 255   0")
        _Add("GRADDRESS2           C 255   0")
        _Add("GRCITY               C  45   0")
        _Add("GRIDSTATE            I   4   0")
        _Add("GRZIPCODE            C  10   0")
        _Add("GRZIPEXT             C   4   0")
        _Add("GRCOUNTRY            C  45   0")
        _Add("BALANCE              N  10   2")
        _Add("ISNOTE               L   1   0")
        ' IDPATGROUP and IDPAYGROUP are I 4 like the IDs of PATGROUP and PATPAYGRP declared in
        ' this method. Note the different spellings: PATPAYGRP uses an 8-character CODE, while
        ' PATGROUP's CODE is 5.
        _Add("IDPATGROUP           I   4   0")
        _Add("IDPAYGROUP           I   4   0")
        _Add("HEIGHT               N   8   2")
        _Add("WEIGHT               N   8   2")
#End Region
#Region "PATINS"
        CurTable = "PATINS"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   4   0")
        _Add("NAME                 C  30   0")
#End Region
#Region "PATNOTES"
        ' PATNOTES keeps its NOTE as type T. PATIENT2 has only an ISNOTE flag. Note rows point
        ' back to a patient through IDPATIENT and carry their own DATE.
        CurTable = "PATNOTES"
        _Add("ID                   I   4   0")
        _Add("NOTE                 T   0   0")
        _Add("IDPATIENT            I   4   0")
        _Add("DATE                 D   0   0")
#End Region
#Region "PATOLD"
        CurTable = "PATOLD"
        _Add("ID                   I   4   0")
        _Add("IDPAT                I   4   0")
        _Add("IDCITY               I   4   0")
#End Region
#Region "PATPAYGRP"
        CurTable = "PATPAYGRP"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   8   0")
        _Add("NAME                 C  30   0")
#End Region
#Region "PATSTAT"
        CurTable = "PATSTAT"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   5   0")
        _Add("NAME                 C 100   0")
#End Region
#Region "PAYNADJ"
        ' PAYNADJ holds six fixed pairs of IDTRn and SUMDETn columns, each an I 4 reference with
        ' an N 10 2 amount. PAYNADJDETAILS below stores the same kind of pairing as separate rows
        ' of IDTRANSACT and AMOUNT. The ISDETAILS flag sits beside the pairs. A seventh fixed pair
        ' would need both an IDTR7 and a SUMDET7 line.
        CurTable = "PAYNADJ"
        _Add("CHECKNO              C  50   0")
        _Add("ID                   I   4   0")
        _Add("IDPATIENT            I   4   0")
        _Add("IDPAYTYPE            I   4   0")
        _Add("IDCLAIMS             I   4   0")
        _Add("IDCOPAY              I   4   0")
        _Add("COPAYAMO             N  10   2")
        _Add("AMOUNT               N  10   2")
        _Add("PNBDATE              D   0   0")
        ' PNBTYPE and PNBTYPE2 are two separate I 4 columns. REFUND here is an L flag, while
        ' COPAYREFUND.REFUND is an N 10 2 amount, so the same name carries different types in the
        ' two tables.
        _Add("PNBTYPE              I   4   0")
        _Add("PNBTYPE2             I   4   0")
        _Add("REFUND               L   1   0")
        _Add("ISEPAID              L   1   0")
        _Add("ISDETAILS            L   1   0")
        _Add("IDTR1                I   4   0")
        _Add("SUMDET1              N  10   2")
        _Add("IDTR2                I   4   0")
        _Add("SUMDET2              N  10   2")
        _Add("IDTR3                I   4   0")
        _Add("SUMDET3              N  10   2")
        _Add("IDTR4                I   4   0")
        _Add("SUMDET4              N  10   2")
        _Add("IDTR5                I   4   0")
        _Add("SUMDET5              N  10   2")
        _Add("IDTR6                I   4   0")
        _Add("SUMDET6              N  10   2")
        _Add("IDPMTYPE             I   4   0")
        _Add("ISPRNNOTE            L   1   0")
        _Add("NOTE                 C 144   0")
        _Add("IDINSURDET           I   4   0")
#End Region
#Region "PAYNADJDETAILS"
        CurTable = "PAYNADJDETAILS"
        _Add("ID                   I   4   0")
        _Add("IDPAYNADJ            I   4   0")
        _Add("IDTRANSACT           I   4   0")
        _Add("AMOUNT               N  10   2")
#End Region
#Region "PAYTYPE"
        CurTable = "PAYTYPE"
        _Add("ID                   I   4   0")
        _Add("NAME                 C  50   0")
#End Region
#Region "PHYS"
        ' PHYS holds three address sets. The plain one is ADDRESS1, ADDRESS2, CITY, IDSTATE, ZIP
        ' and ZIPEXT. The P- and P2-prefixed ones carry PZIPEXT and P2ZIPEXT at C 10. PROVNPI and
        ' BILLNPI are C 20, and TAXID C 12 matches PHYSIDS.TAXID.
        CurTable = "PHYS"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   8   0")
        _Add("FIRSTNAME            C 100   0")
        _Add("IDSERVTP             I   4   0")
        _Add("LASTNAME             C 100   0")
        _Add("LICENSE              C  15   0")
        _Add("MIDDLENAME           C 100   0")
        _Add("PROVIDER             L   1   0")
        _Add("INACTIVE             L   1   0")
        _Add("PROVREF              L   1   0")
        _Add("ROOM                 L   1   0")
        _Add("RATE                 N  10   2")
        _Add("TAXID                C  12   0")
        _Add("TAXISSSN             L   1   0")
        _Add("TITLE                C   6   0")
        _Add("PROVUPIN             C  12   0")
        _Add("ENSCHEDULE           L   1   0")
        _Add("ISADJWTIME           L   1   0")
        _Add("WTIMESTART           C   5   0")
        _Add("WTIMEEND             C   5   0")
        _Add("IDFACILITY           I   4   0")
        _Add("ADDRESS1             C  55   0")
        _Add("ADDRESS2             C  55   0")
        _Add("ZIP                  C  10   0")
        _Add("ZIPEXT               C   4   0")
        _Add("CITY                 C  45   0")
        _Add("IDSTATE              I   4   0")
        _Add("PHONE                C  24   0")
        _Add("FAX                  C  24   0")
        _Add("CELL                 C  24   0")
        _Add("PROVNPI              C  20   0")
        _Add("NAME33               C  40   0")
        _Add("TAXONOMY             C  30   0")
        _Add("REFLICENSE           C  12   0")
        _Add("BILLNPI              C  20   0")
        ' IDENITY is spelled this way here and in PHYSADDRESS, and any lookup has to use that
        ' spelling. It is an I 4 column like the other ID references.
        _Add("IDENITY              I   4   0")
        _Add("IDLICTYPE            I   4   0")
        _Add("SITEID               C   8   0")
        _Add("PERCENT              N  10   2")
        _Add("PROVCODEID           C   4   0")
        _Add("ISCOMPANY            L   1   0")
        _Add("COMMERCID            C  15   0")
        _Add("IDPHYSSPEC           I   4   0")
        _Add("COMPANYNAM           C 100   0")
        _Add("CLIAID               C  15   0")
        _Add("BILLTAX              C  30   0")
        _Add("PADDRESS             C  55   0")
        _Add("PCITY                C  45   0")
        _Add("PIDSTATE             I   4   0")
        _Add("PZIP                 C  10   0")
        _Add("PZIPEXT              C  10   0")
        _Add("P2ADDRESS            C  55   0")
        _Add("P2CITY               C  45   0")
        _Add("P2IDSTATE            I   4   0")
        _Add("P2ZIP                C  10   0")
        _Add("P2ZIPEXT             C  10   0")
        _Add("ISAPI                L   1   0")
        _Add("ISPRINTADDRESS       L   1   0")
#End Region
#Region "PHYSADDRESS"
        ' PHYSADDRESS declares CITY as C 18, while PHYS, FACILITY, INSUR and PATIENT2 declare
        ' their city columns as C 45. NAME33 C 40 matches PHYS.NAME33. PHYSIDS.IDPHYSADDR is the I
        ' 4 column matching this ID.
        CurTable = "PHYSADDRESS"
        _Add("ID                   I   4   0")
        _Add("CODE                 C  20   0")
        _Add("NAME33               C  40   0")
        _Add("ADDRESS1             C  55   0")
        _Add("ADDRESS2             C  55   0")
        _Add("ZIP                  C  10   0")
        _Add("ZIPEXT               C   4   0")
        _Add("CITY                 C  18   0")
        _Add("IDSTATE              I   4   0")
        _Add("PHONE                C  24   0")
        _Add("FAX                  C  24   0")
        _Add("CELL                 C  24   0")
        _Add("IDENITY              I   4   0")
#End Region
#Region "PHYSFEES"
        ' PHYSFEES combines the keys of the three PROCCODE fee tables declared later: IDPHYS,
        ' IDINSUR and IDPATGROUP, plus IDTYPE. FEE, IDMODIF1, IDMODIF2 and ADJUST have the same
        ' types and sizes in all four tables.
        CurTable = "PHYSFEES"
        _Add("ID                   I   4   0")
        _Add("IDPHYS               I   4   0")
        _Add("IDPROCCODE           I   4   0")
        _Add("IDINSUR              I   4   0")
        _Add("IDPATGROUP           I   4   0")
        _Add("FEE                  N  10   2")
        _Add("IDMODIF1             I   4   0")
        _Add("IDMODIF2             I   4   0")
        _Add("ADJUST               N  10   2")
        _Add("IDTYPE               I   4   0")
#End Region
#Region "PHYSIDS"
        ' The five provider identifier columns CODE33, CODE24K, CODEEREF, CODE31 and CODE33ANPI
        ' are each C 16. A row is scoped by IDPHYS, IDINSUR and IDTYPE, and can point at a
        ' PHYSADDRESS row through IDPHYSADDR.
        CurTable = "PHYSIDS"
        _Add("ID                   I   4   0")
        _Add("IDPHYS               I   4   0")
        _Add("IDINSUR              I   4   0")
        _Add("IDTYPE               I   4   0")
        _Add("CODE33               C  16   0")
        _Add("CODE24K              C  16   0")
        _Add("CODEEREF             C  16   0")
        _Add("CODE31               C  16   0")
        _Add("CODE33ANPI           C  16   0")
        _Add("IDPHYSADDR           I   4   0")
        _Add("TAXID                C  12   0")
#End Region
#Region "PHYSSPECIALTY"
        CurTable = "PHYSSPECIALTY"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   4   0")
        _Add("NAME                 C  40   0")
#End Region
#Region "POACODES"
        CurTable = "POACODES"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   5   0")
        _Add("NAME                 C  99   0")
#End Region
#Region "PRIORAUT"
        ' MAXVISITS and VISITED are N with 4 and 0, beside a MAXDATE date and an ISDISABLED flag.
        ' CLAIMS.IDPRIORAUT and PATDEF.IDPRIORAUT are I 4 like this ID.
        CurTable = "PRIORAUT"
        _Add("ID                   I   4   0")
        _Add("IDPATIENT            I   4   0")
        _Add("CODE                 C  50   0")
        _Add("DESCRP               C  60   0")
        _Add("MAXVISITS            N   4   0")
        _Add("MAXDATE              D   0   0")
        _Add("VISITED              N   4   0")
        _Add("ISDISABLED           L   1   0")
#End Region
#Region "PROCCODE"
        ' PROCCODE holds ISDOLLARS beside DOLLARS, the NDC set NDCNO C 25, NDCMEASURE C 3 and
        ' NDCUNITS C 4, and two 250-character names. NDCUNITS is C 4 here but C 25 in TRANSACT and
        ' CLAIMSAUTOCODESTRANSACT. A value from this table fits the larger columns, but not the
        ' other way round.
        CurTable = "PROCCODE"
        _Add("ID                   I   4   0")
        _Add("CODE                 C  10   0")
        _Add("COST                 N  10   2")
        _Add("DOLLARS              N  10   2")
        _Add("FLATRATE             N  10   2")
        _Add("INFORMAL             L   1   0")
        _Add("ISDOLLARS            L   1   0")
        _Add("NAME                 C 250   0")
        _Add("NAME2                C 250   0")
        _Add("PERCOM               C  20   0")
        _Add("TYPE                 C  21   0")
        _Add("UNIT                 N  10   2")
        _Add("UNITTYPE             C   1   0")
        _Add("SCUT                 C   8   0")
        _Add("ISNOTBILL            L   1   0")
        _Add("ISTAX                L   1   0")
        ' TAX is N with 10 and 3. It is the only column in this method whose last number is 3;
        ' every other N column uses 2 or 0.
        _Add("TAX                  N  10   3")
        _Add("IDMODIF              I   4   0")
        _Add("IDMODIF2             I   4   0")
        _Add("ISCANCELVS           L   1   0")
        _Add("ACTCOST              N  10   2")
        _Add("ISPRN1500            L   1   0")
        _Add("ISUSENDC             L   1   0")
        _Add("NDCNO                C  25   0")
        _Add("NDCMEASURE           C   3   0")
        _Add("NDCUNITS             C   4   0")
        _Add("SUMMARY              C 100   0")
        _Add("INACTIVE             L   1   0")
        _Add("ISANESTHESIA         L   1   0")
#End Region
#Region "PROCCODEINSUR"
        ' PROCCODEINSUR, PROCCODEPAT and PROCCODEPHYS each hang fee overrides off IDPROCCODE,
        ' keyed by insurer, patient group or provider respectively. Only the INSUR variant has
        ' IDTYPE, and only the PHYS variant has ISFIXFEE.
        CurTable = "PROCCODEINSUR"
        _Add("ID                   I   4   0")
        _Add("IDPROCCODE           I   4   0")
        _Add("IDINSUR              I   4   0")
        _Add("IDTYPE               I   4   0")
        _Add("FEE                  N  10   2")
        _Add("IDMODIF1             I   4   0")
        _Add("IDMODIF2             I   4   0")
        _Add("ADJUST               N  10   2")
#End Region
#Region "PROCCODEPAT"
        CurTable = "PROCCODEPAT"
        _Add("ID                   I   4   0")
        _Add("IDPROCCODE           I   4   0")
        _Add("IDPATGROUP           I   4   0")
        _Add("FEE                  N  10   2")
        _Add("IDMODIF1             I   4   0")
        _Add("IDMODIF2             I   4   0")
        _Add("ADJUST               N  10   2")
#End Region
#Region "PROCCODEPHYS"
        CurTable = "PROCCODEPHYS"
        _Add("ID                   I   4   0")
        _Add("IDPROCCODE           I   4   0")
        _Add("IDPHYS               I   4   0")
        _Add("FEE                  N  10   2")
        _Add("IDMODIF1             I   4   0")
        _Add("IDMODIF2             I   4   0")
        _Add("ADJUST               N  10   2")
        _Add("ISFIXFEE             L   1   0")
#End Region
#Region "PROCGROUP"
        CurTable = "PROCGROUP"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   5   0")
        _Add("NAME                 C  50   0")
        _Add("ISSELECTED           L   1   0")
        _Add("PRINTCOL             I   4   0")
#End Region
#Region "PROCGRPITEMS"
        CurTable = "PROCGRPITEMS"
        _Add("ID                   I   4   0")
        _Add("IDPROCCODE           I   4   0")
        _Add("IDPROCGRP            I   4   0")
#End Region
#Region "PROCPUSH"
        ' PROCPUSH pairs IDPROCCODE with IDPROCCODECHILD, both I 4 like PROCCODE.ID. A row
        ' therefore names two procedure codes.
        CurTable = "PROCPUSH"
        _Add("ID                   I   4   0")
        _Add("IDPROCCODE           I   4   0")
        _Add("IDPROCCODECHILD      I   4   0")
#End Region
#Region "PROVNPI"
        CurTable = "PROVNPI"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   2   0")
        _Add("NAME                 C  50   0")
#End Region
#Region "PWKREPTYPE"
        CurTable = "PWKREPTYPE"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   6   0")
        _Add("NAME                 C 100   0")
#End Region
#Region "PWKTRANSTYPE"
        CurTable = "PWKTRANSTYPE"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   6   0")
        _Add("NAME                 C 100   0")
#End Region
#Region "REPPAR"
        ' Each report parameter row is tied to a user by IDUSER and typed by REPTYPE C 16. It
        ' holds two 100-character PAR values and two I 4 references to PARTEXT rows.
        CurTable = "REPPAR"
        _Add("ID                   I   4   0")
        _Add("IDUSER               I   4   0")
        _Add("REPTYPE              C  16   0")
        _Add("PAR1                 C 100   0")
        _Add("PAR2                 C 100   0")
        _Add("IDPARTEXT1           I   4   0")
        _Add("IDPARTEXT2           I   4   0")
#End Region
#Region "REPSET"
        ' LX, LY, KX and KY are N 10 2 numbers stored per TYPE and NAME. ISLAST and PRINTPAGE2 are
        ' L flags.
        CurTable = "REPSET"
        _Add("ID                   I   4   0")
        _Add("TYPE                 C  20   0")
        _Add("NAME                 C  30   0")
        _Add("LX                   N  10   2")
        _Add("LY                   N  10   2")
        _Add("KX                   N  10   2")
        _Add("KY                   N  10   2")
        _Add("ISLAST               L   1   0")
        _Add("PRINTPAGE2           L   1   0")
#End Region
#Region "SCHEDADJ"
        ' SCHEDADJ shares its work-time and three-break columns (ISWT, WTFR, WTTO, ISBREAK1 to
        ' ISBREAK3, BR1FR to BR3TO) with SCHEDPROV, all as I 4 or L. Each break is a from/to pair
        ' of integers switched by its own flag. SCHEDSET has only a single BREAKFR/BREAKTO pair.
        CurTable = "SCHEDADJ"
        _Add("ID                   I   4   0")
        _Add("IDPROV               I   4   0")
        _Add("DATE                 D   0   0")
        _Add("ISDAYOFF             L   1   0")
        _Add("ISDAYADJ             L   1   0")
        _Add("ISWT                 L   1   0")
        _Add("WTFR                 I   4   0")
        _Add("WTTO                 I   4   0")
        _Add("ISBREAK1             L   1   0")
        _Add("ISBREAK2             L   1   0")
        _Add("ISBREAK3             L   1   0")
        _Add("BR1FR                I   4   0")
        _Add("BR1TO                I   4   0")
        _Add("BR2FR                I   4   0")
        _Add("BR2TO                I   4   0")
        _Add("BR3FR                I   4   0")
        _Add("BR3TO                I   4   0")
#End Region
#Region "SCHEDPAT"
        ' SCHEDPAT, SCHEDPAT_DEL and SCHEDPAT_UPDATE are declared with the same nineteen columns,
        ' in the same order and with the same types and sizes. A column added to one block and not
        ' the other two leaves the three tables with different shapes.
        CurTable = "SCHEDPAT"
        _Add("ID                   I   4   0")
        _Add("IDPROV               I   4   0")
        _Add("DATE                 D   0   0")
        _Add("ISNEWPAT             L   1   0")
        _Add("IDPAT                I   4   0")
        _Add("LASTNAME             C  18   0")
        _Add("FIRSTNAME            C  15   0")
        _Add("PHONE                C  24   0")
        _Add("SCHEDFR              I   4   0")
        _Add("SCHEDTO              I   4   0")
        _Add("NOTES                C  29   0")
        _Add("VISITED              L   1   0")
        ' IDREC is I 4 like SCHEDREC.ID, and IDCOLOR is an integer, while SCHEDSET keeps its label
        ' colors as C 20 text. SCHEDFR and SCHEDTO are integers rather than dates.
        _Add("IDREC                I   4   0")
        _Add("NLOCK                I   4   0")
        _Add("IDCOLOR              I   4   0")
        _Add("DETAILS              C 250   0")
        _Add("ISHL7                L   1   0")
        _Add("VISITTYPE            C  10   0")
        _Add("MEETINGLINK          C 255   0")
#End Region
#Region "SCHEDPAT_DEL"
        ' This block must match SCHEDPAT column for column, as described there.
        CurTable = "SCHEDPAT_DEL"
        _Add("ID                   I   4   0")
        _Add("IDPROV               I   4   0")
        _Add("DATE                 D   0   0")
        _Add("ISNEWPAT             L   1   0")
        _Add("IDPAT                I   4   0")
        _Add("LASTNAME             C  18   0")
        _Add("FIRSTNAME            C  15   0")
        _Add("PHONE                C  24   0")
        _Add("SCHEDFR              I   4   0")
        _Add("SCHEDTO              I   4   0")
        _Add("NOTES                C  29   0")
        _Add("VISITED              L   1   0")
        _Add("IDREC                I   4   0")
        _Add("NLOCK                I   4   0")
        _Add("IDCOLOR              I   4   0")
        _Add("DETAILS              C 250   0")
        _Add("ISHL7                L   1   0")
        _Add("VISITTYPE            C  10   0")
        _Add("MEETINGLINK          C 255   0")
#End Region
#Region "SCHEDPAT_UPDATE"
        ' This block must match SCHEDPAT column for column as well.
        CurTable = "SCHEDPAT_UPDATE"
        _Add("ID                   I   4   0")
        _Add("IDPROV               I   4   0")
        _Add("DATE                 D   0   0")
        _Add("ISNEWPAT             L   1   0")
        _Add("IDPAT                I   4   0")
        _Add("LASTNAME             C  18   0")
        _Add("FIRSTNAME            C  15   0")
        _Add("PHONE                C  24   0")
        _Add("SCHEDFR              I   4   0")
        _Add("SCHEDTO              I   4   0")
        _Add("NOTES                C  29   0")
        _Add("VISITED              L   1   0")
        _Add("IDREC                I   4   0")
        _Add("NLOCK                I   4   0")
        _Add("IDCOLOR              I   4   0")
        _Add("DETAILS              C 250   0")
        _Add("ISHL7                L   1   0")
        _Add("VISITTYPE            C  10   0")
        _Add("MEETINGLINK          C 255   0")
#End Region
#Region "SCHEDPROV"
        ' SCHEDPROV adds DISSCHED, ISSETUP and WTMINUTES to the work-time and break columns it
        ' shares with SCHEDADJ. IDPROV is I 4 in all the schedule tables.
        CurTable = "SCHEDPROV"
        _Add("ID                   I   4   0")
        _Add("IDPROV               I   4   0")
        _Add("DISSCHED             L   1   0")
        _Add("ISSETUP              L   1   0")
        _Add("ISWT                 L   1   0")
        _Add("WTMINUTES            I   4   0")
        _Add("WTFR                 I   4   0")
        _Add("WTTO                 I   4   0")
        _Add("ISBREAK1             L   1   0")
        _Add("ISBREAK2             L   1   0")
        _Add("ISBREAK3             L   1   0")
        _Add("BR1FR                I   4   0")
        _Add("BR1TO                I   4   0")
        _Add("BR2FR                I   4   0")
        _Add("BR2TO                I   4   0")
        _Add("BR3FR                I   4   0")
        _Add("BR3TO                I   4   0")
#End Region
#Region "SCHEDREC"
        ' SCHEDREC combines four frequency flags (ISDAILY, ISWEEKLY, ISMONTHLY, ISYEARLY), a RECUR
        ' count and seven day flags from ISSUN to ISSAT. It has three end flags, ISNOEND,
        ' ISENDAFTER and ISENDBY, with OCCUR I 4 and the RANGEFR and RANGETO dates. APPFR and
        ' APPTO are integers like SCHEDPAT.SCHEDFR and SCHEDTO.
        CurTable = "SCHEDREC"
        _Add("ID                   I   4   0")
        _Add("IDPAT                I   4   0")
        _Add("ISDAILY              L   1   0")
        _Add("ISWEEKLY             L   1   0")
        _Add("ISMONTHLY            L   1   0")
        _Add("ISYEARLY             L   1   0")
        _Add("RECUR                I   4   0")
        _Add("ISSUN                L   1   0")
        _Add("ISMON                L   1   0")
        _Add("ISTUE                L   1   0")
        _Add("ISWED                L   1   0")
        _Add("ISTHU                L   1   0")
        _Add("ISFRI                L   1   0")
        _Add("ISSAT                L   1   0")
        _Add("APPFR                I   4   0")
        _Add("APPTO                I   4   0")
        _Add("RANGEFR              D   0   0")
        _Add("RANGETO              D   0   0")
        _Add("ISNOEND              L   1   0")
        _Add("ISENDAFTER           L   1   0")
        _Add("ISENDBY              L   1   0")
        _Add("OCCUR                I   4   0")
#End Region
#Region "SCHEDSET"
        ' SCHEDSET uses the same seven day-flag names as SCHEDREC. LBCOLOR1 to LBCOLOR14 and
        ' COLNAME1 to COLNAME14 are fourteen slots paired by number. A fifteenth label needs both
        ' an LBCOLOR15 and a COLNAME15 line. BREAKCOLOR is I 4, while the label colors are C 20
        ' text.
        CurTable = "SCHEDSET"
        _Add("ID                   I   4   0")
        _Add("ISSUN                L   1   0")
        _Add("ISMON                L   1   0")
        _Add("ISTUE                L   1   0")
        _Add("ISWED                L   1   0")
        _Add("ISTHU                L   1   0")
        _Add("ISFRI                L   1   0")
        _Add("ISSAT                L   1   0")
        _Add("FIRSTDAYW            N   2   0")
        _Add("WTFR                 I   4   0")
        _Add("WTTO                 I   4   0")
        _Add("TIMEBMINUT           N   5   0")
        _Add("BREAKFR              I   4   0")
        _Add("BREAKTO              I   4   0")
        _Add("DISHOLIDAY           L   1   0")
        _Add("LBCOLOR1             C  20   0")
        _Add("LBCOLOR2             C  20   0")
        _Add("LBCOLOR3             C  20   0")
        _Add("LBCOLOR4             C  20   0")
        _Add("LBCOLOR5             C  20   0")
        _Add("LBCOLOR6             C  20   0")
        _Add("LBCOLOR7             C  20   0")
        _Add("LBCOLOR8             C  20   0")
        _Add("LBCOLOR9             C  20   0")
        _Add("LBCOLOR10            C  20   0")
        _Add("LBCOLOR11            C  20   0")
        _Add("LBCOLOR12            C  20   0")
        _Add("LBCOLOR13            C  20   0")
        _Add("LBCOLOR14            C  20   0")
        _Add("COLNAME1             C  25   0")
        _Add("COLNAME2             C  25   0")
        _Add("COLNAME3             C  25   0")
        _Add("COLNAME4             C  25   0")
        _Add("COLNAME5             C  25   0")
        _Add("COLNAME6             C  25   0")
        _Add("COLNAME7             C  25   0")
        _Add("COLNAME8             C  25   0")
        _Add("COLNAME9             C  25   0")
        _Add("COLNAME10            C  25   0")
        _Add("COLNAME11            C  25   0")
        _Add("COLNAME12            C  25   0")
        _Add("COLNAME13            C  25   0")
        _Add("COLNAME14            C  25   0")
        _Add("BREAKCOLOR           I   4   0")
#End Region
#Region "SCHEDULESLOTTYPES"
        ' NAME is given type V inside the padded string, so the string form carries V as well as
        ' C. COLORARGB is I 4, and SORTORDER is an integer column.
        CurTable = "SCHEDULESLOTTYPES"
        _Add("ID                   I   4   0")
        _Add("NAME                 V  50   0")
        _Add("COLORARGB            I   4   0")
        _Add("ISACTIVE             L   1   0")
        _Add("SORTORDER            I   4   0")
#End Region
#Region "SERVPL"
        ' SERVPL, SERVTP and STATES declare CODE before ID, each with a 2-character CODE.
        ' FACILITY.IDSERVPL, PHYS.IDSERVTP and the IDSTATE columns elsewhere are I 4 references
        ' matching these IDs.
        CurTable = "SERVPL"
        _Add("CODE                 C   2   0")
        _Add("ID                   I   4   0")
        _Add("NAME                 C  50   0")
        _Add("ISHSPDTMND           L   1   0")
#End Region
#Region "SERVTP"
        CurTable = "SERVTP"
        _Add("CODE                 C   2   0")
        _Add("ID                   I   4   0")
        _Add("NAME                 C  99   0")
#End Region
#Region "STATES"
        CurTable = "STATES"
        _Add("CODE                 C   2   0")
        _Add("ID                   I   4   0")
        _Add("NAME                 C  50   0")
#End Region
#Region "SYSINFO"
        ' SYSINFO is one wide row of settings. Its ID is the fourth column declared. RATE1 to
        ' RATE5 are C 4 here but N 10 2 in FEE. STMNTFTR, STMNTFTR30, STMNTFTR60 and STMNTFTR90
        ' are each C 255, beside the IS30DAYS, IS60DAYS and IS90DAYS flags.
        CurTable = "SYSINFO"
        _Add("ADDRESS1             C  55   0")
        _Add("ADDRESS2             C  55   0")
        _Add("CITY                 C  45   0")
        _Add("ID                   I   4   0")
        _Add("IDSTATE              I   4   0")
        _Add("NAME                 C  35   0")
        _Add("CONTACT              C  35   0")
        _Add("PHONE                C  24   0")
        _Add("FAX                  C  24   0")
        _Add("EMAIL                C  99   0")
        _Add("RATE1                C   4   0")
        _Add("RATE2                C   4   0")
        _Add("RATE3                C   4   0")
        _Add("RATE4                C   4   0")
        _Add("RATE5                C   4   0")
        _Add("RECEIVER             C  35   0")
        _Add("RECEIVERID           C  15   0")
        _Add("STMNTFTR             C 255   0")
        _Add("STMNTFTR30           C 255   0")
        _Add("STMNTFTR60           C 255   0")
        _Add("STMNTFTR90           C 255   0")
        _Add("STMRETADDR           C 255   0")
        _Add("ISCREDIT             L   1   0")
        _Add("IS30DAYS             L   1   0")
        _Add("IS60DAYS             L   1   0")
        _Add("IS90DAYS             L   1   0")
        _Add("SUBMITTER            C  15   0")
        _Add("TYPE                 I   4   0")
        _Add("YTD                  D   0   0")
        _Add("ZIP                  C  10   0")
        _Add("ZIPEXT               C   4   0")
        _Add("ARCPATH              C 200   0")
        _Add("ARCCOM               C 200   0")
        _Add("ISFUTURE             L   1   0")
        _Add("BACKDAYS             N   5   0")
        _Add("DEFPRN               C  40   0")
        _Add("DEFPRNPAGE           N   3   0")
        _Add("HIDE1500SC           L   1   0")
        _Add("COMPHEAD             L   1   0")
        _Add("DETMESS              L   1   0")
        _Add("ISPAN2               L   1   0")
        _Add("ISSITES              L   1   0")
        _Add("AREACODE             C   3   0")
        _Add("DATAVER              C  14   0")
        _Add("ISDIFFCLM            L   1   0")
        _Add("ISDISCHECK           L   1   0")
        _Add("PARTFILE             C 150   0")
        _Add("PARTPROG             C 150   0")
        _Add("PARTARG              C 150   0")
        _Add("ISPART               L   1   0")
        _Add("LOGOPATH             C 200   0")
        _Add("AUDTRLDAYS           I   4   0")
        _Add("CREDNAME             C  50   0")
        _Add("SITEID               C 100   0")
        _Add("CREDKEY              C 100   0")
        _Add("EDIACCTID            C 100   0")
        _Add("EDIPWD               C 100   0")
        _Add("PARTLOGO             C 150   0")
        _Add("ISHLPARENT           L   1   0")
        _Add("ISCOPAYFIX           L   1   0")
        _Add("CSUSERNAME           C  50   0")
        _Add("CSPASSWORD           C  50   0")
        _Add("BILLCYCLES           I   4   0")
        _Add("ISUPONRCPT           L   1   0")
        _Add("ISPRINTOLDTONEW      L   1   0")
        _Add("EDIWEBSITE           C 100   0")
        _Add("HL7SERVER            C 100   0")
        _Add("HL7USERNAME          C 100   0")
        _Add("HL7PASSWORD          C 100   0")
        _Add("HL7FTPFOLDER         C 150   0")
        _Add("HL7INCOMING          C 150   0")
        _Add("HL7OUTGOING          C 150   0")
        _Add("HL7ISADT             L   1   0")
        _Add("HL7ISSIU             L   1   0")
        _Add("HL7ISDFT             L   1   0")
        _Add("ISBALANCEONLY        L   1   0")
        _Add("EHRWEBSITE           C 100   0")
        _Add("MDTBACCOUNTID        C 100   0")
        _Add("MDTBAUTHKEY          C 100   0")
        _Add("MDTBPRACTICEID       C 100   0")
        _Add("MDTBPRACTICENAME     C 100   0")
        _Add("ISWARNPROVSCHED      L   1   0")
        _Add("ISAUTOCOPAY          L   1   0")
        _Add("NONPAYMENTALERTDAYS  I   4   0")
        ' LASTBACKUP and LASTLOGIN are C 20 text rather than D columns. INSTALLATIONGUID C 40 has
        ' the same name and size as in ENTERPRISELICENSE.
        _Add("LASTBACKUP           C  20   0")
        _Add("LASTLOGIN            C  20   0")
        _Add("LASTCLRHOUSEID       I   4   0")
        _Add("REGISTERID           C  20   0")
        _Add("INSTALLATIONGUID     C  40   0")
        _Add("ISFILEDATEINBOX33    L   1   0")
        _Add("ISUSESLYCE           L   1   0")
        _Add("SLYCECLIENTKEY       C 100   0")
        _Add("FIRSTRUNCOMPLETED    L   1   0")
#End Region
#Region "ENTERPRISELICENSE"
        CurTable = "ENTERPRISELICENSE"
        _Add("ID                   I   4   0")
        _Add("ISACTIVE             L   1   0")
        _Add("LICENSEBLOB          T   0   0")
        _Add("CUSTOMERNAME         C 100   0")
        _Add("EXPIRATIONDATE       D   0   0")
        _Add("MAXNAMEDUSERS        I   4   0")
        _Add("EDITION              C  50   0")
        _Add("SUPPORTPLAN          C  50   0")
        _Add("INSTALLATIONGUID     C  40   0")
        _Add("DATEINSTALLED        D   0   0")
        _Add("INSTALLEDBY          I   4   0")
        _Add("LASTVALIDATED        D   0   0")
        _Add("VALIDATIONSTATUS     C  30   0")
        _Add("VALIDATIONMESSAGE    C 255   0")
        _Add("LICENSELOADED        L   1   0")
#End Region
#Region "TODOLIST"
        CurTable = "TODOLIST"
        _Add("ID                   I   4   0")
        _Add("IDUSER               I   4   0")
        _Add("DATE                 D   0   0")
        _Add("DATEDONE             D   0   0")
        _Add("DONE                 L   1   0")
        _Add("TEXT                 C 240   0")
        _Add("HIGH                 L   1   0")
        _Add("IDPAT                I   4   0")
        _Add("ISDAILY              L   1   0")
        _Add("ISWEEKLY             L   1   0")
        _Add("ISMONTHLY            L   1   0")
        _Add("RECUR                I   4   0")
        _Add("ISSUN                L   1   0")
        _Add("ISMON                L   1   0")
        _Add("ISTUE                L   1   0")
        _Add("ISWED                L   1   0")
        _Add("ISTHU                L   1   0")
        _Add("ISFRI                L   1   0")
        _Add("ISSAT                L   1   0")
        _Add("ISENDAFTER           L   1   0")
        _Add("OCCUR                I   4   0")
        _Add("MONTHLY              I   4   0")
        _Add("TIME                 C   8   0")
        _Add("LASTDATE             D   0   0")
        _Add("ISRECURPAT           L   1   0")
#End Region
#Region "TRANSACT"
        ' TRANSACT names its first diagnosis slot IDDIAGNOS without a number, then IDDIAGNOS2 to
        ' IDDIAGNOS6 and IDDIAGNOSG to IDDIAGNOSL, twelve in all. CLAIMSAUTOCODES spells its first
        ' slot IDDIAGNOS1. ID is the third column declared here.
        CurTable = "TRANSACT"
        _Add("EMG                  C   2   0")
        _Add("FAMILYPLAN           C   2   0")
        _Add("ID                   I   4   0")
        _Add("IDCLAIMS             I   4   0")
        _Add("IDPATIENT            I   4   0")
        _Add("IDDIAGNOS            I   4   0")
        _Add("IDDIAGNOS2           I   4   0")
        _Add("IDDIAGNOS3           I   4   0")
        _Add("IDDIAGNOS4           I   4   0")
        _Add("IDDIAGNOS5           I   4   0")
        _Add("IDDIAGNOS6           I   4   0")
        _Add("IDDIAGNOSG           I   4   0")
        _Add("IDDIAGNOSH           I   4   0")
        _Add("IDDIAGNOSI           I   4   0")
        _Add("IDDIAGNOSJ           I   4   0")
        _Add("IDDIAGNOSK           I   4   0")
        _Add("IDDIAGNOSL           I   4   0")
        _Add("IDMODIF1             I   4   0")
        _Add("IDMODIF2             I   4   0")
        _Add("IDMODIF3             I   4   0")
        _Add("IDMODIF4             I   4   0")
        _Add("IDPROCCODE           I   4   0")
        _Add("IDRENDPROV           I   4   0")
        _Add("IDSERVPL             I   4   0")
        _Add("SERVFROM             D   0   0")
        _Add("SERVTO               D   0   0")
        _Add("UNITSCHARG           N  10   2")
        _Add("UNITSDAYS            N  10   2")
        ' IDUBREV and IDUBCODE are I 4 like UBREVS.ID and UBCODES.ID. NONCVRCHRG is N 10 2, and
        ' HOSPICE is a single-character text column.
        _Add("IDUBREV              I   4   0")
        _Add("IDUBCODE             I   4   0")
        _Add("ISUB04               L   1   0")
        _Add("NDCUNITS             C  25   0")
        _Add("NONCVRCHRG           N  10   2")
        _Add("NOTE                 C  80   0")
        _Add("PATIENTCOUNT         I   4   0")
        _Add("RXNO                 C  50   0")
        _Add("ISSUPERVISING        L   1   0")
        _Add("HOSPICE              C   1   0")
#End Region
#Region "UBBENEFITCODES"
        CurTable = "UBBENEFITCODES"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   2   0")
        _Add("NAME                 C  20   0")
#End Region
#Region "UBCODES"
        ' UBCODES spells its modifier slots IDMODIFIER1 to IDMODIFIER3, three of them, where
        ' TRANSACT uses IDMODIF1 to IDMODIF4. CODE and SCUT are C 16, the same as in UBREVS.
        CurTable = "UBCODES"
        _Add("ID                   I   4   0")
        _Add("CODE                 C  16   0")
        _Add("FEE                  N  10   2")
        _Add("UNITS                N  10   2")
        _Add("SCUT                 C  16   0")
        _Add("IDQUALIFIER          I   4   0")
        _Add("IDMODIFIER1          I   4   0")
        _Add("IDMODIFIER2          I   4   0")
        _Add("IDMODIFIER3          I   4   0")
        _Add("IDUBREV              I   4   0")
        _Add("NAME                 C  99   0")
#End Region
#Region "UBCODESQUALIFIER"
        CurTable = "UBCODESQUALIFIER"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   2   0")
        _Add("NAME                 C 100   0")
#End Region
#Region "UBINFORELCODES"
        CurTable = "UBINFORELCODES"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   2   0")
        _Add("NAME                 C 100   0")
#End Region
#Region "UBPROCS"
        ' UBPROCS pairs a principal procedure, IDPRINPROC with PRINDATE, with five other
        ' procedures each followed by its own date. It adds IDADMITDX and three IDPATRSN slots.
        ' IDCLAIMS is I 4 like CLAIMS.ID.
        CurTable = "UBPROCS"
        _Add("ID                   I   4   0")
        _Add("IDCLAIMS             I   4   0")
        _Add("IDPRINPROC           I   4   0")
        _Add("PRINDATE             D   0   0")
        _Add("IDOTHPROC1           I   4   0")
        _Add("PROC1DATE            D   0   0")
        _Add("IDOTHPROC2           I   4   0")
        _Add("PROC2DATE            D   0   0")
        _Add("IDOTHPROC3           I   4   0")
        _Add("PROC3DATE            D   0   0")
        _Add("IDOTHPROC4           I   4   0")
        _Add("PROC4DATE            D   0   0")
        _Add("IDOTHPROC5           I   4   0")
        _Add("PROC5DATE            D   0   0")
        _Add("IDADMITDX            I   4   0")
        _Add("IDPATRSN1            I   4   0")
        _Add("IDPATRSN2            I   4   0")
        _Add("IDPATRSN3            I   4   0")
#End Region
#Region "UBREVS"
        CurTable = "UBREVS"
        _Add("ID                   I   4   0")
        _Add("CODE                 C  16   0")
        _Add("NAME                 C  40   0")
        _Add("SCUT                 C  16   0")
        _Add("ISDAYS               L   1   0")
#End Region
#Region "UBVALCODES"
        ' UBVALCODES pairs a 5-character CODE with a 255-character NAME. The UBVALUECODES block
        ' below holds the codes and amounts applied to one claim.
        CurTable = "UBVALCODES"
        _Add("ID                   I   4   0")
        _Add("CODE                 C   5   0")
        _Add("NAME                 C 255   0")
#End Region
#Region "UBVALUECODES"
        ' UBVALUECODES holds groups 39, 40 and 41, each lettered A to D. Every code is an I 4
        ' column followed by its AMT column at N 10 2. That is 3 × 4 = 12 pairs, and with ID and
        ' IDCLAIMS, 26 columns.
        CurTable = "UBVALUECODES"
        _Add("ID                   I   4   0")
        _Add("IDCLAIMS             I   4   0")
        _Add("CODE39A              I   4   0")
        _Add("CODE39AAMT           N  10   2")
        _Add("CODE39B              I   4   0")
        _Add("CODE39BAMT           N  10   2")
        _Add("CODE39C              I   4   0")
        _Add("CODE39CAMT           N  10   2")
        _Add("CODE39D              I   4   0")
        _Add("CODE39DAMT           N  10   2")
        _Add("CODE40A              I   4   0")
        _Add("CODE40AAMT           N  10   2")
        _Add("CODE40B              I   4   0")
        _Add("CODE40BAMT           N  10   2")
        _Add("CODE40C              I   4   0")
        _Add("CODE40CAMT           N  10   2")
        _Add("CODE40D              I   4   0")
        _Add("CODE40DAMT           N  10   2")
        _Add("CODE41A              I   4   0")
        _Add("CODE41AAMT           N  10   2")
        _Add("CODE41B              I   4   0")
        _Add("CODE41BAMT           N  10   2")
        _Add("CODE41C              I   4   0")
        _Add("CODE41CAMT           N  10   2")
        _Add("CODE41D              I   4   0")
        _Add("CODE41DAMT           N  10   2")
#End Region
#Region "USERDATA"
        CurTable = "USERDATA"
        _Add("ID                   I   4   0")
        _Add("IDUSERS              I   4   0")
        _Add("TYPE                 I   4   0")
        _Add("VALUEID              I   4   0")
#End Region
#Region "USERSET"
        ' USERSET settings are numbered slots S001 to S032, each with its own type; for example,
        ' S002 is C 1, S009 is N 1 0 and S021 is D. The order is not numeric: ISLOGOONLY,
        ' ISLOGOLEFT and ISBLANKHDR sit between S029 and S030, and S030A and S031A come after
        ' S031. Code must use these exact names.
        CurTable = "USERSET"
        _Add("ID                   I   4   0")
        _Add("IDUSER               I   4   0")
        _Add("S001                 L   1   0")
        _Add("S002                 C   1   0")
        _Add("S003                 L   1   0")
        _Add("S004                 C  10   0")
        _Add("S005                 L   1   0")
        _Add("S006                 L   1   0")
        _Add("S007                 L   1   0")
        _Add("S008                 L   1   0")
        _Add("S009                 N   1   0")
        _Add("S010                 C  10   0")
        _Add("S011                 C 200   0")
        _Add("S012                 C 200   0")
        _Add("S013                 C  60   0")
        _Add("S014                 C  60   0")
        _Add("S015                 C  60   0")
        _Add("S016                 L   1   0")
        _Add("S017                 L   1   0")
        _Add("S018                 L   1   0")
        _Add("S019                 L   1   0")
        _Add("S020                 L   1   0")
        _Add("S021                 D   0   0")
        _Add("S022                 I   4   0")
        _Add("S023                 I   4   0")
        _Add("S024                 I   4   0")
        _Add("S025                 L   1   0")
        _Add("S026                 L   1   0")
        _Add("S027                 L   1   0")
        _Add("S028                 L   1   0")
        _Add("S029                 L   1   0")
        _Add("ISLOGOONLY           L   1   0")
        _Add("ISLOGOLEFT           L   1   0")
        _Add("ISBLANKHDR           L   1   0")
        _Add("S030                 L   1   0")
        _Add("S031                 L   1   0")
        _Add("S030A                N   6   2")
        _Add("S031A                N   6   2")
        _Add("S032                 I   4   0")
        _Add("ISDASHBOARD          L   1   0")
        _Add("STMNTBILLINGINFO     L   1   0")
        _Add("STMNTPRINTFACILITY   L   1   0")
        _Add("STMNTPRINTNOTE       L   1   0")
        _Add("SCHWINWIDTH          I   4   0")
        _Add("SCHWINHEIGHT         I   4   0")
        _Add("SCHWINLEFT           I   4   0")
        _Add("SCHWINTOP            I   4   0")
        _Add("SCHLASTPROV          I   4   0")
#End Region
#Region "USERS"
        ' USERS declares only two columns besides ID: USERINFO and REPRIGHTS, each C 224.
        CurTable = "USERS"
        _Add("ID                   I   4   0")
        _Add("USERINFO             C 224   0")
        _Add("REPRIGHTS            C 224   0")
#End Region
#Region "USERPERMISSIONTEMPLATES"
        ' USERPERMISSIONTEMPLATES holds 24 EN-prefixed L flags. Claim, schedule, patient and
        ' payment each have a base flag plus EDIT and DELETE flags, twelve in all. There are six
        ' report flags, from ENREPORT to ENRPTSCH. A new permission needs its own L column here.
        CurTable = "USERPERMISSIONTEMPLATES"
        _Add("ID                   I   4   0")
        _Add("NAME                 C  80   0")
        _Add("DESCRIPTION          C 255   0")
        _Add("ISACTIVE             L   1   0")
        _Add("DATECREATED          D   0   0")
        _Add("DATEUPDATED          D   0   0")
        _Add("ENLOGIN              L   1   0")
        _Add("ENSUPER              L   1   0")
        _Add("ENSECURITY           L   1   0")
        _Add("ENSTATEMENTS         L   1   0")
        _Add("ENSETUP              L   1   0")
        _Add("ENCLAIM              L   1   0")
        _Add("ENCLAIMEDIT          L   1   0")
        _Add("ENCLAIMDELETE        L   1   0")
        _Add("ENSCH                L   1   0")
        _Add("ENSCHEDIT            L   1   0")
        _Add("ENSCHDELETE          L   1   0")
        _Add("ENPATIENT            L   1   0")
        _Add("ENPATIENTEDIT        L   1   0")
        _Add("ENPATIENTDELETE      L   1   0")
        _Add("ENPAYNADJ            L   1   0")
        _Add("ENPAYNADJEDIT        L   1   0")
        _Add("ENPAYNADJDELETE      L   1   0")
        _Add("ENREPORT             L   1   0")
        _Add("ENRPTCLAIM           L   1   0")
        _Add("ENRPTLIST            L   1   0")
        _Add("ENRPTFINANCIAL       L   1   0")
        _Add("ENRPTPATIENT         L   1   0")
        _Add("ENRPTSCH             L   1   0")
        _Add("ENRCM                L   1   0")
#End Region
#Region "VISITTEMPLATE"
        ' VISITTEMPLATE has twelve diagnosis slots, IDDIAGNOSA to IDDIAGNOSL, the same letters
        ' PATDEF uses after its numbered slots. Only ISOVERRIDEDIAG and ISTELEHEALTH are shared by
        ' name with CLAIMSAUTOCODES; ISTELEHEALTH is the one that appears in both.
        CurTable = "VISITTEMPLATE"
        _Add("ID                   I   4   0")
        _Add("NAME                 C 100   0")
        _Add("SHORTCODE            C  10   0")
        _Add("ISACTIVE             L   1   0")
        _Add("ISOVERRIDEDIAG       L   1   0")
        _Add("ISTELEHEALTH         L   1   0")
        _Add("IDDIAGNOSA           I   4   0")
        _Add("IDDIAGNOSB           I   4   0")
        _Add("IDDIAGNOSC           I   4   0")
        _Add("IDDIAGNOSD           I   4   0")
        _Add("IDDIAGNOSE           I   4   0")
        _Add("IDDIAGNOSF           I   4   0")
        _Add("IDDIAGNOSG           I   4   0")
        _Add("IDDIAGNOSH           I   4   0")
        _Add("IDDIAGNOSI           I   4   0")
        _Add("IDDIAGNOSJ           I   4   0")
        _Add("IDDIAGNOSK           I   4   0")
        _Add("IDDIAGNOSL           I   4   0")
#End Region
#Region "VISITTEMPLLINES"
        ' IDTEMPLATE is I 4 like VISITTEMPLATE.ID. IDMODIF1 to IDMODIF4 follow TRANSACT's names.
        ' DIAGPTR1 to DIAGPTR4 are 2-character text columns. UNITS and CHARGE are N 10 2.
        CurTable = "VISITTEMPLLINES"
        _Add("ID                   I   4   0")
        _Add("IDTEMPLATE           I   4   0")
        _Add("IDPROCCODE           I   4   0")
        _Add("DESCRIPTION          C 100   0")
        _Add("IDMODIF1             I   4   0")
        _Add("IDMODIF2             I   4   0")
        _Add("IDMODIF3             I   4   0")
        _Add("IDMODIF4             I   4   0")
        _Add("DIAGPTR1             C   2   0")
        _Add("DIAGPTR2             C   2   0")
        _Add("DIAGPTR3             C   2   0")
        _Add("DIAGPTR4             C   2   0")
        _Add("UNITS                N  10   2")
        _Add("CHARGE               N  10   2")
#End Region
#Region "ZIPCODES"
        ' ZIPCODES declares ZIPCODE as C 5, while the ZIP and ZIPCODE columns in other tables are
        ' C 10 with a separate ZIPEXT. STATE is C 2, the same size as STATES.CODE, rather than an
        ' IDSTATE reference. LRU is an L flag.
        CurTable = "ZIPCODES"
        _Add("ID                   I   4   0")
        _Add("CITY                 C  45   0")
        _Add("LRU                  L   1   0")
        _Add("STATE                C   2   0")
        _Add("ZIPCODE              C   5   0")
#End Region

        ' Reached only after every block above has run. True is returned here unconditionally, so
        ' none of the column calls above changes the method's result.
        Return True
    End Function

End Class
