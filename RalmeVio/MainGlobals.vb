''' <summary>
''' The program's globals and constants that the other Main files and the forms use: the global
''' objects bm creates, the start flags, the ini settings, the licence feature flags, and the
''' constants for modes, ids and codes.
''' </summary>
Partial Module Main

#Region "Global objects (created in bm)"
    Friend CN As Constants
    Friend IC As Icons
    Friend FN As bsFonts
    Friend PN As bsPens
    Friend PK As PrimaryKeys
    Friend RL As RandLib
    Friend TL As TimeLog
    Friend US As UserSet
    Friend FI As Find
    Friend TD As TodoList
    Friend WM As WordManager
    Friend CV As ZENTEVELConvert
    Friend CLMSN As ClaimsSerialNumbers
    Friend RP As ReportParams
#End Region

#Region "Start, program and settings"
    ' bm runs its loop once, and again while CycleReRun is set.
    Friend CycleReRun As Boolean = True
    ''' <summary>
    ''' These flags are Booleans without initializers, so each starts False. Code that reads one
    ''' before start-up has set it sees False.
    ''' </summary>
    Friend IsNeedReRun As Boolean
    Friend IsCloseMELVENIABegin As Boolean
    Friend IsShutDownStart As Boolean
    Friend IsOkVer As Boolean
    Friend IsUser As Boolean
    Friend IsSupport As Boolean
    Friend IsZenretia As Boolean
    Friend IsBackup As Boolean
    Friend IsHL7 As Boolean
    Friend IsRunFromExtAPI As Boolean
    Friend IsStudentVersion As Boolean
    Friend IsDemoTutorial As Boolean
    Friend IsEnterpriseLicenseMode As Boolean
    Friend IsDesign As Boolean
    ''' <summary>
    ''' IsNotDesign starts True to match IsDesign starting False. Nothing here ties the two
    ''' together, so they stay opposite only while every assignment updates both.
    ''' </summary>
    Friend IsNotDesign As Boolean = True
    Friend IsDiagLock As Boolean
    Friend IsIgnoreWarning As Boolean
    Friend IsTableInsurDetailsExist As Boolean
    Friend IsTablePatient2Exist As Boolean
    Friend Is15MinIncToDo As Boolean
    Friend ShowFormBrowse As Boolean

    ' USER= and PWD= of the command line, and the login the ini's DM setting gives.
    Friend sUser As String = ""
    ''' <summary>
    ''' These start as empty strings rather than Nothing, so string methods such as Trim or Length
    ''' can be called on them before a command line or login has filled them in.
    ''' </summary>
    Friend sPassword As String = ""
    Friend cUser As String = ""
    ''' <summary>
    ''' IdUser starts at 0, which equals C_ID_EMPTY, until a login gives it a real id.
    ''' </summary>
    Friend IdUser As Integer
    Friend CurrentUserFirstName As String = ""
    Friend CurrentUserLastName As String = ""
    Friend CurrentUserMiddleName As String = ""

    ' conf.ini beside the program (LoadIniFile)
    Friend ExePath As String = ""
    ''' <summary>
    ''' IniFile holds only the file name, not a path. Any setting below that loading does not
    ''' overwrite keeps the default written here.
    ''' </summary>
    Friend IniFile As String = "conf.ini"
    Friend IniFilePath As String = ""
    Friend TempPath As String = ""
    Friend DbServer As String = ""
    Friend DbUserId As String = ""
    Friend DbPassWord As String = ""
    ''' <summary>
    ''' Pooling and port are kept as strings, ready to be joined into a connection string. 3306 is
    ''' the usual MySQL port.
    ''' </summary>
    Friend DbPooling As String = "TRUE"
    Friend DbPort As String = "3306"
    Friend BackupPath As String = ""
    Friend LicenseStorageMode As String = ""
    ''' <summary>
    ''' The four report display coordinates start at 0 when the ini does not set them.
    ''' </summary>
    Friend RepDispX1 As Integer
    Friend RepDispX2 As Integer
    Friend RepDispY1 As Integer
    Friend RepDispY2 As Integer
    ''' <summary>
    ''' MySQLDatabases is an untyped ArrayList, so each item comes back as Object and needs a cast
    ''' before use.
    ''' </summary>
    Friend MySQLDatabases As New ArrayList

    ' The version of the program, from its assembly: Major.Minor.Build.
    Private ReadOnly oVersion As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
    Friend ReadOnly pcBuild As Integer = oVersion.Build
    Friend ReadOnly pcVersionShort As String = oVersion.Major.ToString & "." & oVersion.Minor.ToString
    Friend ReadOnly pcVersion As String = pcVersionShort & "." & pcBuild.ToString
    ''' <summary>
    ''' pcFullVersionShort is the same string as pcVersion, for example "4.2.1385".
    ''' </summary>
    Friend ReadOnly pcFullVersionShort As String = pcVersion

    ''' <summary>
    ''' nFormRefreshDelay has no initializer, so it stays 0 until something sets it.
    ''' </summary>
    Friend nFormRefreshDelay As Integer
    ' Keys typed further apart (ms) start a new incremental search.
    Friend DelayIncSearch As Integer = 1000
    Friend ColorMandatoriField As Color = Color.MistyRose
    ''' <summary>
    ''' Schedules open in the day view until SchedulesView is changed.
    ''' </summary>
    Friend SchedulesView As SchTypes = SchTypes.Day

    ' Ids of the schedule colours: Color1 is 0, Color2 to Color14 are 2001 to 2013 (Schedules).
    Friend Enum IdSchedColor
        Color1 = 0
        ''' <summary>
        ''' Only Color1 and Color2 are given values. Each later member takes the previous value plus
        ''' one, so Color14 is 2001 + 12 = 2013. Inserting a member between them would shift every
        ''' later id.
        ''' </summary>
        Color2 = 2001
        Color3
        Color4
        Color5
        Color6
        Color7
        Color8
        Color9
        Color10
        Color11
        Color12
        Color13
        Color14
    End Enum

    ''' <summary>
    ''' Index 0 holds an empty string so that a month number indexes its name directly. Months(3) is
    ''' "March" and Months(0) is "". Any index above 12 raises IndexOutOfRangeException.
    ''' </summary>
    Friend ReadOnly Months() As String = {"", "January", "February", "March", "April", "May", "June", "July",
                                          "August", "September", "October", "November", "December"}

    ''' <summary>
    ''' nl and en are the same CR LF pair, and nl2 is two of them. They are ReadOnly fields, not
    ''' Const, so they cannot appear where a constant expression is required.
    ''' </summary>
    Friend ReadOnly nl As String = vbCrLf
    Friend ReadOnly nl2 As String = vbCrLf & vbCrLf
    Friend ReadOnly en As String = vbCrLf

    Friend Const DASHBOARD_SETTINGS_APP As String = "BravaZo"
    Friend Const DASHBOARD_SETTINGS_SECTION As String = "Dashboard"

    Friend Const C_MEDSUPPORTLINK As String = "https://support.example/"
    Friend Const C_MEDMANUAL_ONLINE As String = "https://support.example/manual/"
#End Region

#Region "Last used values"
    ''' <summary>
    ''' The added-record ids start at 0, the value of C_ID_EMPTY, meaning no record has been added
    ''' yet.
    ''' </summary>
    Friend IdAddedClaim As Integer
    Friend IdAddedPatient As Integer
    ''' <summary>
    ''' Today is read once, when the module is first initialized. A session that runs past midnight
    ''' keeps the earlier date here until code assigns a new one.
    ''' </summary>
    Friend LsDtClaimServ1 As Date = Today
    Friend LsDtClaimServ2 As Date = Today
    Friend LsIsPrnNote As Boolean
    Friend LsEBRunExplorer As Boolean
    Friend LsPatientTabPage As Integer
    Friend LsSchedIdColor As Integer
    ' Edit forms opened at once from a multiple selection.
    Friend LsMaxItemsEdit As Integer = 5
#End Region

#Region "Licence features (LoadLicenseFeatures, LoadLicenseEmbeddedData)"
    ''' <summary>
    ''' Every licence field starts at its default: 0 allowed users, empty owner and company, and
    ''' False for each feature. A feature stays off until loading the licence sets its flag.
    ''' </summary>
    Friend LC_AllowedUsers As Integer
    Friend LC_RegOwner As String = ""
    Friend LC_RegCompany As String = ""
    Friend LC_CMS1500 As Boolean
    Friend LC_Reports As Boolean
    Friend LC_ProReports As Boolean
    Friend LC_RCM As Boolean
    Friend LC_Task_Reminders As Boolean
    Friend LC_Notes As Boolean
    Friend LC_SuperBill As Boolean
    Friend LC_DocumentCreator As Boolean
    Friend LC_Electronic_Payments As Boolean
    Friend LC_Ambulance As Boolean
    Friend LC_AnesthesiaMinutes As Boolean
    Friend LC_Schedules As Boolean
    Friend LC_RFA As Boolean
    Friend LC_HL7 As Boolean
    Friend LC_ImportExport As Boolean
    Friend LC_ImportProcedures As Boolean
    Friend LC_Network As Boolean
    Friend LC_ICD9Converter As Boolean
    Friend LC_Electronic_Statements As Boolean
    Friend LC_Statements As Boolean
#End Region

#Region "Form modes and message box results"
    ''' <summary>
    ''' The form modes run from 1 to 6, and 0 is none of them. An Integer mode left unset therefore
    ''' matches no mode.
    ''' </summary>
    Friend Const C_NEW As Integer = 1
    Friend Const C_EDIT As Integer = 2
    Friend Const C_VIEW As Integer = 3
    Friend Const C_DELETE As Integer = 4
    Friend Const C_ADD As Integer = 5
    Friend Const C_NEWCOPY As Integer = 6

    ''' <summary>
    ''' An enum constant is a compile-time value, so these can be Const. Comparing a MsgBox result
    ''' with C_MB_YES is the same as comparing it with MsgBoxResult.Yes.
    ''' </summary>
    Friend Const C_MB_YES As MsgBoxResult = MsgBoxResult.Yes
    Friend Const C_MB_OK As MsgBoxResult = MsgBoxResult.Ok
#End Region

#Region "Ids"
    ' Real ids start at C_ID_FIRST; C_ID_EMPTY is none, and the special rows of the combo boxes
    ' have ids below it.
    Friend Const C_ID_EMPTY As Integer = 0
    Friend Const C_ID_FIRST As Integer = 1
    ''' <summary>
    ''' The special ids run from -1 to -6 and are all below C_ID_FIRST. A test such as id &gt;=
    ''' C_ID_FIRST separates real rows from every special row and from C_ID_EMPTY.
    ''' </summary>
    Friend Const C_ID_INVALID As Integer = -1
    Friend Const C_ID_DEFAULT As Integer = -2
    Friend Const C_ID_ALLPROVIDERS As Integer = -3
    Friend Const C_ID_ADD As Integer = -4
    Friend Const C_ID_EDIT As Integer = -5
    Friend Const C_ID_SEPARATOR As Integer = -6
    ' Stored in PATOLD.IDCITY for a user who sees every provider.
    Friend Const C_ID_USERALLPROVIDERS As Integer = -7
    ' PARIDS.ID of the providers' order in the schedules.
    Friend Const C_ID_SCHEDPROVORDER As Integer = 1
    ' Entity type (PHYS.IDENITY), as the 837 qualifiers: 1 person, 2 non-person.
    Friend Const C_ID_PERSON As Integer = 1
    Friend Const C_ID_NONPERSON As Integer = 2
    ' Clearinghouse data type (MEDICARE.TYPE)
    Friend Const C_ID_MEDTYPEPRODUCTION As Integer = 1
    Friend Const C_ID_MEDTYPETESTDATA As Integer = 2
    ' Diagnosis code sets (spCmbDiagnosVolume): ICD-9 volumes 1 and 3, ICD-10.
    Friend Const C_ID_DIAGNOS_VOLUME_1 As Integer = 1
    ''' <summary>
    ''' The code-set values are 1, 3 and 10, not a sequence. Each must be matched by its own value
    ''' rather than as a range.
    ''' </summary>
    Friend Const C_ID_DIAGNOS_VOLUME_3 As Integer = 3
    Friend Const C_ID_DIAGNOS_ICD10 As Integer = 10

    ' Bill to (CLAIMS.BILLTO)
    Friend Const PRIMARY As Integer = 0
    ''' <summary>
    ''' PRIMARY is 0, the default value of an Integer. A bill-to value that was never assigned
    ''' therefore reads as PRIMARY.
    ''' </summary>
    Friend Const SECONDARY As Integer = 1
    Friend Const TERTIARY As Integer = 2
    Friend Const INDEPENDENT As Integer = 3
    Friend Const PATIENT As Integer = 4
#End Region

    ' Payments and adjustments (PAYNADJ.PNBTYPE); the two-digit ones add the payer (PNBTYPE2) as last digit
    Friend Const CN_NULL_0 As Integer = 0
    Friend Const CN_PAYMENT_1 As Integer = 1
    Friend Const CN_BILLED_2 As Integer = 2
    Friend Const CN_ADJUSTMENTS_3 As Integer = 3
    Friend Const CN_REFUND_4 As Integer = 4
    Friend Const CN_COPAY_5 As Integer = 5
    Friend Const CN_DEDUCTIBLE_BILLED_6 As Integer = 6
    Friend Const CN_DOCUMENT_7 As Integer = 7
    Friend Const CN_REASSIGN_8 As Integer = 8
    Friend Const CN_DEDUCTIBLE_PAYMENT_9 As Integer = 9
    Friend Const CN_PAT_RESPONSIBILITY_10 As Integer = 10
    ''' <summary>
    ''' Two values are shared: CN_INTEREST_RATE_11 equals CN_PAYMENT_PRIMARY_11, and
    ''' CN_FILING_FEE_12 equals CN_PAYMENT_SECONDARY_12. Any comparison with 11 or 12 matches both
    ''' names of the pair.
    ''' </summary>
    Friend Const CN_INTEREST_RATE_11 As Integer = 11
    Friend Const CN_PAYMENT_PRIMARY_11 As Integer = 11
    Friend Const CN_FILING_FEE_12 As Integer = 12
    Friend Const CN_PAYMENT_SECONDARY_12 As Integer = 12
    Friend Const CN_PAYMENT_PATIENT_13 As Integer = 13
    Friend Const CN_PAYMENT_LAWYER_14 As Integer = 14
    Friend Const CN_PAYMENT_DOCS_15 As Integer = 15
    Friend Const CN_PAYMENT_TERTIARY_16 As Integer = 16
    Friend Const CN_PAYMENT_INDEPENDENT_17 As Integer = 17
    ''' <summary>
    ''' The two-digit codes are the one-digit type times ten plus the payer digit. For example,
    ''' CN_BILLED_2 for the patient (3) gives 2 * 10 + 3 = 23, which is CN_BILLED_PATIENT_23.
    ''' </summary>
    Friend Const CN_BILLED_PRIMARY_21 As Integer = 21
    Friend Const CN_BILLED_SECONDARY_22 As Integer = 22
    Friend Const CN_BILLED_PATIENT_23 As Integer = 23
    Friend Const CN_BILLED_LAWYER_24 As Integer = 24
    Friend Const CN_BILLED_DOCS_25 As Integer = 25
    Friend Const CN_BILLED_TERTIARY_26 As Integer = 26
    Friend Const CN_BILLED_INDEPENDENT_27 As Integer = 27
    Friend Const CN_ADJUSTMENTS_PRIMARY_31 As Integer = 31
    Friend Const CN_ADJUSTMENTS_SECONDARY_32 As Integer = 32
    Friend Const CN_ADJUSTMENTS_PATIENT_33 As Integer = 33
    Friend Const CN_ADJUSTMENTS_LAWYER_34 As Integer = 34
    Friend Const CN_ADJUSTMENTS_DOCS_35 As Integer = 35
    Friend Const CN_ADJUSTMENTS_TERTIARY_36 As Integer = 36
    Friend Const CN_ADJUSTMENTS_INDEPENDENT_37 As Integer = 37
    Friend Const CN_REFUND_PRIMARY_41 As Integer = 41
    Friend Const CN_REFUND_SECONDARY_42 As Integer = 42
    Friend Const CN_REFUND_PATIENT_43 As Integer = 43
    Friend Const CN_REFUND_LAWYER_44 As Integer = 44
    Friend Const CN_REFUND_DOCS_45 As Integer = 45
    Friend Const CN_REFUND_TERTIARY_46 As Integer = 46
    Friend Const CN_REFUND_INDEPENDENT_47 As Integer = 47
    Friend Const CN_COPAY_PRIMARY_51 As Integer = 51
    Friend Const CN_COPAY_SECONDARY_52 As Integer = 52
    Friend Const CN_COPAY_PATIENT_53 As Integer = 53
    Friend Const CN_COPAY_LAWYER_54 As Integer = 54
    Friend Const CN_COPAY_DOCS_55 As Integer = 55
    Friend Const CN_COPAY_TERTAIRY_56 As Integer = 56
    Friend Const CN_COPAY_INDEPENDENT_57 As Integer = 57
    Friend Const CN_DEDUCTIBLE_PRIMARY_61 As Integer = 61
    Friend Const CN_DEDUCTIBLE_SECONDARY_62 As Integer = 62
    Friend Const CN_DEDUCTIBLE_PATIENT_63 As Integer = 63
    Friend Const CN_DEDUCTIBLE_LAWYER_64 As Integer = 64
    Friend Const CN_DEDUCTIBLE_DOCS_65 As Integer = 65
    Friend Const CN_DEDUCTIBLE_TERTIARY_66 As Integer = 66
    Friend Const CN_DEDUCTIBLE_INDEPENDENT_67 As Integer = 67
    Friend Const CN_DOCUMENT_PRIMARY_71 As Integer = 71
    Friend Const CN_DOCUMENT_SECONDARY_72 As Integer = 72
    Friend Const CN_DOCUMENT_PATIENT_73 As Integer = 73
    Friend Const CN_DOCUMENT_LAWYER_74 As Integer = 74
    Friend Const CN_DOCUMENT_DOCS_75 As Integer = 75
    Friend Const CN_DOCUMENT_TERTIARY_76 As Integer = 76
    Friend Const CN_DOCUMENT_INDEPENDENT_77 As Integer = 77
    Friend Const CN_REASSIGN_PRIMARY_81 As Integer = 81
    Friend Const CN_REASSIGN_SECONDARY_82 As Integer = 82
    Friend Const CN_REASSIGN_PATIENT_83 As Integer = 83
    Friend Const CN_REASSIGN_LAWYER_84 As Integer = 84
    Friend Const CN_REASSIGN_DOCS_85 As Integer = 85
    Friend Const CN_REASSIGN_TERTIARY_86 As Integer = 86
    Friend Const CN_REASSIGN_INDEPENDENT_87 As Integer = 87
    Friend Const CN_DEDUCTIBLE_PAYMENT_PRIMARY_91 As Integer = 91
    Friend Const CN_DEDUCTIBLE_PAYMENT_SECONDARY_92 As Integer = 92
    Friend Const CN_DEDUCTIBLE_PAYMENT_PATIENT_93 As Integer = 93
    Friend Const CN_DEDUCTIBLE_PAYMENT_LAWYER_94 As Integer = 94
    Friend Const CN_DEDUCTIBLE_PAYMENT_DOCS_95 As Integer = 95
    Friend Const CN_DEDUCTIBLE_PAYMENT_TERTIARY_96 As Integer = 96
    Friend Const CN_DEDUCTIBLE_PAYMENT_INDEPENDENT_97 As Integer = 97
    ''' <summary>
    ''' The three-digit codes follow the same rule with type 10. CN_PAT_RESPONSIBILITY_10 for the
    ''' lawyer (4) gives 10 * 10 + 4 = 104.
    ''' </summary>
    Friend Const CN_PAT_RESPONSIBILITY_PRIMARY_101 As Integer = 101
    Friend Const CN_PAT_RESPONSIBILITY_SECONDARY_102 As Integer = 102
    Friend Const CN_PAT_RESPONSIBILITY_PATIENT_103 As Integer = 103
    Friend Const CN_PAT_RESPONSIBILITY_LAWYER_104 As Integer = 104
    Friend Const CN_PAT_RESPONSIBILITY_DOCS_105 As Integer = 105
    Friend Const CN_PAT_RESPONSIBILITY_TERTIARY_106 As Integer = 106
    Friend Const CN_PAT_RESPONSIBILITY_INDEPENDENT_107 As Integer = 107
    ''' <summary>
    ''' These apply the same rule to 11 and 12 with the patient payer: 11 * 10 + 3 = 113 and 12 * 10
    ''' + 3 = 123.
    ''' </summary>
    Friend Const CN_PAT_INTEREST_RATE_113 As Integer = 113
    Friend Const CN_PAT_FILING_FEE_123 As Integer = 123

    ' Payers (PAYNADJ.PNBTYPE2), beside CN_PRIMARY_1, CN_SECONDARY_2, CN_TERTIARY_6 and CN_INDEPENDENT_7
    Friend Const CN_DOCS_5 As Integer = 5
    ''' <summary>
    ''' These are the payer digits that end the two-digit types above. For example, CN_COPAY_5 paid
    ''' by the patient (3) is 53, CN_COPAY_PATIENT_53, and the docs digit 5 in a refund gives 45,
    ''' CN_REFUND_DOCS_45.
    ''' </summary>
    Friend Const CN_LAWYER_4 As Integer = 4
    Friend Const CN_PATIENT_3 As Integer = 3

    ' Import data types
    Friend Const CN_IMPORT_PROCEDURE_CODES_1 As Integer = 1
    Friend Const CN_IMPORT_MODIFIER_CODES_2 As Integer = 2
    Friend Const CN_IMPORT_UB_REVS_3 As Integer = 3
    Friend Const CN_IMPORT_HPPS_CODES_4 As Integer = 4
    Friend Const CN_IMPORT_OCCUR_5 As Integer = 5
    Friend Const CN_IMPORT_PATCOND_6 As Integer = 6
    Friend Const CN_IMPORT_PROCEDURE_CODES2_7 As Integer = 7

    ' Ambulance and claim condition codes
    Friend Const CN_COND_ADMITTED_TO_HOSPITAL_1 As Integer = 1
    Friend Const CN_COND_BED_CONFINED_BEFORE_THE_AMBULANCE_2 As Integer = 2
    Friend Const CN_COND_BED_CONFINED_AFTER_THE_AMBULANCE_3 As Integer = 3
    Friend Const CN_COND_MOVED_BY_A_STRETCHER_4 As Integer = 4
    Friend Const CN_COND_UNCONSCIOUS_IN_SHOCK_5 As Integer = 5
    Friend Const CN_COND_TRANSPORTED_IN_AN_EMERGENCY_6 As Integer = 6
    Friend Const CN_COND_PHYSICALLY_RESTRAINED_7 As Integer = 7
    Friend Const CN_COND_VISIBLE_HEMORRHAGING_8 As Integer = 8
    Friend Const CN_COND_MEDICALLY_NECESSARY_9 As Integer = 9
    Friend Const CN_COND_TO_THE_NEAREST_FACILITY_10 As Integer = 10
    Friend Const CN_COND_HOME_12 As Integer = 12
    Friend Const CN_CONDITION_INDICATOR_AV_1 As Integer = 1
    Friend Const CN_CONDITION_INDICATOR_NU_2 As Integer = 2
    Friend Const CN_CONDITION_INDICATOR_S2_3 As Integer = 3
    Friend Const CN_CONDITION_INDICATOR_ST_4 As Integer = 4
    Friend Const CN_NATCOND_ACUTECONDITION_1 As Integer = 1
    Friend Const CN_NATCOND_CHRONICCONDITION_2 As Integer = 2
    Friend Const CN_NATCOND_NONACUTE_3 As Integer = 3
    Friend Const CN_NATCOND_NONLIFETHREATENING_4 As Integer = 4
    Friend Const CN_NATCOND_ROUTINE_5 As Integer = 5
    Friend Const CN_NATCOND_SYMPTOMATIC_6 As Integer = 6
    Friend Const CN_NATCOND_ACUTEMANIFESTATIONOFCHRONICCONDITION_7 As Integer = 7
    ''' <summary>
    ''' Trip codes and trip reason codes both begin at 1, so 1 is an initial trip in one group and
    ''' the nearest facility in the other.
    ''' </summary>
    Friend Const CN_TRNSCODE_INITIAL_TRIP_1 As Integer = 1
    Friend Const CN_TRNSCODE_RETURN_TRIP_2 As Integer = 2
    Friend Const CN_TRNSCODE_TRANSFER_TRIP_3 As Integer = 3
    Friend Const CN_TRNSCODE_ROUND_TRIP_4 As Integer = 4
    Friend Const CN_TRNSREASONCODE_NEAREST_FACILITY_1 As Integer = 1
    Friend Const CN_TRNSREASONCODE_PREFERRED_PHYSICIAN_2 As Integer = 2
    Friend Const CN_TRNSREASONCODE_NEARNESS_OF_FAMILY_3 As Integer = 3
    Friend Const CN_TRNSREASONCODE_SPECIALIST_OF_SPECL_EQUIP_4 As Integer = 4
    Friend Const CN_TRNSREASONCODE_REHABILITATION_FAC_5 As Integer = 5

    ' Code list ids (the number is the code)
    Friend Const C_ID_CLAIM_FREQ_ORIGINAL_1 As Integer = 1
    ''' <summary>
    ''' The frequency ids equal the codes themselves, so a constant can be written out as its
    ''' number, for example 7 for a replacement.
    ''' </summary>
    Friend Const C_ID_CLAIM_FREQ_REPLACEMENT_7 As Integer = 7
    Friend Const C_ID_CLAIM_FREQ_VOID_8 As Integer = 8
    Friend Const C_ID_CMN_INDICATOR_AB_1 As Integer = 1
    Friend Const C_ID_CMN_INDICATOR_AD_2 As Integer = 2
    Friend Const C_ID_CMN_INDICATOR_AF_3 As Integer = 3
    Friend Const C_ID_CMN_INDICATOR_AG_4 As Integer = 4
    Friend Const C_ID_CMN_INDICATOR_NS_5 As Integer = 5
    Friend Const C_ID_CMN_TYPE_INITIAL_1 As Integer = 1
    Friend Const C_ID_CMN_TYPE_RECERTIFICATION_3 As Integer = 3
    ''' <summary>
    ''' Declaration order does not matter here: REVISED is 2 and RECERTIFICATION is 3, whichever is
    ''' declared first.
    ''' </summary>
    Friend Const C_ID_CMN_TYPE_REVISED_2 As Integer = 2
    Friend Const C_ID_CurrentIllnessQualifier_431 As Integer = 431
    Friend Const C_ID_CurrentIllnessQualifier_484 As Integer = 484
    Friend Const C_ID_MEDICARE_REASON_CODE_12 As Integer = 12
    Friend Const C_ID_MEDICARE_REASON_CODE_13 As Integer = 13
    Friend Const C_ID_MEDICARE_REASON_CODE_14 As Integer = 14
    Friend Const C_ID_MEDICARE_REASON_CODE_15 As Integer = 15
    Friend Const C_ID_MEDICARE_REASON_CODE_16 As Integer = 16
    Friend Const C_ID_MEDICARE_REASON_CODE_41 As Integer = 41
    Friend Const C_ID_MEDICARE_REASON_CODE_42 As Integer = 42
    Friend Const C_ID_MEDICARE_REASON_CODE_43 As Integer = 43
    Friend Const C_ID_MEDICARE_REASON_CODE_47 As Integer = 47
    ''' <summary>
    ''' As Integers these lose the leading zero: C_ID_OtherDateQualifier_090 is 90. Writing the
    ''' three-digit qualifier back needs padding, for example 90.ToString("000") gives "090".
    ''' </summary>
    Friend Const C_ID_OtherDateQualifier_090 As Integer = 90
    Friend Const C_ID_OtherDateQualifier_091 As Integer = 91
    Friend Const C_ID_OtherDateQualifier_304 As Integer = 304
    Friend Const C_ID_OtherDateQualifier_439 As Integer = 439
    Friend Const C_ID_OtherDateQualifier_444 As Integer = 444
    Friend Const C_ID_OtherDateQualifier_453 As Integer = 453
    Friend Const C_ID_OtherDateQualifier_454 As Integer = 454
    Friend Const C_ID_OtherDateQualifier_455 As Integer = 455
    Friend Const C_ID_OtherDateQualifier_471 As Integer = 471
    Friend Const C_ID_Spinal_Manipulation_A_1 As Integer = 1
    Friend Const C_ID_Spinal_Manipulation_C_2 As Integer = 2
    Friend Const C_ID_Spinal_Manipulation_D_3 As Integer = 3
    Friend Const C_ID_Spinal_Manipulation_E_4 As Integer = 4
    Friend Const C_ID_Spinal_Manipulation_F_5 As Integer = 5
    Friend Const C_ID_Spinal_Manipulation_G_6 As Integer = 6
    Friend Const C_ID_Spinal_Manipulation_M_7 As Integer = 7
    ''' <summary>
    ''' These ids follow no alphabetical order: HC is 1, ER 2, HP 3, IV 4 and WK 5, so each is
    ''' matched by value.
    ''' </summary>
    Friend Const C_ID_UB04Qualifier_ER_2 As Integer = 2
    Friend Const C_ID_UB04Qualifier_HC_1 As Integer = 1
    Friend Const C_ID_UB04Qualifier_HP_3 As Integer = 3
    Friend Const C_ID_UB04Qualifier_IV_4 As Integer = 4
    Friend Const C_ID_UB04Qualifier_WK_5 As Integer = 5
#Region "Texts"
    ''' <summary>
    ''' Unlike the texts around it, C_MEDICARE is a variable and not a Const. It can be changed at
    ''' run time, and every reader then sees the new text.
    ''' </summary>
    Friend C_MEDICARE As String = "Clearinghouse"
    Friend Const C_CON As String = "Converter"
    Friend Const C_TEST As String = "Test"
    Friend Const C_LOCK As String = "This record is being edited by another user. Please try again later."
    ''' <summary>
    ''' CDATE_EMPTY is a date literal, read month/day/year, standing for no date. It differs from an
    ''' unset Date, which is 1/1/0001, so an empty test must compare with the value it was actually
    ''' stored as.
    ''' </summary>
    Friend Const CDATE_EMPTY As Date = #1/1/1900#
    Friend Const CS_1500FORM As String = "CMS-1500 Form"
    Friend Const CS_UB04FORM As String = "UB-04 Form"
    Friend Const CS_BCBSM As String = "BCBSM"
    Friend Const CS_COLORLABEL As String = "Color label"
    Friend Const CS_ADDNEW As String = "Add New"
    Friend Const CS_EDIT As String = "Edit"
    ''' <summary>
    ''' CS_DELETE ends with a space so that a name can be appended: CS_DELETE &amp; "Patient" gives
    ''' "Delete Patient".
    ''' </summary>
    Friend Const CS_DELETE As String = "Delete "
    ''' <summary>
    ''' These texts begin with a space so they can follow a word, for example "Provider" &amp;
    ''' CS_IDTYPE gives "Provider ID Type".
    ''' </summary>
    Friend Const CS_IDTYPE As String = " ID Type"
    Friend Const CS_PLACEOFSERVICE As String = " Place of Service"
    Friend Const CS_PROVNPI As String = " Provider NPI"
    Friend Const CS_ALLFACILITIES As String = "All Facilities"
    Friend Const CS_ALLPATGROUPS As String = "All Patient Groups"
    Friend Const CS_ALLPROVIDERS As String = "All Providers"
    Friend Const CS_NODATE As String = "No Date"
    ''' <summary>
    ''' CS_NOTFOUND ends with ": " so that the path follows directly, for example "File not found:
    ''' conf.ini".
    ''' </summary>
    Friend Const CS_NOTFOUND As String = "File not found: "
    ''' <summary>
    ''' CS_FILENOTE is a fixed marker text with its own colon, so it is matched or written exactly
    ''' as it stands.
    ''' </summary>
    Friend Const CS_FILENOTE As String = "#NOTE:"
    Friend Const CS_SYSTEMERROR As String = "System Error"
    Friend Const CS_SAVINGERROR As String = "Error while saving data."
    Friend Const CS_ERRORTRYAGAIN As String = "An error occurred, please try again."
#End Region

End Module
