' Builds the main form's menu strip and turns clicks on its items into the forms, dialogs and
' reports they open. FillMenu picks each entry from the short-menu flag, the Main license and mode
' flags, and the rights returned by SC.GetRight. Every item gets the Name MN plus its integer id,
' and the id itself as its Tag. The Add helpers place each new item relative to whatever was added
' last, so the order of calls in FillMenu decides the nesting. Clickable items go through
' MnItemClicked, which reads the Tag back and hands it to RunMenu's Select Case. The strip and
' main form are held from construction until Dispose clears them.
Option Strict On
Imports System.Windows
''' <summary>
''' Adds items to the strip passed to the constructor and creates no controls of its own; it keeps
''' references to that strip and to the main form.
''' </summary>
Class Menu : Implements IDisposable
    ''' <summary>
    ''' Main form passed to the constructor. RunMenu uses it for the online manual, demo
    ''' repositioning and the active-child lookup, while other actions go through Main.oFrMain.
    ''' </summary>
    Dim FrMain As FrMain
    ''' <summary>
    ''' Strip that every Add helper writes into; its last top-level item is the anchor for all
    ''' nested additions.
    ''' </summary>
    Friend MnMain As Forms.MenuStrip

    ''' <summary>
    ''' Fills the strip at once, so the menu exists as soon as the object does; IsShortMenu selects
    ''' the reduced File and Help layout.
    ''' </summary>
    Public Sub New(ByVal oFrMain As FrMain, ByVal oMnMain As Forms.MenuStrip, ByVal IsShortMenu As Boolean)
        FrMain = oFrMain
        MnMain = oMnMain
        FillMenu(IsShortMenu)
    End Sub
    ''' <summary>
    ''' Builds the whole menu in one pass, top to bottom, and does not clear MnMain first, so a
    ''' second call on a filled strip appends another full set of menus. Each Add0Menu opens a new
    ''' top-level menu that the following Add1 calls fill, and each Add1Item or Add1Menu becomes the
    ''' parent for the Add2Item calls after it.
    ''' </summary>
    Friend Sub FillMenu(ByVal IsShortMenu As Boolean)
        'Menu.Add0Menu(MainMenuId, Title, Access Key, Icon)
        'Menu.Add1Item(MenuItem - 1, SubMenuTitle ,Access Key, Icon, IsItemEnabled )
        'Menu.Add1Sep(MenuItem Id)
        'Menu.Add1Menu(SubMenuId, SubMenuTitle ,Access Key, Icon)
        'Menu.Add2Item(SubMenu - 2, SubMenuTitle ,Access Key, Icon) 
        Dim IsShortMenuProcessed As Boolean : IsShortMenuProcessed = True
        ' Short layout, with only File and Help. Here File holds a separator followed by Exit,
        ' because the separator is added first.
        If IsShortMenu Then
            Add0Menu(Mn_File, "&File", Nothing, Nothing)
            Add1Sep(Mn_Sep)
            Add1Item(Mn_Exit, "&Exit", Nothing, Main.IC.MnExit)
            Add0Menu(Mn_Help, "&Help", Nothing, Nothing)
            Add1Item(Mn_MedSupportOnline, "&Online Support", Nothing, Main.IC.MnHelp)
            Add1Item(Mn_ReadMe, "&User Guide", Nothing, Main.IC.MnHelp)
            ' Add1Menu attaches no Click handler, and the next Add1Item still goes into the Help
            ' dropdown, so About sits beside this Support entry rather than inside it.
            Add1Menu(Mn_File, "Support", Nothing, Nothing)
            Add1Item(Mn_About, "&About", Nothing, Main.IC.MnAbout)
            ' The demo tutorial entry comes last, under its own separator, in both layouts.
            If Main.IsDemoMode Then
                Add1Sep(Mn_Sep)
                Add1Item(Mn_DemoStart, "&Demo Tutorial", Nothing, Main.IC.MnHelp)
            End If
        Else
            Add0Menu(Mn_File, "&File", Nothing, Nothing)
            ' Schedules needs both the license flag and the right for key ENSCH. Its separator is
            ' added only with it, so without it File holds just Exit.
            If Main.LC_Schedules AndAlso SC.GetRight("ENSCH").CanAccess Then
                Add1Item(Mn_Schedules, "&Schedules", Nothing, Main.IC.MnSchedules)
                Add1Sep(Mn_Sep)
            End If
            Add1Item(Mn_Exit, "&Exit", Nothing, Main.IC.MnExit)
            If Main.LC_Task_Reminders Then
                ' The Tasks menu gets the literal id 52, so its Name becomes MN52.
                Add0Menu(52, "&Tasks", Nothing, Nothing)
                Add1Item(Mn_TDoAdd, "&Add New Task", Nothing, Main.IC.MnTodoListAdd)
                Add1Item(Mn_TDo, "&Tasks List", Nothing, Main.IC.MnTodoList)
                Add1Sep(Mn_Sep)
                Add1Item(Mn_TDoPrint, "&Print", Nothing, Main.IC.MnPrinterSetup)
            End If
            ' Claims is added as a top-level menu on every full layout; when neither ENCLAIM nor
            ' ENPAYNADJ grants access, it stays an empty dropdown.
            Add0Menu(Mn_Claims, "&Claims", Nothing, Nothing)
            If SC.GetRight("ENCLAIM").CanAccess Then
                Add1Item(Mn_Claim, "&Claims", Nothing, Main.IC.MnClaims)
            End If
            If SC.GetRight("ENPAYNADJ").CanAccess Then
                Add1Item(Mn_Pay, "&Payments and Adjustments", Nothing, Main.IC.MnPaysAdj)
                Add1Item(Mn_BulkPosting, "Rapid &Bulk Posting", Nothing, Main.IC.MnPaysAdj)
                Add1Item(Mn_Transactions, "&Transactions", Nothing, Main.IC.MnTransactions)
            End If
            ' Patients is a clickable top-level item, not a menu. Every path after it begins with
            ' an Add0Menu, so no Add1 call lands in its dropdown.
            If SC.GetRight("ENPATIENT").CanAccess Then Add0Item(Mn_Patient_List, "&Patients", Nothing, Nothing)
            If SC.GetRight("ENSETUP").CanAccess Then
                Add0Menu(Mn_Code, "S&et Up", Nothing, Nothing)
                ' All Set Up entries share one icon; each id maps to its own form in RunMenu.
                Add1Item(Mn_Facility, "&Facility", Nothing, Main.IC.MnCode)
                Add1Item(Mn_Insur, "&Insurance", Nothing, Main.IC.MnCode)
                Add1Item(Mn_Diag, "&Diagnosis", Nothing, Main.IC.MnCode)
                Add1Item(Mn_Medicare, "&Clearinghouse", Nothing, Main.IC.MnCode)
                Add1Item(Mn_Modifier, "&Modifier", Nothing, Main.IC.MnCode)
                Add1Item(Mn_Providers, "Pro&viders", Nothing, Main.IC.MnCode)
                Add1Item(Mn_PhysRef, "&Other Providers", Nothing, Main.IC.MnCode)
                Add1Item(Mn_Proc, "&Procedure", Nothing, Main.IC.MnCode)
                Add1Item(Mn_VisitTemplate, "&Visit Templates", Nothing, Main.IC.MnCode)
                Add1Item(Mn_PatGroup, "Patient Groups", Nothing, Main.IC.MnCode)
                Add1Item(Mn_PayGroups, "Patient Pay Groups", Nothing, Main.IC.MnCode)
                Add1Item(Mn_DiagGroup, "Dia&gnosis Groups", Nothing, Main.IC.MnCode)
                Add1Item(Mn_ProcedureGroup, "Procedure G&roups", Nothing, Main.IC.MnCode)
                ' Fee Schedules appears only when LC_AnesthesiaMinutes is set.
                If Main.LC_AnesthesiaMinutes Then
                    Add1Item(Mn_FeeSch, "F&ee Schedules", Nothing, Main.IC.MnCode)
                End If
                If Main.LC_UB04 Then
                    ' Add1Item makes UB-04 clickable, and the three Add2Item calls below nest
                    ' under it because it is now the last entry in the Set Up dropdown. Clicking
                    ' UB-04 itself reaches the empty case in RunMenu that lists Mn_UB04.
                    Add1Item(Mn_UB04, "&UB-04", Nothing, Main.IC.MnCode)
                    Add2Item(Mn_UB04C, "U&B-04 Codes", Nothing, Main.IC.MnCode)
                    Add2Item(Mn_AdmTypes, "&Admission Types", Nothing, Main.IC.MnCode)
                    Add2Item(Mn_BillTypes, "Bi&lling Types", Nothing, Main.IC.MnCode)
                End If
                If Main.LC_Schedules Then
                    ' Add1Menu attaches no handler, so Schedules is only a parent for the three
                    ' Add2Item calls that follow.
                    Add1Menu(Mn_Schedule, "&Schedules", Nothing, Main.IC.MnSchedules)
                    Add2Item(Mn_SchedOptions, "&Options", Nothing, Main.IC.MnSchedOptions)
                    Add2Item(Mn_ProvSchedules, "&Provider Time table", Nothing, Main.IC.MnSchedules)
                    Add2Item(Mn_Holiday, "&Holiday", Nothing, Main.IC.MnHoliday)
                End If
                If Main.LC_ICD9Converter Then
                End If
            End If
            If SC.GetRight("ENREPORT").CanAccess Then 'Must be first Report Rights
                If Main.LC_Reports Then
                    Add0Menu(Mn_Report, "&Reports", Nothing, Nothing)
                    ' Each report group is its own submenu, shown only when the matching flag on
                    ' the ENREPORT right is set; a group that is left out leaves no placeholder.
                    If SC.GetRight("ENREPORT").EnRptClaim Then
                        Add1Menu(Mn_RptClaimManagement, "&Claim Management", Nothing, Main.IC.MnClaims)
                        Add2Item(Mn_RptAging, "A&ging", Nothing, Main.IC.MnRepTransact)
                        Add2Item(Mn_RptClaimsStatus, "&Claims Status", Nothing, Main.IC.MnRepClaimsStatus)
                        Add2Item(Mn_RptCharges, "&Charges", Nothing, Main.IC.MnRepPayCharges)
                        Add2Item(Mn_RptProcedureCharges, "&Charges Report By Procedure", Nothing, Main.IC.MnRepProcedures)
                        Add2Item(Mn_RptInsured, "I&nsured", Nothing, Main.IC.MnRepProcedures)
                    End If

                    If SC.GetRight("ENREPORT").EnRptList Then
                        Add1Menu(Mn_RptLists, "&Lists", Nothing, Main.IC.MnCode)
                        ' Audit Trail also needs the ENSUPER right, so it can be the only entry
                        ' missing from an otherwise full Lists submenu.
                        If SC.GetRight("ENSUPER").CanAccess Then Add2Item(Mn_AuditTrail, "&Audit Trail", Nothing, Main.IC.MnRepUsers)
                        Add2Item(Mn_RptProcList, "&Diagnosis Codes", Nothing, Main.IC.MnRepTransact)
                        Add2Item(Mn_RptDiagnosList, "D&iagnosis Report", Nothing, Main.IC.MnRepTransact)
                        Add2Item(Mn_RptProcedureCodes, "&Procedures Codes List", Nothing, Main.IC.MnRepTransact)
                        Add2Item(Mn_RptProviders, "&Providers", Nothing, Main.IC.MnRepProcedures)
                        Add2Item(Mn_RptReferrals, "Re&ferrals", Nothing, Main.IC.MnRepProcedures)
                        Add2Item(Mn_RptReferringPhysician, "Re&ferring Physician", Nothing, Main.IC.MnRepProcedures)
                        Add2Item(Mn_RptUsers, "&Users List", Nothing, Main.IC.MnRepUsers)
                        Add2Item(Mn_RptPatGroups, "&Patient Groups", Nothing, Main.IC.MnRepPatientGroups)
                    End If
                    If SC.GetRight("ENREPORT").EnRptFinancial Then
                        Add1Menu(Mn_RptFinancialManage, "&Financial Management", Nothing, Main.IC.MnPaysAdj)
                        Add2Item(Mn_RptAdjust, "&Adjustments", Nothing, Main.IC.MnRepAdj)
                        Add2Item(Mn_RptAgingPayments, "Aging &Payments", Nothing, Main.IC.MnRepAgingPayments)
                        Add2Item(Mn_RptCreditBalance, "Floating &Credit", Nothing, Main.IC.MnRepClaimsStatus)
                        Add2Item(Mn_InsurancePayment, "Insurance P&ayment Summary", Nothing, Main.IC.MnReport)
                        Add2Item(Mn_RptMonthlySummary, "&Monthly Summary", Nothing, Main.IC.MnRepProcedures)
                        Add2Item(Mn_RptPayments, "&Payments and Adjustments", Nothing, Main.IC.MnRepPayments)
                        Add2Item(Mn_RptProceduresPayAdj, "Procedure&s Pay && Adj", Nothing, Main.IC.MnRepProcedures)
                        Add2Item(Mn_RptSalesTax, "Sales Tax", Nothing, Main.IC.MnRepProcedures)
                        Add2Item(Mn_RptTransact, "&Transactions", Nothing, Main.IC.MnRepTransact)
                    End If

                    If SC.GetRight("ENREPORT").EnRptPatient Then
                        Add1Menu(Mn_RptPatientReports, "&Patients", Nothing, Main.IC.MnPatients)
                        Add2Item(Mn_RptInsuredPatients, "&Insurance", Nothing, Main.IC.MnRepTransact)
                        Add2Item(Mn_Bdays, "&Birthdays", Nothing, Main.IC.MnRepTransact)
                        Add2Item(Mn_RptPatDetail, "Patient &Detail", Nothing, Main.IC.MnRepTransact)
                        Add2Item(Mn_RptPatLedger, "Patient &Ledger", Nothing, Main.IC.MnRepTransact)
                        Add2Item(Mn_Phones, "Telephone &lists", Nothing, Main.IC.MnRepTransact)
                        Add2Item(Mn_Recall, "Reca&ll", Nothing, Main.IC.MnRepProcedures)
                        If Main.LC_SuperBill Then
                            Add2Item(Mn_SuperBill, "Super &Bill", Nothing, Main.IC.MnRepProcedures)
                        End If
                        Add2Item(Mn_PriorAuth, "&Prior Authorizations", Nothing, Main.IC.MnRepProcedures)
                    End If

                    ' Schedule reports need both the report flag and the schedules license.
                    If SC.GetRight("ENREPORT").EnRptSch AndAlso Main.LC_Schedules Then
                        Add1Menu(Mn_RptSch, "&Schedules", Nothing, Main.IC.MnSchedules)
                        Add2Item(Mn_RptSchedGetProv, "Schedules", Nothing, Main.IC.MnRepProcedures)
                        Add2Item(Mn_RptSchedGetProv2, "Schedules-Hours/Patients", Nothing, Main.IC.MnRepProcedures)
                    End If
                    ' These Add1 calls go straight into the Reports dropdown, after whichever
                    ' report submenus were added above.
                    If Main.LC_RFA Then
                        Add1Sep(Mn_Sep)
                        Add1Item(Mn_RFA, "D&WC Form RFA", Nothing, Main.IC.MnRFA)
                        Add1Item(Mn_PrOfSer, "Pr&oof of Service", Nothing, Main.IC.MnRFA)
                    End If
                    ' UB-04 Report is added in every full-reports layout, with no license check of
                    ' its own.
                    Add1Item(Mn_RptUB04, "UB-04 Report", Nothing, Main.IC.MnReport)
                    If Main.LC_DocumentCreator Then
                        ' Only one separator precedes Document Creator, because the RFA block's
                        ' separator already sits above it when that block ran. Example: with
                        ' LC_RFA False and LC_DocumentCreator True, the order is UB-04 Report,
                        ' separator, Document Creator.
                        If Not Main.LC_RFA Then Add1Sep(Mn_Sep)
                        Add1Item(Mn_TemplateDocument, "&Document Creator", Nothing, Main.IC.MnDocument)
                    End If
                Else 'Simple Report
                    ' With the ENREPORT right but without LC_Reports, a flat four-item Reports
                    ' menu replaces the submenus. The ids are the same, so RunMenu handles them
                    ' the same way.
                    Add0Menu(Mn_Report, "&Reports", Nothing, Nothing)
                    Add1Item(Mn_RptCharges, "&Charges", Nothing, Main.IC.MnRepPayCharges)
                    Add1Item(Mn_RptPayments, "&Payments and Adjustments", Nothing, Main.IC.MnRepPayments)
                    Add1Item(Mn_RptTransact, "&Transactions", Nothing, Main.IC.MnRepTransact)
                    Add1Item(Mn_RptPatLedger, "Patient &Ledger", Nothing, Main.IC.MnRepTransact)
                End If
            End If

            ' Action Center is always added and gets no items of its own here; Billing follows as
            ' a new top-level menu only when ENCLAIM grants access. Without ENCLAIM, the
            ' Statements and Labels items below land in the Action Center dropdown instead of
            ' Billing.
            Add0Menu(Mn_ActionCenter, "&Action Center", Nothing, Nothing)
            If SC.GetRight("ENCLAIM").CanAccess Then
                Add0Menu(Mn_Oper_Billing, "&Billing", Nothing, Nothing)
                Add1Item(Mn_Bill_Paper, "&Paper Billing", Nothing, Main.IC.Mn1500Form)
                ' Electronic Billing requires either claim-form license, while Paper Billing needs
                ' neither.
                If Main.LC_CMS1500 Or Main.LC_UB04 Then
                    Add1Item(Mn_Bill_Electron, "&Electronic Billing", Nothing, Main.IC.MnElectronic)
                End If
            End If

            ' Statements needs LC_Statements and then either the ENSTATEMENTS right or one of the
            ' IsDev, IsEssj or IsSupport flags.
            If Main.LC_Statements AndAlso (SC.GetRight("ENSTATEMENTS").CanAccess Or Main.IsDev Or Main.IsEssj Or Main.IsSupport) Then
                Add1Item(Mn_Statements, "&Statements", Nothing, Main.IC.MnStatements)
            End If
            Add1Item(Mn_Labels, "&Labels", Nothing, Main.IC.MnRepLabels)
            If SC.GetRight("ENSECURITY").CanAccess Then
                Add0Menu(Mn_Security, "Security", Nothing, Nothing)
                Add1Item(Mn_Users, "Users", Nothing, Nothing)
                ' The optional fifth argument sets Enabled, so outside enterprise license mode
                ' this entry is shown but greyed out. Neither security entry has an icon.
                Add1Item(Mn_EnterpriseUserSetup, "Enterprise User Setup", Nothing, Nothing, Main.IsEnterpriseLicenseMode)
            End If
            ' Both branches add a System menu. With ENSUPER it carries the full set below; without
            ' it, only alerts, reindex, archive, report setup and the network pair.
            If SC.GetRight("ENSUPER").CanAccess Then
                Add0Menu(Mn_Sys, "S&ystem", Nothing, Nothing)
                Add1Item(Mn_PayAlerts, "Non-Payment &Alerts", Nothing, Main.IC.MnOptions)
                Add1Item(Mn_Reindex, "&Reindex data", Nothing, Main.IC.Reindex)
                Add1Item(Mn_Archive, "&Archive data", Nothing, Main.IC.Archive)
                Add1Sep(Mn_Sep)
                Add1Item(Mn_RepSetup, "Reports &Setup", Nothing, Main.IC.MnPrinterSetup)
                Add1Sep(Mn_Sep)
                Add1Item(Mn_Setup_Others, "&Other Types", Nothing, Main.IC.MnCode)
                Add1Item(Mn_SysInfo, "&Information", Nothing, Main.IC.MnSysInfo)
                Add1Item(Mn_Options, "&Options", Nothing, Main.IC.MnOptions)
                Add1Sep(Mn_Sep)
                ' The activation label is built by prefixing Main.C_MED to the text.
                Add1Item(Mn_Register, Main.C_MED & " &Activation", Nothing, Main.IC.MnAbout)
                Add1Sep(Mn_Sep)
                Add1Item(Mn_Backup, "&Backup && Restore Data", Nothing, Main.IC.MnBackup)
                ' ENSUPER already passed on the outer test, so ENSECURITY decides here; And
                ' evaluates both GetRight calls.
                If SC.GetRight("ENSUPER").CanAccess And SC.GetRight("ENSECURITY").CanAccess Then
                    If Main.IsDev Or Main.IsEssj Or Main.IsSupport Then Add1Item(Mn_Restore, "Restore Arc&hive", Nothing, Main.IC.MnRestore)
                    Add1Sep(Mn_Sep)
                    If Main.IsEssj Then Add1Item(Mn_EnterpriseLicense, "Enterprise &License", Nothing, Main.IC.MnAbout)
                    If Main.IsEssj Or Main.IsDev Then
                        Add1Sep(Mn_Sep)
                        Add1Item(Mn_Mix, "Mi&x Patient Data", Nothing, Main.IC.MnAbout)
                    End If
                    If Main.IsEssj Or Main.IsDev Or Main.IsSupport Then
                        Add1Item(Mn_FixIcd, "Fix ICD Codes", Nothing, Main.IC.MnAbout)
                    End If
                    If Main.LC_HL7 Then Add1Item(Mn_HL7Sync, "HL&7 Sync", Nothing, Main.IC.MnAbout)
                    If Main.LC_Network Or IsShortMenuProcessed Then
                        Add1Item(Mn_Network, "&Network", Nothing, Main.IC.MnNetwork)
                        Add1Item(Mn_DataSets, "&DataSets", Nothing, Main.IC.MnNetwork)
                    End If
                    If Main.IsSupport Then Add1Item(Mn_Partners, "&Partners", Nothing, Main.IC.MnPartners)
                    If Main.IsSupport OrElse Main.IsEssj OrElse Main.IsDev Then Add1Item(Mn_Migrate, "&Data Migration", Nothing, Main.IC.MnAbout)
                ElseIf Main.LC_Network Or IsShortMenuProcessed Then
                    Add1Item(Mn_Network, "&Network", Nothing, Main.IC.MnNetwork)
                    Add1Item(Mn_DataSets, "&DataSets", Nothing, Main.IC.MnNetwork)
                End If
            Else
                Add0Menu(Mn_Sys, "S&ystem", Nothing, Nothing)
                Add1Item(Mn_PayAlerts, "Non-Payment &Alerts", Nothing, Main.IC.MnOptions)
                Add1Item(Mn_Reindex, "&Reindex data", Nothing, Main.IC.Reindex)
                Add1Item(Mn_Archive, "&Archive data", Nothing, Main.IC.Archive)
                Add1Sep(Mn_Sep)
                Add1Item(Mn_RepSetup, "Reports &Setup", Nothing, Main.IC.MnPrinterSetup)
                Add1Sep(Mn_Sep)
                If Main.LC_Network Or IsShortMenuProcessed Then
                    Add1Item(Mn_Network, "&Network", Nothing, Main.IC.MnNetwork)
                    Add1Item(Mn_DataSets, "&DataSets", Nothing, Main.IC.MnNetwork)
                End If
            End If
            ' These entries go into the System dropdown, the last top-level menu added on every
            ' path above. Import & Export is a clickable Add1Item that also parents the Add2Item
            ' entries, and clicking it reaches the empty case in RunMenu.
            If Main.LC_ImportExport Or Main.IsDev Or Main.IsEssj Or Main.IsSupport Then
                Add1Item(Mn_ImportExport, "Import && Export", Nothing, Main.IC.MnAbout)
                Add2Item(Mn_Import, "&Import", Nothing, Main.IC.MnImport)
                Add2Item(Mn_ImportPBX, "&Import PMX Data", Nothing, Main.IC.MnImport)
                If Main.IsSupport Or Main.IsEssj Or Main.IsDev Then
                    Add2Item(Mn_ImportCodes, "Import &Codes", Nothing, Main.IC.MnImport)
                End If
                ' Export appears for any session where IsUser is False, and for a user only with
                ' the ENSUPER right.
                If Not Main.IsUser OrElse SC.GetRight("ENSUPER").CanAccess Then Add2Item(Mn_Export, "&Export", Nothing, Main.IC.MnExport)

                Add2Item(Mn_Converter, "&Converter", Nothing, Main.IC.MnAbout)
            End If
            ' SQL Commander shares its RunMenu case with Mn_Support, so it opens FrSupport.
            If Main.IsDev Or Main.IsEssj Or Main.IsSupport Then
                Add1Item(Mn_SqlCommander, "SQL Commander", Nothing, Main.IC.MnAbout)
            End If

            ' Full-layout Help differs from the short one: it has Online Manual and Setup Wizard,
            ' but no User Guide or Support entries.
            Add0Menu(Mn_Help, "&Help", Nothing, Nothing)
            Add1Item(Mn_MedSupportOnline, "&Online Support", Nothing, Main.IC.MnHelp)
            Add1Item(Mn_MedHelpOnline, "&Online Manual", Nothing, Main.IC.MnHelp)
            ' Demo Help is added only while IsDemoTutorial is set, and its RunMenu case takes no
            ' action.
            If Main.IsDemoTutorial Then
                Add1Item(Mn_DemoHelp, "&Demo Help", Nothing, Main.IC.MnHelp)
            End If
            Add1Sep(Mn_Sep)
            Add1Item(Mn_SetupWizard, "&Setup Wizard", Nothing, Main.IC.MnHelp)
            Add1Item(Mn_About, "&About", Nothing, Main.IC.MnAbout)
            If Main.IsDemoMode Then
                Add1Sep(Mn_Sep)
                Add1Item(Mn_DemoStart, "&Demo Tutorial", Nothing, Main.IC.MnHelp)
            End If
            If Main.IsDev Then
                ' Developer-only top-level entries use Add0Item so they are directly clickable.
                ' Ids 43 and 42 are matched by literal cases in RunMenu.
                Add0Item(43, "[TEST]", Nothing, Nothing)
                Add0Item(Mn_ExtAPITest, "[ExtAPI]", Nothing, Nothing)
                Add0Item(42, "[ E X I T ]", Nothing, Nothing)
            End If
            If Main.IsDemoTutorial Or Main.IsDev Then
            End If
        End If
    End Sub
    ''' <summary>
    ''' Dispatches a clicked id to its action. Most cases call Main.WaitShow, construct a form and
    ''' hand it to Main.RF.Run; others open a modal ShowDialog and then Dispose. Cases that print
    ''' first return when Main.IsInstalledPrinters reports False, before WaitShow is called. An id
    ''' with no case falls to Case Else.
    ''' </summary>
    Friend Sub RunMenu(ByVal Id As Integer)

        Select Case Id

            Case Mn_Schedules
                ' The Try covers construction and activation. An exception's text goes to
                ' Main.mse, and Finally calls WaitDelete on every path.
                Try : Main.WaitShow()
                    Dim FrS As New FrSchedules : Main.RF.Run(FrS)
                    ' In a single-line If, every colon-separated statement after Then is
                    ' conditional. Restoring, raising and activating all happen only when the form
                    ' is not disposed after Run and does not report IsNeedClose.
                    If Not (FrS.IsDisposed) AndAlso Not (FrS.IsNeedClose) Then FrS.WindowState = Forms.FormWindowState.Normal : FrS.BringToFront() : FrS.Activate()
                Catch ex As Exception : Main.WaitDelete() : Main.mse(ex.ToString)
                Finally : Main.WaitDelete() : End Try
            ' Task list show/hide and add go straight to Main.TD, with no form created here.
            Case Mn_TDo : Main.TD.ShowHide()
            Case Mn_TDoAdd : Main.TD.AddShow()
            Case Mn_TDoPrint
                ' The early Exit Sub comes before WaitShow, so a missing printer leaves nothing to
                ' undo.
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow()
                Dim FrPT As New FrPrintToDo
                Main.RF.Run(FrPT)
            Case Mn_Exit
                ' The normal exit goes through CloseMELVENIA on the main form.
                Main.WaitShow() : Main.oFrMain.CloseMELVENIA()
            Case Mn_Diag
                ' Diagnosis codes open without WaitShow, unlike the other Set Up entries.
                Dim Fr As New FrDiagCodes : Main.RF.Run(Fr)
            Case Mn_Facility
                Main.WaitShow() : Dim FrF As New FrFacility : Main.RF.Run(FrF)
            Case Mn_Patient_List
                Main.WaitShow() : Dim FrP As New FrPatient : Main.RF.Run(FrP)
            Case Mn_Claim
                Main.WaitShow() : Dim Fr As New FrClaims : Main.RF.Run(Fr)
            Case Mn_Insur
                Main.WaitShow() : Dim Fr As New FrInsur : Main.RF.Run(Fr)
            Case Mn_Medicare
                Main.WaitShow() : Dim Fr As New FrMedicare : Main.RF.Run(Fr)
            Case Mn_Modifier
                Main.WaitShow() : Dim Fr As New FrModifier : Main.RF.Run(Fr)
            Case Mn_PatGroup
                Main.WaitShow() : Dim Fr As New FrPatGroup : Main.RF.Run(Fr)
            Case Mn_PayGroups
                Main.WaitShow() : Dim Fr As New FrPatientPayGroup : Main.RF.Run(Fr)
            Case Mn_DiagGroup
                Main.WaitShow() : Dim Fr As New FrDiagGroup : Main.RF.Run(Fr)
            Case Mn_ProcedureGroup
                Main.WaitShow() : Dim Fr As New FrProcGroup : Main.RF.Run(Fr)
            Case Mn_PhysRef
                Main.WaitShow() : Dim Fr As New FrPhysRef : Main.RF.Run(Fr)
            Case Mn_Providers
                Main.WaitShow() : Dim Fr As New FrProviders : Main.RF.Run(Fr)
            Case Mn_Proc
                Main.WaitShow() : Dim Fr As New FrProcCode : Main.RF.Run(Fr)
            Case Mn_FeeSch
                Main.WaitShow() : Dim Fr As New FrFee : Main.RF.Run(Fr)
            Case Mn_EnterpriseLicense
                ' WaitDelete is called before ShowDialog, so the WaitShow and WaitDelete pair
                ' spans only construction. ShowDialog then blocks until the dialog closes, and
                ' Dispose follows.
                Main.WaitShow() : Dim F As New FrEnterpriseLicense : Main.WaitDelete()
                F.ShowDialog() : F.Dispose()
            Case Mn_EnterpriseUserSetup
                Main.WaitShow() : Dim F As New FrEnterpriseUserSetup : Main.WaitDelete()
                F.ShowDialog() : F.Dispose()

            Case Mn_Labels
                If Not Main.IsInstalledPrinters() Then Exit Sub
                ' Labels go through a report call rather than a form.
                Main.WaitShow() : Reports.RptLabels.RunReport()
            Case Mn_UB04C
                Main.WaitShow() : Dim FrU As New FrUB04 : Main.RF.Run(FrU)
            Case Mn_AdmTypes
                Main.WaitShow() : Dim FrAD As New FrAdmTypes : Main.RF.Run(FrAD)
            Case Mn_BillTypes
                Main.WaitShow() : Dim FrAC As New FrBillTypes : Main.RF.Run(FrAC)
            Case Mn_SchedOptions
                Main.WaitShow() : Dim FrSchO As New FrSchedulesOptions : Main.RF.Run(FrSchO)
            Case Mn_ProvSchedules
                Main.WaitShow() : Dim FrPSched As New FrProvidersTime : Main.RF.Run(FrPSched)
            Case Mn_Holiday
                Main.WaitShow() : Dim FrHD As New FrHolidays : Main.RF.Run(FrHD)
            Case Mn_VisitTemplate
                ' Visit templates open without WaitShow.
                Dim FrVT As New FrAutoCodes : Main.RF.Run(FrVT)

                'Reports
            Case Mn_RptAdjust
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrRptAdjustments : Main.RF.Run(Fr)
            Case Mn_RptAging
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrRptAging : Main.RF.Run(Fr)
            Case Mn_RptAgingPayments
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim FR As New FrRptAgingPayments : Main.RF.Run(FR)
            Case Mn_InsurancePayment
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim FrIRR As New FrInsurancePaymentReport : Main.RF.Run(FrIRR)
            Case Mn_AuditTrail
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim FrAuditTrail As New FrRptAuditTrail : Main.RF.Run(FrAuditTrail)
            ' Insurance patients opens with no printer check and no WaitShow, unlike the
            ' neighbouring report cases.
            Case Mn_RptInsuredPatients : Dim FR As New FrInsurancePatients : Main.RF.Run(FR)

            Case Mn_Bdays
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrBirthdays : Main.RF.Run(Fr)
            Case Mn_RptCharges
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrRptCharges : Main.RF.Run(Fr)
            Case Mn_RptClaimsStatus
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim FrCL As New FrRptClaimsStatus : Main.RF.Run(FrCL)
            Case Mn_RptCreditBalance
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim FrCrB As New FrRptCreditBalance : Main.RF.Run(FrCrB)
            Case Mn_RptProcList
                If Not Main.IsInstalledPrinters() Then Exit Sub
                ' The report object is built here and shown in a viewer parented to the main MDI
                ' form; this case calls WaitDelete itself after Show.
                Main.WaitShow() : Dim Rpt As New RptDiagnosisList()
                Dim oFrReportsViewer As New FrReportsViewer(Rpt)
                oFrReportsViewer.MdiParent = Main.oFrMain
                oFrReportsViewer.Show()
                Main.WaitDelete()

            Case Mn_RptDiagnosList
                Main.WaitDelete() : Dim Fr As New FrDiagnosReportSetup : Main.RF.Run(Fr) : Main.WaitDelete()
            Case Mn_RptInsurance
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrInsurance : Main.RF.Run(Fr)
            Case Mn_RptInsured
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrInsured : Main.RF.Run(Fr)
            Case Mn_RptMonthlySummary
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrMonthlySum : Main.RF.Run(Fr)
            Case Mn_RptPatDetail
                If Not Main.IsInstalledPrinters() Then Exit Sub
                ' RunReport is called and the object is disposed straight after it returns; the
                ' same pattern is used for payments, procedure codes, phones and users.
                Main.WaitShow() : Dim FrPatDtl As New RptPatDetail
                FrPatDtl.RunReport()
                FrPatDtl.Dispose()

            Case Mn_RptPatLedger
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrRptPatientLedger
                Main.RF.Run(Fr)
            Case Mn_RptPayments
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Rpt As New RptPayments()
                Rpt.RunReport()
                Rpt.Dispose()

            Case Mn_RptProceduresPayAdj
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrRptProcedures : Main.RF.Run(Fr)
            Case Mn_RptProcedureCharges
                If Not Main.IsInstalledPrinters() Then Exit Sub
                ' Procedure charges open modally and are disposed here rather than passed to
                ' Main.RF.Run.
                Main.WaitShow() : Dim Fr As New FrRptProcedureCharges : Fr.ShowDialog() : Fr.Dispose()
            Case Mn_RptProcedureCodes
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Rpt As New RptProcedureCodes()
                Rpt.RunReport()
                Rpt.Dispose()

            Case Mn_Recall
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrRecall : Main.RF.Run(Fr)
            Case Mn_RptReferrals
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrReferrals : Main.RF.Run(Fr)
            Case Mn_RptSalesTax
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrRptSalesTax : Main.RF.Run(Fr)
            Case Mn_RptSchedGetProv
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrRptSchedGetProv : Main.RF.Run(Fr)
            Case Mn_RptSchedGetProv2
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrRptSchedGetProv2 : Main.RF.Run(Fr)
            Case Mn_SuperBill
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrSuperBill : Main.RF.Run(Fr)
            Case Mn_Phones
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Rpt As New RptPhones()
                Rpt.RunReport()
                Rpt.Dispose()

            Case Mn_RptTransact
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim FrT As New FrRptTransact
                ' The transactions report opens as a non-modal MDI child of the main form.
                FrT.MdiParent = Main.oFrMain : FrT.Show()
            Case Mn_RptUsers
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Rpt As New RptUsers()
                Rpt.RunReport()
                Rpt.Dispose()

            Case Mn_RptPatGroups
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrRptPatientsPerPatGroup : Main.RF.Run(Fr)
            Case Mn_RptReferringPhysician
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrReferringPhysician : Main.RF.Run(Fr)
            Case Mn_RptProviders
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrProvidersRep : Main.RF.Run(Fr)
            Case Mn_PriorAuth
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrPriorAutRep : Main.RF.Run(Fr)
            Case Mn_Bill_Paper
                ' The sample-practice guard is checked first, so a refusal ends the case before
                ' the printer check runs.
                If Not SamplePracticeGuard.AssertClaimSubmissionOutputAllowed("Batch paper claim printing") Then Exit Sub
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow()
                Dim Fr As New FrBill(FrBill.BillTypeEnum.PAPER) : Main.RF.Run(Fr)
            Case Mn_Bill_Electron
                If Not SamplePracticeGuard.AssertOutboundAllowed("Electronic claim submission") Then Exit Sub
                ' In demo mode, electronic billing only shows an information message and returns.
                If Main.IsDemoMode Then
                    MsgBox("Not Active in Demo Mode", Main.CStl(MsgBoxStyle.Information), Main.C_ZENTEVEL) : Exit Sub
                Else : Main.WaitShow()
                    Dim Fr As New FrBill(FrBill.BillTypeEnum.ELECTRONIC) : Main.RF.Run(Fr)
                End If
            Case Mn_RFA
                Dim Fr As New FrRFA : Main.RF.Run(Fr)
            Case Mn_PrOfSer
                Dim Fr As New FrProofOfService : Main.RF.Run(Fr)
            Case Mn_RptUB04
                Dim FrU04 As New FrRptUB04ServiceLines : FrU04.ShowDialog()
            Case Mn_TemplateDocument
                Main.WaitShow() : Main.WM.RunDocumentCreator()
            Case Mn_Users
                Main.WaitShow() : Dim Fr As New FrUsers : Main.RF.Run(Fr)
            Case Mn_Reindex
                Dim Fr As New FrReindex : Fr.ShowDialog() : Fr.Dispose()
                ' A single-line If chained across continuation lines. Rerun or close-in-progress
                ' closes the main form; otherwise a pending shutdown runs CloseMELVENIA and then
                ' ShutDownWindows; otherwise Main.SI and Main.SH are replaced with new SysInfo and
                ' Schedules objects.
                If Main.IsNeedReRun Or Main.IsCloseMELVENIABegin Then Main.oFrMain.Close() _
                Else If Main.IsShutDownStart Then Main.oFrMain.CloseMELVENIA() : Main.ShutDownWindows() _
                Else Main.SI = New SysInfo : Main.SH = New Schedules
            Case Mn_RepSetup
                ' Report setup passes False to IsInstalledPrinters, unlike every other printer
                ' check here.
                If Not Main.IsInstalledPrinters(False) Then Exit Sub
                Main.WaitShow() : Dim Fr As New FrReportsSetup : Main.RF.Run(Fr)
            Case Mn_Setup_Others
                Main.WaitShow() : Dim Fr As New FrTypes : Main.RF.Run(Fr)
            Case Mn_Register 'SERIAL NUMBER
                Main.WaitShow() : Dim Fr As New FrLicGetSerial : Fr.ShowDialog()
                ' On OK, the dialog is disposed and IsNeedReRun is set before CloseMELVENIA runs. On
                ' any other result, the dialog is only disposed.
                If Fr.DialogResult = DialogResult.OK Then Fr.Dispose() : Main.IsNeedReRun = True : Main.oFrMain.CloseMELVENIA() Else Fr.Dispose()
            Case Mn_Mix : Main.WaitShow() : Dim FrM As New FrMixData : FrM.ShowDialog() : FrM.Dispose()
            Case Mn_FixIcd : Dim Fr As New FrDiagnosFix : Fr.ShowDialog()
            Case Mn_Download_ICD
                Dim Fr As New FrICD2020Updater : Fr.ShowDialog()
            Case Mn_HL7Sync : Dim FrHL7Sync As New FrHL7Sync : FrHL7Sync.MdiParent = Main.oFrMain : FrHL7Sync.Show()
            Case Mn_Import : Main.WaitShow() : Dim Fr As New FrImport : Fr.ShowDialog() : Fr.Dispose()
            Case Mn_ImportPBX : Main.WaitShow() : Dim Fr As New FrImportPBX : Fr.ShowDialog() : Fr.Dispose()
            Case Mn_ImportCodes
                Dim Fr As New FrProcCodeImport
                ' Import codes goes through Main.RF.RunModal instead of Run, with no WaitShow.
                Main.RF.RunModal(Fr)
            Case Mn_Export
                ' Export checks the outbound guard before opening its dialog, with no printer
                ' check or WaitShow.
                If Not SamplePracticeGuard.AssertOutboundAllowed("Data export") Then Exit Sub
                Dim Fr As New FrExport : Fr.ShowDialog() : Fr.Dispose()

            Case Mn_Converter
                Dim FrC As New FrConverter : FrC.ShowDialog() : FrC.Dispose()

            Case Mn_Backup : Main.WaitShow() : Dim Fr As New FrBackup : Fr.ShowDialog() : Fr.Dispose()
            ' CloseMELVENIA runs only when the restore dialog set IsNeedReRun. GoTo ExMn leaves the
            ' Select, which has the same effect as falling through.
            Case Mn_Restore : Main.WaitShow() : Dim Fr As New FrRestore : Fr.ShowDialog() : Fr.Dispose() : If Main.IsNeedReRun = True Then Main.WaitShow() : Main.oFrMain.CloseMELVENIA() Else GoTo ExMn
            Case Mn_Archive
                Dim FrA As New FrArchive : FrA.ShowDialog() : FrA.Dispose()
            ' The network dialog can request a rerun in the same way. When it does, the main form
            ' closes through CloseMELVENIA.
            Case Mn_Network : Main.WaitShow() : Dim Fr As New FrNetwork : Fr.ShowDialog() : Fr.Dispose() : If Main.IsNeedReRun = True Then Main.WaitShow() : Main.oFrMain.CloseMELVENIA() Else GoTo ExMn
            ' Same rerun test as Network but without the GoTo; with IsNeedReRun False, the case
            ' simply ends.
            Case Mn_DataSets : Main.WaitShow() : Dim FrDSN As New FrDatasetNames : FrDSN.ShowDialog() : FrDSN.Dispose() : If Main.IsNeedReRun = True Then Main.WaitShow() : Main.oFrMain.CloseMELVENIA()
            Case Mn_Partners : Main.WaitShow() : Dim FrPart As New FrPartners : FrPart.ShowDialog() : FrPart.Dispose()
            ' Starts Internet Explorer on the support link. Process.Start throws if the executable
            ' cannot be started, and this case has no Try around it.
            Case Mn_MedSupportOnline : Process.Start("IExplore.exe", Main.C_MEDSUPPORTLINK)
            ' Uses the FrMain field passed to the constructor, not Main.oFrMain.
            Case Mn_MedHelpOnline : Call FrMain.ShowManualOnline(Main.C_MEDMANUAL_ONLINE)

            Case Mn_About : Dim Fr As New FrAbout : Main.RF.Run(Fr)
            Case Mn_SetupWizard
                ' In a sample practice the wizard does nothing. Otherwise, first-run is marked
                ' incomplete before the onboarding dialog opens.
                If SamplePracticeGuard.IsSamplePractice Then Exit Sub
                Main.SetFirstRunCompleted(False)
                Dim fr As New FrOnboarding : fr.ShowDialog() : fr.Dispose()
            ' Sets the tutorial flag and then calls RePos on the FrMain field; FillMenu is not
            ' rerun, so the menu entries do not change.
            Case Mn_DemoStart : Main.IsDemoTutorial = True : FrMain.RePos()
            ' Shows the active MDI child's name, position and size in a message; with no active
            ' child, nothing is shown.
            Case Mn_REW : Dim FrActive As System.Windows.Forms.Form : FrActive = FrMain.ActiveMdiChild
                If Not (FrActive Is Nothing) Then
                    Main.ms("Form: " & FrActive.Name & ControlChars.Cr & "Left: " & FrActive.Left.ToString & ControlChars.Cr & "Top: " & FrActive.Top.ToString & _
                            ControlChars.Cr & ControlChars.Cr & "Width: " & FrActive.Width.ToString & ControlChars.Cr & "Height: " & FrActive.Height.ToString)
                End If
            Case Mn_Options
                Main.WaitShow() : Dim Fr As New FrOptions : Main.RF.Run(Fr)
            Case Mn_PayAlerts
                Main.WaitShow() : Dim Fr As New FrClaimAlerts : Main.RF.Run(Fr)
            Case Mn_SysInfo
                Main.WaitShow() : Dim Fr As New FrSysInfoEdit(False) : Main.RF.Run(Fr)
            Case Mn_Statements
                ' Statements passes three steps in order: the outbound guard, then printers, then
                ' WaitShow, before Statements.Run receives the main form.
                If Not SamplePracticeGuard.AssertOutboundAllowed("Statements") Then Exit Sub
                If Not Main.IsInstalledPrinters() Then Exit Sub
                Main.WaitShow()
                Statements.Run(Main.oFrMain)

            Case Mn_Pay
                Main.WaitShow() : Dim Fr As New FrPayAdjustments : Main.RF.Run(Fr)
            Case Mn_BulkPosting
                Main.WaitShow() : Dim Fr As New FrRapidBulkPosting : Main.RF.Run(Fr)
            Case Mn_Transactions : Main.WaitShow() : Dim Fr As New FrTransactionsSelPat : Main.RF.Run(Fr)
            ' Ids 5 and 43 both open FrTest non-modally; 43 is the id of the [TEST] item added for
            ' IsDev.
            Case 5 : Dim Fr As New FrTest : Fr.Show()
            Case 43 : Dim Fr As New FrTest : Fr.Show()
            Case Mn_DiagFix : Dim Fr As New FrICD9Converter : Fr.ShowDialog()

            ' Exits straight through Application.Exit, without the CloseMELVENIA path that Mn_Exit
            ' uses.
            Case 42 : Main.WaitShow() : Application.Exit()
            Case Mn_ExtAPITest
                If Not SamplePracticeGuard.AssertOutboundAllowed("External API access") Then Exit Sub
                Dim Fr As New FrExtAPITest : Fr.ShowDialog()
            Case Mn_MedicareWebSite
                If Not SamplePracticeGuard.AssertOutboundAllowed("Clearinghouse portal") Then Exit Sub
                ' Reads EDIWebsite from Main.SI at click time, after the outbound guard.
                Main.RunBrowser(Main.SI.EDIWebsite)
            Case Mn_Migrate
                Dim Fr As New FrMigrate : Main.RF.RunModal(Fr)
                ' Same three-way follow-up as the Reindex case, run after the migration form
                ' returns from RunModal.
                If Main.IsNeedReRun Or Main.IsCloseMELVENIABegin Then Main.oFrMain.Close() _
                Else If Main.IsShutDownStart Then Main.oFrMain.CloseMELVENIA() : Main.ShutDownWindows() _
                Else Main.SI = New SysInfo : Main.SH = New Schedules
            Case Mn_Support, Mn_SqlCommander : Dim Fr As New FrSupport : Fr.ShowDialog()
            Case Mn_OperationCenter : Dim FrO As New FrRevenueCycle : FrO.MdiParent = Main.oFrMain : FrO.Show()
            Case Mn_DashBoard
                ' A verified sample practice gets the explore view on the main form instead of the
                ' dashboard.
                If SamplePracticeGuard.IsVerifiedSamplePractice Then
                    Main.oFrMain.ShowSamplePracticeExplore(True)
                    Exit Sub
                End If
                Main.WaitShow()
                ' The dashboard is declared as bsFormRf and passed to Run with a second argument
                ' of True, unlike the other calls.
                Dim fr As bsFormRf = New FrDashBoard
                Main.RF.Run(fr, True)
            ' Rewrites the INI file at IniFilePath plus IniFile. It keeps the current server,
            ' user, pooling, port and backup path, stores the password through
            ' GetEncryptedPassword and sets DATABASE to demo. It then sets IsNeedReRun and DbName
            ' and closes the main form.
            Case -9998
                Dim FL As New FileIni
                FL.LoadINI(Main.IniFilePath & Main.IniFile)
                FL.SetValue("SERVER", Main.DbServer)
                FL.SetValue("USERID", Main.DbUserId)
                FL.SetValue("PASSWORD", Main.GetEncryptedPassword(Main.DbPassWord))
                FL.SetValue("DATABASE", "demo")
                FL.SetValue("POOLING", Main.DbPooling)
                FL.SetValue("PORT", Main.DbPort) 'Mysql 8.0
                FL.SetValue("BACKUPPATH", Main.BackupPath)
                FL.SaveINI(Main.IniFilePath & Main.IniFile)
                Main.IsNeedReRun = True
                Main.DbName = "DEMO"
                Main.oFrMain.Close()
            ' Same sequence as the case above, with PHBDATA as the database in both the INI file
            ' and DbName.
            Case -9999
                Dim FL As New FileIni
                FL.LoadINI(Main.IniFilePath & Main.IniFile)
                FL.SetValue("SERVER", Main.DbServer)
                FL.SetValue("USERID", Main.DbUserId)
                FL.SetValue("PASSWORD", Main.GetEncryptedPassword(Main.DbPassWord))
                FL.SetValue("DATABASE", "PHBDATA")
                FL.SetValue("POOLING", Main.DbPooling)
                FL.SetValue("PORT", Main.DbPort) 'Mysql 8.0
                FL.SetValue("BACKUPPATH", Main.BackupPath)
                FL.SaveINI(Main.IniFilePath & Main.IniFile)
                Main.IsNeedReRun = True
                Main.DbName = "PHBDATA"
                Main.oFrMain.Close()
            ' Ids listed here are accepted with no action, so clicking a parent entry such as
            ' UB-04 or Import & Export does not reach Case Else.
            Case Mn_DemoHelp, Mn_ImportExport, Mn_UB04, 2, 93
            Case Else
                ' Any unmatched id shows Er191 followed by the id, so a clickable item whose id
                ' has no case here is reported when clicked.
                Main.ms("Er191:" & Id.ToString)
        End Select
