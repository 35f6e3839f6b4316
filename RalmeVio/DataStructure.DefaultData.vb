' Builds default lookup lists as a two-column CODE/NAME DataSet, and for some table names seeds or
' repairs database tables instead. The one function, _GetDefaultData, replaces the class field
' dsCurrentTable with a fresh DataSet holding a single DEFAULTDATA table. A Select Case on the
' table name then either makes _dda calls, each passing a code and then a name, or runs SQL
' through Main.DM, with new keys drawn from Main.PK.GetNewId(). Seeding branches pass the work to
' bsDiagnosisFiller, bsSysInfoFiller, bsZipCodeFiller or Main.DM.InsIdTypes, or insert rows
' themselves. The Regex import is used in this file only to double single quotes in a diagnosis
' name placed in an SQL literal.
Imports System.Text.RegularExpressions

Partial Public Class DataStructure
    Implements IDisposable


    ''' <summary>
    ''' Fills the member dsCurrentTable with the default CODE/NAME rows for TableName and returns
    ''' it. Some names instead seed or tidy database tables directly and return the table with its
    ''' two columns but no rows. lo is only passed through to the diagnosis and zip code fillers.
    ''' </summary>
    Private Function _GetDefaultData(TableName As String, lo As Object) As DataSet

        ' A new DataSet is built on every call and replaces the one held in dsCurrentTable, so a
        ' DataSet returned by an earlier call is not touched by this one.
        dsCurrentTable = New DataSet
        ' Tables.Add() with no argument creates a table under a default name, which the next line
        ' replaces. Everything after this point reaches the table through index 0, so it has to
        ' stay the only table in the DataSet.
        dsCurrentTable.Tables.Add()
        ' The name is fixed, so a caller can find the list either as Tables(0) or as
        ' Tables("DEFAULTDATA") in whatever set is returned.
        dsCurrentTable.Tables(0).TableName = "DEFAULTDATA"
        ' Both columns are strings, so codes such as "01" or "0111" keep their leading zeros and
        ' letter codes such as "A1" share the same column.
        dsCurrentTable.Tables(0).Columns.Add(New DataColumn("CODE", Type.GetType("System.String")))
        ' The columns are added CODE first and NAME second, so they sit at column indexes 0 and 1,
        ' matching the argument order of every _dda call below.
        dsCurrentTable.Tables(0).Columns.Add(New DataColumn("NAME", Type.GetType("System.String")))

        ' Names are matched exactly as given. A name with no Case here comes back as the empty
        ' two-column table.
        Select Case TableName
            ' Twenty-four rows follow, one for each hour from 00 to 23, in ascending order, so row
            ' index and hour number are the same: row 9 is hour 09.
            Case "ADMHR"
                ' CODE is left empty here. The 24-hour value is the first two characters of NAME,
                ' followed by two spaces and the 12-hour range, so "14  02:00-02:59 pm" is hour
                ' 14, which is 2 pm.
                _dda("", "00  12:00-12:59 am")
                ' From 01 through 11 the 12-hour label equals the 24-hour value, so these rows
                ' read the same on either clock apart from the am suffix.
                _dda("", "01  01:00-01:59 am")
                _dda("", "02  02:00-02:59 am")
                _dda("", "03  03:00-03:59 am")
                _dda("", "04  04:00-04:59 am")
                _dda("", "05  05:00-05:59 am")
                _dda("", "06  06:00-06:59 am")
                _dda("", "07  07:00-07:59 am")
                _dda("", "08  08:00-08:59 am")
                _dda("", "09  09:00-09:59 am")
                _dda("", "10  10:00-10:59 am")
                _dda("", "11  11:00-11:59 am")
                ' Hour 12 is the first pm row, but its 12-hour label stays 12, the same as
                ' midnight in the 00 row, which is labelled 12 am.
                _dda("", "12  12:00-12:59 pm")
                ' From hour 13 on, the 12-hour part of NAME is the 24-hour value minus 12: 13
                ' gives 01 pm and 23 gives 11 pm.
                _dda("", "13  01:00-01:59 pm")
                _dda("", "14  02:00-02:59 pm")
                _dda("", "15  03:00-03:59 pm")
                _dda("", "16  04:00-04:59 pm")
                _dda("", "17  05:00-05:59 pm")
                _dda("", "18  06:00-06:59 pm")
                _dda("", "19  07:00-07:59 pm")
                _dda("", "20  08:00-08:59 pm")
                _dda("", "21  09:00-09:59 pm")
                _dda("", "22  10:00-10:59 pm")
                ' Hour 23 closes the list at 11:59 pm. No row covers a value of 24 or higher.
                _dda("", "23  11:00-11:59 pm")
            ' Codes are single characters, digits 1 to 9 first and then letters. There is no A, so
            ' the letters run B, C, D, E.
            Case "ADMSOURCE"
                _dda("1", "Non-Health Care Facility")
                _dda("2", "Clinic")
                ' Code 3 is still added as a normal row even though its name marks it as reserved.
                ' Nothing in this method separates it from the usable codes.
                _dda("3", "Reserved Ntl Assignment")
                _dda("4", "Trnsfr frm Hosp diff facility")
                _dda("5", "Trnsf frm SNF of ICF")
                _dda("6", "Trnsf frm anothr Hlth Care Fac")
                _dda("7", "Emergency Room")
                _dda("8", "Court/Law Enforcement")
                _dda("9", "Information not Available")
                ' The four letter codes follow code 9 in the order listed, so a list bound to this
                ' table shows them after the digits.
                _dda("B", "Trnsfr frm anthr Hm Hth Agency")
                _dda("C", "Readmission same Hm Hlth Agncy")
                _dda("D", "Trnsfr frm Hosp Inpt same fac")
                _dda("E", "Transfer from ASC")
            ' Six rows. Codes 1 to 5 run in sequence, 6 to 8 are never listed, and 9 comes last as
            ' the information-not-available entry.
            Case "ADMTYPES"
                _dda("1", "Emergency")
                _dda("2", "Urgent")
                _dda("3", "Elective")
                _dda("4", "Newborn")
                _dda("5", "Trauma Center")
                ' Code 9 is the only code here that does not follow on from the one before it.
                _dda("9", "Information Not Available")
            ' Twenty-two groups of seven rows are added, so BILLTYPES returns 154 rows: five
            ' hospital groups, three skilled nursing, three home health, seven clinic and four
            ' special facility.
            Case "BILLTYPES"
                ' The last digit of each type of bill code gives the claim frequency, and it means
                ' the same thing in every group: 1 admit through discharge, 2 first, 3 continuing,
                ' 4 last, 5 late, 7 replacement, 8 void. A last digit of 6 is never listed. For
                ' example, 0327 is a Home Health Replacement Claim and 0137 a Hospital Outpatient
                ' Replacement Claim. Groups are added in the order shown, not sorted by code, so
                ' 0181 comes before 0131.
                _dda("0111", "Hospital Inpatient Admit though Discharge")
                ' Each code is four characters with a leading zero. That zero is kept only because
                ' CODE is a string column.
                _dda("0112", "Hospital Inpatient First Claim")
                _dda("0113", "Hospital Inpatient Continuing Claim")
                _dda("0114", "Hospital Inpatient Last Claim")
                _dda("0115", "Hospital Inpatient Late Claim")
                _dda("0117", "Hospital Inpatient Replacement Claim")
                _dda("0118", "Hospital Inpatient Void Claim")

                ' The 012x group repeats the NAME text of the 011x group word for word, so CODE is
                ' the only value that tells 0111 and 0121 apart.
                _dda("0121", "Hospital Inpatient Admit though Discharge")
                _dda("0122", "Hospital Inpatient First Claim")
                _dda("0123", "Hospital Inpatient Continuing Claim")
                _dda("0124", "Hospital Inpatient Last Claim")
                _dda("0125", "Hospital Inpatient Late Claim")
                _dda("0127", "Hospital Inpatient Replacement Claim")
                _dda("0128", "Hospital Inpatient Void Claim")

                ' 018x is a third hospital inpatient group with the same names again. It is added
                ' here, between 012x and 013x, not after them.
                _dda("0181", "Hospital Inpatient Admit though Discharge")
                _dda("0182", "Hospital Inpatient First Claim")
                _dda("0183", "Hospital Inpatient Continuing Claim")
                _dda("0184", "Hospital Inpatient Last Claim")
                _dda("0185", "Hospital Inpatient Late Claim")
                _dda("0187", "Hospital Inpatient Replacement Claim")
                _dda("0188", "Hospital Inpatient Void Claim")

                ' The outpatient groups 013x and 014x also share identical NAME text, so 0131 and
                ' 0141 both read Hospital Outpatient Admit though Discharge.
                _dda("0131", "Hospital Outpatient Admit though Discharge")
                _dda("0132", "Hospital Outpatient First Claim")
                _dda("0133", "Hospital Outpatient Continuing Claim")
                _dda("0134", "Hospital Outpatient Last Claim")
                _dda("0135", "Hospital Outpatient Late Claim")
                _dda("0137", "Hospital Outpatient Replacement Claim")
                _dda("0138", "Hospital Outpatient Void Claim")

                ' Last of the five hospital groups. Skilled nursing begins right after 0148.
                _dda("0141", "Hospital Outpatient Admit though Discharge")
                _dda("0142", "Hospital Outpatient First Claim")
                _dda("0143", "Hospital Outpatient Continuing Claim")
                _dda("0144", "Hospital Outpatient Last Claim")
                _dda("0145", "Hospital Outpatient Late Claim")
                _dda("0147", "Hospital Outpatient Replacement Claim")
                _dda("0148", "Hospital Outpatient Void Claim")

                ' Skilled nursing uses groups 021x, 022x and 023x. The first two are both named
                ' Inpatient, and 023x is the outpatient group.
                _dda("0211", "Skilled Nursing Inpatient Admit though Discharge")
                _dda("0212", "Skilled Nursing Inpatient First Claim")
                _dda("0213", "Skilled Nursing Inpatient Continuing Claim")
                _dda("0214", "Skilled Nursing Inpatient Last Claim")
                _dda("0215", "Skilled Nursing Inpatient Late Claim")
                _dda("0217", "Skilled Nursing Inpatient Replacement Claim")
                _dda("0218", "Skilled Nursing Inpatient Void Claim")

                ' Apart from its codes, this group matches 021x row for row, including the
                ' Inpatient wording.
                _dda("0221", "Skilled Nursing Inpatient Admit though Discharge")
                _dda("0222", "Skilled Nursing Inpatient First Claim")
                _dda("0223", "Skilled Nursing Inpatient Continuing Claim")
                _dda("0224", "Skilled Nursing Inpatient Last Claim")
                _dda("0225", "Skilled Nursing Inpatient Late Claim")
                _dda("0227", "Skilled Nursing Inpatient Replacement Claim")
                _dda("0228", "Skilled Nursing Inpatient Void Claim")

                ' 023x is the only skilled nursing group whose names say Outpatient.
                _dda("0231", "Skilled Nursing Outpatient Admit though Discharge")
                _dda("0232", "Skilled Nursing Outpatient First Claim")
                _dda("0233", "Skilled Nursing Outpatient Continuing Claim")
                _dda("0234", "Skilled Nursing Outpatient Last Claim")
                _dda("0235", "Skilled Nursing Outpatient Late Claim")
                _dda("0237", "Skilled Nursing Outpatient Replacement Claim")
                _dda("0238", "Skilled Nursing Outpatient Void Claim")

                ' Home health has three groups, 032x, 033x and 034x, all with the same names. No
                ' 031x group is listed.
                _dda("0321", "Home Health Admit though Discharge")
                _dda("0322", "Home Health First Claim")
                _dda("0323", "Home Health Continuing Claim")
                _dda("0324", "Home Health Last Claim")
                _dda("0325", "Home Health Late Claim")
                _dda("0327", "Home Health Replacement Claim")
                _dda("0328", "Home Health Void Claim")

                ' Same seven frequencies as 032x. Only the third digit of CODE changes.
                _dda("0331", "Home Health Admit though Discharge")
                _dda("0332", "Home Health First Claim")
                _dda("0333", "Home Health Continuing Claim")
                _dda("0334", "Home Health Last Claim")
                _dda("0335", "Home Health Late Claim")
                _dda("0337", "Home Health Replacement Claim")
                _dda("0338", "Home Health Void Claim")

                ' Last home health group. The clinic groups follow, starting at 0711.
                _dda("0341", "Home Health Admit though Discharge")
                _dda("0342", "Home Health First Claim")
                _dda("0343", "Home Health Continuing Claim")
                _dda("0344", "Home Health Last Claim")
                _dda("0345", "Home Health Late Claim")
                _dda("0347", "Home Health Replacement Claim")
                _dda("0348", "Home Health Void Claim")

                ' Clinic groups run 071x through 076x and then 079x. No 077x or 078x group is
                ' listed, so a code such as 0771 is absent.
                _dda("0711", "Clinic Admit through Discharge")
                _dda("0712", "Clinic First Claim")
                _dda("0713", "Clinic Continuing Claim")
                _dda("0714", "Clinic Last Claim")
                _dda("0715", "Clinic Late Claim")
                _dda("0717", "Clinic Replacement Claim")
                _dda("0718", "Clinic Void Claim")

                ' These names use the same wording as the other clinic groups, so the third digit
                ' is again the only difference.
                _dda("0721", "Clinic Admit through Discharge")
                _dda("0722", "Clinic First Claim")
                _dda("0723", "Clinic Continuing Claim")
                _dda("0724", "Clinic Last Claim")
                _dda("0725", "Clinic Late Claim")
                _dda("0727", "Clinic Replacement Claim")
                _dda("0728", "Clinic Void Claim")

                _dda("0731", "Clinic Admit through Discharge")
                _dda("0732", "Clinic First Claim")
                _dda("0733", "Clinic Continuing Claim")
                _dda("0734", "Clinic Last Claim")
                _dda("0735", "Clinic Late Claim")
                _dda("0737", "Clinic Replacement Claim")
                _dda("0738", "Clinic Void Claim")

                _dda("0741", "Clinic Admit through Discharge")
                _dda("0742", "Clinic First Claim")
                _dda("0743", "Clinic Continuing Claim")
                _dda("0744", "Clinic Last Claim")
                _dda("0745", "Clinic Late Claim")
                _dda("0747", "Clinic Replacement Claim")
                _dda("0748", "Clinic Void Claim")

                _dda("0751", "Clinic Admit through Discharge")
                _dda("0752", "Clinic First Claim")
                _dda("0753", "Clinic Continuing Claim")
                _dda("0754", "Clinic Last Claim")
                _dda("0755", "Clinic Late Claim")
                _dda("0757", "Clinic Replacement Claim")
                _dda("0758", "Clinic Void Claim")

                _dda("0761", "Clinic Admit through Discharge")
                _dda("0762", "Clinic First Claim")
                _dda("0763", "Clinic Continuing Claim")
                _dda("0764", "Clinic Last Claim")
                _dda("0765", "Clinic Late Claim")
                _dda("0767", "Clinic Replacement Claim")
                _dda("0768", "Clinic Void Claim")

                ' 079x follows 076x directly, so the clinic block ends here with 0798.
                _dda("0791", "Clinic Admit through Discharge")
                _dda("0792", "Clinic First Claim")
                _dda("0793", "Clinic Continuing Claim")
                _dda("0794", "Clinic Last Claim")
                _dda("0795", "Clinic Late Claim")
                _dda("0797", "Clinic Replacement Claim")
                _dda("0798", "Clinic Void Claim")

                ' Special facility groups are 081x, 082x, 083x and 085x. No 084x is listed, so
                ' 0851 follows 0838 directly.
                _dda("0811", "Special Facility Admit through Discharge")
                _dda("0812", "Special Facility First Claim")
                _dda("0813", "Special Facility Continuing Claim")
                _dda("0814", "Special Facility Last Claim")
                _dda("0815", "Special Facility Late Claim")
                _dda("0817", "Special Facility Replacement Claim")
                _dda("0818", "Special Facility Void Claim")

                _dda("0821", "Special Facility Admit through Discharge")
                _dda("0822", "Special Facility First Claim")
                _dda("0823", "Special Facility Continuing Claim")
                _dda("0824", "Special Facility Last Claim")
                _dda("0825", "Special Facility Late Claim")
                _dda("0827", "Special Facility Replacement Claim")
                _dda("0828", "Special Facility Void Claim")

                _dda("0831", "Special Facility Admit through Discharge")
                _dda("0832", "Special Facility First Claim")
                _dda("0833", "Special Facility Continuing Claim")
                _dda("0834", "Special Facility Last Claim")
                _dda("0835", "Special Facility Late Claim")
                _dda("0837", "Special Facility Replacement Claim")
                _dda("0838", "Special Facility Void Claim")

                ' The last BILLTYPES group. Its final row, 0858, ends the list.
                _dda("0851", "Special Facility Admit through Discharge")
                _dda("0852", "Special Facility First Claim")
                _dda("0853", "Special Facility Continuing Claim")
                _dda("0854", "Special Facility Last Claim")
                _dda("0855", "Special Facility Late Claim")
                _dda("0857", "Special Facility Replacement Claim")
                _dda("0858", "Special Facility Void Claim")

            ' Four rows, all with an empty CODE.
            Case "CLACON"
                ' CLACON, EMPLSTAT, INSTYPE, MARITAL, NDCQUALS and PAYTYPE entries pass an empty
                ' CODE, so the text in NAME is the only value that tells their rows apart. For
                ' NDCQUALS the qualifier itself, for example "EN", is in NAME.
                _dda("", "Auto Accident")
                ' The NAME is the only stored value for each accident or employment condition, so
                ' callers tell rows apart by this text.
                _dda("", "Another Party Responsible")
                _dda("", "Other Accident")
                _dda("", "Employment")
            ' Main.DtoC's result is joined into the UPDATE exactly as returned, with no quotes
            ' added here, so it must already be a valid SQL date expression. The statement runs
            ' before the method returns, even though the returned table stays empty.
            Case "CLAIMS"
                ' Runs on every request for CLAIMS and adds no rows to the result. Only claims
                ' whose FILEDATE is NULL get the current local date, so a filled-in date is never
                ' overwritten and a repeat call finds nothing new to change.
                Main.DM.Execute("update CLAIMS set FILEDATE = " & Main.DtoC(Date.Now) & " where FILEDATE IS NULL")

            ' The steps run in a fixed order: seed an empty table, add the VER 10 set if it is
            ' missing, delete blank names, then renumber duplicate IDs. Because the delete comes
            ' after both seeds, blank names from the fillers are also removed, and because
            ' duplicate repair comes last, deleted rows are no longer counted as duplicates.
            Case "DIAGNOS"

                ' This count covers every row regardless of VER. The first filler runs only on a
                ' completely empty DIAGNOS table, so a table that already holds any rows, even
                ' only ICD-10 ones, skips it.
                Dim dv As DataView = Main.DM.GetData("select ID from DIAGNOS")

                ' lo is passed to the filler unchanged, and nothing from the filler goes into
                ' dsCurrentTable. dv is then reused for the next query.
                If dv.Table.Rows.Count = 0 Then bsDiagnosisFiller.SaveDefaultData(lo)

                ' Checked after the first seed, so a fresh database gets both sets. An existing
                ' database with no VER = 10 rows gets the ICD-10 set added beside what it already
                ' has.
                dv = Main.DM.GetData("SELECT 1 from DIAGNOS WHERE VER = 10")

                ' This test looks only at VER = 10, so rows from other versions never stop the
                ' ICD-10 filler from running.
                If dv.Table.Rows.Count = 0 Then bsDiagnosisFiller.SaveDefaultData_ICD10(lo)

                ' Removes diagnoses whose name is empty or only spaces. In MySQL TRIM(NULL) is
                ' NULL and NULL = '' is not true, so rows with a NULL name stay.
                Main.DM.Execute("delete from diagnos where trim(name) = ''")

                ' Finds every ID held by more than one row. GROUP BY 1 groups on the first
                ' selected column, ID.
                dv = Main.DM.GetData("SELECT ID FROM DIAGNOS GROUP BY 1 HAVING COUNT(ID) >1")

                ' With no duplicate IDs the view has no rows and the loop below runs zero times,
                ' so a clean table passes through untouched.
                If Not dv Is Nothing Then

                    ' Each pass handles one duplicated ID. dv keeps the duplicate list while diags
                    ' is loaded fresh for each ID.
                    For d As Integer = 0 To dv.Count - 1
                        ' Example: two rows share ID 500, one with VER 9 and one with VER 10.
                        ' Ordered by VER, the VER 10 row is Item(1), so it gets a new ID from
                        ' Main.PK.GetNewId() and the VER 9 row keeps 500.
                        Dim diagId As Integer = CInt(dv.Item(d).Item(0))

                        ' Ordered by VER so that Item(0) is the lower version and Item(1) the
                        ' higher one.
                        Dim diags As DataView = Main.DM.GetData("SELECT * FROM DIAGNOS WHERE ID = " & diagId.ToString() & " ORDER BY VER")

                        ' Only IDs shared by exactly two rows are renumbered. An ID shared by
                        ' three or more rows is left as it is.
                        If Not diags Is Nothing AndAlso diags.Count = 2 Then

                            ' Gives the higher-VER row of the pair a fresh ID from
                            ' Main.PK.GetNewId() and leaves the lower VER on the old ID. The row
                            ' is matched by id, ver and trimmed name. Single quotes in the name
                            ' are doubled for the SQL literal, so Bell's palsy is sent as 'Bell''s
                            ' palsy'.
                            Main.DM.Execute(String.Format("update diagnos set id = {0} where id = {1} and ver = {2} and trim(name) = '{3}'", Main.PK.GetNewId(), diagId, diags.Item(1).Item("VER").ToString, Regex.Replace(diags.Item(1).Item("NAME").ToString.Trim, "[']", "''")))

                        End If

                    Next

                End If

                ' At this point dv holds the duplicate-ID result. It is emptied and disposed
                ' because it is not part of the returned DataSet.
                dv.Table.Clear()
                ' Clear empties the DataTable behind the view before the view is disposed.
                dv.Dispose()

                ' dv is declared inside this Case block, so the PROVNPI, SERVPL and USERS branches
                ' can each declare their own dv without clashing. Setting it to Nothing has no
                ' effect outside this block.
                dv = Nothing
            ' Five rows, NAME only, listed in the order shown.
            Case "EMPLSTAT"
                _dda("", "Employed")
                _dda("", "FT Student")
                _dda("", "PT Student")
                _dda("", "Retired")
                _dda("", "Unemployed")
            ' This branch makes no _dda calls, so the DEFAULTDATA table comes back with its two
            ' columns and no rows.
            Case "INSIDTPS"
                ' Seeding is delegated to InsIdTypes, and nothing is added to the result.
                Main.DM.InsIdTypes.SaveDefaultData()
            ' Fourteen rows, all with an empty CODE. Other and Group Health Plan are not last, so
            ' the list is not sorted by name.
            Case "INSTYPE"
                ' The apostrophe in this name stays as typed. These values go into the DataSet,
                ' not into an SQL string built here, so no quote doubling is needed.
                _dda("", "Worker's Comp")
                _dda("", "Medicare")
                _dda("", "Medicaid")
                _dda("", "Commercial")
                _dda("", "Blue Cross/Shield")
                _dda("", "CHAMPUS")
                _dda("", "HMO")
                _dda("", "Fed. Emp. Program")
                _dda("", "Premera")
                _dda("", "Managed Care")
                _dda("", "Veteran Admin Plan")
                _dda("", "Other")
                _dda("", "Group Health Plan")
                _dda("", "FECA")
            ' Eight rows with an empty CODE. Unknown is added first, so it becomes row 0 in the
            ' result.
            Case "MARITAL"
                ' Row order is the only ordering these NAME-only rows have, so a list bound to
                ' them shows Unknown at the top.
                _dda("", "Unknown")
                _dda("", "Single")
                _dda("", "Married")
                _dda("", "Registered Domestic")
                _dda("", "Partner")
                _dda("", "Legally Separated")
                _dda("", "Divorced")
                _dda("", "Widowed")
            ' Six two-letter qualifiers, in alphabetical order.
            Case "NDCQUALS"
                ' The qualifier text sits in NAME while CODE stays empty, which is the reverse of
                ' the lists that fill both columns.
                _dda("", "EN")
                _dda("", "EO")
                _dda("", "HI")
                _dda("", "ON")
                _dda("", "UK")
                _dda("", "UP")
            ' The OCCUR codes mix two-digit numbers with letter-digit pairs. All of them are kept
            ' as strings in CODE.
            Case "OCCUR"
                ' Rows keep the order listed, which is not code order. The 70-series and M codes
                ' follow the letter codes.
                _dda("01", "Accident/Medical Coverage")
                ' The numeric codes are not continuous. 07, 08, 13 to 15 and 44 are missing, so
                ' the list goes from 06 to 09 and from 43 to 45.
                _dda("02", "No-Fault Insurance Involved")
                _dda("03", "Accident/Tort Liability")
                _dda("04", "Accident/Employment Related")
                _dda("05", "Accident/No Medical or Liability Coverage")
                _dda("06", "Crime Victim")
                ' Code 09 follows 06 directly, because 07 and 08 are never listed.
                _dda("09", "Start of Infertility Treatment Cycle")
                _dda("10", "Last Menstrual Period")
                _dda("11", "Onset of Symptoms/Illness (Outpatient Claims Only)")
                _dda("12", "Date of Onset for a chronicallt dependent individual (CDI) (HHA Claims Only)")
                _dda("16", "Date of Last Therapy")
                _dda("17", "Date Outpatient Occupational Therapy Plan Established or Reviewed")
                _dda("18", "Date of Retirement Patient/Beneficiary")
                _dda("19", "Date of Retirement Spouse")
                _dda("20", "Guarantee of Payment Begun (Part A Hospital Claims Only)")
                _dda("21", "UR Notice Received (Part A SNF Claims Only)")
                _dda("22", "Date Active Care Ended")
                _dda("23", "Date of Cancellation of Hospice Election Period")
                _dda("24", "Date Insurance Denied")
                _dda("25", "Date Benefits Terminated by Primary Payer")
                _dda("26", "Date SNF Bed Available")
                _dda("27", "Date of Hospice Certification or Re-Certification")
                _dda("28", "Date CORF Plan Established or Last")
                _dda("29", "Date OPT Plan Established or Last Reviewed")
                _dda("30", "Date Outpatient Speech Pathology Plan Established or Last Reviewed")
                _dda("31", "Date Beneficiary Notified of Intent to Bill (Accomodations)")
                _dda("32", "Date Beneficiary Notified of Intent to Bill (Procedures or Treatments)")
                _dda("33", "First Day of the Medicare Coordination Period for ESRD Beneficiaries Covered by an EGHP")
                _dda("34", "Date of Election of Extended Care Services")
                _dda("35", "Date Treatment Started for Physical Therapy")
                _dda("36", "Date of Inpatient Hospital Discharge for a Covered Transplant Procedue(s)")
                _dda("37", "Date of Inpatient Hospital Discharge - Patient Received Non-Covered Transplant")
                _dda("38", "Date treatment started for Home IV Therapy")
                _dda("39", "Date discharged on a continuous course of IV")
                _dda("40", "Scheduled Date of Admission")
                _dda("41", "Date of First Test for Pre-Admission Testing")
                _dda("42", "Date of Discharge (Hospice Claims Only)")
                _dda("43", "Scheduled Date of Cancelled Surgery")
                _dda("45", "Date Treatment Started for Speech Therapy")
                _dda("46", "Date Treatment Started for Cardiac")
                _dda("47", "Date Cost Outlier Status Begins")
                _dda("48", "Hemoglobin")
                _dda("49", "Hematocrit")
                _dda("50", "Assessment Date")
                ' In the A to C codes the letter names the insured and the digit names the date
                ' kind: 1 birth date, 2 policy effective date, 3 benefits exhausted. So B2 is the
                ' Insured B policy date and C1 the Insured C birth date.
                _dda("A1", "Birth Date - Insured A (The Birth Date of the Insured in whose name the insurance is carried.)")
                _dda("A2", "Effective Date - Insured A Policy")
                _dda("A3", "Benefits Exhausted")
                _dda("A4", "Split Bill Date")
                _dda("A8", "Weight")
                _dda("A9", "Height")
                _dda("B1", "Birth Date - Insured B")
                _dda("B2", "Effective Date - Insured B Policy")
                ' Benefits Exhausted appears three times, under A3, B3 and C3, with identical NAME
                ' text, so only CODE tells these rows apart.
                _dda("B3", "Benefits Exhausted")
                _dda("C1", "Birth Date - Insured C")
                _dda("C2", "Effective Date - Insured C Policy")
                _dda("C3", "Benefits Exhausted")
                ' D5 is the only D code, and the 70-series numeric codes come right after it.
                _dda("D5", "KT/V")
                ' The 70-series names describe from/through periods rather than single dates. They
                ' follow the letter codes in the result even though their codes are numeric.
                _dda("70", "Qualifying Stay Dates (Part A Claims for SNF level of care only)")
                _dda("71", "Hospital Prior Stay Dates (Part A Claims Only)")
                _dda("72", "First/Last Visit")
                _dda("74", "Non-covered Level of Care")
                _dda("76", "Patient Liability (From/Through dates non-covered care period permitted to charge beneficiary)")
                _dda("77", "Provider Liability - Utilization Charged (From/Through dates care period where prov is liable)")
                ' M2 to M4 close the list. There is no M1.
                _dda("M2", "Dates of Inpatient Respite From/Through dates of a period of inpatient")
                _dda("M3", "ICF Level of Care")
                _dda("M4", "Residential Level of Care")
            ' The numeric PATCOND codes start at 02 and skip several ranges, such as 12 to 16 and
            ' 60 to 66. The letter codes follow in alphabetical order.
            Case "PATCOND"
                ' Code 01 is not listed, so 02 is the first row returned.
                _dda("02", "Condition is Employment Related")
                _dda("03", "Patient covered by insurance not reflected")
                _dda("04", "Information Only Bill")
                _dda("05", "Lien Has Been")
                _dda("06", "ESRD Patient in the First 30 Months of Entitlement covered by Employer Group Health Insurance")
                _dda("07", "Treatment of Non-Terminal Condition for Hospice Patient")
                _dda("08", "Beneficiary would not provide information concerning other insurance coverage")
                _dda("09", "Neither Patient nor Spouse is Employed")
                _dda("10", "Patient and/or Spouse is Employed but no EGHP Coverage")
                _dda("11", "Disabled Beneficiary But no Large Group Health Plan")
                _dda("17", "Patient is Homeless")
                _dda("18", "Maiden Name Retained")
                _dda("19", "Child Retains Mother's Name")
                _dda("20", "Beneficiary Requested")
                _dda("21", "Billing for Denial Notice")
                _dda("26", "VA Eligible Patient Chooses to Receive Services in a Medicare Certified Facility")
                _dda("27", "Patient Referred to Sole Community Hospital for Diagnostic Lab Test (Sole Community Hospitals Only)")
                _dda("28", "Patient and/or Spouse's EGHP is Secondary to Medicare")
                _dda("29", "Disabled Beneficiary and/or Family Member's LGHP is Secondary to Medicare")
                _dda("30", "Qualifying Clincial Trials")
                _dda("31", "Patient is a Student (Full-Time, Day)")
                _dda("32", "Patient is a Student (Cooperative/Work Study Program)")
                _dda("33", "Patient is a Student (Full-Time, Night)")
                _dda("34", "Patient is a Student (Part Time)")
                _dda("36", "General Care Patient in a Special Unit (Not used by Hospitals under PPS)")
                _dda("37", "Ward Accomodation at Patient's Request (Not used by hospitals under PPS)")
                _dda("38", "Semi-private Room Not Available (Not used by hospitals under PPS)")
                _dda("39", "Private Room Medically Necessary (Not used by hospitals under PPS)")
                _dda("40", "Same Day Transfer")
                _dda("41", "Partial Hospitalization")
                _dda("42", "Continuing Care Not Related to Inpatient Admission")
                _dda("43", "Continuing Care Not Provided Within Prescribed Post Discharge Window")
                _dda("44", "Inpatient Admission Changed to Outpatient")
                _dda("46", "Non-Availability Statement on File")
                _dda("47", "Reserved for TRICARE")
                _dda("48", "Psychiatric Residential Treatment Centers for Children and Adolescents (RTCs)")
                _dda("49", "Product Replacement within Product")
                _dda("55", "SNF Bed Not Available")
                _dda("56", "Medical Appropriateness")
                _dda("57", "SNF Readmission")
                _dda("58", "Terminated Managed Care Organization Enrollee")
                _dda("59", "Non-Primary ESRD Facility")
                _dda("67", "Beneficiary Elects Not To Use Lifetime Reserve (LTR)")
                _dda("69", "IME/DGME/N&A Payment Only")
                _dda("71", "Full Care in Unit")
                _dda("72", "Self Care in Unit")
                _dda("73", "Sef Care Training")
                _dda("74", "Home")
                _dda("75", "Home 100 percent")
                _dda("76", "Back-up In-Facility Dialysis")
                _dda("77", "Provider Accepts or Obligated/Required due to Cont Arrangement/Law to Accept Primary Payment as PIF")
                _dda("78", "New Coverage Not Implemented by Managed Care Plan")
                _dda("79", "CORF Services Provided OFF-SITE")
                _dda("80", "Home Dialysis Nursing Facility")
                ' The letter-led codes start here, after the last numeric code, 80.
                _dda("A6", "100% payment (vaccinations only)")
                _dda("A9", "Second Opinion Surgery")
                _dda("AA", "Abortion Performed Due to Rape")
                _dda("AB", "Abortion Performed Due to Incest")
                _dda("AC", "Abortion Performed Due to Serious Fetal Genetic Defect, Deformity, or Abnormality")
                _dda("AD", "Aboprtion Performed Due to a Life Endangering Physical Condition Caused/Exacerbated by Pregnancy")
                _dda("AE", "Abortion Performed Due to Physical Health of Mother that is not Endangering")
                _dda("AF", "Abortion Performed Due to Emotional/Psychological Health of Mother")
                _dda("AG", "Abortion Performed Due to Social Economic Reasons")
                _dda("AH", "Elective Abortion Self")
                _dda("AI", "Sterilization Self-Explanatory")
                _dda("AJ", "Payer Responsible for Co-Payment")
                _dda("AK", "Air Ambulance")
                _dda("AL", "Specialized Treatment Unavailable")
                _dda("AM", "Non-Emergency Medically Necessary Stretcher Transportation Required")
                _dda("AN", "Preadmission Screening Not Required")
                ' B1 also appears in OCCUR with a different meaning. Each list is built on its own
                ' call, so the same code can mean different things in different lists.
                _dda("B1", "Beneficiary is Ineligible for Demonstration Project")
                _dda("B2", "Critical Access Hospital Ambulance Attestation")
                _dda("B3", "Pregnancy Indicator")
                _dda("B4", "Admission unrelated to discharge")
                ' The C codes are C1 and then C3 to C7. C2 is never listed.
                _dda("C1", "Approved as billed")
                _dda("C3", "Partial Approved")
                _dda("C4", "Admission Denied")
                _dda("C5", "Post Payment Review Applicable")
                _dda("C6", "Preadmission/Pre-procedure")
                _dda("C7", "Extended Authorization")
                ' D0 to D9 follow in numeric order, then DR, which is the only D code whose second
                ' character is a letter.
                _dda("D0", "Changes to Service Dates")
                _dda("D1", "Changes to Charges")
                _dda("D2", "Changes to Revenue Codes/HCPCS/HIPPS Rate Code")
                _dda("D3", "Second or Subsequent Interim PPS Bill")
                _dda("D4", "Changes in ICD-9-CM Diagnosis and/or Procedure Code")
                _dda("D5", "Cancel to Correct HICN or Provider ID")
                _dda("D6", "Cancel only to repay a duplicate or OIG Overpayment")
                _dda("D7", "Change to Make Medicare the Secondary Payer")
                _dda("D8", "Change to Make Medicare the Primary Payer")
                _dda("D9", "Any Other Change")
                _dda("DR", "Disaster Related")
                ' E0, G0 and H0 each stand alone, and H0 ends the list.
                _dda("E0", "Change in Patient Status")
                _dda("G0", "Distinct Medical Visit")
                _dda("H0", "Delayed Filing, Statement of Intent Submitted")
            ' The nine relationship codes are not sorted. Spouse, 01, is added first, and Self,
            ' 18, comes fourth.
            Case "PATINS"
                ' Because of this listing order, the first row is Spouse and not Self.
                _dda("01", "Spouse")
                _dda("19", "Child")
                ' G8 is the only letter code in this list. It sits between the numeric codes 19
                ' and 18.
                _dda("G8", "Other")
                _dda("18", "Self")
                _dda("20", "Employee")
                _dda("21", "Unknown")
                _dda("39", "Organ Donor")
                _dda("40", "Cadaver Donor")
                _dda("53", "Life Partner")
            ' The codes run 01 to 09, then 20, 30, 40 to 43, 50, 51, 61 to 66 and 70, with no rows
            ' in the gaps between them.
            Case "PATSTAT"
                _dda("01", "Discharged to home or self-care (routine discharge)")
                _dda("02", "Discharged/transferred to another acute short-term general hosp for inpt care")
                _dda("03", "Discharged/transferred to an SNF")
                _dda("04", "Discharged/transferred to an ICF")
                _dda("05", "Discharged/transferred to another type of institution no defined elsewhere")
                _dda("06", "Discharged/transferred to home under care organized home health service org")
                _dda("07", "Left against medical advice or discontinued care")
                _dda("08", "Reserved for National Assignment")
                _dda("09", "Admitted as an Inpatient to this Hospital")
                ' 20 is the first code after the 01 to 09 run. The death-related codes 40 to 42
                ' are listed separately further down.
                _dda("20", "Expired")
                _dda("30", "Still patient or expected to return for outpatient services")
                _dda("40", "Expired at Home")
                _dda("41", "Expired in a medical facility (ie: hosp, SNF, ICF, or Freestanding Hospice)")
                _dda("42", "Expired - Place Unknown")
                _dda("43", "Discharged/transferred to a federal health care facility")
                _dda("50", "Discharged/transferred to Hospice - Home")
                _dda("51", "Discharged/transferred to Hospice - Medical Facility")
                _dda("61", "Discharged/transferred within this institution to a hospital-based Medicare approved swing bed")
                ' Inside a Visual Basic string literal, a doubled quote is one quote character, so
                ' NAME holds the word hospital wrapped in quotes.
                _dda("62", "Discharged/transferred to an inpatient rehab facility including distinct part units of a ""hospital""")
                _dda("63", "Discharged/transferred to long term care hospital")
                _dda("64", "Discharged/transferred to a nursing facility certified under Medicaid but not under Medicare")
                _dda("65", "Discharged/transferred to a psychiatric hospital or psychiatric distinct part unit of a hospital")
                _dda("66", "Discharged/transferred to a Critical Access Hospital")
                _dda("70", "Discharged/transferred to another type of health care institution")
            ' Twelve adjustment and write-off types, listed alphabetically by NAME with an empty
            ' CODE.
            Case "PAYTYPE"
                _dda("", "Aetna Adjustment")
                _dda("", "Assigned to Collections")
                _dda("", "Bad Debt Write-Off")
                _dda("", "Blue Cross/Shield Adjustment")
                _dda("", "Champus Adjustment")
                _dda("", "Contractual Write Off")
                _dda("", "Humana Adjustment")
                _dda("", "Medicaid Adjustment")
                _dda("", "Medicare Adjustment")
                _dda("", "Tri-Care Adjustment")
                _dda("", "Travelers Adjustment")
                _dda("", "Worker's Comp Adjustment")
            ' Most codes have three letters, but GI has two, so code length cannot be assumed
            ' fixed.
            Case "PHYSSPECIALTY"
                _dda("ANS", "Anesthesia")
                _dda("ENT", "Otorhinolaryngology")
                _dda("FAM", "Family Practice")
                _dda("GEN", "General Surgery")
                ' GI is the only two-character code in this list.
                _dda("GI", "Gastroenterology")
                _dda("GYN", "Gynecology")
                _dda("HND", "Hand")
                _dda("INT", "Internal Medicine")
                _dda("NEP", "Nephrology")
                _dda("NEU", "Neurology")
                _dda("OPH", "Ophthalmology")
                _dda("ORA", "Oral Surgery")
                _dda("ORT", "Orthopaedic Surgery")
                _dda("PLA", "Plastic Surgery")
                _dda("POD", "Podiatry")
                _dda("RAD", "Diagnostic Radiology")
                _dda("SPN", "Spine Surgery")
                ' ETS sits between SPN and URO, so the list is not alphabetical by code at this
                ' point.
                _dda("ETS", "Toxicology")
                _dda("URO", "Urology")
                _dda("VAS", "Vascular Surgery")
                ' ZZZ is added last, so the unknown entry always closes the list.
                _dda("ZZZ", "Unknown Specialty Code")
            ' Letter codes and the digit 1 share CODE. All five are single characters.
            Case "POACODES"
                _dda("Y", "Diagnosis was present at the time of admission")
                _dda("N", "Diagnosis was not present at the time of admission")
                _dda("U", "Documentation was insufficient")
                _dda("W", "Clinically undetermined")
                ' The numeric code is listed last, after the four letter codes.
                _dda("1", "Exempt from POA reporting")

            ' When the PROVNPI table already has rows, no _dda calls are made and the method
            ' returns only the two empty columns.
            Case "PROVNPI"
                ' Unlike most lists here, the PROVNPI defaults are returned only while the PROVNPI
                ' table has no rows. Once it holds any row, the result is empty, so an empty
                ' result means there is nothing to seed rather than a failure.
                Dim dv As DataView = Main.DM.GetData("select ID from PROVNPI")

                ' Rows.Count of the query result decides the branch. Any existing row, whatever
                ' its content, suppresses all sixteen defaults.
                If dv.Table.Rows.Count = 0 Then
                    ' Sixteen qualifier codes follow, listed alphabetically by code, from 0B to
                    ' X5.
                    _dda("0B", "State License")
                    _dda("1A", "Blue Cross")
                    _dda("1B", "Blue Shield")
                    _dda("1C", "Medicare")
                    _dda("1D", "Medicaid")
                    _dda("1G", "Provider UPIN")
                    _dda("1H", "CHAMPUS")
                    _dda("B3", "Preferred Provider #")
                    _dda("BQ", "Health Maintenance")
                    _dda("EI", "Employer's ID")
                    _dda("FH", "Clinic #")
                    _dda("G2", "Commercial")
                    _dda("G5", "Commercial-G5")
                    _dda("SY", "SSN")
                    _dda("U3", "USIN")
                    ' X5 is the last of the sixteen rows added while PROVNPI is empty.
                    _dda("X5", "State Industrial Accident")
                End If

                ' Only the row-count view is released here. The returned DataSet is a separate
                ' object.
                dv.Table.Clear()
                ' dv is disposed whether or not any rows were added, because the Clear and Dispose
                ' calls sit after the End If.
                dv.Dispose()
            ' This branch writes straight to the database, so the returned table has no rows
            ' whether the defaults were inserted or not.
            Case "SCHEDULESLOTTYPES"
                ' If EnsureScheduleSlotTypesTable reports False, the method returns at once with
                ' the empty two-column table and seeds nothing.
                If Not EnsureScheduleSlotTypesTable() Then Return dsCurrentTable

                ' The six defaults go straight into the database only while the table has no rows
                ' at all, so a single row added earlier suppresses the whole set. Each insert
                ' takes its own ID from Main.PK.GetNewId(), all are inserted with ISACTIVE 1, and
                ' SORTORDER runs 1 to 6 in the order listed, New Patient first and Blocked last.
                If Main.DM.GetRecCount("SCHEDULESLOTTYPES") = 0 Then
                    'insert the default set...
                    Main.DM.Execute("INSERT INTO SCHEDULESLOTTYPES (ID, NAME, COLORARGB, ISACTIVE, SORTORDER) VALUES (" & Main.PK.GetNewId() & ",'New Patient',-7876870,1,1)")
                    ' Each INSERT is a separate Execute call with its own GetNewId() value, so six
                    ' keys are used up. The names are plain single-quoted literals with no quotes
                    ' inside them, so no escaping is done here.
                    Main.DM.Execute("INSERT INTO SCHEDULESLOTTYPES (ID, NAME, COLORARGB, ISACTIVE, SORTORDER) VALUES (" & Main.PK.GetNewId() & ",'Follow-Up',-7278960,1,2)")
                    Main.DM.Execute("INSERT INTO SCHEDULESLOTTYPES (ID, NAME, COLORARGB, ISACTIVE, SORTORDER) VALUES (" & Main.PK.GetNewId() & ",'Surgery',-1015680,1,3)")
                    Main.DM.Execute("INSERT INTO SCHEDULESLOTTYPES (ID, NAME, COLORARGB, ISACTIVE, SORTORDER) VALUES (" & Main.PK.GetNewId() & ",'WC',-10039894,1,4)")
                    Main.DM.Execute("INSERT INTO SCHEDULESLOTTYPES (ID, NAME, COLORARGB, ISACTIVE, SORTORDER) VALUES (" & Main.PK.GetNewId() & ",'Eval',-6987,1,5)")
                    ' The sixth and last insert. No statement in this branch checks for an
                    ' existing name, so the record count test above is the only guard against a
                    ' second set.
                    Main.DM.Execute("INSERT INTO SCHEDULESLOTTYPES (ID, NAME, COLORARGB, ISACTIVE, SORTORDER) VALUES (" & Main.PK.GetNewId() & ",'Blocked',-2894893,1,6)")
                End If
            ' The returned codes are not sorted by code. An earlier group of twenty-three codes is
            ' added first and the six common codes come last.
            Case "SERVPL"
                ' As with PROVNPI, these place-of-service defaults are returned only while SERVPL
                ' has no rows.
                Dim dv As DataView = Main.DM.GetData("select ID from SERVPL")

                ' As in the PROVNPI branch, this count of all rows is the only test. A single
                ' existing row means none of the twenty-three defaults are returned.
                If dv.Table.Rows.Count = 0 Then
                    ' The first group of seventeen codes runs from 03 to 62 in ascending order.
                    _dda("03", "School")
                    _dda("04", "Homeless Shelter")
                    _dda("13", "Assisted Living")
                    _dda("14", "Group Home")
                    _dda("20", "Urgent Care")
                    _dda("31", "Skilled Nursing Facility")
                    _dda("32", "Nursing Facility")
                    _dda("33", "Custodial Care Facility")
                    _dda("34", "Hospice")
                    _dda("49", "Independent Clinic")
                    _dda("51", "Inpatient Psychiatric Facility")
                    _dda("52", "Psychiatric Facility Partial Hosp.")
                    _dda("53", "Community Mental Health Center")
                    _dda("54", "Intermediate Care Facility/Mental Retarded")
                    _dda("55", "Residential Substance Abuse Treatment Center")
                    _dda("56", "Psychiatric  Residential Treatment Center")
                    _dda("62", "CORF")

                    ' The office, home, hospital, emergency room and surgical center codes are
                    ' added after the first group. They come last in the result even though their
                    ' codes are lower.
                    _dda("11", "Offices")
                    ' This last group is in ascending order within itself, from 11 to 24, so the
                    ' whole result is sorted only within each group.
                    _dda("12", "Home")
                    _dda("21", "Inpatient Hospital")
                    _dda("22", "Outpatient Hospital")
                    _dda("23", "Emergency Room")
                    _dda("24", "Ambulatory Surgical Center")
                End If

                ' Runs after the End If, so the row-count view is cleared whether or not defaults
                ' were added.
                dv.Table.Clear()
                ' Disposing the view does not touch dsCurrentTable, which is returned unchanged
                ' below.
                dv.Dispose()


            Case "SERVTP"
                ' 0 is a valid code here and is added first, so the result starts with a zero code
                ' and not 1.
                _dda("0", "Whole Blood")
                _dda("1", "Medical Care")
                _dda("2", "Surgery")
                _dda("3", "Consultation")
                _dda("4", "Diagnostic Radiology")
                _dda("5", "Diagnostic Laboratory")
                _dda("6", "Therapeutic Radiology")
                _dda("7", "Anesthesia")
                _dda("8", "Assistant at Surgery")
                _dda("9", "Other Medical Items or Services")
                ' The letter codes start after 9. J comes straight after H, and P straight after
                ' N.
                _dda("A", "Used DME")
                _dda("B", "High Risk Screening Mammography")
                _dda("C", "Low Risk Screening Mammography")
                _dda("D", "Ambulance")
                _dda("E", "Enteral/Parenteral Nutrients/Supplies")
                _dda("F", "Ambulatory Surgical Center (Facility Usage for Surgical Services)")
                _dda("G", "Immunosuppressive Drugs")
                _dda("H", "Hospice")
                _dda("J", "Diabetic Shoes")
                _dda("K", "Hearing Items and Services")
                _dda("L", "ESRD Supplies")
                _dda("M", "Monthly Capitation Payment for Dialysis")
                _dda("N", "Kidney Donor")
                _dda("P", "Lump Sum Purchase of DME, Prosthetics, Orthotics")
                _dda("Q", "Vision Items or Services")
                _dda("R", "Rental of DME")
                _dda("S", "Surgical Dressings or Other Medical Supplies")
                _dda("T", "Outpatient Mental Health Treatment Limitation")
                _dda("U", "Occupational Therapy")
                _dda("V", "Pneumococcal/Flu Vaccine")
                _dda("W", "Physical Therapy")
            ' Codes are two characters, numeric first from 03 to 21, then letter-led codes in
            ' alphabetical order, with A3 and A4 before AM.
            Case "PWKREPTYPE"
                ' Code 01, 02, 12, 14 and 16 to 20 are not listed, so 03 is the first row.
                _dda("03", "Report Justifying Treatment Beyond Utilization Guidelines")
                _dda("04", "Drugs Administered")
                _dda("05", "Treatment Diagnosis")
                _dda("06", "Initial Assessment")
                _dda("07", "Functional Goals")
                _dda("08", "Plan of Treatment")
                _dda("09", "Progress Report")
                _dda("10", "Continued Treatment")
                _dda("11", "Chemical Analysis")
                _dda("13", "Certified Test Report")
                _dda("15", "Justification for Admission")
                _dda("21", "Recovery Plan")
                ' The letter-led part of the list begins here and runs to V5.
                _dda("A3", "Allergies/Sensitivities Document")
                _dda("A4", "Autopsy Report")
                _dda("AM", "Ambulance Certification")
                _dda("AS", "Admission Summary")
                _dda("B2", "Prescription")
                _dda("B3", "Physician Order")
                _dda("B4", "Referral Form")
                _dda("BR", "Benchmark Testing Results")
                _dda("BS", "Baseline")
                _dda("BT", "Blanket Test Results")
                _dda("CB", "Chiropractic Justification")
                _dda("CK", "Consent Form(s)")
                _dda("CT", "Certification")
                _dda("D2", "Drug Profile Document")
                _dda("DA", "Dental Models")
                _dda("DB", "Durable Medical Equipment Prescription")
                _dda("DG", "Diagnostic Report")
                _dda("DJ", "Discharge Monitoring Report")
                _dda("DS", "Discharge Summary")
                _dda("EB", "Explanation of Benefits (Coordination of Benefits or Medicare Secondary Payor)")
                _dda("HC", "Health Certificate")
                _dda("HR", "Health Clinic Records")
                _dda("I5", "Immunization Record")
                _dda("IR", "State School Immunization Records")
                _dda("LA", "Laboratory Results")
                _dda("M1", "Medical Record Attachment")
                _dda("MT", "Models")
                _dda("NN", "Nursing Notes")
                _dda("OB", "Operative Note")
                _dda("OC", "Oxygen Content Averaging Report")
                _dda("OD", "Orders and Treatments Document")
                _dda("OE", "Objective Physical Examination (including vital signs) Document")
                _dda("OX", "Oxygen Therapy Certification")
                _dda("OZ", "Support Data for Claim")
                _dda("P4", "Pathology Report")
                _dda("P5", "Patient Medical History Document")
                _dda("PE", "Parenteral or Enteral Certification")
                _dda("PN", "Physical Therapy Notes")
                _dda("PO", "Prosthetics or Orthotic Certification")
                _dda("PQ", "Paramedical Results")
                _dda("PY", "Physician�s Report")
                _dda("PZ", "Physical Therapy Certification")
                _dda("RB", "Radiology Films")
                _dda("RR", "Radiology Reports")
                _dda("RT", "Report of Tests and Analysis Report")
                _dda("RX", "Renewable Oxygen Content Averaging Report")
                _dda("SG", "Symptoms Document")
                _dda("V5", "Death Notification")
            ' Seven transmission codes, in the order listed and not sorted.
            Case "PWKTRANSTYPE"
                ' AA also appears in STATES. These lists come from separate calls, so the same
                ' code does not clash between them.
                _dda("AA", "Available on Request at Provider Site")
                _dda("BM", "By Mail")
                _dda("EL", "Electronically Only")
                ' This is the only code in this list longer than two characters, so anything
                ' storing these codes needs room for at least three.
                _dda("180", "Indicates that the attachment is being transmitted in a separate X12 functional group.")
                ' The rows after 180 keep their listed order, so EM, FT and FX come last.
                _dda("EM", "E-Mail")
                _dda("FT", "File Transfer")
                _dda("FX", "By Fax")
            ' Sixty-two rows: fifty states and the District of Columbia, then three Armed Forces
            ' codes, then eight territories.
            Case "STATES"
                ' The states are in alphabetical order of their full names, not their codes, which
                ' is why IA follows IN and ME follows LA.
                _dda("AL", "Alabama")
                _dda("AK", "Alaska")
                _dda("AZ", "Arizona")
                _dda("AR", "Arkansas")
                _dda("CA", "California")
                _dda("CO", "Colorado")
                _dda("CT", "Connecticut")
                _dda("DE", "Delaware")
                ' DC is placed where its full name falls alphabetically, between Delaware and
                ' Florida.
                _dda("DC", "District Columbia")
                _dda("FL", "Florida")
                _dda("GA", "Georgia")
                _dda("HI", "Hawaii")
                _dda("ID", "Idaho")
                _dda("IL", "Illinois")
                _dda("IN", "Indiana")
                _dda("IA", "Iowa")
                _dda("KS", "Kansas")
                _dda("KY", "Kentucky")
                _dda("LA", "Louisiana")
                _dda("ME", "Maine")
                _dda("MD", "Maryland")
                _dda("MA", "Massachusetts")
                _dda("MI", "Michigan")
                _dda("MN", "Minnesota")
                _dda("MS", "Mississippi")
                _dda("MO", "Missouri")
                _dda("MT", "Montana")
                _dda("NE", "Nebraska")
                _dda("NV", "Nevada")
                _dda("NH", "New Hampshire")
                _dda("NJ", "New Jersey")
                _dda("NM", "New Mexico")
                _dda("NY", "New York")
                _dda("NC", "North Carolina")
                _dda("ND", "North Dakota")
                _dda("OH", "Ohio")
                _dda("OK", "Oklahoma")
                _dda("OR", "Oregon")
                _dda("PA", "Pennsylvania")
                _dda("RI", "Rhode Island")
                _dda("SC", "South Carolina")
                _dda("SD", "South Dakota")
                _dda("TN", "Tennessee")
                _dda("TX", "Texas")
                _dda("UT", "Utah")
                _dda("VT", "Vermont")
                _dda("VA", "Virginia")
                _dda("WA", "Washington")
                _dda("WV", "West Virginia")
                _dda("WI", "Wisconsin")
                _dda("WY", "Wyoming")

                ' Armed Forces codes follow the states, and the territories follow those.
                _dda("AA", "Armed Forces - Americas (except Canada)")
                ' AE comes second, so the Armed Forces block reads AA, AE, AP.
                _dda("AE", "Armed Forces - Europe, Canada, Middle East, Africa")
                _dda("AP", "Armed Forces - Pacific")

                ' The eight territories follow in the order shown, from American Samoa to Virgin
                ' Islands.
                _dda("AS", "American Samoa")
                _dda("FM", "Federated States of Micronesia")
                _dda("GU", "Guam")
                _dda("MH", "Marshall Islands")
                _dda("MP", "Northern Mariana Islands")
                _dda("PR", "Puerto Rico")
                _dda("PW", "Palau")
                _dda("VI", "Virgin Islands")
            ' As with the other delegating branches, only the shared two-column table is returned.
            Case "SYSINFO"
                ' Seeding is delegated to bsSysInfoFiller, and nothing is added to the result.
                bsSysInfoFiller.SaveDefaultData()

            ' Matches so the name is recognised, but adds no rows and seeds nothing.
            Case "UBREVS"

            ' Six single-letter codes, in alphabetical order from A to Y.
            Case "UBINFORELCODES"
                _dda("A", "Appropriate R.O.I on file at Provider or URO")
                _dda("I", "Informed consent")
                _dda("M", "Limited ability")
                _dda("N", "No, provider is not allowed to release data")
                _dda("O", "On file at payer or at plan sponsor")
                _dda("Y", "Yes, Signed statement permitting ROI related to a claim")
            ' Two rows, Y first and then N, so a list bound to this table shows Yes on top.
            Case "UBBENEFITCODES"
                _dda("Y", "Yes")
                _dda("N", "No")
            ' Twenty-one rows in all, from A1 to B6.
            Case "UBCODESQUALIFIER"
                ' In this list CODE is not unique: B1 appears five times and B2 seven times. The
                ' value for each is the first character of NAME, so code B1 with "2 Black" carries
                ' value 2. Anything keyed on CODE alone will merge these rows.
                _dda("A1", "NUBC Condition Code")
                _dda("A2", "NUBC Occurrence Code")
                _dda("A3", "NUBC occurrence span code")
                _dda("A4", "NUBC value code")
                _dda("AC", "Attachment Control Number")
                _dda("B1", "1 White")
                _dda("B1", "2 Black")
                _dda("B1", "3 American Indian/Alaskan Native")
                _dda("B1", "4 Asian/Pacific Islander")
                _dda("B1", "9 Other/Unknown")
                ' For B2 the first character of NAME is a letter, such as D for Divorced or S for
                ' Single, where the B1 rows use a digit.
                _dda("B2", "D Divorced")
                _dda("B2", "U Unknown")
                _dda("B2", "M Married")
                _dda("B2", "W Widowed")
                _dda("B2", "P Life Partner")
                _dda("B2", "X Legally Separated")
                _dda("B2", "S Single")
                ' From B3 on each CODE appears once. The repeats are only in the B1 and B2 groups.
                _dda("B3", "Healthcare Provider Taxonomy Code")
                _dda("B4", "Payer A (primary)")
                _dda("B5", "Payer B (secondary)")
                _dda("B6", "Payer C (tertiary)")
            ' The numeric codes skip 03, 07, 17 to 29, 33 to 36, 62 to 65, 70 to 79 and 84, so the
            ' row after 02 is 04.
            Case "UBVALCODES"
                ' Each value code is two characters. Leading zeros such as 01 are kept because
                ' CODE is a string column.
                _dda("01", "Most common semi-private room rate")
                _dda("02", "Hospital has no semi-private rooms")
                _dda("04", "Professional component charges, which are combined billed")
                _dda("05", "Professional component included in charges and also billed separately to carrier")
                _dda("06", "Medicare blood deductible")
                _dda("08", "Medicare lifetime reserve amount (in the first calendar year)")
                _dda("09", "Medicare co-insurance amount (in the first calendar year in billing period)")
                _dda("10", "Medicare lifetime reserve amount (in the second calendar year)")
                _dda("11", "Medicare co-insurance amount (in the second calendar year)")
                _dda("12", "A working-aged beneficiary/spouse with employer group health plan")
                _dda("13", "An end-stage renal disease (ESRD) beneficiary in a Medicare coordination period with an employer group health plan")
                _dda("14", "No fault, including auto/other")
                _dda("15", "Workers� compensation")
                _dda("16", "Public Health Service or other federal agency")
                _dda("30", "Pre-admission testing")
                _dda("31", "Patient liability amount")
                _dda("32", "Multiple patient ambulance transport")
                _dda("37", "Units of blood furnished")
                _dda("38", "Blood deductible units")
                _dda("39", "Pints of blood replaced")
                _dda("40", "New coverage not implemented by HMO (for inpatient claims only)")
                _dda("41", "Black lung")
                _dda("42", "Veteran�s Affairs")
                _dda("43", "Disabled beneficiary under age 65 with large group health plan")
                _dda("44", "Amount provider agreed to accept from the primary insurer when this amount is less than charges but greater than the primary insurer�s payment")
                _dda("45", "Accident hour")
                _dda("46", "Number of grace days")
                _dda("47", "Any liability insurance")
                _dda("48", "Hemoglobin reading")
                _dda("49", "Hematocrit reading")
                _dda("50", "Physical therapy visits")
                _dda("51", "Occupational therapy visits")
                _dda("52", "Speech therapy visits")
                _dda("53", "Cardiac rehabilitation visits")
                _dda("54", "Newborn birth weight in grams")
                _dda("55", "Eligibility threshold for charity care")
                _dda("56", "Skilled nurse � home visit hours (HHA only)")
                _dda("57", "Home health aide � home visit hours (HHA only)")
                _dda("58", "Arterial blood gas (PO2/PA2)")
                _dda("59", "Oxygen saturation")
                _dda("60", "Home Health Agency branch MSA")
                _dda("61", "Place of residence where service is furnished (home health aide and hospice)")

                ' 66 follows 61 directly, because 62 to 65 are not listed.
                _dda("66", "Medicaid spend down amount")
                _dda("67", "Peritoneal dialysis")
                _dda("68", "Epoetin Alfa (EPO) � drug")
                _dda("69", "State charity care precert")
                _dda("80", "Covered days")
                _dda("81", "Non-covered days")
                _dda("82", "Co-insurance days")
                _dda("83", "Lifetime reserve days")
                _dda("85", "Delayed recertification of hospice terminal illness")
                ' A0 opens the letter-led codes, which are grouped by their trailing digit rather
                ' than sorted by code.
                _dda("A0", "Special zip code reporting")
                ' In the payer codes the first letter gives the payer and the digit gives the
                ' amount type: 1 deductible, 2 co-insurance, 3 estimated responsibility, 7
                ' copayment. So B2 is co-insurance for payer B.
                _dda("A1", "Deductible payer A")
                _dda("B1", "Deductible payer B")
                _dda("C1", "Deductible payer C")
                ' Entries marked discontinued are still returned. Nothing here filters them out.
                _dda("E1", "Deductible payer D; discontinued 3/1/07")
                _dda("F1", "Deductible payer E; discontinued 3/1/07")
                _dda("G1", "Deductible payer F; discontinued 3/1/07")
                ' The co-insurance group covers payers A, B, C and D (E2), in that order.
                _dda("A2", "Co-insurance payer A")
                _dda("B2", "Co-insurance payer B")
                _dda("C2", "Co-insurance payer C")
                _dda("E2", "Co-insurance payer D")
                ' The 3-digit group lists payers A to C and then the patient under D3.
                _dda("A3", "Estimated responsibility payer A")
                _dda("B3", "Estimated responsibility payer B")
                _dda("C3", "Estimated responsibility payer C")
                ' D3 names the patient, not a payer D, which breaks the letter-equals-payer
                ' pattern of the other 3 codes.
                _dda("D3", "Estimated responsibility patient")
                ' D4 sits between the responsibility codes and the E3 to G3 rows, and follows
                ' neither pattern.
                _dda("D4", "Clinical trial number assigned by National Library of Medicine (NLM)/National Institutes of Health (NIH)")
                _dda("E3", "Discontinued, effective with UB-04 implementation 3/1/07")
                _dda("F3", "Discontinued, effective with UB-04 implementation 3/1/07")
                _dda("G3", "Discontinued, effective with UB-04 implementation 3/1/07")
                _dda("A4", "Covered self-administrable drugs�emergency")
                _dda("A5", "Covered self-administrable drugs not self-administrable in form and situation furnished to patient")
                _dda("A6", "Covered self-administrable drugs�diagnostic study and other")
                ' The single quotes around PR are ordinary characters in this Visual Basic string
                ' and go into NAME unchanged.
                _dda("A7", "Copayment payer A; this code is used only on paper claims; for electronic 837 claim, use Loop ID 2320 CAS segment (Claim Adjustment Group Code 'PR').")
                _dda("B7", "Copayment payer B; this code is used only on paper claims; for electronic 837 claim, use Loop ID 2320 CAS segment (Claim Adjustment Group Code 'PR').")
                _dda("C7", "Copayment payer C; this code is used only on paper claims; for electronic 837 claim, use Loop ID 2320 CAS segment (Claim Adjustment Group Code 'PR').")
                _dda("E7", "Copayment payer E; discontinued 3/1/07")
                _dda("F7", "Copayment payer F; discontinued 3/1/07")
                _dda("G7", "Copayment payer G; discontinued 3/1/07")
                ' G8 closes the list. Its NAME is the longest in this branch, so whatever displays
                ' NAME must allow for long text.
                _dda("G8", "MSA or Core-Based Statistical Area (CBSA) number (or rural state code) of the facility where inpatient hospice service is delivered. Report the number in dollar portion of the form locator right-justified to the left of the dollar/cents")
            ' The default user is inserted straight into the database, and the returned table has
            ' no rows.
            Case "USERS"
                ' Selects every column only to test whether USERS has any row. The default login
                ' is created only when the table has none.
                Dim dv As DataView = Main.DM.GetData("select * from USERS")

                ' Any existing user, even an inactive one, skips the whole block, so at most one
                ' DEMO row comes from this branch.
                If dv.Table.Rows.Count = 0 Then

                    ' The new row is obtained with GetRowById(0) and saved with SaveRowById(newR,
                    ' 0), so both calls use id 0 for this first user.
                    Dim newR As DataRow = Main.DM.Users.GetRowById(0)

                    ' Every field is set on newR in memory, and nothing reaches the database until
                    ' SaveRowById runs at the end of this With block.
                    With newR
                        ' The login id and the password are the same literal, in upper case, while
                        ' the name fields use mixed case.
                        .Item("LOGINID") = "DEMO"
                        .Item("LOGINPASS") = "DEMO"
                        .Item("LASTNAME") = "Demo"
                        .Item("FIRSTNAME") = "Demo"
                        ' MIDDLENAME is set to an empty string rather than left at whatever
                        ' GetRowById(0) supplied.
                        .Item("MIDDLENAME") = ""

                        ' Every EN flag set below is True, so this first login has all of them.
                        .Item("ENSUPER") = True
                        ' Twenty-three EN flags are set. ENSUPER and ENSECURITY come first, then
                        ' general areas, then per-area edit and delete flags.
                        .Item("ENSECURITY") = True
                        .Item("ENLOGIN") = True
                        .Item("ENSTATEMENTS") = True
                        .Item("ENSETUP") = True
                        .Item("ENCLAIM") = True
                        .Item("ENCLAIMEDIT") = True
                        .Item("ENCLAIMDELETE") = True
                        ' Claims, schedule, patients and payments each have a base, EDIT and
                        ' DELETE flag, and all twelve are set True.
                        .Item("ENSCH") = True
                        .Item("ENSCHEDIT") = True
                        .Item("ENSCHDELETE") = True
                        .Item("ENPATIENT") = True
                        .Item("ENPATIENTEDIT") = True
                        .Item("ENPATIENTDELETE") = True
                        .Item("ENPAYNADJ") = True
                        .Item("ENPAYNADJEDIT") = True
                        .Item("ENPAYNADJDELETE") = True
                        ' ENREPORT is followed by five ENRPT flags, one for each report area, and
                        ' all are True.
                        .Item("ENREPORT") = True
                        .Item("ENRPTCLAIM") = True
                        .Item("ENRPTLIST") = True
                        .Item("ENRPTFINANCIAL") = True
                        .Item("ENRPTPATIENT") = True
                        .Item("ENRPTSCH") = True

                        ' Called before SaveRowById, so whatever it sets on newR is part of the
                        ' saved row.
                        Main.DM.Users.UpdateUserInfoField(newR)

                        ' The save runs once, after every field has been set. If it adds no row,
                        ' USERS stays empty and the next USERS request builds the DEMO row again.
                        Main.DM.Users.SaveRowById(newR, 0)
                    End With

                End If

                ' The view was needed only for the row count. Clearing and disposing it does not
                ' touch dsCurrentTable.
                dv.Table.Clear()
                ' Disposing the count view runs whether or not the DEMO user was created.
                dv.Dispose()

            ' As with DIAGNOS, lo reaches the filler unchanged, and the returned table keeps its
            ' two empty columns.
            Case "ZIPCODES"
                ' Zip codes are seeded by bsZipCodeFiller with lo passed through unchanged, and
                ' nothing is added to the result.
                bsZipCodeFiller.SaveDefaultData(lo)
        End Select
        ' Returns DEFAULTDATA with no rows for the seeding cases (CLAIMS, DIAGNOS, INSIDTPS,
        ' SCHEDULESLOTTYPES, SYSINFO, USERS, ZIPCODES). The same holds for PROVNPI or SERVPL when
        ' their tables already have rows, and for any name not matched above.
        Return dsCurrentTable
    End Function


End Class
