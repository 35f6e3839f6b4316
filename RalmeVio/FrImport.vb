' Imports pipe-delimited text files of patients, insurance companies or claims through a tabbed
' wizard, writes each record through Main.DM calls, and then shows a summary report. The first tab
' checks the chosen file and import type. Moving to the second tab calls Run, directly in dev mode
' and on a BackgroundWorker otherwise. Run stores the checked radio button in _LoadType. LoadFile
' turns the header line into sHeader and every later line into an entry of arrPatients, arrInsurs
' or arrClaims, and SaveData then saves patients or claims and copies the file to the IMPORTED
' folder. Controls touched off the UI thread go through OnUi, and problems found while saving
' claims go to LstLog, which GoFinish can write to a file before GenerateReport builds its report
' from the same collections.
Imports System.Text.RegularExpressions
Imports ClosedXML.Excel
Imports System.IO

Public Class FrImport
    'Settings
    Dim _LoadType As LoadType = LoadType.None
    ''' <summary>
    ''' Column names from the file's first line. Each data field is matched to the header at the
    ''' same position, so the column order in the file decides which property a value fills.
    ''' </summary>
    Dim sHeader() As String
    ''' <summary>
    ''' Separates both header and data fields. Sub-fields inside a column use other characters: "\"
    ''' in PAN, and ";" in addresses and transactions.
    ''' </summary>
    Dim cSplitChr As Char = "|"c

    'Classes
    Dim arrPatients As New blPatients
    Dim arrInsurs As New blInsurances
    Dim arrClaims As New blClaims

    ''' <summary>
    ''' Runs the import off the UI thread outside dev mode. SavePatients and SaveClaims report
    ''' progress through it, and errors surface in bgw_RunWorkerCompleted.
    ''' </summary>
    Private WithEvents bgw As New System.ComponentModel.BackgroundWorker

    Public Sub New()
        Main.WaitDelete()
        InitializeComponent()
        ' FormNew only sets the wizard buttons for the first tab.
        FormNew()

        'Setup
        bgw.WorkerSupportsCancellation = True
        bgw.WorkerReportsProgress = True
    End Sub


    Private Sub FormNew()
        SetControls()
    End Sub