' Target of the GoTo statements in the Restore and Network cases; the Sub ends right after it.
ExMn:
    End Sub
    ''' <summary>
    ''' Creates a top-level menu whose Name is MN plus the id (Id 52 gives MN52) and whose Tag is
    ''' the id. No Click handler is attached, so clicking it only drops down its items.
    ''' </summary>
    Friend Sub Add0Menu(ByVal Id As Integer, ByVal Text As String, ByVal ShortCut As Shortcut, ByVal oIcon As System.Drawing.Image)
        Dim oMnItem As New Forms.ToolStripMenuItem(Text)
        oMnItem.Name = "MN" & Id.ToString
        oMnItem.Tag = Id
        If oIcon IsNot Nothing Then oMnItem.Image = oIcon
        ' A ToolStripMenuItem's dropdown is a ToolStripDropDownMenu, so this cast holds. The image
        ' margin is turned on so that icons of child items show.
        CType(oMnItem.DropDown, Forms.ToolStripDropDownMenu).ShowImageMargin = True : oMnItem.DropDown.ShowItemToolTips = False
        MnMain.Items.Add(oMnItem)
    End Sub
    ''' <summary>
    ''' Top-level entry that acts on click, because its handler sends the Tag to RunMenu. Any Add1
    ''' call made while it is the last top-level item lands in its dropdown.
    ''' </summary>
    Friend Sub Add0Item(ByVal Id As Integer, ByVal Text As String, ByVal ShortCut As Shortcut, ByVal oIcon As System.Drawing.Image)
        Dim oMnItem As New Forms.ToolStripMenuItem(Text)
        oMnItem.Name = "MN" & Id.ToString
        oMnItem.Tag = Id
        If oIcon IsNot Nothing Then oMnItem.Image = oIcon
        MnMain.Items.Add(oMnItem)
        AddHandler oMnItem.Click, AddressOf MnItemClicked
    End Sub
    ''' <summary>
    ''' Clickable top-level item with custom colours and left alignment, and no icon.
    ''' </summary>
    Friend Sub AddSpecialItem(ByVal Id As Integer, ByVal Text As String, ByVal backColor As Color, ByVal foreColor As Color)
        Dim oMnItem As New Forms.ToolStripMenuItem(Text)
        oMnItem.Name = "MN" & Id.ToString
        oMnItem.Tag = Id
        oMnItem.BackColor = backColor
        oMnItem.ForeColor = foreColor
        oMnItem.Alignment = ToolStripItemAlignment.Left
        MnMain.Items.Add(oMnItem)
        AddHandler oMnItem.Click, AddressOf MnItemClicked
    End Sub
    ''' <summary>
    ''' Like Add0Item, but inserts at nPos, which must lie between 0 and the current item count or
    ''' Insert throws. An item inserted before the end does not change which item the Add1 helpers
    ''' target, since they always use the last one.
    ''' </summary>
    Friend Sub Add0ItemAtPos(ByVal Id As Integer, ByVal Text As String, ByVal ShortCut As Shortcut, ByVal oIcon As System.Drawing.Image, ByVal nPos As Integer)
        Dim oMnItem As New Forms.ToolStripMenuItem(Text)
        oMnItem.Name = "MN" & Id.ToString
        oMnItem.Tag = Id
        If oIcon IsNot Nothing Then oMnItem.Image = oIcon
        MnMain.Items.Insert(nPos, oMnItem)
        AddHandler oMnItem.Click, AddressOf MnItemClicked
    End Sub

    ''' <summary>
    ''' Adds a clickable entry to the dropdown of the last top-level item. MnMain must already hold
    ''' at least one item, and the last must be a ToolStripMenuItem: an empty strip makes the index
    ''' -1, and another item type fails the cast. enabled defaults to True.
    ''' </summary>
    Friend Sub Add1Item(ByVal Id As Integer, ByVal Text As String, ByVal ShortCut As Shortcut, ByVal oIcon As System.Drawing.Image, Optional enabled As Boolean = True)
        Dim oMnItem As New Forms.ToolStripMenuItem(Text)
        oMnItem.Name = "MN" & Id.ToString
        oMnItem.Tag = Id
        oMnItem.Enabled = enabled
        If oIcon IsNot Nothing Then oMnItem.Image = oIcon
        CType(MnMain.Items(MnMain.Items.Count - 1), Forms.ToolStripMenuItem).DropDownItems.Add(oMnItem)
        AddHandler oMnItem.Click, AddressOf MnItemClicked
    End Sub
    ''' <summary>
    ''' Adds a submenu parent to the last top-level dropdown, with no Click handler. It stays the
    ''' target of Add2Item until another entry follows it.
    ''' </summary>
    Friend Sub Add1Menu(ByVal Id As Integer, ByVal Text As String, ByVal ShortCut As Shortcut, ByVal oIcon As System.Drawing.Image)
        Dim oMnItem As New Forms.ToolStripMenuItem(Text)
        oMnItem.Name = "MN" & Id.ToString
        oMnItem.Tag = Id
        If oIcon IsNot Nothing Then oMnItem.Image = oIcon
        CType(MnMain.Items(MnMain.Items.Count - 1), Forms.ToolStripMenuItem).DropDownItems.Add(oMnItem)
    End Sub
    ''' <summary>
    ''' Nests an entry two levels deep, into the last entry of the last top-level dropdown. That
    ''' entry must be a menu item: right after Add1Sep the cast fails on the separator, and right
    ''' after Add1Item the entry nests under that clickable item, as with UB-04.
    ''' </summary>
    Friend Sub Add2Item(ByVal Id As Integer, ByVal Text As String, ByVal ShortCut As Shortcut, ByVal oIcon As System.Drawing.Image)
        Dim oMnItem As New Forms.ToolStripMenuItem(Text)
        oMnItem.Name = "MN" & Id.ToString
        oMnItem.Tag = Id
        If oIcon IsNot Nothing Then oMnItem.Image = oIcon
        With CType(MnMain.Items(MnMain.Items.Count - 1), Forms.ToolStripMenuItem)
            CType(.DropDownItems(.DropDownItems.Count - 1), Forms.ToolStripMenuItem).DropDownItems.Add(oMnItem)
            AddHandler oMnItem.Click, AddressOf MnItemClicked
        End With
    End Sub
    ''' <summary>
    ''' Separators also carry the id as their Tag but get no handler. FillMenu passes Mn_Sep every
    ''' time, so many separators share one Name.
    ''' </summary>
    Friend Sub Add1Sep(ByVal Id As Integer)
        Dim oMnItem As New System.Windows.Forms.ToolStripSeparator
        oMnItem.Name = "MN" & Id.ToString
        oMnItem.Tag = Id
        CType(MnMain.Items(MnMain.Items.Count - 1), Forms.ToolStripMenuItem).DropDownItems.Add(oMnItem)

    End Sub
    ''' <summary>
    ''' Shared Click handler. The Add helpers store an Integer in Tag, so CInt recovers the id. The
    ''' sender cast holds because only ToolStripMenuItem instances get this handler.
    ''' </summary>
    Private Sub MnItemClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RunMenu(CInt(CType(sender, Forms.ToolStripMenuItem).Tag))
    End Sub
    ''' <summary>
    ''' Runs Dispose(True) and then suppresses finalization, following the usual dispose pattern.
    ''' </summary>
    Friend Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    ''' <summary>
    ''' Only drops the references to the main form and the strip; the items and their Click handlers
    ''' stay on the strip.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            FrMain = Nothing
            MnMain = Nothing
        End If
    End Sub
End Class
