''' <summary>
''' Windows form that irreversibly scrambles personal data in the PATIENT1, PATIENT2, FACILITY,
''' INSUR and PHYS tables and deletes every USERS row, turning a live database into demo data. The
''' user ticks which groups to process, and the mix button asks for two confirmations before calling
''' MixData. MixData sizes the progress bar, runs the selected per-table routines in a fixed order
''' and then shows the reindex dialog. Each routine reads several independently shuffled copies of a
''' table, builds new values from fields of other records plus random phones, numbers and names, and
''' writes them back with concatenated SQL updates. ProgressBarCur and ProgressBarMax are shared by
''' all routines, so the bar covers the whole run rather than one table.
''' </summary>
Public Class FrMixData

    Dim RL As RandLib
    Dim ProgressBarCur As Integer
    Dim ProgressBarMax As Integer

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        FormNew()

    End Sub

    ''' <summary>
    ''' Every group starts ticked. ChReindex is ticked and disabled because MixData shows the
    ''' reindex dialog whatever its state, so the box only informs the user.
    ''' </summary>
    Private Sub FormNew()

        Call WaitDelete()
        PrBar.Visible = False
        RL = New RandLib

        ChPatient.Checked = True
        ChFacility.Checked = True
        ChInsurance.Checked = True
        ChProvider.Checked = True
        ChUsers.Checked = True
        ChReindex.Checked = True
        ChReindex.Enabled = False

    End Sub

    Private Sub FormShown(ByVal sender As System.Object,
                          ByVal e As System.EventArgs) Handles MyBase.Shown

        Me.Cursor = Cursors.Default

        ChFacility.Focus()

    End Sub

    Private Sub BtMixData_Click(ByVal sender As System.Object,
                                ByVal e As System.EventArgs) Handles BtMixData.Click

        ' ChReindex is left out of this test, so at least one of the five data groups must be
        ' ticked before anything runs.
        If Not ChPatient.Checked And Not ChFacility.Checked And Not ChInsurance.Checked And Not ChProvider.Checked And Not ChUsers.Checked Then
            MsgBox("Please select any option.", MsgBoxStyle.Information, "Make " + C_MED + " Demo data")
            Return
        End If

        ' Both confirmations default to Button2 (No), so pressing Enter cancels. Either No leaves
        ' the database untouched.
        If MessageBox.Show("Data will be mixed!" & vbCr & "Are you sure you want to make irreversible changes?", "Make " + C_MED + " Demo data", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Return
        End If

        If MessageBox.Show("Data will be irreversible mixed!" & vbCr & "Patients will lost their Last Name and other info." & vbCr & vbCr & "Are you sure you want to make irreversible changes?", "Make " + C_MED + " Demo data", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.No Then
            Return
        End If

        ' The form closes only when MixData reports success. An early False leaves it open.
        If MixData() = True Then Me.Close()

    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object,
                              ByVal e As System.EventArgs) Handles BtCancel.Click

        Me.Close()

    End Sub

    Private Sub BtHelp_Click(ByVal sender As System.Object,
                             ByVal e As System.EventArgs) Handles BtHelp.Click

        Dim msg As String
        msg = "This will make following mix changes in " + C_MED + ":" & vbCr & vbCr &
               "Patient:" & vbCr &
               "         Last Name, First Name, Middle Name" & vbCr &
               "         DOB" & vbCr &
               "         Address1, Address2" & vbCr &
               "         City, ZipCode" & vbCr &
               "         Phones" & vbCr &
               "         SSN" & vbCr &
               "         Contact" & vbCr &
               vbCr &
               "Facility:" & vbCr &
               "         Address" & vbCr &
               "         City, ZipCode" & vbCr &
               "         Phone, Fax" & vbCr &
               vbCr &
               "Insurance:" & vbCr &
               "         Address" & vbCr &
               "         City, ZipCode" & vbCr &
               "         Phone, Fax" & vbCr &
               "         Contact" & vbCr &
               vbCr &
               "Providers:" & vbCr &
               "         Last Name, First Name" & vbCr &
               "         Address1, Address2" & vbCr &
               "         City, ZipCode" & vbCr &
               "         Phones" & vbCr &
               "         License" & vbCr &
               "         TaxId" & vbCr &
               vbCr &
               "Users:" & vbCr &
               "         Delete all users."

        MsgBox(msg, MsgBoxStyle.Information, "Mix " + C_MED + " Personal Data, Help")

    End Sub

#Region "Progressbar"

    ''' <summary>
    ''' Sums the work units for the ticked groups so percentages cover the whole run. For example,
    ''' 120 patients, 10 facilities and users give 120 + 10 + 2 = 132.
    ''' </summary>
    Private Sub CalcMaxProgressBar()

        ' Assigning Nothing to an Integer gives 0, so the sum starts from zero.
        Dim Cnt As Integer = Nothing

        If ChPatient.Checked Then
            Cnt = Cnt + DM.GetRecCount("PATIENT1")
        End If

        If ChFacility.Checked Then
            Cnt = Cnt + DM.GetRecCount("FACILITY")
        End If

        If ChInsurance.Checked Then
            Cnt = Cnt + DM.GetRecCount("INSUR")
        End If

        If ChProvider.Checked Then
            Cnt = Cnt + DM.GetRecCount("PHYS")
        End If

        If ChUsers.Checked Then
            ' The users step counts as two units, matching the two progress increments in
            ' MixDataUsers.
            Cnt = Cnt + 2
        End If

        ProgressBarMax = Cnt
        ProgressBarCur = 0
        SetProgress(0)

    End Sub

#End Region

#Region "MIXDATA"

    ''' <summary>
    ''' The groups always run in the order patient, facility, insurance, provider, users. A False
    ''' from any routine returns at once, skipping later groups, the reindex and WaitDelete, while
    ''' earlier groups stay changed.
    ''' </summary>
    Private Function MixData() As Boolean

        CalcMaxProgressBar()

        If ChPatient.Checked Then
            PrBar.Visible = True
            If MixDataPatient() = False Then Return False
        End If

        If ChFacility.Checked Then
            PrBar.Visible = True
            If MixDataFacility() = False Then Return False
        End If

        If ChInsurance.Checked Then
            PrBar.Visible = True
            If MixDataInsurance() = False Then Return False
        End If

        If ChProvider.Checked Then
            PrBar.Visible = True
            If MixDataProvider() = False Then Return False
        End If

        If ChUsers.Checked Then
            PrBar.Visible = True
            If MixDataUsers() = False Then Return False
        End If

        ' IsReindex is set only while the modal FrReindex dialog is open, then cleared.
        IsReindex = True
        Dim F As New FrReindex
        F.ShowDialog()
        IsReindex = False

        Call WaitDelete()

        MixData = True

    End Function

    Private Function MixDataPatient() As Boolean
        'PATIENT1:
        'LASTNAME, FIRSTNAME, MIDDLENAME

        'PATIENT2:
        'SSN
        'HOMEPHONE, CONPHONE, WORKPHONE
        'ADDRESS1, ADDRESS2, CITY, ZIPCODE
        'DOB

        Dim TblPatient1 As DataView = DM.GetData("select ID, LASTNAME, FIRSTNAME, rand()*100000 as SORT from PATIENT1 order by SORT")
        Dim TblPatient1_name2 As DataView = DM.GetData("select ID, LASTNAME, FIRSTNAME, rand()*100000 as SORT from PATIENT1 order by SORT")
        Dim TblPatient1_name3 As DataView = DM.GetData("select ID, LASTNAME, FIRSTNAME, rand()*100000 as SORT from PATIENT1 order by SORT")

        ' The two PATIENT2 copies are shuffled independently too. Address1 comes from one copy,
        ' while Address2, city, zip and DOB come from the other.
        Dim TblPatient2_Sort1 As DataView = DM.GetData("select *, rand()*100000 as SORT from PATIENT2 order by SORT")
        Dim TblPatient2_Sort2 As DataView = DM.GetData("select *, rand()*100000 as SORT from PATIENT2 order by SORT")

        Dim I As Integer
        For I = 0 To TblPatient1.Count - 1
            Dim Id As Integer = TblPatient1(I)("ID")

            Dim LastName As String = RemoveApostrophe(CStr(TblPatient1_name2(I)("LASTNAME")).Trim)

            Dim FirstName As String = RemoveApostrophe(CStr(TblPatient1_name3(I)("FIRSTNAME")).Trim)
            Dim MiddleName As String = RL.GetRndABCChar()

            Dim Addres1 As String = RemoveApostrophe(ChangeDigit(CStr(TblPatient2_Sort1(I)("ADDRESS1")).Trim))
            Dim Addres2 As String = RemoveApostrophe(ChangeDigit(CStr(TblPatient2_Sort2(I)("ADDRESS2")).Trim))
            Dim City As String = RemoveApostrophe(CStr(TblPatient2_Sort2(I)("CITY")).Trim)
            Dim ZipCode As String = CStr(TblPatient2_Sort2(I)("ZIPCODE")).Trim

            Dim ConPhone As String = GetDemoPhone()
            Dim HomePhone As String = GetDemoPhone()
            Dim WorkPhone As String = GetDemoPhone()
            ' Generated SSNs always start with 0 and end with 00, with the random digits between
            ' them.
            Dim SSN As String = "0" + RL.GetRndNumericString(8) + "00"
            Dim Contact As String = RL.GetRndABCName(3)

            ' The DOB is borrowed from another record and moved forward by RL.GetRndInteger(10,
            ' 5000) days. For example, 1980-01-01 plus 100 days gives 1980-04-10.
            Dim DOB As Date = CDate(TblPatient2_Sort2(I)("DOB")).AddDays(RL.GetRndInteger(10, 5000))
            Dim DOD As String = FieldDateToString(DOB)

            'PATIENT1:
            'LASTNAME, FIRSTNAME, MIDDLENAME
            DM.Execute("update PATIENT1 set " +
            "LASTNAME='" & LastName & "', " +
            "FIRSTNAME='" & FirstName & "', " +
            "MIDDLENAME='" & MiddleName & "' where ID=" & Id.ToString)

            'PATIENT2:
            'ADDRESS1, ADDRESS2, CITY, ZIPCODE
            'CONPHONE, CONTACT
            DM.Execute("update PATIENT2 set " +
            "ADDRESS1='" + Addres1 + "', " +
            "ADDRESS2='" + Addres2 + "', " +
            "CITY='" + City + "', " +
            "ZIPCODE='" + ZipCode + "', " +
            "CONPHONE='" + ConPhone + "', " +
            "CONTACT='" + Contact + "' where ID=" + Id.ToString)

            'PATIENT2:
            'SSN
            'HOMEPHONE, WORKPHONE
            'DOB
            DM.Execute("update PATIENT2 set " +
            "HOMEPHONE='" & HomePhone & "', " +
            "SSN='" & SSN & "', " +
            "WORKPHONE='" & WorkPhone & "', " +
            "CONPHONE='" & ConPhone & "', " +
            "DOB=" + DtoC(DOB) + " where ID=" + Id.ToString)

            ' Percent is 100 * current / total over the whole run. With 37 of 132 done this is
            ' 28.03, and CInt makes it 28.
            ProgressBarCur += 1 : SetProgress(CInt(100 * ProgressBarCur / ProgressBarMax))

        Next

        MixDataPatient = True

    End Function

    ''' <summary>
    ''' Address and zip come from the record being updated, because the Id is also taken from Sort1
    ''' row I. Only the city comes from the second shuffle, and ChangeDigit puts a random leading
    ''' number on the address.
    ''' </summary>
    Private Function MixDataFacility() As Boolean
        'FACILITY:
        'ADDRESS, CITY, ZIP
        'PHONE, FAX

        Dim TblFacility_Sort1 As DataView = DM.GetData("select *, rand()*100000 as SORT from FACILITY order by SORT")
        Dim TblFacility_Sort2 As DataView = DM.GetData("select *, rand()*100000 as SORT from FACILITY order by SORT")

        Dim I As Integer
        For I = 0 To TblFacility_Sort1.Count - 1
            Dim Id As Integer = TblFacility_Sort1(I)("ID")

            Dim Addres As String = RemoveApostrophe(ChangeDigit(CStr(TblFacility_Sort1(I)("ADDRESS")).Trim))
            Dim City As String = RemoveApostrophe(CStr(TblFacility_Sort2(I)("CITY")).Trim)
            Dim Zip As String = RemoveApostrophe(CStr(TblFacility_Sort1(I)("ZIP")).Trim)

            Dim Fax As String = GetDemoPhone()
            Dim Phone As String = GetDemoPhone()

            DM.Execute("update FACILITY set " +
            "ADDRESS='" + Addres + "', " +
            "CITY='" + City + "', " +
            "ZIP='" + Zip + "', " +
            "FAX='" + Fax + "', " +
            "PHONE='" + Phone + "' where ID=" + Id.ToString)

            ProgressBarCur += 1 : SetProgress(CInt(100 * ProgressBarCur / ProgressBarMax))

        Next

        MixDataFacility = True

    End Function

    ''' <summary>
    ''' Same pairing as facilities: address and zip stay with their own record, the city comes from
    ''' another one, and ChangeEndDigit appends a random number to the address instead of prefixing
    ''' one.
    ''' </summary>
    Private Function MixDataInsurance() As Boolean
        'INSUR:
        'ADDRESS, CITY, ZIP
        'PHONE, FAX

        Dim TblInsur_Sort1 As DataView = DM.GetData("select *, rand()*100000 as SORT from INSUR order by SORT")
        Dim TblInsur_Sort2 As DataView = DM.GetData("select *, rand()*100000 as SORT from INSUR order by SORT")

        Dim I As Integer
        For I = 0 To TblInsur_Sort1.Count - 1
            Dim Id As Integer = TblInsur_Sort1(I)("ID")

            Dim Addres As String = RemoveApostrophe(ChangeEndDigit(CStr(TblInsur_Sort1(I)("ADDRESS")).Trim))
            Dim City As String = RemoveApostrophe(CStr(TblInsur_Sort2(I)("CITY")).Trim)
            Dim Zip As String = RemoveApostrophe(CStr(TblInsur_Sort1(I)("ZIP")).Trim)

            Dim Fax As String = GetDemoPhone()
            Dim Phone As String = GetDemoPhone()

            Dim Contact As String = RL.GetRndABCName(3)

            DM.Execute("update INSUR set " +
            "ADDRESS='" + Addres + "', " +
            "CITY='" + City + "', " +
            "ZIP='" + Zip + "', " +
            "FAX='" + Fax + "', " +
            "PHONE='" + Phone + "', " +
            "CONTACT='" + Contact + "' where ID=" + Id.ToString)

            ProgressBarCur += 1 : SetProgress(CInt(100 * ProgressBarCur / ProgressBarMax))

        Next

        MixDataInsurance = True

    End Function

    ''' <summary>
    ''' Three shuffles spread the fields over three records. Address1 stays with its own record,
    ''' last name and Address2 come from the second view, and first name, city and zip come from the
    ''' third.
    ''' </summary>
    Private Function MixDataProvider() As Boolean
        'PHYS:
        'LASTNAME, FIRSTNAME
        'ADDRESS1, ADDRESS2, CITY, ZIP
        'FAX, PHONE
        'TAXID, LICENSE

        Dim TblPhys_Sort As DataView = DM.GetData("select *, rand()*100000 as SORT from PHYS order by SORT")
        Dim TblPhys_Sort2 As DataView = DM.GetData("select *, rand()*100000 as SORT from PHYS order by SORT")
        Dim TblPhys_Sort3 As DataView = DM.GetData("select *, rand()*100000 as SORT from PHYS order by SORT")

        Dim I As Integer
        For I = 0 To TblPhys_Sort.Count - 1
            Dim Id As Integer = TblPhys_Sort(I)("ID")

            Dim LastName As String = RemoveApostrophe(CStr(TblPhys_Sort2(I)("LASTNAME")).Trim)
            Dim FirstName As String = RemoveApostrophe(CStr(TblPhys_Sort3(I)("FIRSTNAME")).Trim)

            Dim Address1 As String = RemoveApostrophe(ChangeEndDigit(CStr(TblPhys_Sort(I)("ADDRESS1")).Trim))
            Dim Address2 As String = RemoveApostrophe(ChangeEndDigit(CStr(TblPhys_Sort2(I)("ADDRESS2")).Trim))
            Dim City As String = RemoveApostrophe(CStr(TblPhys_Sort3(I)("CITY")).Trim)
            Dim Zip As String = RemoveApostrophe(CStr(TblPhys_Sort3(I)("ZIP")).Trim)

            Dim Fax As String = GetDemoPhone()
            ' License is "W0" followed by RL.GetRndNumericString(10), and TaxId comes from
            ' RL.GetRndABCName(12).
            Dim License As String = "W0" & RL.GetRndNumericString(10)
            Dim Phone As String = GetDemoPhone()
            Dim TaxId As String = RL.GetRndABCName(12)

            DM.Execute("update PHYS set " +
            "LASTNAME='" + LastName + "', " +
            "FIRSTNAME='" + FirstName + "', " +
            "ADDRESS1='" + Address1 + "'," +
            "ADDRESS2='" + Address2 + "', " +
            "CITY='" + City + "', " +
            "ZIP='" + Zip + "', " +
            "FAX='" + Fax + "', " +
            "PHONE='" + Phone + "', " +
            "TAXID='" + TaxId + "', " +
            "LICENSE='" + License + "' where ID=" + Id.ToString)

            ProgressBarCur += 1 : SetProgress(CInt(100 * ProgressBarCur / ProgressBarMax))

        Next

        MixDataProvider = True

    End Function

    ''' <summary>
    ''' The progress calls on each side of the delete use up the two units that CalcMaxProgressBar
    ''' reserved for users.
    ''' </summary>
    Private Function MixDataUsers() As Boolean

        ProgressBarCur += 1 : SetProgress(CInt(100 * ProgressBarCur / ProgressBarMax))

        ' The condition 1 is true for every row, so the statement empties the whole USERS table.
        DM.Execute("delete from USERS where 1")

        ProgressBarCur += 1 : SetProgress(CInt(100 * ProgressBarCur / ProgressBarMax))

        MixDataUsers = True

    End Function

#End Region

#Region "SUBS"

    ''' <summary>
    ''' Every number has the form "(area) 555-01" plus two random digits, for example "(415)
    ''' 555-0137". The area code is picked by index from the 25 codes in the array.
    ''' </summary>
    Private Function GetDemoPhone() As String

        Dim AreaCodes() As String = New String() {
            "212", "332", "347", "646", "718", "917", "929",
            "415", "510", "650", "707", "925", "916", "408", "213",
            "310", "323", "424", "626", "714", "805", "818",
            "858", "949", "619"
        }

        Dim rndInt As Integer = RL.GetRndInteger(0, AreaCodes.Length - 1)
        Dim rndStr As String = "01" & RL.GetRndNumericString(2)
        GetDemoPhone = "(" & AreaCodes(rndInt) & ") 555-" & rndStr

    End Function

    ''' <summary>
    ''' The clamp keeps rounding of 100 * current / total from pushing the value past 100. The
    ''' explicit refreshes repaint the form while the long loop runs on the UI thread.
    ''' </summary>
    Private Sub SetProgress(ByVal nProgress As Integer)

        If nProgress > 100 Then nProgress = 100
        PrBar.Value = nProgress
        PrBar.Refresh()
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' A blank input stays blank, so no lone number is invented. Otherwise the string is passed
    ''' through RemoveDigits, and a random numeric string of length RL.GetRndInteger(1, 4) is put in
    ''' front, separated by a space.
    ''' </summary>
    Private Function ChangeDigit(ByVal sStr As String) As String

        If sStr.Length = 0 Then
            Return ""
        End If

        sStr = RemoveDigits(sStr)

        sStr = RL.GetRndNumericString(RL.GetRndInteger(1, 4)).Trim + " " + sStr

        Return sStr

    End Function

    ''' <summary>
    ''' This works like ChangeDigit, but the random numeric string, of length RL.GetRndInteger(1,
    ''' 6), is appended after a space instead of placed in front.
    ''' </summary>
    Private Function ChangeEndDigit(ByVal sStr As String) As String

        If sStr.Length = 0 Then
            Return ""
        End If

        sStr = RemoveDigits(sStr)

        sStr = sStr + " " + RL.GetRndNumericString(RL.GetRndInteger(1, 6)).Trim

        Return sStr

    End Function

    ''' <summary>
    ''' Doubling single quotes lets a value sit inside a quoted SQL literal. For example, O'Neil
    ''' becomes O''Neil. The update statements rely on this for every text field passed through
    ''' here.
    ''' </summary>
    Private Function RemoveApostrophe(ByVal s As String) As String

        Return s.Replace("'", "''").Trim

    End Function

#End Region

End Class
