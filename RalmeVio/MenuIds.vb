''' <summary>
''' The menu ids: each menu item's Tag, which RunMenu dispatches on. Every id is distinct, and none
''' is one of the literal ids the menu code uses itself (2, 5, 42, 43, 52, 93, -9998, -9999).
''' E_MN names the ids that FrMain's toolbar and its ExtAPI items pass to RunMenu.
''' </summary>
Partial Class Menu

    ''' <summary>
    ''' The ids run without a gap from 101 here to 231 at Mn_DashBoard, one per constant, 131 in
    ''' all. Each literal id the menu code uses is below 101, so any id taken next in this run (232
    ''' and up) also stays clear of them.
    ''' </summary>
    Friend Const Mn_File As Integer = 101
    Friend Const Mn_Sep As Integer = 102
    Friend Const Mn_Exit As Integer = 103
    Friend Const Mn_Help As Integer = 104
    Friend Const Mn_MedSupportOnline As Integer = 105
    Friend Const Mn_ReadMe As Integer = 106
    Friend Const Mn_About As Integer = 107
    Friend Const Mn_DemoStart As Integer = 108
    ''' <summary>
    ''' Mn_Schedules (109) and Mn_Schedule (136) are separate ids. E_MN.Schedules carries 109, so
    ''' the toolbar reaches the item tagged 109, not 136.
    ''' </summary>
    Friend Const Mn_Schedules As Integer = 109
    Friend Const Mn_TDoAdd As Integer = 110
    Friend Const Mn_TDo As Integer = 111
    Friend Const Mn_TDoPrint As Integer = 112
    ''' <summary>
    ''' Mn_Claims (113) and Mn_Claim (114) differ by one. E_MN.Claims and E_MN.New_Claim both carry
    ''' 114, never 113.
    ''' </summary>
    Friend Const Mn_Claims As Integer = 113
    Friend Const Mn_Claim As Integer = 114
    Friend Const Mn_Pay As Integer = 115
    Friend Const Mn_BulkPosting As Integer = 116
    Friend Const Mn_Transactions As Integer = 117
    ''' <summary>
    ''' E_MN.Patient is defined from this constant, so renumbering it changes the enum member as
    ''' well and the two stay equal without a second edit.
    ''' </summary>
    Friend Const Mn_Patient_List As Integer = 118
    Friend Const Mn_Code As Integer = 119
    Friend Const Mn_Facility As Integer = 120
    Friend Const Mn_Insur As Integer = 121
    Friend Const Mn_Diag As Integer = 122
    Friend Const Mn_Medicare As Integer = 123
    Friend Const Mn_Modifier As Integer = 124
    Friend Const Mn_Providers As Integer = 125
    Friend Const Mn_PhysRef As Integer = 126
    Friend Const Mn_Proc As Integer = 127
    Friend Const Mn_VisitTemplate As Integer = 128
    Friend Const Mn_PatGroup As Integer = 129
    Friend Const Mn_PayGroups As Integer = 130
    Friend Const Mn_FeeSch As Integer = 131
    Friend Const Mn_UB04 As Integer = 132
    Friend Const Mn_UB04C As Integer = 133
    Friend Const Mn_AdmTypes As Integer = 134
    Friend Const Mn_BillTypes As Integer = 135
    Friend Const Mn_Schedule As Integer = 136
    Friend Const Mn_SchedOptions As Integer = 137
    Friend Const Mn_ProvSchedules As Integer = 138
    Friend Const Mn_Holiday As Integer = 139
    Friend Const Mn_Report As Integer = 140
    Friend Const Mn_RptClaimManagement As Integer = 141
    Friend Const Mn_RptAging As Integer = 142
    Friend Const Mn_RptClaimsStatus As Integer = 143
    Friend Const Mn_RptCharges As Integer = 144
    Friend Const Mn_RptProcedureCharges As Integer = 145
    Friend Const Mn_RptInsured As Integer = 146
    Friend Const Mn_RptLists As Integer = 147
    Friend Const Mn_AuditTrail As Integer = 148
    Friend Const Mn_RptProcList As Integer = 149
    Friend Const Mn_RptDiagnosList As Integer = 150
    Friend Const Mn_RptProcedureCodes As Integer = 151
    Friend Const Mn_RptProviders As Integer = 152
    Friend Const Mn_RptReferrals As Integer = 153
    Friend Const Mn_RptReferringPhysician As Integer = 154
    Friend Const Mn_RptUsers As Integer = 155
    Friend Const Mn_RptPatGroups As Integer = 156
    Friend Const Mn_RptFinancialManage As Integer = 157
    Friend Const Mn_RptAdjust As Integer = 158
    Friend Const Mn_RptAgingPayments As Integer = 159
    Friend Const Mn_RptCreditBalance As Integer = 160
    Friend Const Mn_InsurancePayment As Integer = 161
    Friend Const Mn_RptMonthlySummary As Integer = 162
    Friend Const Mn_RptPayments As Integer = 163
    Friend Const Mn_RptProceduresPayAdj As Integer = 164
    Friend Const Mn_RptSalesTax As Integer = 165
    ''' <summary>
    ''' Mn_RptTransact (166) is a different id from Mn_Transactions (117). E_MN.Transactions takes
    ''' 117.
    ''' </summary>
    Friend Const Mn_RptTransact As Integer = 166
    Friend Const Mn_RptPatientReports As Integer = 167
    Friend Const Mn_RptInsuredPatients As Integer = 168
    Friend Const Mn_Bdays As Integer = 169
    Friend Const Mn_RptPatDetail As Integer = 170
    Friend Const Mn_RptPatLedger As Integer = 171
    Friend Const Mn_Phones As Integer = 172
    Friend Const Mn_Recall As Integer = 173
    Friend Const Mn_SuperBill As Integer = 174
    Friend Const Mn_PriorAuth As Integer = 175
    Friend Const Mn_RptSch As Integer = 176
    Friend Const Mn_RptSchedGetProv As Integer = 177
    Friend Const Mn_RptSchedGetProv2 As Integer = 178
    Friend Const Mn_RFA As Integer = 179
    Friend Const Mn_PrOfSer As Integer = 180
    Friend Const Mn_RptUB04 As Integer = 181
    Friend Const Mn_TemplateDocument As Integer = 182
    Friend Const Mn_ActionCenter As Integer = 183
    Friend Const Mn_Oper_Billing As Integer = 184
    Friend Const Mn_Bill_Paper As Integer = 185
    Friend Const Mn_Bill_Electron As Integer = 186
    Friend Const Mn_Statements As Integer = 187
    Friend Const Mn_Labels As Integer = 188
    Friend Const Mn_Security As Integer = 189
    Friend Const Mn_Users As Integer = 190
    Friend Const Mn_EnterpriseUserSetup As Integer = 191
    Friend Const Mn_Sys As Integer = 192
    Friend Const Mn_PayAlerts As Integer = 193
    Friend Const Mn_Reindex As Integer = 194
    Friend Const Mn_Archive As Integer = 195
    Friend Const Mn_RepSetup As Integer = 196
    Friend Const Mn_Setup_Others As Integer = 197
    Friend Const Mn_SysInfo As Integer = 198
    Friend Const Mn_Options As Integer = 199
    Friend Const Mn_Register As Integer = 200
    Friend Const Mn_Backup As Integer = 201
    Friend Const Mn_Restore As Integer = 202
    Friend Const Mn_EnterpriseLicense As Integer = 203
    Friend Const Mn_Mix As Integer = 204
    ''' <summary>
    ''' Mn_FixIcd (205) is not the id E_MN.ICD_Convert uses; that member takes Mn_DiagFix (227).
    ''' </summary>
    Friend Const Mn_FixIcd As Integer = 205
    Friend Const Mn_HL7Sync As Integer = 206
    Friend Const Mn_Network As Integer = 207
    Friend Const Mn_DataSets As Integer = 208
    Friend Const Mn_Partners As Integer = 209
    Friend Const Mn_Migrate As Integer = 210
    Friend Const Mn_ImportExport As Integer = 211
    Friend Const Mn_Import As Integer = 212
    Friend Const Mn_ImportPBX As Integer = 213
    Friend Const Mn_ImportCodes As Integer = 214
    Friend Const Mn_Export As Integer = 215
    Friend Const Mn_Converter As Integer = 216
    Friend Const Mn_SqlCommander As Integer = 217
    Friend Const Mn_MedHelpOnline As Integer = 218
    Friend Const Mn_DemoHelp As Integer = 219
    Friend Const Mn_SetupWizard As Integer = 220
    Friend Const Mn_ExtAPITest As Integer = 221
    Friend Const Mn_DiagGroup As Integer = 222
    Friend Const Mn_ProcedureGroup As Integer = 223
    Friend Const Mn_RptInsurance As Integer = 224
    Friend Const Mn_Download_ICD As Integer = 225
    Friend Const Mn_REW As Integer = 226
    Friend Const Mn_DiagFix As Integer = 227
    Friend Const Mn_MedicareWebSite As Integer = 228
    Friend Const Mn_Support As Integer = 229
    Friend Const Mn_OperationCenter As Integer = 230
    ''' <summary>
    ''' This is the highest id in the run, and E_MN.DashBoard copies it.
    ''' </summary>
    Friend Const Mn_DashBoard As Integer = 231

End Class

Partial Module Main

    ''' <summary>
    ''' Every member except Developer is defined from a Menu constant. Casting a member to Integer
    ''' therefore yields exactly the Tag of the matching menu item: E_MN.Patient gives 118, the
    ''' value of Mn_Patient_List.
    ''' </summary>
    Friend Enum E_MN As Integer
        Patient = Menu.Mn_Patient_List
        Provider = Menu.Mn_Providers
        ''' <summary>
        ''' Claims and New_Claim share the value 114. Once converted to Integer the two cannot be
        ''' told apart, and Enum.ToString on 114 may return either name.
        ''' </summary>
        Claims = Menu.Mn_Claim
        New_Claim = Menu.Mn_Claim   ' new claims are added in the claims list
        ''' <summary>
        ''' Forms (185), Electronic (186) and Statements (187) are three consecutive ids taken from
        ''' adjacent Menu constants.
        ''' </summary>
        Forms = Menu.Mn_Bill_Paper
        Electronic = Menu.Mn_Bill_Electron
        Statements = Menu.Mn_Statements
        PayNAdj = Menu.Mn_Pay
        ''' <summary>
        ''' The value is 117, from Mn_Transactions, not the report id Mn_RptTransact (166).
        ''' </summary>
        Transactions = Menu.Mn_Transactions
        Schedules = Menu.Mn_Schedules
        ''' <summary>
        ''' This is the only member not taken from Menu. 43 lies below the 101–231 run, so adding
        ''' Menu constants upward never makes it collide.
        ''' </summary>
        Developer = 43   ' the [TEST] item
        ''' <summary>
        ''' The value is 227, from Mn_DiagFix.
        ''' </summary>
        ICD_Convert = Menu.Mn_DiagFix
        ''' <summary>
        ''' The value is 228, from Mn_MedicareWebSite; the member name is used as it stands.
        ''' </summary>
        ZENTEVEL_Clearing = Menu.Mn_MedicareWebSite
        ''' <summary>
        ''' The value is 230. With DashBoard at 231, these are the two highest ids E_MN reaches.
        ''' </summary>
        RCMModule = Menu.Mn_OperationCenter
        DashBoard = Menu.Mn_DashBoard
    End Enum

End Module
