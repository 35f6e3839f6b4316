Imports MySql.Data.MySqlClient

''' <summary>
''' Fills the Sample Practice (allmedsample) with what a practice needs before it can be explored:
''' the practice name, a facility, a billing provider, an insurance company, and a few demo
''' patients with a primary insurance. Rows are written through the program's own DataManager
''' (bsDbfDataset rows and PK ids), while the application globals point at allmedsample; the
''' original database, DM and DS are always put back. Every step adds only what is missing, so
''' running it again changes nothing.
''' </summary>
Friend Module SamplePracticeSeeder
    Private Const TargetSchema As String = "allmedsample"

    ''' <summary>
    ''' Outcome of SeedFoundation or EnsureDemoPatients. Message holds the error when Success is
    ''' False.
    ''' </summary>
    Friend Class FoundationSeedResult
        Friend Success As Boolean = False
        Friend Message As String = ""
    End Class

    ''' <summary>
    ''' The demo patients: last name, first name, date of birth, sex, address, city, zip.
    ''' </summary>
    Private ReadOnly DemoPatients As String(,) = {
        {"Carter", "Emily", "1984-03-12", "F", "120 Oak Street", "Springfield", "62701"},
        {"Nguyen", "Daniel", "1972-11-05", "M", "48 Maple Avenue", "Springfield", "62702"},
        {"Brooks", "Olivia", "1995-07-21", "F", "9 Pine Court", "Springfield", "62703"},
        {"Ramirez", "Lucas", "1961-01-30", "M", "300 Cedar Road", "Springfield", "62704"},
        {"Foster", "Grace", "2010-09-14", "F", "75 Elm Drive", "Springfield", "62701"}}

    ''' <summary>
    ''' Seeds the practice, facility, provider and insurance company, then the demo patients.
    ''' </summary>
    Friend Function SeedFoundation() As FoundationSeedResult
        Return RunInSample(True)
    End Function

    ''' <summary>
    ''' Adds any demo patient the sample does not hold yet. The provider and insurance company they
    ''' use are seeded first when missing.
    ''' </summary>
    Friend Function EnsureDemoPatients() As FoundationSeedResult
        Return RunInSample(False)
    End Function

    Private Function RunInSample(ByVal IsFoundation As Boolean) As FoundationSeedResult
        Dim Result As New FoundationSeedResult
        Dim OriginalDbName As String = Main.DbName
        Dim OriginalDM As DataManager = Main.DM
        Dim OriginalDS As DataStructure = Main.DS
        Try
            If Not SamplePracticeManager.SchemaExists(TargetSchema) Then
                Throw New InvalidOperationException("The allmedsample schema does not exist.")
            End If
            SwitchDatabase(TargetSchema, Nothing, Nothing)
            Main.DM = New DataManager()
            Main.DS = New DataStructure()
            If Main.CN Is Nothing Then Main.CN = New Constants()
            If Main.RM Is Nothing Then Main.RM = New ResourceManager()
            If Main.PK Is Nothing Then Main.PK = New PrimaryKeys()

            If IsFoundation Then
                SeedPracticeName()
            End If
            Dim IdFacility As Integer = SeedFacility()
            Dim IdProvider As Integer = SeedProvider(IdFacility)
            Dim IdInsur As Integer = SeedInsurance()
            Dim Added As Integer = SeedPatients(IdProvider, IdInsur)

            Result.Success = True
            Result.Message = "Sample Practice data is ready (" & Added.ToString & " demo patients added)."
        Catch ex As Exception
            Result.Success = False
            Result.Message = ex.Message
        Finally
            SwitchDatabase(OriginalDbName, OriginalDM, OriginalDS)
        End Try
        Return Result
    End Function

    Private Sub SwitchDatabase(ByVal databaseName As String, ByVal dataManager As DataManager, ByVal dataStructure As DataStructure)
        Try
            If Main.DM IsNot Nothing AndAlso Main.DM IsNot dataManager Then Main.DM.CloseConnection()
        Catch
        End Try
        Main.DbName = databaseName
        Main.DM = dataManager
        Main.DS = dataStructure
        SamplePracticeGuard.Clear()
        MySqlConnection.ClearAllPools()
    End Sub

    Private Sub SeedPracticeName()
        If Main.DM.GetDataCount("SELECT COUNT(*) FROM SYSINFO") = 0 Then
            Dim rw As DataRow = Main.DM.SysInfo.GetRowAddById(0)
            SetBooleanDefaults(rw)
            rw("NAME") = "Sample Practice"
            Main.DM.SysInfo.SaveRowById(rw, 0)
        Else
            Execute("UPDATE SYSINFO SET NAME=@NAME WHERE TRIM(IFNULL(NAME,''))=''", "@NAME", "Sample Practice")
        End If
    End Sub

    Private Function SeedFacility() As Integer
        Dim Id As Integer = Main.DM.GetDataFieldInt("SELECT ID FROM FACILITY ORDER BY ID LIMIT 1")
        If Id > 0 Then Return Id
        Dim rw As DataRow = Main.DM.Facility.GetRowAddById(0)
        SetBooleanDefaults(rw)
        rw("FACILITY") = "Sample Practice Clinic"
        rw("CODE") = "SAMPL"
        rw("ADDRESS") = "100 Main Street"
        rw("CITY") = "Springfield"
        rw("ZIP") = "62701"
        rw("IDSERVPL") = Main.DM.GetDataFieldInt("SELECT ID FROM SERVPL WHERE CODE='11' LIMIT 1")
        rw("PNAME") = rw("FACILITY")
        rw("PADDRESS") = rw("ADDRESS")
        rw("PCITY") = rw("CITY")
        rw("PZIP") = rw("ZIP")
        Return Main.DM.Facility.SaveRowById(rw, 0)
    End Function

    Private Function SeedProvider(ByVal IdFacility As Integer) As Integer
        Dim Id As Integer = Main.DM.GetDataFieldInt("SELECT ID FROM PHYS WHERE PROVIDER=1 ORDER BY ID LIMIT 1")
        If Id > 0 Then Return Id
        Dim rw As DataRow = Main.DM.Phys.GetRowAddById(0)
        SetBooleanDefaults(rw)
        rw("FIRSTNAME") = "Alex"
        rw("LASTNAME") = "Morgan"
        rw("MIDDLENAME") = ""
        rw("CODE") = "MORGANAL"
        rw("NAME33") = "Morgan, Alex"
        rw("PROVIDER") = True
        rw("ENSCHEDULE") = True
        rw("ADDRESS1") = "100 Main Street"
        rw("CITY") = "Springfield"
        rw("ZIP") = "62701"
        rw("IDFACILITY") = IdFacility
        Return Main.DM.Phys.SaveRowById(rw, 0)
    End Function

    Private Function SeedInsurance() As Integer
        Dim Id As Integer = Main.DM.GetDataFieldInt("SELECT ID FROM INSUR ORDER BY ID LIMIT 1")
        If Id > 0 Then Return Id
        Dim rw As DataRow = Main.DM.Insur.GetRowAddById(0)
        SetBooleanDefaults(rw)
        rw("CODE") = "SAMPLEHP"
        rw("NAME") = "Sample Health Plan"
        rw("ADDRESS") = "PO Box 1000"
        rw("CITY") = "Springfield"
        Return Main.DM.Insur.SaveRowById(rw, 0)
    End Function

    ''' <summary>
    ''' Adds each demo patient not found by name, with a new PAN from PAN_KEY, the sample provider,
    ''' and an active primary insurance. Returns how many were added.
    ''' </summary>
    Private Function SeedPatients(ByVal IdProvider As Integer, ByVal IdInsur As Integer) As Integer
        Dim Added As Integer = 0
        For i As Integer = 0 To DemoPatients.GetLength(0) - 1
            Dim LastName As String = DemoPatients(i, 0)
            Dim FirstName As String = DemoPatients(i, 1)
            If ScalarInt("SELECT COUNT(*) FROM PATIENT1 WHERE LASTNAME=@LAST AND FIRSTNAME=@FIRST", "@LAST", LastName, "@FIRST", FirstName) > 0 Then Continue For

            Dim rw1 As DataRow = Main.DM.Patient.GetRowById1(0)
            Dim rw2 As DataRow = Main.DM.Patient.GetRowById2(0)
            SetBooleanDefaults(rw1)
            SetBooleanDefaults(rw2)
            rw1("LASTNAME") = LastName
            rw1("FIRSTNAME") = FirstName
            rw1("MIDDLENAME") = ""
            rw1("PAN") = Main.PK.GetNewId("PAN_KEY").ToString
            rw2("DOB") = Date.Parse(DemoPatients(i, 2), Globalization.CultureInfo.InvariantCulture)
            rw2("SEX") = DemoPatients(i, 3)
            rw2("ADDRESS1") = DemoPatients(i, 4)
            rw2("CITY") = DemoPatients(i, 5)
            rw2("ZIPCODE") = DemoPatients(i, 6)
            rw2("DATE") = Today
            rw2("IDPHYSPROV") = IdProvider
            rw2("ISSIGN") = True
            rw2("NOINSUR") = False
            Dim IdPatient As Integer = Main.DM.Patient.SaveRowById(rw1, rw2, 0)

            Dim rwIns As DataRow = Main.DM.InsurDetails.GetRowAddById(0)
            SetBooleanDefaults(rwIns)
            rwIns("IDPATIENT") = IdPatient
            rwIns("INSTYPE") = "Primary"
            rwIns("ISACTIVE") = True
            rwIns("IDINSUR") = IdInsur
            rwIns("IDNO") = "SHP" & IdPatient.ToString("000000")
            rwIns("ASSAME") = True
            rwIns("ISSIGN") = True
            Main.DM.InsurDetails.SaveRowById(rwIns, 0)
            Added += 1
        Next
        Return Added
    End Function

    ''' <summary>
    ''' Sets every Boolean column of a new row to False, so the insert writes no NULL into them.
    ''' </summary>
    Private Sub SetBooleanDefaults(ByVal rw As DataRow)
        For Each col As DataColumn In rw.Table.Columns
            If col.DataType Is GetType(Boolean) AndAlso rw.IsNull(col) Then rw(col) = False
        Next
    End Sub

    Private Function ScalarInt(ByVal Sql As String, ByVal ParamArray NameValues() As Object) As Integer
        Using com As New MySqlCommand(Sql, Main.DM.GetConnection)
            For i As Integer = 0 To NameValues.Length - 1 Step 2
                com.Parameters.AddWithValue(CStr(NameValues(i)), NameValues(i + 1))
            Next
            If com.Connection.State <> ConnectionState.Open Then com.Connection.Open()
            Return Convert.ToInt32(com.ExecuteScalar())
        End Using
    End Function

    Private Sub Execute(ByVal Sql As String, ByVal ParamArray NameValues() As Object)
        Using com As New MySqlCommand(Sql, Main.DM.GetConnection)
            For i As Integer = 0 To NameValues.Length - 1 Step 2
                com.Parameters.AddWithValue(CStr(NameValues(i)), NameValues(i + 1))
            Next
            If com.Connection.State <> ConnectionState.Open Then com.Connection.Open()
            com.ExecuteNonQuery()
        End Using
    End Sub
End Module