#Region "Form Core"

    Enum LoadType
        None = 0
        Patients = 1
        Insurances = 2
        Claims = 3
    End Enum

    ''' <summary>
    ''' May run on the worker thread, so the radio buttons are read through OnUi before loading. If
    ''' none is checked, _LoadType becomes None and lines are read but neither parsed nor saved.
    ''' </summary>
    Public Sub Run(ByVal f As String)

        OnUi(Sub()
                 ' Select Case True takes the first checked button in this order.
                 Select Case True
                     Case RbClaims.Checked
                         _LoadType = LoadType.Claims
                     Case RbInsurances.Checked
                         _LoadType = LoadType.Insurances
                     Case RbPatients.Checked
                         _LoadType = LoadType.Patients
                     Case Else
                         _LoadType = LoadType.None
                 End Select
             End Sub)


        ' The Boolean from LoadFile is ignored, so a missing file just leaves the collections
        ' empty and the buttons unchanged.
        LoadFile(f)

    End Sub

    ''' <summary>
    ''' On the last tab Next is disabled and Finish enabled, with visibility left as it is. On any
    ''' other tab Next is shown and Finish is hidden and disabled.
    ''' </summary>
    Private Sub SetControls()
        If wpImport.SelectedIndex = wpImport.TabCount - 1 Then
            BtNext.Enabled = False
            BtFinish.Enabled = True

        Else
            BtNext.Enabled = True
            BtNext.Visible = True

            BtFinish.Enabled = False
            BtFinish.Visible = False
        End If
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        ' In dev mode the dialog result is set to Cancel first. The form is closed on every path.
        If Main.IsDev Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        ElseIf Not bgw.WorkerSupportsCancellation Then
            bgw.CancelAsync()
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns False without changing anything when the file is missing. Otherwise every line is
    ''' parsed before SaveData runs, so each save loop sees the whole collection and its count for
    ''' progress. A file with no lines still reaches SaveData, which then has nothing to save.
    ''' </summary>
    Private Function LoadFile(ByVal f As String) As Boolean

        If System.IO.File.Exists(f) Then
            Dim arLines As New ArrayList
            arLines = Main.ReadFileGetLines(f)

            For i As Integer = 0 To arLines.Count - 1
                If i = 0 Then
                    'Header
                    sHeader = arLines(i).ToString.Split(cSplitChr)
                Else
                    'Lines
                    LoadOneLine(arLines(i).ToString)
                End If
            Next

            ' Runs once, after all lines are parsed. Insurances were already saved during parsing.
            SaveData()
        Else
            Return False
        End If

        ' Finish is offered after loading even when SaveData saved nothing.
        OnUi(Sub()
                 BtFinish.Enabled = True
                 BtFinish.Visible = True

                 BtNext.Visible = False
             End Sub)

        Return True
    End Function

    ''' <summary>
    ''' Finish is disabled while a line is parsed and enabled again afterwards. With _LoadType None
    ''' the line is skipped.
    ''' </summary>
    Private Function LoadOneLine(ByVal sLine As String) As Boolean

        OnUi(Sub() BtFinish.Enabled = False)
        Select Case _LoadType
            Case LoadType.Patients
                LoadPatient(sLine)
            Case LoadType.Insurances
                LoadInsurance(sLine)
            Case LoadType.Claims
                LoadClaim(sLine)
        End Select

        OnUi(Sub() BtFinish.Enabled = True)

        Return True
    End Function

    ''' <summary>
    ''' Insurances and None have no save step here, because LoadInsurance saves insurances itself.
    ''' The file copy runs for every type, including None.
    ''' </summary>
    Private Sub SaveData()
        Select Case _LoadType
            Case LoadType.Claims
                SaveClaims()
            Case LoadType.Patients
                SavePatients()
            Case LoadType.None
            Case LoadType.Insurances

        End Select

        CopyImportedFileLocally()
    End Sub

    ''' <summary>
    ''' The source file is copied only when the CSV\IMPORTED folder already exists under
    ''' Main.ExePath. Validate looks in this folder to warn about a file name already imported.
    ''' TxFile is read through OnUi because this can run on the worker thread.
    ''' </summary>
    Private Sub CopyImportedFileLocally()
        Dim di As New DirectoryInfo(Main.ExePath & "CSV\IMPORTED\")
        If di.Exists Then
            OnUi(Sub() Main.FileCopy(TxFile.Text.Trim, Main.ExePath & "CSV\IMPORTED\" & Path.GetFileName(TxFile.Text), True))
        End If
    End Sub

    ''' <summary>
    ''' Escapes a value for use inside a quoted SQL literal by doubling each backslash and each
    ''' single quote, so O'Neil\B becomes O''Neil\\B. Nothing becomes "", so callers can pass unset
    ''' fields.
    ''' </summary>
    Private Function SqlStr(ByVal sValue As String) As String
        If sValue Is Nothing Then Return ""
        Return sValue.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' Runs the action on the form's thread. Invoke blocks the caller until the action ends, so
    ''' values assigned inside, such as sFile in bgw_DoWork, are ready when OnUi returns.
    ''' </summary>
    Private Sub OnUi(ByVal a As Action)
        If Me.InvokeRequired Then
            Me.Invoke(a)
        Else
            a()
        End If
    End Sub

#End Region

#Region "Patients"


    ''' <summary>
    ''' Adds an empty patient and fills ItemLast from fields whose header matches. Only min(fields,
    ''' headers) positions are read, so extra fields and missing trailing fields are ignored. Header
    ''' names are compared trimmed and upper-cased.
    ''' </summary>
    Private Function LoadPatient(ByVal sLine As String) As Boolean
        'Free Struct
        Dim sHead As String = ""
        arrPatients.AddPatient()

        Dim sVars() As String
        Dim sVal As String
        sVal = ""

        'Read Values
        sVars = sLine.Split(cSplitChr)
        For i As Integer = 0 To Math.Min(sVars.Length, sHeader.Length) - 1
            sVal = sVars(i).ToString.Trim
            sHead = sHeader(i).ToString.Trim.ToUpper
            Select Case sHead
                Case "PAN"
                    ' Keeps only the text before the first backslash: "1234\X9" stores "1234".
                    Dim sTemp() As String = sVal.Split("\")
                    arrPatients.ItemLast.PAN = sTemp(0).ToString.Trim
                Case "FIRSTNAME"
                    arrPatients.ItemLast.FirstName = sVal
                Case "LASTNAME"
                    arrPatients.ItemLast.LastName = sVal
                Case "MIDDLENAME"
                    arrPatients.ItemLast.MiddleName = sVal
                Case "PATIENTRECORDNUMBER"
                    arrPatients.ItemLast.PatientRecordNumber = sVal
                Case "ADDRESS1"
                    arrPatients.ItemLast.Address1 = sVal
                Case "ADDRESS2"
                    arrPatients.ItemLast.Address2 = sVal
                Case "CITY"
                    arrPatients.ItemLast.City = sVal
                Case "DOB"
                    ' DOB is set only when the text parses as a date. Otherwise the patient keeps
                    ' the DOB it got from AddPatient.
                    If sVal.Trim.Length > 0 Then
                        If IsDate(sVal) Then
                            arrPatients.ItemLast.DOB = CDate(sVal)
                        End If
                    End If
                Case "HOMEPHONE"
                    arrPatients.ItemLast.HomePhone = sVal
                ' Headers with an empty Case are recognised but their values are dropped, so they
                ' never reach the unknown-column branch.
                Case "EMPLOYMENTSTATUS"
                Case "MARITAL"
                    arrPatients.ItemLast.Marital = sVal
                Case "PROVIDERCODE"
                    arrPatients.ItemLast.ProviderCode = sVal
                Case "REFFERINGCODE"
                Case "STATECODE", "STATE"
                    arrPatients.ItemLast.State = sVal
                Case "SEX"
                    arrPatients.ItemLast.Sex = sVal
                Case "SSN"
                    arrPatients.ItemLast.SSN = sVal
                Case "WORKPHONE"
                Case "ZIPCODE", "ZIP"
                    arrPatients.ItemLast.Zip = sVal
                Case "ZIPEXT"
                    arrPatients.ItemLast.ZipExt = sVal
                Case "COUNTRY"
                    arrPatients.ItemLast.Country = sVal
                Case "INSURPRICODE"
                    arrPatients.ItemLast.InsurPriCode = sVal
                Case "INSURPRIIDNO"
                    arrPatients.ItemLast.InsurPriIdNo = sVal
                Case "INSURPRIGRPOUPNO"
                    arrPatients.ItemLast.InsurPriGroupNo = sVal
                Case "INSURPRIEMPLOYER"
                Case "INSURSECCODE"
                Case "INSURSECIDNO"
                Case "INSURSECGRPOUPNO"
                Case "INSURSECEMPLOYER"
                Case "INSURTERCODE"
                Case "INSURTERIDNO"
                Case "INSURTERGRPOUPNO"
                Case "INSURTEREMPLOYER"

                ' Blank header names, such as one left by a trailing separator, are skipped
                ' without a message.
                Case "" 'empty column do not loop through warning
                Case Else
                    ' Any other header name is passed to Main.tr, upper-cased, and the value is
                    ' not stored.
                    Main.tr("Er369: Unknown Column : " & sHeader(i).ToString.Trim.ToUpper)

            End Select
        Next

        Return True
    End Function

    ''' <summary>
    ''' Formats a phone number. Non-digits are removed and the digits fill (000) 000-0000:
    ''' "555.123.4567" gives "(555) 123-4567", seven digits "1234567" are padded to "(000)
    ''' 123-4567", and "15551234567" puts the extra digit in the first group, "(1555) 123-4567".
    ''' Blank or digit-free input returns "".
    ''' </summary>
    Private Function FormatDate(ByVal strRawValue As String) As String
        If (strRawValue.Trim.Length = 0) Then Return ""

        Dim regexObj As Regex = New Regex("[^0-9]")
        Dim strValue As String = regexObj.Replace(strRawValue, String.Empty)

        If strValue.Trim.Length = 0 Then Return ""

        Return CDbl(strValue).ToString("(000) 000-0000")
    End Function

    ''' <summary>
    ''' For each parsed patient: finds an existing ID by PAN, fills and saves the two patient rows,
    ''' sets default data, and adds a primary insurance detail for a new patient. Status becomes
    ''' "New Patient" when no ID was found and "OK" when one was, and GenerateReport shows it.
    ''' </summary>
    Private Function SavePatients() As Boolean
        Dim i As Integer = 1
        For Each drPat As blPatients.drPatient In arrPatients
            ' "/" is floating division. With 3 patients the reports are 33, 67 and 100 after
            ' conversion to Integer, and because i starts at 1 the first report is already above
            ' zero.
            bgw.ReportProgress((i / arrPatients.Count) * 100)
            i = i + 1

            Dim ID As Integer = 0
            Dim IsNew As Boolean = True

            ' PAN is compared trimmed and upper-cased on both sides. A result above zero means the
            ' patient exists, and 0 means a new one.
            ID = Main.DM.GetDataFieldInt("SELECT ID FROM PATIENT1 WHERE TRIM(UPPER(PAN)) = '" & SqlStr(drPat.PAN.ToString.Trim.ToUpper) & "'")

            drPat.Status = "New Patient"
            If ID > 0 Then
                IsNew = False
                drPat.Status = "OK"
            End If

            drPat.Id = ID

            ' The same ID fetches both row halves. SaveRowById saves them together, and the id it
            ' returns replaces drPat.Id, which the later steps use.
            Dim drPat1 As DataRow = Main.DM.Patient.GetRowById1(ID)
            Dim drPat2 As DataRow = Main.DM.Patient.GetRowById2(ID)
            drPat1("ID") = ID
            drPat1("FIRSTNAME") = drPat.FirstName.Trim
            drPat1("LASTNAME") = drPat.LastName.Trim
            drPat1("MIDDLENAME") = drPat.MiddleName.Trim
            drPat1("PAN") = drPat.PAN.Trim
            drPat1("PATRECNUM") = drPat.PatientRecordNumber.Trim

            drPat2("ID") = ID
            drPat2("ADDRESS1") = drPat.Address1
            drPat2("ADDRESS2") = drPat.Address2
            drPat2("CITY") = drPat.City.Trim
            drPat2("DOB") = drPat.DOB
            drPat2("DATE") = Date.Today
            ' HomePhone is normalised by FormatDate to (000) 000-0000.
            drPat2("HOMEPHONE") = FormatDate(drPat.HomePhone)
            ' Marital, provider and state are stored as ids looked up from the imported text, not
            ' as the text itself.
            drPat2("IDMARITAL") = Main.DM.Marital.GetIdByName(drPat.Marital.Trim)
            drPat2("IDPHYSPROV") = Main.DM.Phys.GetIdByCode(drPat.ProviderCode)
            drPat2("IDSTATE") = Main.DM.States.GetIdByCode(drPat.State.Trim)
            drPat2("SEX") = drPat.Sex.Trim
            drPat2("SSN") = drPat.SSN.Trim
            drPat2("ZIPCODE") = drPat.Zip.Trim
            drPat2("ISSIGN") = True

            drPat.Id = Main.DM.Patient.SaveRowById(drPat1, drPat2, drPat.Id)

            'DEFAULT VALUES
            Dim oDefData As arPatDefaults.drPatDefault = Main.DM.GetPatientDefData(drPat.Id)

            ' Every imported patient, new or existing, gets the id found for diagnosis code
            ' "799.9" as first default diagnosis.
            oDefData.IdDiagnos1 = Main.DM.Diagnos.GetIdByCode("799.9")

            Main.DM.SavePatientDefData(oDefData)

            ' Existing patients keep their insurance details. A new patient gets a primary entry
            ' only when the primary insurance code resolves to a non-zero id, so an unknown code
            ' saves no detail.
            If IsNew Then
                Dim drIns As DataRow = Main.DM.InsurDetails.GetNewRow
                drIns("IDPATIENT") = drPat.Id
                drIns("INSTYPE") = "Primary"
                drIns("ISACTIVE") = True
                drIns("IDINSUR") = Main.DM.Insur.GetIdByCode(drPat.InsurPriCode.Trim)
                drIns("ASSAME") = True
                If CInt(drIns("IDINSUR")) <> 0 Then
                    drIns("IDNO") = drPat.InsurPriIdNo
                    drIns("GROUPNO") = drPat.InsurPriGroupNo
                    Main.DM.InsurDetails.SaveRow(drIns)
                End If
            End If
        Next
    End Function

#End Region


#Region "Insurances"

    ''' <summary>
    ''' Returns the ZIPCODES id whose trimmed, upper-cased city and zip both match, with both values
    ''' escaped by SqlStr.
    ''' </summary>
    Private Function GetZipCode(ByVal City As String, ByVal ZipCode As String) As Integer

        Return Main.DM.GetDataFieldInt("SELECT ID FROM ZIPCODES WHERE UPPER(TRIM(CITY)) = '" & SqlStr(City.Trim.ToUpper) & "' AND UPPER(TRIM(ZIPCODE)) = '" & SqlStr(ZipCode.Trim.ToUpper) & "'")

    End Function

    ''' <summary>
    ''' Parses one line into a new insurance (ItemLast) in the same way as LoadPatient. It then
    ''' passes every insurance collected so far to SaveInsur and stores each returned Id, so
    ''' insurances are written during parsing rather than in SaveData.
    ''' </summary>
    Private Function LoadInsurance(ByVal sLine As String) As Boolean
        'Free Struct
        Dim sHead As String = ""
        arrInsurs.AddInsur()

        Dim sVars() As String
        Dim sVal As String
        sVal = ""

        'Read Values
        sVars = sLine.Split(cSplitChr)
        For i As Integer = 0 To Math.Min(sVars.Length, sHeader.Length) - 1
            sVal = sVars(i).ToString.Trim
            sHead = sHeader(i).ToString.Trim.ToUpper
            Select Case sHead
                Case "CODE"
                    arrInsurs.ItemLast.Code = sVal
                Case "NAME"
                    arrInsurs.ItemLast.Name = sVal
                Case "ADDRESS1"
                    arrInsurs.ItemLast.Address1 = sVal
                Case "ADDRESS2"
                    arrInsurs.ItemLast.Address2 = sVal
                Case "CITY"
                    arrInsurs.ItemLast.City = sVal
                Case "PAYORID"
                    arrInsurs.ItemLast.PayorId = sVal
                Case "BILLINGTYPE"
                    arrInsurs.ItemLast.BillingType = sVal
                Case "STATE"
                    arrInsurs.ItemLast.State = sVal
                Case "ZIP"
                    arrInsurs.ItemLast.Zip = sVal
                Case "ZIPEXT"
                    arrInsurs.ItemLast.ZipExt = sVal
                Case "COUNTRY"
                    arrInsurs.ItemLast.Country = sVal
                ' Unknown headers reach Main.tr without the column name. Unlike LoadPatient, a
                ' blank header also lands here.
                Case Else
                    Main.tr("Er369: Unknow Column ")
            End Select
        Next


        For i As Integer = 0 To arrInsurs.Count - 1
            arrInsurs(i).Id = SaveInsur(arrInsurs(i))
        Next

        Return True
    End Function

    ''' <summary>
    ''' Looks up an insurance id by trimmed code, fills the row fetched for that id, and saves it.
    ''' The id returned by SaveRowById is stored on oInsur and returned to LoadInsurance.
    ''' </summary>
    Private Function SaveInsur(ByVal oInsur As blInsurances.drInsurance) As Integer
        Dim ID As Integer = 0

        ID = Main.DM.Insur.GetIdByCode(oInsur.Code.Trim)

        Dim dr As DataRow = Main.DM.Insur.GetRowById(ID)
        dr("ID") = ID
        dr("CODE") = oInsur.Code.Trim
        dr("NAME") = oInsur.Name.Trim
        dr("ADDRESS") = oInsur.Address1.Trim
        dr("ADDRESS2") = oInsur.Address2
        dr("CITY") = oInsur.City.Trim
        dr("ZIP") = oInsur.Zip.Trim
        dr("ZIPEXT") = oInsur.ZipExt.Trim
        ' State text is turned into its id. Other fields are stored trimmed, except ADDRESS2.
        dr("IDSTATE") = Main.DM.States.GetIdByCode(oInsur.State.Trim)
        dr("COUNTRY") = oInsur.Country.Trim
        dr("PAYORID") = oInsur.PayorId.Trim
        dr("BILLINGTYPE") = oInsur.BillingType.Trim

        oInsur.Id = Main.DM.Insur.SaveRowById(dr, ID)

        Return oInsur.Id
    End Function

#End Region

#Region "Claims"

    ''' <summary>
    ''' Parses one line into a new claim (ItemLast). As in the other parsers, only positions present
    ''' in both the header and the line are read.
    ''' </summary>
    Private Function LoadClaim(ByVal sLine As String) As Boolean
        'Free Struct
        Dim sHead As String = ""
        arrClaims.AddClaim()

        Dim sVars() As String
        Dim sVal As String
        sVal = ""

        'Read Values
        sVars = sLine.Split(cSplitChr)
        For i As Integer = 0 To Math.Min(sVars.Length, sHeader.Length) - 1
            sVal = sVars(i).ToString.Trim
            sHead = sHeader(i).ToString.Trim.ToUpper
            Select Case sHead
                Case "PAN"
                    ' PAN may carry the claim reference after a backslash: "1234\R77" gives PAN
                    ' "1234" and RefId "R77". With no backslash or more than one, RefId is not set
                    ' here.
                    Dim sTemp() As String = sVal.Split("\")
                    arrClaims.ItemLast.PAN = sTemp(0).ToString.Trim
                    If sTemp.Length = 2 Then
                        arrClaims.ItemLast.RefId = sTemp(1).Trim
                    End If
                Case "FACILITYCODE"
                    arrClaims.ItemLast.FacilityCode = sVal
                Case "RENDERINGPROVIDERCODE"
                    arrClaims.ItemLast.RenderingCode = sVal
                Case "INSURCODE"
                    arrClaims.ItemLast.InsurCode = sVal
                Case "DIAGNOSIS1"
                    arrClaims.ItemLast.Diagnosis1 = sVal
                Case "DIAGNOSIS2"
                    arrClaims.ItemLast.Diagnosis2 = sVal
                Case "DIAGNOSIS3"
                    arrClaims.ItemLast.Diagnosis3 = sVal
                Case "DIAGNOSIS4"
                    arrClaims.ItemLast.Diagnosis4 = sVal
                Case "DIAGNOSIS5"
                    arrClaims.ItemLast.Diagnosis5 = sVal
                Case "DIAGNOSIS6"
                    arrClaims.ItemLast.Diagnosis6 = sVal
                Case "MILES"
                    ' Blank or non-numeric Miles and CoPay fall back to 0. CoPay goes through
                    ' CInt, so decimals are rounded.
                    If sVal.Trim.Length > 0 AndAlso IsNumeric(sVal) Then
                        arrClaims.ItemLast.Miles = CDbl(sVal)
                    Else
                        arrClaims.ItemLast.Miles = 0
                    End If
                Case "PICKUPADDRESSCODE"
                    arrClaims.ItemLast.PickUpAddress = sVal.Trim
                Case "DROPOFFADDRESSCODE"
                    arrClaims.ItemLast.DropOffAddress = sVal.Trim
                Case "COPAY"
                    If sVal.Trim.Length > 0 AndAlso IsNumeric(sVal) Then
                        arrClaims.ItemLast.CoPay = CInt(sVal)
                    Else
                        arrClaims.ItemLast.CoPay = 0
                    End If
                Case "FILEDATE"
                    ' A blank or unparseable file date becomes today's date.
                    If sVal.Trim.Length > 0 AndAlso IsDate(sVal) Then
                        arrClaims.ItemLast.FileDate = CDate(sVal)
                    Else
                        arrClaims.ItemLast.FileDate = Date.Today
                    End If
                ' PICKUPADDRESS and PICKUPADDRESSCODE fill the same field, and so do the two
                ' drop-off columns. If both columns exist, the later one wins, and only the code
                ' variants are trimmed.
                Case "PICKUPADDRESS"
                    arrClaims.ItemLast.PickUpAddress = sVal
                Case "DROPOFFADDRESS"
                    arrClaims.ItemLast.DropOffAddress = sVal
                ' Raw service lines, later split into 21-field groups by SaveClaims.
                Case "TRANSACTION"
                    arrClaims.ItemLast.Transactions = sVal
                Case Else
                    Main.tr("Er370: Unknown Column " & sHeader(i).ToString.Trim.ToUpper)
            End Select
        Next

        Return True
    End Function

    ''' <summary>
    ''' For each claim: checks the required fields, parses addresses and service lines, reuses a
    ''' claim found by RefId, writes the claim row, and saves shared transport addresses. Service
    ''' lines and an ambulance row are added only for new claims. Rejected claims are logged as
    ''' "RefId;reason" and skipped.
    ''' </summary>
    Private Function SaveClaims() As Boolean
        Dim i As Integer = 1
        For Each drClaim As blClaims.drClaim In arrClaims

            ' i is incremented before any Continue For, so from here on i - 2 is the zero-based
            ' position of the current claim (first claim: i = 2, index 0), which is used for
            ' TotalCharge below.
            bgw.ReportProgress((i / arrClaims.Count) * 100)
            i = i + 1

            Dim ClaimId As Integer = 0
            Dim PatId As Integer = 0
            ' 1900-01-01 means no date yet. The loop below replaces it with the earliest
            ' ServiceFrom, which becomes DOS: lines from 03/05 and 03/02 give 03/02.
            Dim minDate As DateTime = New DateTime(1900, 1, 1)
            Dim totalCharge As Decimal = 0D
            Dim IsNew As Boolean = False

            ' These three checks skip the claim with a log line but leave Status unchanged. Later
            ' failures also set Status to FAILED.
            If drClaim.RenderingCode.Trim.Length = 0 Then
                Log(drClaim.RefId & ";Missing Rendering Provider")
                Continue For
            End If

            If drClaim.PAN.Trim.Length = 0 Then
                Log(drClaim.RefId & ";Missing PAN")
                Continue For
            End If

            If drClaim.Diagnosis1.Trim.Length = 0 Then
                Log(drClaim.RefId & ";Missing Diagnosis")
                Continue For
            End If

            ' An address column is either seven ";" fields (ref id, description, address 1,
            ' address 2, city, state, zip), "PATIENT" for the patient's own address, or
            ' "NONE"/empty for no address. Any other value sets neither flag, so it is saved below
            ' like a parsed address.
            Dim sPickUp() As String = drClaim.PickUpAddress.Split(";")
            Dim oPickUp As New blClaims.drClaim.TransportAddress
            If sPickUp.Length = 7 Then
                oPickUp.RefId = sPickUp(0)
                oPickUp.Desc = sPickUp(1)
                oPickUp.Address1 = sPickUp(2)
                oPickUp.Address2 = sPickUp(3)
                oPickUp.City = sPickUp(4)
                oPickUp.State = sPickUp(5)
                oPickUp.Zip = sPickUp(6)
            ElseIf drClaim.PickUpAddress.Trim = "PATIENT" Then
                oPickUp.IsPatientAddress = True
            ElseIf (drClaim.PickUpAddress.Trim = "NONE") Or (drClaim.PickUpAddress.Trim.Length = 0) Then
                oPickUp.IsNoAddress = True
            End If

            Dim sDropOff() As String = drClaim.DropOffAddress.Split(";")
            Dim oDropOff As New blClaims.drClaim.TransportAddress
            If sDropOff.Length = 7 Then
                oDropOff.RefId = sDropOff(0)
                oDropOff.Desc = sDropOff(1)
                oDropOff.Address1 = sDropOff(2)
                oDropOff.Address2 = sDropOff(3)
                oDropOff.City = sDropOff(4)
                oDropOff.State = sDropOff(5)
                oDropOff.Zip = sDropOff(6)
            ElseIf drClaim.DropOffAddress.Trim = "PATIENT" Then
                oDropOff.IsPatientAddress = True
            ElseIf (drClaim.DropOffAddress.Trim = "NONE") Or (drClaim.DropOffAddress.Trim.Length = 0) Then
                oDropOff.IsNoAddress = True
            End If

            ' Each service line has 21 ";"-separated fields, and the loop bound drops an
            ' incomplete trailing group. With 45 fields the bound is 45 - 3 - 1 = 41, so iCount
            ' takes 0 and 21 (two lines) and the last 3 fields are ignored. Only fields 0-1, 9-13,
            ' 17, 18 and 20 of a group are read.
            Dim sTran() As String = drClaim.Transactions.Split(";")
            Dim arrTrailed As New ArrayList
            Dim bBadDate As Boolean = False
            For iCount As Integer = 0 To sTran.Length - (sTran.Length Mod 21) - 1 Step 21
                ' Every line points at all six claim diagnoses. Modifier and procedure codes stay
                ' text until the lines are saved.
                Dim t As New blClaims.drClaim.Transaction
                'Dates
                If Not IsDate(sTran(0 + iCount)) OrElse Not IsDate(sTran(1 + iCount)) Then
                    ' One bad from or to date stops parsing and rejects the whole claim below.
                    bBadDate = True
                    Exit For
                End If
                t.SerivceFrom = CDate(sTran(0 + iCount))
                t.ServiceTo = CDate(sTran(1 + iCount))

                'Diagnosys
                t.Diagnosis1Ptr = True
                t.Diagnosis2Ptr = True
                t.Diagnosis3Ptr = True
                t.Diagnosis4Ptr = True
                t.Diagnosis5Ptr = True
                t.Diagnosis6Ptr = True

                'Modif
                t.Modifier1Code = sTran(9 + iCount).ToString
                t.Modifier2Code = sTran(10 + iCount).ToString
                t.Modifier3Code = sTran(11 + iCount).ToString
                t.Modifier4Code = sTran(12 + iCount).ToString

                'Proc Code
                t.ProcedureCode = sTran(13 + iCount).ToString
                'Units
                If sTran(17 + iCount).Trim.Length > 0 AndAlso IsNumeric(sTran(17 + iCount)) Then
                    t.Units = CDec(sTran(17 + iCount))
                Else
                    t.Units = 1
                End If

                If sTran(18 + iCount).Trim.Length > 0 AndAlso IsNumeric(sTran(18 + iCount)) Then
                    t.UnitCharge = CDec(sTran(18 + iCount))
                Else
                    t.UnitCharge = 0
                End If

                ' Units default to 1 and unit charge to 0 when blank or non-numeric. The total
                ' sums units times charge, so 2 units at 150 plus 1 at 40 gives 340.
                totalCharge += t.UnitCharge * t.Units

                ' A blank count means 0. A non-numeric count leaves the value the new Transaction
                ' started with.
                If sTran(20 + iCount).ToString.Trim = "" Then
                    t.PatientCount = 0
                ElseIf IsNumeric(sTran(20 + iCount)) Then
                    t.PatientCount = CInt(sTran(20 + iCount))
                End If

                'IF MIN DATE
                If minDate = New DateTime(1900, 1, 1) Then
                    minDate = t.SerivceFrom
                Else
                    If minDate > t.SerivceFrom Then
                        minDate = t.SerivceFrom
                    End If
                End If

                arrTrailed.Add(t)
            Next

            ' The date check comes before the empty check, so a bad first line is reported as an
            ' invalid date, not a missing line.
            If bBadDate Then
                Log(drClaim.RefId & ";Invalid Service Date")
                drClaim.Status = "FAILED"
                Continue For
            End If


            If arrTrailed.Count = 0 Then
                Log(drClaim.RefId & ";Missing Service Line")
                drClaim.Status = "FAILED"
                Continue For
            End If

            'Find claim
            If drClaim.RefId.Trim.Length > 0 Then
                ' The first claim whose trimmed REFID matches is reused. Without a RefId, ClaimId
                ' stays 0 and the claim is treated as new.
                ClaimId = Main.DM.GetDataFieldInt($"SELECT ID FROM CLAIMS WHERE TRIM(REFID) = '{SqlStr(drClaim.RefId.Trim)}' LIMIT 1")
            End If

            If ClaimId > 0 Then
                IsNew = False
            Else
                IsNew = True
            End If

            ' If no row comes back for ClaimId, a new row is used instead.
            Dim dr As DataRow = Main.DM.Claims.GetRowById(ClaimId)

            Dim amb As New ClaimAmbulance

            If dr Is Nothing Then
                dr = Main.DM.Claims.GetNewRow
            End If

            'Detect Patient
            PatId = Main.DM.Patient.GetIdByPAN(drClaim.PAN.Trim)
            ' The claim fails when no patient has this PAN. The claim lookup above has already run
            ' by then, but nothing has been saved yet.
            If PatId = 0 Then
                Log(drClaim.RefId & ";Patient Does not exist")
                drClaim.Status = "FAILED"
                Continue For
            End If

            dr("DOS") = minDate
            dr("IDPATIENT") = PatId
            dr("IDFACILITY") = Main.DM.Facility.GetIdByCode(drClaim.FacilityCode.Trim)
            dr("FILEDATE") = drClaim.FileDate
            dr("IDRENDPROV") = Main.DM.Phys.GetIdByCode(drClaim.RenderingCode.Trim)
            dr("IDINSUR") = Main.DM.Insur.GetIdByCode(drClaim.InsurCode.Trim)

            dr("IDDIAGNOS1") = Main.DM.Diagnos.GetIdByCode(drClaim.Diagnosis1.Trim)
            dr("IDDIAGNOS2") = Main.DM.Diagnos.GetIdByCode(drClaim.Diagnosis2.Trim)
            dr("IDDIAGNOS3") = Main.DM.Diagnos.GetIdByCode(drClaim.Diagnosis3.Trim)
            dr("IDDIAGNOS4") = Main.DM.Diagnos.GetIdByCode(drClaim.Diagnosis4.Trim)
            dr("IDDIAGNOS5") = Main.DM.Diagnos.GetIdByCode(drClaim.Diagnosis5.Trim)
            dr("IDDIAGNOS6") = Main.DM.Diagnos.GetIdByCode(drClaim.Diagnosis6.Trim)

            ' BALANCE starts equal to the total charge from the service lines.
            dr("BALANCE") = totalCharge
            dr("TOTALCHARG") = totalCharge

            dr("REFID") = drClaim.RefId.Trim.ToString

            ' Every imported claim gets this frequency, including an existing claim found by
            ' RefId.
            dr("IDCLMFREQ") = Main.C_ID_CLAIM_FREQ_ORIGINAL_1
            dr("COPAY") = Convert.ToInt32(drClaim.CoPay)
            ' Stores the total on the collection entry at the current position, so GenerateReport
            ' can show it as CHARGE.
            arrClaims(i - 2).TotalCharge = totalCharge

            ' The saved id becomes ClaimId for every later row.
            ' Main.UpdatePaynAdjAfterInsuranceChanged runs after each claim save, new or existing.
            drClaim.Id = Main.DM.Claims.SaveRowById(dr, ClaimId)
            ClaimId = drClaim.Id
            Main.UpdatePaynAdjAfterInsuranceChanged(ClaimId)

            ''Save Pickup Amb Trans Addr
            If oPickUp.IsNoAddress = False AndAlso oPickUp.IsPatientAddress = False Then
                ' Transport addresses are shared rows keyed by RefId. A row whose trimmed,
                ' upper-cased REFID matches is reloaded by id and overwritten, otherwise a new row
                ' is made. Its saved id goes to oPickUp.Id for the ambulance row.
                Dim drTAddr As DataRow = Main.DM.GetDataRow("SELECT * FROM AMBTRANSADDR WHERE UPPER(TRIM(REFID)) = '" & SqlStr(oPickUp.RefId).Trim.ToUpper & "'")
                Dim drTAddr1 As DataRow
                If Not (drTAddr Is Nothing) Then
                    drTAddr1 = Main.DM.AmbTransAddr.GetRowById(CInt(drTAddr("ID")))
                Else
                    drTAddr1 = Main.DM.AmbTransAddr.GetNewRow
                End If

                drTAddr1("NAME") = oPickUp.Desc
                drTAddr1("ADDRESS1") = oPickUp.Address1
                drTAddr1("ADDRESS2") = oPickUp.Address2
                drTAddr1("CITY") = oPickUp.City
                drTAddr1("ZIP") = oPickUp.Zip
                drTAddr1("REFID") = oPickUp.RefId
                drTAddr1("IDPATIENT") = PatId
                drTAddr1("IDSTATE") = Main.DM.States.GetIdByCode(oPickUp.State)
                drTAddr1("ISSHARED") = True

                oPickUp.Id = Main.DM.AmbTransAddr.SaveRow(drTAddr1)
            End If


            ''Save drop off Trans Addr
            If oDropOff.IsNoAddress = False AndAlso oDropOff.IsPatientAddress = False Then
                ' Same save as the pick-up address, keyed by the drop-off RefId. Its id goes to
                ' oDropOff.Id.
                Dim drTAddr As DataRow = Main.DM.GetDataRow("SELECT * FROM AMBTRANSADDR WHERE UPPER(TRIM(REFID)) = '" & SqlStr(oDropOff.RefId).Trim.ToUpper & "'")
                Dim drTAddr1 As DataRow
                If Not (drTAddr Is Nothing) Then
                    drTAddr1 = Main.DM.AmbTransAddr.GetRowById(CInt(drTAddr("ID")))
                Else
                    drTAddr1 = Main.DM.AmbTransAddr.GetNewRow
                End If

                drTAddr1("NAME") = oDropOff.Desc
                drTAddr1("ADDRESS1") = oDropOff.Address1
                drTAddr1("ADDRESS2") = oDropOff.Address2
                drTAddr1("CITY") = oDropOff.City
                drTAddr1("ZIP") = oDropOff.Zip
                drTAddr1("REFID") = oDropOff.RefId
                drTAddr1("IDPATIENT") = PatId
                drTAddr1("IDSTATE") = Main.DM.States.GetIdByCode(oDropOff.State)
                drTAddr1("ISSHARED") = True

                oDropOff.Id = Main.DM.AmbTransAddr.SaveRow(drTAddr1)
            End If

            ''Add - Save Transactions
            If drClaim.Id > 0 Then
                ' An existing claim only has its header row updated. Service lines and the
                ' ambulance row are added only when the claim was new, so a re-import adds no
                ' lines to it.
                If IsNew Then
                    drClaim.Status = "NEW"
                    ' Each line copies the claim's six diagnosis ids and turns modifier and
                    ' procedure codes into ids. SaveRowById gets id 0 for each line.
                    For Each Tran As blClaims.drClaim.Transaction In arrTrailed
                        Dim dr1 As DataRow = Main.DM.Transact.GetNewRow
                        dr1("IDCLAIMS") = ClaimId
                        dr1("IDPATIENT") = PatId
                        dr1("SERVFROM") = Tran.SerivceFrom
                        dr1("SERVTO") = Tran.ServiceTo

                        dr1("IDDIAGNOS") = dr("IDDIAGNOS1")
                        dr1("IDDIAGNOS2") = dr("IDDIAGNOS2")
                        dr1("IDDIAGNOS3") = dr("IDDIAGNOS3")
                        dr1("IDDIAGNOS4") = dr("IDDIAGNOS4")
                        dr1("IDDIAGNOS5") = dr("IDDIAGNOS5")
                        dr1("IDDIAGNOS6") = dr("IDDIAGNOS6")

                        dr1("IDMODIF1") = Main.DM.Modifier.GetIdByCode(Tran.Modifier1Code.Trim)
                        dr1("IDMODIF2") = Main.DM.Modifier.GetIdByCode(Tran.Modifier2Code.Trim)
                        dr1("IDMODIF3") = Main.DM.Modifier.GetIdByCode(Tran.Modifier3Code.Trim)
                        dr1("IDMODIF4") = Main.DM.Modifier.GetIdByCode(Tran.Modifier4Code.Trim)

                        dr1("IDPROCCODE") = Main.DM.ProcCode.GetIdByCode(Tran.ProcedureCode.Trim)
                        dr1("UNITSCHARG") = Tran.UnitCharge
                        dr1("UNITSDAYS") = Tran.Units
                        dr1("PATIENTCOUNT") = Tran.PatientCount

                        Tran.Id = Main.DM.Transact.SaveRowById(dr1, 0)
                    Next

                    ' The ambulance row is written only when Miles is above zero.
                    If drClaim.Miles > 0 Then
                        Dim drAmb As DataRow = Main.DM.ClaimsAmbulance.GetNewRow
                        drAmb("IDCLAIMS") = ClaimId
                        drAmb("MILES") = drClaim.Miles

                        ' Transport code, reason, nature, condition and patient state are fixed
                        ' for every imported claim.
                        drAmb("IDTRNSCODE") = Main.CN_TRNSCODE_ROUND_TRIP_4
                        drAmb("IDTRNSRSN") = Main.CN_TRNSREASONCODE_PREFERRED_PHYSICIAN_2
                        drAmb("ISCERT") = True
                        drAmb("IDNATCOND") = Main.CN_NATCOND_NONLIFETHREATENING_4
                        drAmb("ROUNDDESC") = "PART OF SERVICE"
                        drAmb("IDAMBCOND1") = Main.CN_COND_MEDICALLY_NECESSARY_9
                        drAmb("PATCOND") = "STABLE"

                        'oPickUp
                        '-- Patient Address
                        If oPickUp.IsPatientAddress Then
                            drAmb("ISUSEPAT1") = True
                            drAmb("IDAMBPICK") = 0
                            '-- No Address
                        ElseIf oPickUp.IsNoAddress Then
                            drAmb("ISUSEPAT1") = False
                            drAmb("IDAMBPICK") = 0
                        Else
                            drAmb("ISUSEPAT1") = False
                            drAmb("IDAMBPICK") = oPickUp.Id
                        End If

                        'oDropOff
                        '-- Patient Address
                        If oDropOff.IsPatientAddress Then
                            drAmb("ISUSEPAT2") = True
                            drAmb("IDAMBDROP") = 0
                            '-- No Address
                        ElseIf oDropOff.IsNoAddress Then
                            drAmb("ISUSEPAT2") = False
                            drAmb("IDAMBDROP") = 0
                        Else
                            drAmb("ISUSEPAT2") = False
                            drAmb("IDAMBDROP") = oDropOff.Id
                        End If

                        ' For pick-up, "PATIENT" sets ISUSEPAT1 with address id 0, no address
                        ' clears both, and a parsed address stores the id saved above in
                        ' IDAMBPICK. Drop-off sets ISUSEPAT2 and IDAMBDROP the same way.
                        Main.DM.ClaimsAmbulance.SaveRow(drAmb)
                    End If

                End If
            End If

            ' Runs for every claim that got this far, new or existing.
            Main.DM.SaveClaimInsurHistory(ClaimId, PatId)

            drClaim.Id = ClaimId

            oPickUp = Nothing
        Next

        ' In dev mode RunTab calls Run on the UI thread, so the buttons are set here directly.
        ' Otherwise bgw_RunWorkerCompleted sets them.
        If Main.IsDev Then
            BtFinish.Enabled = True
            BtFinish.Visible = True
            BtNext.Visible = False
        End If

        Return True
    End Function

#End Region

#Region "Wizard Core"

    ''' <summary>
    ''' Only tab 1 does work: entering it starts the import, synchronously in dev mode and on bgw
    ''' otherwise. Tabs 0 and 2 do nothing.
    ''' </summary>
    Private Function RunTab(ByVal TabNumber As Integer) As Boolean

        Select Case TabNumber
            Case 1
                If Main.IsDev Then
                    Run(TxFile.Text.Trim)
                Else
                    bgw.RunWorkerAsync()
                End If


            Case 0
            Case 2
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Moves forward only when not on the last tab and the current tab passes Validate. RunTab then
    ''' runs for the tab just entered, and the buttons are refreshed in every case.
    ''' </summary>
    Private Sub GoNext()

        'Check Validity
        If wpImport.SelectedIndex <> (wpImport.TabCount - 1) Then
            If Validate(wpImport.SelectedIndex) Then
                wpImport.SelectedIndex += 1

                RunTab(wpImport.SelectedIndex)
            End If
        End If

        SetControls()
    End Sub

    ''' <summary>
    ''' Tab 0 needs a non-blank path to an existing file and a selected import type, and a file of
    ''' the same name already imported needs a Yes to go on. Every other tab passes.
    ''' </summary>
    Private Function Validate(ByVal TabNumber As Integer) As Boolean

        Select Case TabNumber
            Case 0
                If TxFile.Text.Trim.Length = 0 Then
                    MsgBox("Please select import file")
                    BtBrowse.Focus()
                    Return False
                End If

                If Not System.IO.File.Exists(TxFile.Text.Trim) Then
                    MsgBox("Selected file has been moved or does not exist.")
                    BtBrowse.Focus()
                    Return False
                End If

                If (RbClaims.Checked = False) And (RbInsurances.Checked = False) And (RbPatients.Checked = False) Then
                    MsgBox("Please select import type")
                    Return False
                End If

                ' This is the folder CopyImportedFileLocally copies into after a save, so a
                ' matching name means a file with that name was imported before.
                If System.IO.File.Exists(Main.ExePath & "CSV\Imported\" & Path.GetFileName(TxFile.Text)) Then
                    If MsgBox("File has been already imported into FenveVo, are you sure you want to import it again?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                        Return False
                    End If
                End If
            Case 1

            Case Else
                Return True
        End Select


        Return True
    End Function

    ''' <summary>
    ''' Going back never repeats an import, because only GoNext calls RunTab.
    ''' </summary>
    Private Sub GoBack()
        If wpImport.SelectedIndex <> 0 Then
            wpImport.SelectedIndex -= 1
        End If
        SetControls()
    End Sub

    ''' <summary>
    ''' Offers to save the log only when it has entries. It then builds the report for the current
    ''' _LoadType and closes the form.
    ''' </summary>
    Private Sub GoFinish()
        'Ask to save report
        If (LstLog.Items.Count > 0) Then
            If (MsgBox("Do you want to save Log to file?", vbYesNo) = MsgBoxResult.Yes) Then
                SaveReport()
            End If
        End If

        GenerateReport(_LoadType)

        Close()
    End Sub

#End Region

    ''' <summary>
    ''' New entries go to the top, so the list and a saved log run newest first. OnUi is needed
    ''' because SaveClaims logs from the worker thread.
    ''' </summary>
    Private Sub Log(ByVal Logtext As String)
        OnUi(Sub() LstLog.Items.Insert(0, Logtext))
    End Sub

    ''' <summary>
    ''' Only fills TxFile. The path is checked later in Validate.
    ''' </summary>
    Private Sub BtBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtBrowse.Click
        Dim openfile As New OpenFileDialog
        openfile.Multiselect = False

        If openfile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            TxFile.Text = openfile.FileName
        End If
    End Sub

    Private Sub BtBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtBack.Click
        GoBack()
    End Sub

    Private Sub BtNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNext.Click
        GoNext()
    End Sub

    Private Sub BtFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtFinish.Click
        GoFinish()
    End Sub

#Region "Visual Updates"

    ''' <summary>
    ''' Cancel stays disabled for the whole run. The path is read through OnUi because the text box
    ''' belongs to the UI thread, and an exception thrown by Run arrives in e.Error of
    ''' bgw_RunWorkerCompleted.
    ''' </summary>
    Private Sub bgw_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgw.DoWork
        OnUi(Sub() BtCancel.Enabled = False)

        Dim sFile As String = ""
        OnUi(Sub() sFile = TxFile.Text.Trim)
        Run(sFile)
    End Sub

    ''' <summary>
    ''' Raised on the UI thread, so the bar is set directly. Values come from SavePatients and
    ''' SaveClaims and range from 0 to 100.
    ''' </summary>
    Private Sub bgw_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgw.ProgressChanged
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' Runs after success or an exception. Either way Finish is offered and Cancel is enabled
    ''' again, and an error is both logged and shown.
    ''' </summary>
    Private Sub bgw_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgw.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            Log("Import stopped: " & e.Error.Message)
            MsgBox("Import stopped: " & e.Error.Message)
        End If
        SetControls()
        BtNext.Visible = False

        BtFinish.Enabled = True
        BtFinish.Visible = True
        BtCancel.Enabled = True
    End Sub

#End Region


    ''' <summary>
    ''' Writes the log entries in list order (newest first), one per line, to the chosen file. The
    ''' suggested name ends with Main.DtoC of today with single quotes removed.
    ''' </summary>
    Private Sub SaveReport()
        Dim dlg As New SaveFileDialog
        dlg.DefaultExt = "txt"
        dlg.Title = "Enter file name"
        dlg.FileName = "MELVENIA_Log_" & Main.DtoC(Date.Today).ToString.Replace("'", "")

        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim data As String = ""

            For i As Integer = 0 To LstLog.Items.Count - 1
                data &= LstLog.Items(i).ToString
                data &= ControlChars.NewLine
            Next


            Main.WriteToFile(dlg.FileName, data)
        End If
    End Sub

    ''' <summary>
    ''' The parameter hides the field of the same name. Patients and Claims build a DataTable from
    ''' the collections and open a maximised viewer only when there is at least one row, and
    ''' Insurances shows nothing.
    ''' </summary>
    Private Sub GenerateReport(ByVal _LoadType As LoadType)
        Select Case _LoadType
            Case LoadType.Patients
                Dim dt As New DataTable
                dt.Columns.Add("PAN")
                dt.Columns.Add("LASTNAME")
                dt.Columns.Add("FIRSTNAME")
                dt.Columns.Add("DOB")
                dt.Columns.Add("STATUS")

                Dim dr As DataRow
                For Each Pat As blPatients.drPatient In arrPatients
                    dr = dt.NewRow
                    dr("PAN") = Pat.PAN
                    dr("LASTNAME") = Pat.LastName
                    dr("FIRSTNAME") = Pat.FirstName
                    ' Prints whatever DOB the patient holds, including the starting value when
                    ' none was parsed.
                    dr("DOB") = Pat.DOB.ToShortDateString
                    dr("STATUS") = Pat.Status

                    dt.Rows.Add(dr)
                Next

                If dt.Rows.Count > 0 Then
                    Dim rf As New ReportsLibrary.ImportedPatientsReport(Main.DM.GetConnection, "Imported Patients", "", "", dt.DefaultView)
                    Dim fr As New FrReportsViewer(rf)
                    fr.WindowState = FormWindowState.Maximized

                    Main.RF.Run(fr)
                End If
            ' Every parsed claim is listed, including skipped and failed ones, with Status and
            ' CHARGE as SaveClaims left them. Only the first four diagnoses appear.
            Case LoadType.Claims
                Dim dt As New DataTable
                dt.Columns.Add("PAN")
                dt.Columns.Add("DATE")

                dt.Columns.Add("FACILITYCODE")
                dt.Columns.Add("RENDERINGCODE")
                dt.Columns.Add("INSURANCECODE")

                dt.Columns.Add("DIAG1")
                dt.Columns.Add("DIAG2")
                dt.Columns.Add("DIAG3")
                dt.Columns.Add("DIAG4")
                dt.Columns.Add("MILES")
                dt.Columns.Add("CHARGE")

                dt.Columns.Add("STATUS")

                Dim dr As DataRow
                For Each Cl As blClaims.drClaim In arrClaims
                    dr = dt.NewRow
                    dr("PAN") = Cl.PAN
                    dr("DATE") = Cl.FileDate.ToShortDateString

                    dr("RENDERINGCODE") = Cl.RenderingCode
                    dr("FACILITYCODE") = Cl.FacilityCode
                    dr("INSURANCECODE") = Cl.InsurCode

                    dr("DIAG1") = Cl.Diagnosis1
                    dr("DIAG2") = Cl.Diagnosis2
                    dr("DIAG3") = Cl.Diagnosis3
                    dr("DIAG4") = Cl.Diagnosis4
                    dr("MILES") = Cl.Miles
                    dr("CHARGE") = Cl.TotalCharge

                    dr("STATUS") = Cl.Status

                    dt.Rows.Add(dr)
                Next

                If dt.Rows.Count > 0 Then
                    Dim rf As New ReportsLibrary.ImportedClaimsReport(Main.DM.GetConnection, "Imported Claims", "", "", dt.DefaultView)
                    Dim fr As New FrReportsViewer(rf)
                    fr.WindowState = FormWindowState.Maximized

                    Main.RF.Run(fr)
                End If
            Case LoadType.Insurances

        End Select
    End Sub
End Class
