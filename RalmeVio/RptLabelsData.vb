' Builds one "DATA" table of label rows for either patients or insurance companies, putting both
' kinds into the same columns. The constructor creates the empty table. LoadData splits the
' caller's IDs into groups of 26, runs one query per group through DM.GetData, and passes each
' result to AddPatientData or AddInsuranceData, which append rows. Rows accumulate, so a second
' LoadData call adds to the rows already loaded.
Option Explicit On

Imports System.ComponentModel

''' <summary>
''' Marks the class so the Visual Studio designer opens it as code rather than as a component design
''' surface.
''' </summary>
<DesignerCategoryAttribute("code")>
Public Class RptLabelsData
    Inherits DataSet

#Region " Public Methods "

    Public Sub New()
        MyBase.New()

        ' The table must exist before LoadData runs, because both row-adding methods look up
        ' Tables("DATA") by name.
        CreateTables()

    End Sub

    ''' <summary>
    ''' Always returns True. An empty ID array runs no query and adds no rows. Any Type other than
    ''' Patients takes the insurance branch.
    ''' </summary>
    Public Function LoadData(ByRef params As Reports.RptLabelsParams) As Boolean
        Dim dvResult As DataView
        Dim sSql As String
        Dim sIDS As String = ""
        Dim nCount As Integer = 0
        Dim i As Integer

        If params.Type = Reports.LabelsDataType.Patients Then

            For i = 0 To params.aPatientIDs.Length - 1
                If sIDS.Length = 0 Then
                    sIDS = params.aPatientIDs(i).ToString()
                Else
                    sIDS = sIDS & "," & params.aPatientIDs(i).ToString()
                End If

                nCount += 1
                ' IDs are sent in groups of 26; for example, 60 IDs give two queries here with 26
                ' each, and the remaining 8 go through the query after the loop.
                If nCount = 26 Then
                    ' SORT joins last and first name, and the ordering holds only within one group
                    ' of 26. The rows of later groups are appended after earlier ones, so the
                    ' whole table is not sorted as one list.
                    sSql = "select PATIENT1.PAN,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.MIDDLENAME," & _
                            "PATIENT2.GrLastName,PATIENT2.GrFirstNam,PATIENT2.GrMidName, PATIENT2.IsGRN," & _
                            " PATIENT2.GrAddress1, PATIENT2.GrAddress2, PATIENT2.GrCity, GSTATE.CODE as GrSTATE, PATIENT2.GrZipCode," & _
                            " PATIENT2.ADDRESS1,PATIENT2.ADDRESS2,PATIENT2.CITY,PATIENT2.ZIPCODE,PSTATE.CODE as STATE," & _
                            "PATIENT1.LASTNAME+PATIENT1.FIRSTNAME as SORT " & _
                            "from PATIENT2 join PATIENT1 on PATIENT1.ID = PATIENT2.ID " & _
                            "left join STATES PSTATE on PATIENT2.IDSTATE=PSTATE.ID " & _
                            "left join STATES GSTATE ON PATIENT2.GRIDSTATE=GSTATE.ID " & _
                            "where PATIENT2.ID in (" & sIDS & ") order by SORT "

                    dvResult = DM.GetData(sSql)
                    AddPatientData(dvResult, params.IsPrintGrn)
                    ' Both the ID list and the counter are cleared, so the next group starts empty
                    ' and the check after the loop sees only leftover IDs.
                    sIDS = ""
                    nCount = 0
                End If

            Next

            ' Runs only for a partial last group; when the ID count is an exact multiple of 26,
            ' nCount is 0 here and no extra query is made.
            If nCount > 0 Then
                sSql = "select PATIENT1.PAN,PATIENT1.LASTNAME,PATIENT1.FIRSTNAME,PATIENT1.MIDDLENAME," & _
                            "PATIENT2.GrLastName,PATIENT2.GrFirstNam,PATIENT2.GrMidName, PATIENT2.IsGRN," & _
                            " PATIENT2.GrAddress1, PATIENT2.GrAddress2, PATIENT2.GrCity, GSTATE.CODE as GrSTATE, PATIENT2.GrZipCode," & _
                            " PATIENT2.ADDRESS1,PATIENT2.ADDRESS2,PATIENT2.CITY,PATIENT2.ZIPCODE,PSTATE.CODE as STATE," & _
                             "PATIENT1.LASTNAME+PATIENT1.FIRSTNAME as SORT " & _
                            "from PATIENT2 join PATIENT1 on PATIENT1.ID = PATIENT2.ID " & _
                            "left join STATES PSTATE on PATIENT2.IDSTATE=PSTATE.ID " & _
                            "left join STATES GSTATE ON PATIENT2.GRIDSTATE=GSTATE.ID " & _
                            "where PATIENT2.ID in (" & sIDS & ") order by SORT"
                dvResult = DM.GetData(sSql)
                AddPatientData(dvResult, params.IsPrintGrn)
            End If

        Else

            For i = 0 To params.aInsuranceData.Length - 1
                If sIDS.Length = 0 Then
                    sIDS = params.aInsuranceData(i).nID.ToString()
                Else
                    sIDS = sIDS + "," + params.aInsuranceData(i).nID.ToString()
                End If

                nCount += 1
                If nCount = 26 Then
                    ' Rows are ordered by company name within each group of 26. A duplicated ID
                    ' still comes back once, because IN matches each table row only once.
                    dvResult = DM.GetData("select INSUR.ID,INSUR.CODE,INSUR.NAME,ADDRESS,ADDRESS2,CITY,ZIP,STATES.CODE as STATE from INSUR left join STATES on INSUR.IDSTATE=STATES.ID where INSUR.ID in (" + sIDS + ") order by INSUR.NAME")
                    AddInsuranceData(params, dvResult)
                    sIDS = ""
                    nCount = 0
                End If
            Next

            If nCount > 0 Then
                dvResult = DM.GetData("select INSUR.ID,INSUR.CODE,INSUR.NAME,ADDRESS,ADDRESS2,CITY,ZIP,STATES.CODE as STATE from INSUR left join STATES on INSUR.IDSTATE=STATES.ID where INSUR.ID in (" + sIDS + ") order by INSUR.NAME")
                AddInsuranceData(params, dvResult)
            End If

        End If


        Return True
    End Function

