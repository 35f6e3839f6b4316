' Shared helpers for the Main module: connection settings in the ini file, per-database dashboard
' flags, converting database values for WinForms controls, date and year checks, and claim
' insurance, claim-number and diagnosis lookups. LoadIniFile fills the shared Db* fields,
' BackupPath and the ApplicationDm log and printer settings. SaveIniFile writes those same Db*
' fields back, so it relies on them having been loaded or edited first. Several validators share
' the SI settings object and the 12/30/1899 empty-date convention. They show a message box and
' return False on rejection, so callers just stop when the result is False.
Imports RalmeVio.Utils_Module
Imports RalmeVio.Settings
Imports RalmeVio.DataModule
Imports RalmeVio.DataInterface
Imports System.Threading
Imports System.IO
Imports System
Imports System.Collections
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Text
Imports System.Diagnostics
Imports System.Security.Cryptography
Imports MySql.Data.Types
Imports System.Text.RegularExpressions

Partial Module Main

    ''' <summary>
    ''' Any stored value other than "True" in any letter case counts as not dismissed, including the
    ''' "False" default used when the key is missing.
    ''' </summary>
    Friend Function IsOnboardingProgressDismissed() As Boolean
        Return String.Equals(GetSetting(DASHBOARD_SETTINGS_APP, DASHBOARD_SETTINGS_SECTION, OnboardingProgressDismissSettingName(), "False"), "True", StringComparison.OrdinalIgnoreCase)
    End Function

    Friend Sub DismissOnboardingProgressCard()
        SaveSetting(DASHBOARD_SETTINGS_APP, DASHBOARD_SETTINGS_SECTION, OnboardingProgressDismissSettingName(), "True")
    End Sub

    ''' <summary>
    ''' The key is made per database, so dismissing the card for one database leaves it showing for
    ''' others; a DbName of " clinic " gives "OnboardingProgressDismissed_CLINIC".
    ''' </summary>
    Friend Function OnboardingProgressDismissSettingName() As String
        Return "OnboardingProgressDismissed_" & DbName.Trim.ToUpper
    End Function

    ''' <summary>
    ''' Does nothing when the main form or its toolbar is absent, or when the dashboard button is
    ''' missing or hidden. Any exception while building or showing the reminder is swallowed, so the
    ''' hint can never break the caller.
    ''' </summary>
    Friend Sub ShowSetupAssistantHint()
        If oFrMain IsNot Nothing AndAlso oFrMain.TbMain IsNot Nothing Then
            Try
                Dim btDashboard As ToolStripItem = oFrMain.TbMain.Items("BtDashboard")
                If btDashboard Is Nothing OrElse Not btDashboard.Visible Then
                    Return
                End If
                ' The button's Bounds are relative to the toolbar, so they are converted to screen
                ' coordinates before the reminder is positioned next to it.
                Dim targetBounds As Rectangle = oFrMain.TbMain.RectangleToScreen(btDashboard.Bounds)
                Using reminder As New FrOnboardingReminder()
                    reminder.AnchorToTarget(targetBounds)
                    reminder.ShowDialog(oFrMain)
                End Using
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Packs "Major.Minor.Revision" into one comparable integer: "2.5.13" gives 2*1000000 + 5*1000
    ''' + 13 = 2005013. "7" has no dots and gives 7. Any part that fails Integer.Parse makes the
    ''' whole result 0.
    ''' </summary>
    Friend Function GetVersionAsInteger(sVer As String) As Integer
        sVer = sVer.Trim
        Dim nMajor As Integer, nMinor As Integer
        Dim nRevision As Integer
        Dim nRet As Integer
        'Major . Minor . Revision
        Try
            ' IndexOf > 0 means a leading dot is not a separator; ".5" reaches Integer.Parse
            ' whole, fails, and returns 0.
            If sVer.IndexOf(".") > 0 Then
                nMajor = Integer.Parse(sVer.Substring(0, sVer.IndexOf(".")))
                sVer = sVer.Substring(sVer.IndexOf(".") + 1)
            End If
            If sVer.IndexOf(".") > 0 Then
                nMinor = Integer.Parse(sVer.Substring(0, sVer.IndexOf(".")))
                sVer = sVer.Substring(sVer.IndexOf(".") + 1)
            End If
            nRevision = Integer.Parse(sVer)
            nRet = nMajor * 1000000 + nMinor * 1000 + nRevision
            Return nRet
        Catch ex As Exception
            Return 0
        End Try
    End Function


    ''' <summary>
    ''' Loads the current file first, then overwrites only these keys and saves to the same path.
    ''' The password is stored encrypted and is read back through DecodeDbPassword in LoadIniFile.
    ''' </summary>
    Friend Function SaveIniFile() As Boolean
        Dim FI As New FileIni
        FI.LoadINI(IniFilePath & IniFile)
        FI.SetValue("SERVER", DbServer)
        FI.SetValue("USERID", DbUserId)
        FI.SetValue("PASSWORD", GetEncryptedPassword(DbPassWord))
        FI.SetValue("DATABASE", DbName)
        FI.SetValue("POOLING", DbPooling)
        FI.SetValue("PORT", DbPort)
        FI.SetValue("BACKUPPATH", BackupPath)
        FI.SaveINI(IniFilePath & IniFile)
        Return True
    End Function

    ''' <summary>
    ''' Returns False only when the file cannot be loaded; in that case the ApplicationDm log and
    ''' printer settings below are not applied.
    ''' </summary>
    Friend Function LoadIniFile() As Boolean
        ' When run from the external API, ExePath is itself used as the folder. Otherwise the
        ' folder is taken from ExePath with Path.GetDirectoryName.
        If IsRunFromExtAPI Then
            IniFile = "conf.ini"
            IniFilePath = ExePath & Path.DirectorySeparatorChar
        Else
            IniFile = "conf.ini"
            IniFilePath = Path.GetDirectoryName(ExePath) & Path.DirectorySeparatorChar
        End If
        Dim F As New ApplicationSettings
        Dim REPDISP As String = ""
        If F.LoadFromFile(IniFilePath & IniFile) Then
            ' Server, database and pooling values are upper-cased; user id, port and backup path
            ' are only trimmed.
            DbServer = F.getValue("SERVER").Trim.ToUpper
            DbUserId = F.getValue("USERID").Trim
            DbPassWord = DecodeDbPassword(F.getValue("PASSWORD").Trim.ToString())
            DbName = F.getValue("DATABASE").Trim.ToUpper
            DbPooling = F.getValue("POOLING").Trim.ToUpper
            DbPort = F.getValue("PORT").Trim
            BackupPath = F.getValue("BACKUPPATH").Trim
            REPDISP = F.getValue("REPDISP")
            ' REPDISP must hold exactly four comma-separated parts, taken in order as X1, X2, Y1,
            ' Y2; any other count leaves the RepDisp fields unchanged.
            If Not REPDISP Is Nothing AndAlso REPDISP.Trim.ToUpper.Length > 0 Then
                Dim aa() As String = REPDISP.Split(",")
                If aa.Length = 4 Then
                    RepDispX1 = aa(0)
                    RepDispX2 = aa(1)
                    RepDispY1 = aa(2)
                    RepDispY2 = aa(3)
                End If
            End If
            LicenseStorageMode = F.getValue("LICENSESTORAGEMODE")  ' Gets the license storage mode
            ' The developer switch is ignored when running from the external API.
            If Not IsRunFromExtAPI Then
                If F.getValue("DM") = "191" Then
                    IsDev = True
                    IsUser = False
                    cUser = "DM"
                End If
            End If
        Else
            Return False
        End If
        ApplicationDm.setErrFile(F.getValue("ERRORLOG"))
        ApplicationDm.setDiagFile(F.getValue("DEBUGLOG"))
        ApplicationDm.setPrinterName(F.getValue("DEFPRINT"))
        ApplicationDm.setPrinterPage(F.getValue("PAGPRINT"))
        Return True
    End Function

    ''' <summary>
    ''' Int(100 * Rnd()) yields 0 to 99, so the result falls between -49 and 50 inclusive.
    ''' </summary>
    Friend Function GetRandPos() As Integer
        Return 50 - CInt(Int(100 * Rnd()))
    End Function

    ''' <summary>
    ''' DoEvents handles pending window messages once before the thread sleeps; the UI stays
    ''' unresponsive for the rest of nDelay milliseconds.
    ''' </summary>
    Friend Sub Delay(ByVal nDelay As Integer)
        Application.DoEvents()
        Thread.Sleep(nDelay)
    End Sub

    ''' <summary>
    ''' Nothing and DBNull both show as 0; any other value goes through CDec, which throws if it is
    ''' not numeric.
    ''' </summary>
    Friend Sub FillDecimalValue(ByVal Nm As bsMask.bsDecimalTextBox, ByVal Value As Object)
        If Value Is Nothing OrElse TypeOf (Value) Is DBNull Then
            Nm.Value = 0
        Else
            Dim Val As Decimal = CDec(Value)
            Nm.Value = Val
        End If
    End Sub

    ''' <summary>
    ''' Value must not be Nothing here, because .Trim is called on it directly; the Object overload
    ''' below handles Nothing and DBNull.
    ''' </summary>
    Friend Sub FillTxText(ByVal TxText As System.Windows.Forms.TextBox, ByVal Value As String)
        TxText.Text = Value.Trim
    End Sub

    Friend Sub FillTxText(ByVal TxText As System.Windows.Forms.TextBox, ByVal oValue As Object)
        If oValue Is Nothing OrElse TypeOf (oValue) Is DBNull Then
            TxText.Text = ""
        Else
            TxText.Text = CStr(oValue).Trim
        End If
    End Sub

    ''' <summary>
    ''' The VB Trim function turns Nothing into an empty string. MaxLength only limits typing, so
    ''' text longer than nMaxLen set here is kept.
    ''' </summary>
    Friend Sub FillTxText(ByVal TxText As System.Windows.Forms.TextBox, ByVal Value As String, ByVal nMaxLen As Integer)
        TxText.Text = Trim(Value)
        TxText.MaxLength = nMaxLen
    End Sub

    Friend Sub FillBlText(ByVal ChBoolean As System.Windows.Forms.CheckBox, ByVal Value As Boolean)
        ChBoolean.Checked = Value
    End Sub

    ''' <summary>
    ''' Items are zero-padded "01" to "12", and DropDownList stops free typing, so the selection is
    ''' always one of these twelve strings.
    ''' </summary>
    Friend Sub FillCmMonths(ByVal oCmMonths As System.Windows.Forms.ComboBox)
        Dim nMonth As Integer
        oCmMonths.Items.Clear()
        For nMonth = 1 To 12
            oCmMonths.Items.Add(nMonth.ToString("D02"))
        Next nMonth
        oCmMonths.DropDownStyle = ComboBoxStyle.DropDownList
        oCmMonths.MaxDropDownItems = 12
    End Sub

    Friend Sub WarnEnterData()
        MsgBox("Please fill necessary fields", CStl(MsgBoxStyle.Exclamation), "Save Data")
    End Sub

    Friend Function DateToEmptyString(ByVal dDate As Date) As String
        ' 12/30/1899 is the OLE Automation zero date. It is treated as an empty date here and in
        ' the date checks below; so is 1/1/1900, the print data's and the windows' empty date.
        If dDate = #12/30/1899# OrElse dDate = #1/1/1900# Then
            Return ""
        Else
            Return dDate.ToShortDateString.Trim
        End If
    End Function

    ''' <summary>
    ''' The placeholder "  /  /    " has the same ten-character width as MM/dd/yyyy. Unlike
    ''' DateToEmptyString, only the 12/30/1899 date is blanked here.
    ''' </summary>
    Friend Function FieldDateToString(ByVal dField As Object) As String
        If TypeOf (dField) Is DBNull Then
            Return "  /  /    "
        ElseIf CDate(dField) = #12/30/1899# Then
            Return "  /  /    "
        Else
            Return CDate(dField).ToString("MM/dd/yyyy")
        End If
    End Function

    ''' <summary>
    ''' For example, "123456789" gives "123-45-6789". Text shorter than five characters is returned
    ''' as it is.
    ''' </summary>
    Friend Function FieldSSNToString(ByVal sSSN As Object) As String
        ' Splits after the third and fifth characters, so "12345" gives "123-45-" with an empty
        ' last group.
        If TypeOf (sSSN) Is DBNull Then
            Return ""
        Else
            Dim S As String = sSSN.ToString.Trim
            If S.Length = 0 Then
                Return ""
            ElseIf S.Length < 5 Then
                Return S
            Else
                Return (Left(S, 3) + "-" + S.Substring(3, 2) + "-" + S.Substring(5, S.Length - 5))
            End If
        End If
    End Function

    ''' <summary>
    ''' Uses the current date and time, which never equals the empty date, so the result is always a
    ''' real MM/dd/yyyy string.
    ''' </summary>
    Friend Function PrintDate() As String
        Return FieldDateToString(Date.Now)
    End Function

    ''' <summary>
    ''' Stack text is returned only in developer mode, four frames deep; for other users it is
    ''' empty.
    ''' </summary>
    Friend Function GetStack() As String
        If IsDev Then
            Return Main.GetStack(4)
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Frame 0 is this method itself, so the loop starts at frame 1, the caller. Lines are joined
    ''' with carriage returns, and file names and line numbers are present only when debug symbols
    ''' are available.
    ''' </summary>
    Friend Function GetStack(ByVal nDepth As Integer) As String
        Dim st As New StackTrace(0, True)
        GetStack = "Stack:"
        For i As Integer = 1 To nDepth
            GetStack += Chr(13) & st.GetFrame(i).GetFileName & " " & st.GetFrame(i).GetMethod.Name & " " & st.GetFrame(i).GetFileLineNumber.ToString
        Next i
    End Function

    ''' <summary>
    ''' Backfills every claim that has an insurance but no IDINSURDET, using the patient's currently
    ''' active insurance rows. Patients with no active rows are skipped and their claims are left
    ''' unchanged.
    ''' </summary>
    Friend Sub UpdateALLClaimInsuranceHistory()
        Dim View As System.Data.DataView
        View = DM.GetData("select * from claims where idinsurdet = 0 and idinsur > 0")
        For nRow As Integer = 0 To View.Count - 1
            Dim nIdClaims As Integer = 0
            Dim nIdPatient As Integer = 0
            nIdPatient = View.Item(nRow)("IDPATIENT")
            nIdClaims = View.Item(nRow)("ID")
            Dim ViewIns As System.Data.DataView
            ViewIns = DM.GetData("SELECT ID,INSTYPE FROM INSURDETAILS WHERE IDPATIENT = " & nIdPatient.ToString & " AND ISACTIVE")
            If ViewIns.Count = 0 Then
                Continue For
            End If
            Dim idPri As Integer = 0
            Dim idSec As Integer = 0
            Dim idTer As Integer = 0
            ' INSTYPE is trimmed and upper-cased before matching. If several active rows share a
            ' type, the last one read wins, and a type with no row stays 0.
            For Each dr As DataRow In ViewIns.Table.Rows
                Select Case dr!INSTYPE.ToString.Trim.ToUpper
                    Case "PRIMARY"
                        idPri = CInt(dr!ID)
                    Case "SECONDARY"
                        idSec = CInt(dr!ID)
                    Case "TERTIARY"
                        idTer = CInt(dr!ID)
                End Select
            Next
            ' IDINSURDET is set to the same id as the primary insurance.
            DM.Execute(String.Format("UPDATE CLAIMS SET IDINSURPRI = {0}, IDINSURDET = {0} , IDINSURSEC = {1} , IDINSURTER = {2} WHERE ID = {3} ", idPri, idSec, idTer, nIdClaims))
        Next
        MsgBox("done")
    End Sub
    ''' <summary>
    ''' Same assignment as the bulk routine, but for a single claim. A zero claim or patient id, or
    ''' no active insurance, leaves the claim unchanged.
    ''' </summary>
    Friend Sub UpdateClaimInsuranceHistory(ByVal IdClaims As Integer, IdPatient As Integer)
        If IdClaims = 0 Or 0 = IdPatient Then Exit Sub
        Dim ViewIns As System.Data.DataView
        ViewIns = DM.GetData("SELECT ID,INSTYPE FROM INSURDETAILS WHERE IDPATIENT = " & IdPatient.ToString & " AND ISACTIVE")
        If ViewIns.Count = 0 Then
            Exit Sub
        End If
        Dim idPri As Integer = 0
        Dim idSec As Integer = 0
        Dim idTer As Integer = 0
        For Each dr As DataRow In ViewIns.Table.Rows
            Select Case dr!INSTYPE.ToString.Trim.ToUpper
                Case "PRIMARY"
                    idPri = CInt(dr!ID)
                Case "SECONDARY"
                    idSec = CInt(dr!ID)
                Case "TERTIARY"
                    idTer = CInt(dr!ID)
            End Select
        Next
        DM.Execute(String.Format("UPDATE CLAIMS SET IDINSURDET = {0}, IDINSURPRI = {0}, IDINSURSEC = {1} , IDINSURTER = {2} WHERE ID = {3} ", idPri, idSec, idTer, IdClaims))
    End Sub

    ''' <summary>
    ''' Writes the given insurance ids without looking them up. The extra IDPATIENT condition means
    ''' nothing is updated if the claim belongs to another patient.
    ''' </summary>
    Friend Sub UpdateClaimInsuranceHistory(ByVal IdClaims As Integer, IdPatient As Integer,
                                           ByVal nIdInsurPri As Integer,
                                           ByVal nIdInsurSec As Integer,
                                           ByVal nIdInsurTer As Integer)
        If IdClaims = 0 Or 0 = IdPatient Then Exit Sub
        DM.Execute(String.Format("UPDATE CLAIMS SET IDINSURPRI = {0} , IDINSURSEC = {1} , IDINSURTER = {2} WHERE ID = {3} AND IDPATIENT = {4} ", nIdInsurPri, nIdInsurSec, nIdInsurTer, IdClaims, IdPatient))
    End Sub

    ''' <summary>
    ''' Non-blank trimmed values are joined with ", " and wrapped in double quotes (Chr(34));
    ''' ("Smith", " ") gives "Smith" in quotes, and two blanks give just two quotes.
    ''' </summary>
    Friend Function ItemsToOneString(ByVal lItem1 As Object, ByVal lItem2 As Object) As String
        Dim s1 As String = CStr(lItem1).Trim
        Dim s2 As String = CStr(lItem2).Trim
        If s1 = "" Then
            If s2 = "" Then
                Return Chr(34) & Chr(34)
            Else
                Return Chr(34) & s2 & Chr(34)
            End If
        Else
            If s2 = "" Then
                Return Chr(34) & s1 & Chr(34)
            Else
                Return Chr(34) & s1 & ", " & s2 & Chr(34)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same rule for three values: blanks are dropped, the others keep their order, so ("A", "",
    ''' "C") gives "A, C" in quotes.
    ''' </summary>
    Friend Function ItemsToOneString(ByVal lItem1 As Object, ByVal lItem2 As Object, ByVal lItem3 As Object) As String
        Dim s1 As String = CStr(lItem1).Trim
        Dim s2 As String = CStr(lItem2).Trim
        Dim s3 As String = CStr(lItem3).Trim
        If s1 = "" Then
            If s2 = "" Then
                If s3 = "" Then
                    Return Chr(34) & Chr(34)
                Else
                    Return Chr(34) & s3 & Chr(34)
                End If
            Else
                If s3 = "" Then
                    Return Chr(34) & s2 & Chr(34)
                Else
                    Return Chr(34) & s2 & ", " & s3 & Chr(34)
                End If
            End If
        Else
            If s2 = "" Then
                If s3 = "" Then
                    Return Chr(34) & s1 & Chr(34)
                Else
                    Return Chr(34) & s1 & ", " & s3 & Chr(34)
                End If
            Else
                If s3 = "" Then
                    Return Chr(34) & s1 & ", " & s2 & Chr(34)
                Else
                    Return Chr(34) & s1 & ", " & s2 & ", " & s3 & Chr(34)
                End If
            End If
        End If
    End Function

    Friend Function IsInstalledPrinters() As Boolean
        Return IsInstalledPrinters(True)
    End Function

    ''' <summary>
    ''' Returns False only when no printer is installed at all. Otherwise, if the configured default
    ''' is not among the installed printers, it falls back to the system default printer, stores
    ''' that name in SI.DefPrinterName and can open the report setup form.
    ''' </summary>
    Friend Function IsInstalledPrinters(ByVal lShowPrinterSetup As Boolean) As Boolean
        Dim strCurrrentInstalledPrinters As New System.Collections.Generic.List(Of String)
        Dim printers As PrinterSettings.StringCollection = PrinterSettings.InstalledPrinters
        For Each sPrinter As String In printers
            strCurrrentInstalledPrinters.Add(sPrinter.Trim)
        Next sPrinter
        If strCurrrentInstalledPrinters.Count < 1 Then
            MsgBox("Please install printer to view reports!", CStl(MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation), C_MED)
            Return False
        End If
        For i As Integer = 0 To strCurrrentInstalledPrinters.Count - 1
            ' The names are compared case-insensitively after trimming, because SI.DefPrinterName
            ' is stored upper-cased below.
            If SI.DefPrinterName.Trim.ToUpper = strCurrrentInstalledPrinters(i).ToUpper Then
                Return True
            End If
        Next i

        Dim PD As New PrintDocument
        Dim S As String = PD.PrinterSettings.PrinterName.Trim
        ' An empty system default name falls back to the first installed printer; only S is used
        ' after this, since PD is discarded.
        If S.Length = 0 Then
            S = strCurrrentInstalledPrinters(0).Trim
            PD.PrinterSettings.PrinterName = S
        End If
        PD = Nothing
        MsgBox("Cannot find printer " & Chr(34) & SI.DefPrinterName & Chr(34) & "," & Chr(13) & C_MED & " will use default printer " & Chr(34) & S & Chr(34) & "." & Chr(13) & "Please check default paper size!", CStl(MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation), C_MED)
        SI.DefPrinterName = S.Trim.ToUpper
        If lShowPrinterSetup Then
            WaitShow()
            Dim myFrViewFind As New FrReportsSetup
            RF.RunModal(myFrViewFind)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Maps the CN_ type constants to short display labels; any unlisted value shows as "?".
    ''' </summary>
    Friend Function GetPnbTypeName(ByVal PnbType As Integer) As String
        GetPnbTypeName = ""
        Select Case PnbType
            Case CN_PAYMENT_1
                GetPnbTypeName = "Payment"
            Case CN_BILLED_2
                GetPnbTypeName = "Billed"
            Case CN_ADJUSTMENTS_3
                GetPnbTypeName = "Adjustment"
            Case CN_REFUND_4
                GetPnbTypeName = "Refund"
            Case CN_COPAY_5
                GetPnbTypeName = "CoPay"
            Case CN_DEDUCTIBLE_BILLED_6
                GetPnbTypeName = "Deduc-Bill"
            Case CN_DOCUMENT_7
                GetPnbTypeName = "Document"
            Case CN_REASSIGN_8
                GetPnbTypeName = "Reassign"
            Case CN_DEDUCTIBLE_PAYMENT_9
                GetPnbTypeName = "Deduc-Pay"
            Case CN_PAT_RESPONSIBILITY_10
                GetPnbTypeName = "Pat Response"
            Case CN_INTEREST_RATE_11
                GetPnbTypeName = "Int. Rate"
            Case CN_FILING_FEE_12
                GetPnbTypeName = "Filing Fee"
            Case Else
                GetPnbTypeName = "?"
        End Select
    End Function

    ''' <summary>
    ''' Same mapping for the second type code; the constants are not in numeric order, and unknown
    ''' codes give "?".
    ''' </summary>
    Friend Function GetPnbType2Name(ByVal PnbType2 As Integer) As String
        GetPnbType2Name = ""
        Select Case PnbType2
            Case CN_PRIMARY_1
                GetPnbType2Name = "Primary"
            Case CN_SECONDARY_2
                GetPnbType2Name = "Secondary"
            Case CN_TERTIARY_6
                GetPnbType2Name = "Tertiary"
            Case CN_INDEPENDENT_7
                GetPnbType2Name = "Independent"
            Case CN_PATIENT_3
                GetPnbType2Name = "Patient"
            Case CN_LAWYER_4
                GetPnbType2Name = "Lawyer"
            Case CN_DOCS_5
                GetPnbType2Name = "Docs"
            Case Else
                GetPnbType2Name = "?"
        End Select
    End Function

    ''' <summary>
    ''' Only a claim with a blank CLAIMSNTXT gets a new number. It is the rendering provider's
    ''' PROVCODEID padded to 4 digits plus a new serial padded to 5; code "12" with serial 345 gives
    ''' "001200345".
    ''' </summary>
    Friend Function GenerateClaimId(ByVal IdClaim As Integer) As String
        Dim Row As DataRow
        If IdClaim = 0 Then Return ""
        Row = DM.Claims.GetRowById(IdClaim)
        If Row Is Nothing Then Return ""
        Dim strSNTxt = Row!CLAIMSNTXT.ToString.Trim
        Dim R As String = ""
        If strSNTxt = "" Then
            Dim IdPhys = CInt(Row!IDRENDPROV)
            Dim RowRend As DataRow = DM.Phys.GetRowById(IdPhys)
            If RowRend Is Nothing Then Return ""
            Dim getNewId As Integer 'ID of claims
            Dim N = CStr(RowRend!PROVCODEID).Trim
            ' A blank or non-numeric provider code stops the process before a serial is drawn, so
            ' no serial is used up.
            If N = "" Or Not IsNumeric(N) Then
                Return ""
            End If
            getNewId = GetNewIdClaim()
            R = CInt(N).ToString("0000") & getNewId.ToString("00000")
            ' Both the numeric serial (CLAIMSN) and the combined text (CLAIMSNTXT) are saved on
            ' the claim.
            DM.Execute(String.Format("UPDATE CLAIMS SET CLAIMSN = {0} , CLAIMSNTXT = '{1}' WHERE ID = {2} ", getNewId, R, IdClaim))
        End If
        Return R
    End Function

    ''' <summary>
    ''' A new ClaimsSerialNumbers instance is made on every call; the serial itself comes from its
    ''' GetNewId.
    ''' </summary>
    Public Function GetNewIdClaim() As Integer
        Dim serN As New ClaimsSerialNumbers
        Return serN.GetNewId()
    End Function


    ''' <summary>
    ''' Lengths are checked before trimming, so a name of spaces counts as present; ("Smith",
    ''' "John") gives "Smith, John".
    ''' </summary>
    Public Function GetFullName(ByVal sLastName As String, ByVal sFirstName As String) As String
        If sLastName.Length > 0 Then
            If sFirstName.Length > 0 Then
                Return (sLastName.Trim & ", " & sFirstName.Trim)
            Else
                Return (sLastName)
            End If
        ElseIf sFirstName.Length > 0 Then
            Return sFirstName
        Else
            Return ""
        End If
    End Function
    Public Sub RunBrowser(url As String)
        If (url.Trim.ToUpper.StartsWith("HTTP://") = False) And
            (url.Trim.ToUpper.StartsWith("WWW") = False) And
            (url.Trim.ToUpper.StartsWith("HTTPS://") = False) Then
            tr("Invalid address : " & url)
            Exit Sub
        End If
        System.Diagnostics.Process.Start("IExplore.exe", url)
    End Sub
    ''' <summary>
    ''' The pattern is not anchored, so text passes if any part of it looks like host labels ending
    ''' in a dot and 2 to 9 letters.
    ''' </summary>
    Public Function IsValid_URL_Address(ByVal sURLAdd As String) As Boolean
        Return Regex.IsMatch(sURLAdd, "([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,9}(:\d{1,4})?([-\w\/#~:.?+=&%@~]*)?")
    End Function

    Friend Function GetDiagnosisString(ByVal IdClaim As Integer) As String
        Dim sAns As String = ""
        ' Each of the six diagnosis slots adds its code only when its id is above 0. Codes after
        ' the first carry a leading ", ", so slots 1 and 3 give "A, C". The LEFT JOINs keep the
        ' claim row even when a slot has no matching DIAGNOS row.
        Dim SQL As String = "SELECT CONCAT( " & _
                                 "Q.DIAG1," & _
                                   "Q.DIAG2," & _
                                    "Q.DIAG3," & _
                                     "Q.DIAG4," & _
                                      "Q.DIAG5," & _
                                      "Q.DIAG6)" & _
                              " FROM" & _
                              " (SELECT  " & _
                              "IF(C.IDDIAGNOS1 > 0 ,D1.CODE,'') AS DIAG1," & _
                                " IF(C.IDDIAGNOS2 > 0 ,CONCAT(', ', D2.CODE),'') AS DIAG2," & _
                                 " IF(C.IDDIAGNOS3 > 0 ,CONCAT(', ', D3.CODE),'') AS DIAG3," & _
                                  " IF(C.IDDIAGNOS4 > 0 ,CONCAT(', ', D4.CODE),'') AS DIAG4," & _
                                   " IF(C.IDDIAGNOS5 > 0 ,CONCAT(', ', D5.CODE),'') AS DIAG5," & _
                                    " IF(C.IDDIAGNOS6 > 0 ,CONCAT(', ', D6.CODE),'') AS DIAG6" & _
                                   " FROM CLAIMS C" & _
                                   " LEFT JOIN DIAGNOS D1 ON D1.ID = C.IDDIAGNOS1" & _
                                   " LEFT JOIN DIAGNOS D2 ON D2.ID = C.IDDIAGNOS2" & _
                                   " LEFT JOIN DIAGNOS D3 ON D3.ID = C.IDDIAGNOS3" & _
                                   " LEFT JOIN DIAGNOS D4 ON D4.ID = C.IDDIAGNOS4" & _
                                   " LEFT JOIN DIAGNOS D5 ON D5.ID = C.IDDIAGNOS5" & _
                                   " LEFT JOIN DIAGNOS D6 ON D6.ID = C.IDDIAGNOS6" & _
                                   " WHERE C.ID = " & IdClaim.ToString & ") AS Q"
        ' No row, for example an unknown claim id, leaves the result as an empty string.
        Dim row As DataRow = DM.GetDataRow(SQL)
        If Not row Is Nothing Then
            sAns = (row.Item(0)).ToString.Trim
        End If
        Return sAns
    End Function

    Friend Function IsInsuranceAcceptAssignment(ByVal IdInsur As Integer) As Boolean
        ' True only when the insurance's ASSIGNMENT column is exactly 'Y'.
        Return DM.GetDataFieldBool("SELECT IF(ASSIGNMENT = 'Y',TRUE,FALSE) as ISASSIGNMENT FROM INSUR WHERE ID = " & IdInsur.ToString)
    End Function

    ''' <summary>
    ''' The password is padded with spaces to 30 characters, converted to ASCII bytes, run through
    ''' the encryptor and returned as Base64. An empty password, or any failure while encrypting,
    ''' gives an empty string.
    ''' </summary>
    Friend Function GetEncryptedPassword(Password As String) As String
        If Password.Length = 0 Then Return ""
        Dim encryptor As ICryptoTransform = getUserXXCryptor(True)
        Dim input As Byte() = New ASCIIEncoding().GetBytes(Password.PadRight(30))
        Dim res As String = ""
        Try
            Dim Cipher As Byte() = processUserCrypto(input, encryptor) 'Encription
            res = Convert.ToBase64String(Cipher, 0, Cipher.Length)
        Catch E As Exception
            res = ""
        End Try
        Return res
    End Function


    ''' <summary>
    ''' Normalises a typed year: 5 gives 2005, 99 gives 2099 and 250 gives 1250. 1899, zero or
    ''' negative, 1000 to 1899, and above 2100 all become the current year.
    ''' </summary>
    Friend Function CheckYear(ByVal nYear As Decimal) As Decimal
        If nYear = 1899 Then
            Return Date.Today.Year
        ElseIf nYear <= 0 Then
            Return Date.Today.Year
        ElseIf nYear > 0 And nYear < 100 Then
            Return (2000 + nYear)
        ElseIf nYear > 100 And nYear < 1000 Then
            Return (1000 + nYear)
        ElseIf nYear > 999 And nYear < 1900 Then
            Return Date.Today.Year
        ElseIf nYear > 2100 Then
            Return Date.Today.Year
        End If
        Return nYear
    End Function
    ''' <summary>
    ''' Integer variant: 1899 is replaced by the current year first. Unlike the Decimal overload,
    ''' years 1000 to 1898 are returned unchanged.
    ''' </summary>
    Friend Function CheckYear(ByVal nYear As Integer) As Integer
        If nYear = 1899 Then
            nYear = Date.Today.Year
        End If
        If nYear <= 0 Then
            Return Date.Today.Year
        ElseIf nYear > 0 And nYear < 100 Then
            Return (2000 + nYear)
        ElseIf nYear > 100 And nYear < 1000 Then
            Return (1000 + nYear)
        ElseIf nYear > 2100 Then
            Return Date.Today.Year
        End If
        Return nYear
    End Function

    Friend Function CheckDateForFuture(ByVal lDate As Date) As Boolean
        Return CheckDateForFuture(lDate, False)
    End Function

    ''' <summary>
    ''' Dates after today are rejected only while SI.IsFuture is on. With lAllowEmpty, the
    ''' 12/30/1899 empty date is accepted before any check.
    ''' </summary>
    Friend Function CheckDateForFuture(ByVal lDate As Date, ByVal lAllowEmpty As Boolean) As Boolean
        If lAllowEmpty And lDate = #12/30/1899# Then Return True
        If SI.IsFuture Then
            If lDate <= Date.Today Then
                Return True
            Else
                MsgBox("Future date is not allowed!", CStl(MsgBoxStyle.Exclamation), "Invalid date")
                Return False
            End If
        Else
            Return True
        End If
    End Function

    Friend Function CheckDateForBackDays(ByVal lDate As Date) As Boolean
        Return CheckDateForBackDays(lDate, False)
    End Function

    ''' <summary>
    ''' Equal dates are accepted; only a From date later than the To date is rejected, with a
    ''' message.
    ''' </summary>
    Friend Function CheckDateDuration(ByVal dFrom As Date, ByVal dTo As Date) As Boolean
        If dFrom <= dTo Then
            Return True
        Else
            MsgBox("Date duration is not allowed. Date-From Field must be less than or equal Date-To field!", CStl(MsgBoxStyle.Exclamation), "Invalid date duration")
            Return False
        End If
    End Function

    ''' <summary>
    ''' Allows ASCII letters and digits plus apostrophe, hyphen, @, space, period and comma. An
    ''' empty or all-space value passes. At the first other character, focus moves to obj and False
    ''' is returned.
    ''' </summary>
    Friend Function CheckTxtVal(ByVal sVal As String, ByVal fieldName As String, ByVal obj As Object) As Boolean
        sVal = sVal.Trim.Trim
        If sVal.Length > 0 Then
            Dim lFound As Boolean = True
            Dim ch As Integer
            For i = 0 To sVal.Length - 1
                ch = Asc(sVal(i))
                If ch >= 48 And ch <= 57 _
                    OrElse ch >= 97 And ch <= 122 _
                    OrElse ch >= 65 And ch <= 90 _
                Then Continue For
                Select Case ch
                    Case 39 'char '
                        Continue For
                    Case 45 'char -
                        Continue For
                    Case 64 'char @
                        Continue For
                End Select
                Select Case ch
                    Case 32 'char space
                        Continue For
                    Case 46 'char .
                        Continue For
                    Case 44 'char ,
                        Continue For
                End Select
                lFound = False
                Exit For
            Next i
            If Not lFound Then
                ' obj must be a Control, or this cast throws.
                CType(obj, Control).Focus()
                MsgBox("Please enter valid characters in field [" & fieldName & "]. Valid characters are ( A-Z , - , @ ) only.", CStl(MsgBoxStyle.Exclamation), "Invalid date duration")
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' While SI.IsBackDays is on, the limit is today's midnight minus SI.BackDays days; with
    ''' BackDays 30, any date before that point is rejected.
    ''' </summary>
    Friend Function CheckDateForBackDays(ByVal lDate As Date, ByVal lAllowEmpty As Boolean) As Boolean
        If lAllowEmpty And lDate = #12/30/1899# Then Return True
        If SI.IsBackDays Then
            If lDate >= Date.Today.AddDays(-1 * SI.BackDays) Then
                Return True
            Else
                MsgBox("Past date for more than " & SI.BackDays.ToString & " days is not allowed!", CStl(MsgBoxStyle.Exclamation), "Invalid date")
                Return False
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Counts months from year 0, so consecutive months differ by 1 even across a year end: (2023,
    ''' 12) gives 24288 and (2024, 1) gives 24289.
    ''' </summary>
    Friend Function GetMonthNumber(ByVal nYear As Integer, ByVal nMonth As Integer) As Integer
        Return (nYear * 12 + nMonth)
    End Function

End Module
