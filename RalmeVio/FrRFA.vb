''' <summary>
''' Fills the AcroForm fields of an rfa.pdf template, read from Main.RM, with patient, provider,
''' insurer, diagnosis and requested-service data, and saves the copy where the user chooses.
''' Picking a patient in BtPatients_Click loads controls and the private insurer fields, and
''' BtClear_Click resets them. FillData, run from BtOK_Click, reads both the controls and those
''' fields when it writes the PDF. Provider details are not kept on the form: they are looked up
''' from the chosen provider id at save time. In developer mode a hidden combo and button list the
''' template's field names, which are the keys FillData passes to SetField.
''' </summary>
Public Class FrRFA
    Inherits bsFormCloseOnly

    ''' <summary>
    ''' The provider list is reloaded after InitializeComponent because the combo only exists once
    ''' the designer code has run. SetControls comes last so that developer-only controls are shown
    ''' over the designer defaults.
    ''' </summary>
    Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        CmProvider.ReloadData()
        SetControls()
    End Sub
    ''' <summary>
    ''' These are set by BtPatients_Click, emptied by BtClear_Click and read by FillData. If no patient is picked, the
    ''' claim and insurer fields in the PDF stay empty.
    ''' </summary>
    Dim IdPatient As Integer = 0
    ''' <summary>
    ''' Starts at the same value BtClear_Click resets to, so a form with no patient picked writes an
    ''' empty injury date.
    ''' </summary>
    Dim DateOfInjury As Date = #12/30/1899#
    Dim ClaimNumber As String = ""
    Dim InsurContact As String = ""
    Dim InsurName As String = ""
    Dim InsurAddress As String = ""
    Dim InsurZipCode As String = ""
    Dim InsurPhone As String = ""
    Dim InsurCity As String = ""
    Dim InsurState As String = ""
    Dim InsurFax As String = ""

    ''' <summary>
    ''' CbFields and BtListFields stay hidden unless Main.IsDev is set.
    ''' </summary>
    Private Sub SetControls()

        If Main.IsDev Then
            CbFields.Visible = True
            BtListFields.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when the save dialog is cancelled, and True once the PDF is written and
    ''' its folder opened. If anything fails while stamping, the partly written file is deleted and
    ''' the exception goes on to the caller.
    ''' </summary>
    Private Function FillData() As Boolean
        Dim rfa As IO.Stream = Main.RM.GetFileAsStream("rfa.pdf")

        Dim FName As String = ""

        Dim dialog As New SaveFileDialog
        ' The name has the form RFA_yyyyMMdd_HHmmss_fffffff.pdf. The seven fraction digits keep
        ' two saves in the same second from getting the same default name.
        dialog.FileName = "RFA_" + Today.ToString("yyyyMMdd") + "_" + Now.ToString("HHmmss_fffffff") + ".pdf"
        If dialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            FName = dialog.FileName
        Else
            ' The template stream must be closed here, because this exit comes before the Try
            ' block whose Finally would close it.
            rfa.Close()
            Return False
        End If

        Dim pdfReader As New iTextSharp.text.pdf.PdfReader(rfa)
        Dim fsOut As New System.IO.FileStream(FName, System.IO.FileMode.Create)
        Try
            Dim pdfStamper As New iTextSharp.text.pdf.PdfStamper(pdfReader, fsOut)
            Dim pdfFormFields As iTextSharp.text.pdf.AcroFields = pdfStamper.AcroFields

            ' Only the first checked box, in the order Ch1 to Ch4, is written. If none is checked,
            ' no request-type box is set.
            Select Case True
                Case Ch1.Checked
                    pdfFormFields.SetField("New Request", "On")
                Case Ch2.Checked
                    pdfFormFields.SetField("Expedited Review Check box if employee faces an imminent and serious threat to his or her health", "On")
                Case Ch3.Checked
                    pdfFormFields.SetField("Check box if request is a written confirmation of a prior oral request", "On")
                Case Ch4.Checked
                    pdfFormFields.SetField("Resubmission  Change in Material Facts", "On")
            End Select


            ' The parts are trimmed but the result is not. For example, last "Smith", first "John"
            ' and an empty MI give "Smith, John " with a trailing space, and an empty name writes
            ' ", ".
            pdfFormFields.SetField("Name Last First Middle", Me.TxLastName.Text.Trim & ", " & Me.TxFirstName.Text.Trim & " " & Me.TxMI.Text.Trim)
            ' #12/30/1899# or #1/1/1900# means no date of injury, and it is written as an empty field.
            pdfFormFields.SetField("Date of Injury MMDDYYYY", IIf(DateToEmptyString(DateOfInjury) <> "", DateOfInjury.ToString("MM/dd/yyyy"), "").ToString)
            ' The birth date follows the same empty-date rule as the injury date, so a cleared
            ' TxDoB writes an empty field.
            pdfFormFields.SetField("Date of Birth MMDDYYYY", IIf(DateToEmptyString(Me.TxDoB.Value) <> "", Me.TxDoB.Value.ToString("MM/dd/yyyy"), "").ToString)
            pdfFormFields.SetField("Employer", Me.TxEmployer.Text.Trim)
            pdfFormFields.SetField("Claim Number", ClaimNumber)

            pdfFormFields.SetField("Contact Name", Main.SI.Contact.Trim)

            pdfFormFields.SetField("Company Name", InsurName)
            pdfFormFields.SetField("Contact Name_2", InsurContact)
            pdfFormFields.SetField("Address_2", InsurAddress)
            pdfFormFields.SetField("City_2", InsurCity)
            pdfFormFields.SetField("State_2", InsurState)
            pdfFormFields.SetField("Zip Code_2", InsurZipCode)
            pdfFormFields.SetField("Phone_2", InsurPhone)
            pdfFormFields.SetField("Fax Number_2", InsurFax)

            ' Provider fields are filled only when a provider is picked, and otherwise stay empty.
            ' State is stored as an id and converted to its code.
            If CmProvider.Value > 0 Then
                Dim dr As DataRow = Main.DM.Phys.GetRowById(CmProvider.Value)
                pdfFormFields.SetField("Name", dr("FIRSTNAME").ToString.Trim & " " & dr("LASTNAME").ToString.Trim)
                pdfFormFields.SetField("Practice Name", dr("NAME33").ToString.Trim)
                pdfFormFields.SetField("Address", dr("ADDRESS1").ToString.Trim)
                pdfFormFields.SetField("City", dr("CITY").ToString.Trim)
                pdfFormFields.SetField("State", Main.DM.States.GetCodeById(CInt(dr("IDSTATE"))))
                pdfFormFields.SetField("Zip Code", dr("ZIP").ToString.Trim)
                pdfFormFields.SetField("Phone", dr("PHONE").ToString.Trim)
                pdfFormFields.SetField("Fax Number", dr("FAX").ToString.Trim)
                ' Specialty is queried only for a positive id, and the first column of the
                ' returned row is written.
                If CInt(dr("IDPHYSSPEC")) > 0 Then
                    pdfFormFields.SetField("Specialty", Main.DM.GetDataRow("SELECT NAME FROM PHYSSPECIALTY WHERE ID = " & CStr(CInt(dr("IDPHYSSPEC"))))(0).ToString.Trim)
                End If
                pdfFormFields.SetField("NPI Number", dr("PROVNPI").ToString.Trim)
            End If

            ' Each diagnosis combo's text has the form "code,name". The name part goes in the
            ' Diagnosis fields and the code part in the ICDCode fields.
            pdfFormFields.SetField("Diagnosis RequiredRow1", GetDiagnosName(CmDiagnos1.TxCode.Text))
            pdfFormFields.SetField("Diagnosis RequiredRow2", GetDiagnosName(CmDiagnos2.TxCode.Text))
            pdfFormFields.SetField("Diagnosis RequiredRow3", GetDiagnosName(CmDiagnos3.TxCode.Text))
            pdfFormFields.SetField("Diagnosis RequiredRow4", GetDiagnosName(CmDiagnos4.TxCode.Text))
            pdfFormFields.SetField("Diagnosis RequiredRow5", GetDiagnosName(CmDiagnos5.TxCode.Text))

            pdfFormFields.SetField("ICDCode RequiredRow1", GetDiagnosCode(CmDiagnos1.TxCode.Text))
            pdfFormFields.SetField("ICDCode RequiredRow2", GetDiagnosCode(CmDiagnos2.TxCode.Text))
            pdfFormFields.SetField("ICDCode RequiredRow3", GetDiagnosCode(CmDiagnos3.TxCode.Text))
            pdfFormFields.SetField("ICDCode RequiredRow4", GetDiagnosCode(CmDiagnos4.TxCode.Text))
            pdfFormFields.SetField("ICDCode RequiredRow5", GetDiagnosCode(CmDiagnos5.TxCode.Text))

            pdfFormFields.SetField("ServiceGood Requested RequiredRow1", Me.TxService1.Text.Trim)
            pdfFormFields.SetField("ServiceGood Requested RequiredRow2", Me.TxService2.Text.Trim)
            pdfFormFields.SetField("ServiceGood Requested RequiredRow3", Me.TxService3.Text.Trim)
            pdfFormFields.SetField("ServiceGood Requested RequiredRow4", Me.TxService4.Text.Trim)
            pdfFormFields.SetField("ServiceGood Requested RequiredRow5", Me.TxService5.Text.Trim)

            ' CPT combos use the same "code,name" text, so GetDiagnosCode extracts their codes,
            ' also capped at 10 characters.
            pdfFormFields.SetField("CPTHCPCS Code If knownRow1", GetDiagnosCode(CmCPT1.TxCode.Text))
            pdfFormFields.SetField("CPTHCPCS Code If knownRow2", GetDiagnosCode(CmCPT2.TxCode.Text))
            pdfFormFields.SetField("CPTHCPCS Code If knownRow3", GetDiagnosCode(CmCPT3.TxCode.Text))
            pdfFormFields.SetField("CPTHCPCS Code If knownRow4", GetDiagnosCode(CmCPT4.TxCode.Text))
            pdfFormFields.SetField("CPTHCPCS Code If knownRow5", GetDiagnosCode(CmCPT5.TxCode.Text))

            pdfFormFields.SetField("Other Information Frequency Duration Quantity etcRow1", Me.TxOther1.Text.Trim)
            pdfFormFields.SetField("Other Information Frequency Duration Quantity etcRow2", Me.TxOther2.Text.Trim)
            pdfFormFields.SetField("Other Information Frequency Duration Quantity etcRow3", Me.TxOther3.Text.Trim)
            pdfFormFields.SetField("Other Information Frequency Duration Quantity etcRow4", Me.TxOther4.Text.Trim)
            pdfFormFields.SetField("Other Information Frequency Duration Quantity etcRow5", Me.TxOther5.Text.Trim)

            pdfFormFields.SetField("Date", Today.ToString("MM/dd/yyyy"))

            ' Leaving flattening off keeps the saved PDF's fields editable.
            pdfStamper.FormFlattening = False
            pdfStamper.Close()
        Catch
            ' The output stream is closed first so that File.Delete can remove the file it was
            ' writing.
            fsOut.Close()
            System.IO.File.Delete(FName)
            Throw
        Finally
            pdfReader.Close()
            rfa.Close()
        End Try

        ' Opens the folder of the saved path.
        Process.Start("explorer.exe", IO.Path.GetDirectoryName(dialog.FileName))
        Return True
    End Function

    ''' <summary>
    ''' Returns the text before the first comma, cut to 10 characters and then trimmed. "M54.5,Low
    ''' back pain" gives "M54.5". With no comma, IndexOf returns -1 and Substring(0, -1) throws, so
    ''' the result is "". Empty or blank input returns "".
    ''' </summary>
    Private Function GetDiagnosCode(ByVal s As String) As String
        Dim code As String = ""
        If s.Trim.Length = 0 Then
            Return ""
        End If
        Try
            code = s.Substring(0, s.IndexOf(","c))
        Catch ex As Exception
            code = ""
        End Try
        If code.Length > 10 Then
            code = code.Substring(0, 10)
        End If
        Return code.Trim
    End Function


    ''' <summary>
    ''' Returns the text after the first comma, cut to 19 characters and then trimmed. "M54.5,Low
    ''' back pain" gives "Low back pain". With no comma, IndexOf + 1 is 0, so the whole string is
    ''' kept. The 19-character cap applies when the trimmed text is longer than 19 characters.
    ''' </summary>
    Private Function GetDiagnosName(ByVal s As String) As String

        Dim name As String = ""
        If s.Trim.Length = 0 Then
            Return ""
        End If
        Try
            name = s.Substring(s.IndexOf(","c) + 1)
        Catch ex As Exception
            name = ""
        End Try
        If name.Trim.Length > 19 Then
            name = name.Substring(0, 19)
        End If
        Return name.Trim
    End Function

    ''' <summary>
    ''' Fills CbFields with each AcroForm field key in the template, so the exact names used in
    ''' FillData's SetField calls can be looked up.
    ''' </summary>
    Private Sub ListFieldNames()
        Dim rfa As IO.Stream = Main.RM.GetFileAsStream("rfa.pdf")

        Dim pdfReader As New iTextSharp.text.pdf.PdfReader(rfa)
        Dim sbFieldInfo As New System.Text.StringBuilder()

        CbFields.Items.Clear()
        For Each entry As System.Collections.Generic.KeyValuePair(Of String, iTextSharp.text.pdf.AcroFields.Item) In pdfReader.AcroFields.Fields
            CbFields.Items.Add(entry.Key.ToString.Trim)
        Next
    End Sub


    ''' <summary>
    ''' DialogResult is set to Cancel so a caller using ShowDialog sees the form closed without a
    ''' result.
    ''' </summary>
    Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The return value is ignored and the form stays open, so more RFAs can be saved from the same
    ''' data.
    ''' </summary>
    Private Sub BtOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtOK.Click
        Me.FillData()
    End Sub

    Private Sub BtPatients_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtPatients.Click
        Dim frm As New FrSelectPatient(False, True, False)

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' The patient's two Patient rows and PatDef row are all read with the same id. Name,
            ' birth date, injury date, provider and diagnoses come from them.
            If frm.IdPatient > 0 Then
                Dim dr As DataRow = Main.DM.Patient.GetRowById1(frm.IdPatient)
                Dim dr2 As DataRow = Main.DM.Patient.GetRowById2(frm.IdPatient)
                Dim dr3 As DataRow = Main.DM.PatDef.GetRowById(frm.IdPatient)
                IdPatient = frm.IdPatient
                DateOfInjury = CDate(dr3("LOCDATE"))
                Me.TxFirstName.Text = dr("FIRSTNAME").ToString.Trim
                Me.TxLastName.Text = dr("LASTNAME").ToString.Trim
                Me.TxDoB.Value = CDate(dr2("DOB"))
                Me.TxMI.Text = dr("MIDDLENAME").ToString.Trim
                ' Only the first active row with INSTYPE 'Primary' is used. ifnull turns a null
                ' employer into "". When no row matches, the employer, claim number and insurer
                ' values are left empty.
                TxEmployer.Text = ""
                ClearInsurer()
                Dim drPriIns As DataRow = Main.DM.GetDataRow("SELECT ifnull(EMPLOYER,'') as EMPLOYER, IDNO, IDINSUR  FROM INSURDETAILS  where IDPATIENT = " & frm.IdPatient.ToString & " and trim(INSTYPE) = 'Primary'  and ISACTIVE  LIMIT 1 ")
                If drPriIns IsNot Nothing Then
                    TxEmployer.Text = drPriIns("employer").ToString.Trim
                    ClaimNumber = drPriIns("IDNO").ToString.Trim
                    Dim drInsur As DataRow = Main.DM.Insur.GetRowById(CInt(drPriIns("IDINSUR")))
                    If drInsur IsNot Nothing Then
                        Me.InsurContact = drInsur("RFACONTACT").ToString.Trim
                        Me.InsurName = drInsur("NAME").ToString.Trim
                        Me.InsurAddress = drInsur("ADDRESS").ToString.Trim
                        Me.InsurZipCode = drInsur("ZIP").ToString.Trim
                        Me.InsurPhone = drInsur("PHONE").ToString.Trim
                        Me.InsurCity = drInsur("CITY").ToString.Trim
                        Me.InsurState = Main.DM.States.GetCodeById(CInt(drInsur("IDSTATE")))
                        Me.InsurFax = drInsur("FAX").ToString.Trim
                    End If
                End If
                ' Only the provider and the five diagnosis combos are set from the patient.
                ' Checkboxes, CPT codes, services and other-information boxes keep what the user
                ' entered.
                CmProvider.Value = CInt(dr2("IDPHYSPROV"))
                CmDiagnos1.Value = CInt(dr3("IDDIAGNOSA"))
                CmDiagnos2.Value = CInt(dr3("IDDIAGNOSB"))
                CmDiagnos3.Value = CInt(dr3("IDDIAGNOSC"))
                CmDiagnos4.Value = CInt(dr3("IDDIAGNOSD"))
                CmDiagnos5.Value = CInt(dr3("IDDIAGNOSE"))
            End If
        End If
    End Sub

    Private Sub BtClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClear.Click
        Ch1.Checked = False
        Ch2.Checked = False
        Ch3.Checked = False
        Ch4.Checked = False
        ' #12/30/1899# is the value FillData treats as no date, so the birth date is written as an
        ' empty field after a clear.
        TxDoB.Value = #12/30/1899#
        TxFirstName.Text = ""
        TxLastName.Text = ""
        TxMI.Text = ""
        TxEmployer.Text = ""
        CmDiagnos1.Value = 0
        CmDiagnos2.Value = 0
        CmDiagnos3.Value = 0
        CmDiagnos4.Value = 0
        CmDiagnos5.Value = 0
        CmCPT1.Value = 0
        CmCPT2.Value = 0
        CmCPT3.Value = 0
        CmCPT4.Value = 0
        CmCPT5.Value = 0
        TxService1.Text = ""
        TxService2.Text = ""
        TxService3.Text = ""
        TxService4.Text = ""
        TxService5.Text = ""
        TxOther1.Text = ""
        TxOther2.Text = ""
        TxOther3.Text = ""
        TxOther4.Text = ""
        TxOther5.Text = ""
        CmProvider.Value = 0
        DateOfInjury = #12/30/1899#
        ClearInsurer()
        ' Focus returns to the first request-type box so that entry starts again at the top.
        Ch1.Focus()
    End Sub

    ''' <summary>
    ''' Resets the claim number and every insurer field that FillData writes. BtPatients_Click and
    ''' BtClear_Click both call it. The employer box is cleared separately by its callers.
    ''' </summary>
    Private Sub ClearInsurer()
        ClaimNumber = ""
        InsurContact = ""
        InsurName = ""
        InsurAddress = ""
        InsurZipCode = ""
        InsurPhone = ""
        InsurCity = ""
        InsurState = ""
        InsurFax = ""
    End Sub

    ''' <summary>
    ''' The button is visible only in developer mode, as set in SetControls.
    ''' </summary>
    Private Sub BtListFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtListFields.Click
        Me.ListFieldNames()
    End Sub
End Class