#End Region

#Region "Private Methods "

    Private Function CreateTables() As Boolean
        Dim myTable As DataTable

        ' Every column is added by name only, so each holds String values, whatever type the query
        ' returned.
        myTable = New DataTable("DATA")
        myTable.Columns.Add("ID")
        myTable.Columns.Add("TYPE")
        myTable.Columns.Add("PAN")
        myTable.Columns.Add("LASTNAME")
        myTable.Columns.Add("FIRSTNAME")
        myTable.Columns.Add("MIDDLENAME")
        myTable.Columns.Add("NAME")
        myTable.Columns.Add("ADDRESS1")
        myTable.Columns.Add("ADDRESS2")
        myTable.Columns.Add("CITY")
        myTable.Columns.Add("ZIPCODE")
        myTable.Columns.Add("STATE")

        Me.Tables.Add(myTable)
    End Function

    ''' <summary>
    ''' Copies each patient result row into DATA with TYPE "P". When the row's IsGrn is true and
    ''' PrintGrn is set, it takes the name and address from the Gr columns instead of the patient's
    ''' own.
    ''' </summary>
    Private Sub AddPatientData(ByRef data As DataView, PrintGrn As Boolean)
        Dim row As DataRow, newRow As DataRow

        For Each row In data.Table.Rows
            newRow = Tables("DATA").NewRow()
            newRow("TYPE") = "P"
            newRow("PAN") = row("PAN")

            ' For example, IsGrn true with PrintGrn false still takes the patient's own name and
            ' address.
            If CBool(row("IsGrn")) And PrintGrn Then
                newRow("ADDRESS1") = row("GrAddress1")
                newRow("ADDRESS2") = row("GrAddress2")
                newRow("LASTNAME") = row("GrLastName")
                newRow("FIRSTNAME") = row("GrFirstNam")
                newRow("MIDDLENAME") = row("GrMidName")
                ' NAME stays blank for patient rows; only insurance rows fill it.
                newRow("NAME") = ""
                newRow("CITY") = row("GrCITY")
                newRow("ZIPCODE") = row("GrZIPCODE")
            Else
                newRow("ADDRESS1") = row("ADDRESS1")
                newRow("ADDRESS2") = row("ADDRESS2")
                newRow("LASTNAME") = row("LASTNAME")
                newRow("FIRSTNAME") = row("FIRSTNAME")
                newRow("MIDDLENAME") = row("MIDDLENAME")
                newRow("NAME") = ""
                newRow("CITY") = row("CITY")
                newRow("ZIPCODE") = row("ZIPCODE")
            End If

            If CBool(row("IsGrn")) And PrintGrn Then
                ' The states are left-joined, so a missing state arrives as DBNull and is stored
                ' as an empty string.
                If TypeOf row("GrSTATE") Is DBNull Then newRow("STATE") = "" Else newRow("STATE") = row("GrSTATE")
            ElseIf TypeOf row("STATE") Is DBNull Then
                newRow("STATE") = ""
            Else
                newRow("STATE") = row("STATE")
            End If
            Tables("DATA").Rows.Add(newRow)
        Next

    End Sub

    ''' <summary>
    ''' Adds insurance rows with TYPE "I", repeating each company as many times as its requested
    ''' count in params.
    ''' </summary>
    Private Sub AddInsuranceData(ByRef params As Reports.RptLabelsParams, ByRef data As DataView)
        Dim row As DataRow, newRow As DataRow
        Dim i, nCount As Integer, nID As Integer

        For Each row In data.Table.Rows
            nID = CInt(row("ID"))

            'I have to check for quantity
            nCount = 0
            For i = 0 To params.aInsuranceData.Length - 1
                ' The loop does not stop at the first match, so if an ID appears twice, the last
                ' entry's count wins; entries with counts 2 then 5 give 5 rows.
                If nID = params.aInsuranceData(i).nID Then nCount = params.aInsuranceData(i).nCount
            Next

            'add the number of records in relations to the (common) quantity 
            For i = 1 To nCount
                ' A count of 3 adds three identical rows. A count of zero or less skips the loop
                ' entirely.
                newRow = Tables("DATA").NewRow()
                newRow("TYPE") = "I"
                newRow("PAN") = ""
                newRow("ADDRESS1") = row("ADDRESS")
                newRow("ADDRESS2") = row("ADDRESS2")
                newRow("LASTNAME") = ""
                newRow("FIRSTNAME") = ""
                newRow("MIDDLENAME") = ""
                newRow("NAME") = row("NAME")
                newRow("CITY") = row("CITY")
                newRow("ZIPCODE") = row("ZIP")
                ' The state is left-joined here as well, so DBNull becomes an empty string, as on
                ' the patient path.
                If TypeOf row("STATE") Is DBNull Then newRow("STATE") = "" Else newRow("STATE") = row("STATE")
                Tables("DATA").Rows.Add(newRow)
            Next

        Next

    End Sub

#End Region

End Class
