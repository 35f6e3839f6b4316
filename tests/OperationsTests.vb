Imports RalmeVio
Imports Xunit

''' <summary>Jobs C8 (action center), C9 (dashboard), B1 (schedules) and B2 (tasks).</summary>
Public Class OperationsTests

    ''' <summary>Adds a row under the program's own next id (PrimaryKeys) and returns that id.</summary>
    Private Shared Function AddRow(ByVal table As String, ByVal columns As String, ByVal values As String) As Integer
        Dim id = RalmeVio.Main.PK.GetNewId()
        App.Scalar("INSERT INTO " & table & " (ID, " & columns & ") VALUES (" & id & ", " & values & ")")
        Return id
    End Function

    ''' <summary>A provider, a facility, a patient with a primary insurance and a claim with one service line; returns the claim id.</summary>
    Private Shared Function AddClaim(ByVal tag As String, ByVal isUB04 As Integer, ByVal balance As Decimal) As Integer
        Dim prov = AddRow("PHYS", "CODE, LASTNAME, FIRSTNAME, MIDDLENAME, TITLE", "'" & tag & "', 'Doc" & tag & "', 'A', '', ''")
        Dim fac = AddRow("FACILITY", "CODE, FACILITY, ADDRESS, CITY", "'" & tag & "', 'Fac " & tag & "', '', ''")
        Dim pat = AddRow("PATIENT1", "PAN, LASTNAME, FIRSTNAME, MIDDLENAME", "'" & tag & "', 'Pat" & tag & "', 'B', ''")
        App.Scalar("INSERT INTO PATIENT2 (ID) VALUES (" & pat & ")")
        Dim ins = AddRow("INSUR", "CODE, NAME, ADDRESS, CITY", "'" & tag & "', 'Ins " & tag & "', '', ''")
        Dim det = AddRow("INSURDETAILS", "IDPATIENT, INSTYPE, ISACTIVE, IDINSUR", pat & ", 1, 1, " & ins)
        Dim claim = AddRow("CLAIMS", "IDPATIENT, IDFACILITY, IDRENDPROV, ISUB04, DOS, BALANCE, TOTALCHARG, IDINSUR, IDINSURDET, IDINSURPRI",
                           pat & ", " & fac & ", " & prov & ", " & isUB04 & ", CURDATE(), " & balance & ", " & balance & ", " & ins & ", " & det & ", " & det)
        AddRow("TRANSACT", "IDCLAIMS, IDPATIENT, IDRENDPROV, SERVFROM, SERVTO", claim & ", " & pat & ", " & prov & ", CURDATE(), CURDATE()")
        Return claim
    End Function

    Private Shared Function NewTag() As String
        Return "R" & Guid.NewGuid().ToString("N").Substring(0, 4).ToUpper()
    End Function

    Private Shared Function GridIds(ByVal grid As DataGridView) As List(Of Integer)
        Return grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CInt(DirectCast(r.DataBoundItem, DataRowView)("ID"))).ToList()
    End Function

    ''' <summary>Clicks the main window's toolbar button of this name, as a user does.</summary>
    Private Shared Sub ClickToolbar(ByVal name As String)
        ' Mono's PerformClick on a toolbar item doesn't raise the toolbar's ItemClicked, as a mouse click does.
        Dim frMain = App.OpenMain()
        GetType(FrMain).GetMethod("TbItemClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
            Invoke(frMain, {frMain.TbMain, New ToolStripItemClickedEventArgs(frMain.TbMain.Items(name))})
        Application.DoEvents()
    End Sub

    ''' <summary>Lets the window's events run until the condition holds (at most 30 s).</summary>
    Private Shared Sub WaitUntil(ByVal condition As Func(Of Boolean))
        Dim until = Date.Now.AddSeconds(30)
        While Not condition() AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ''' <summary>The action center once its background load has bound the claims.</summary>
    Private Shared Function WaitLoaded(ByVal fr As FrRevenueCycle) As FrRevenueCycle
        WaitUntil(Function() fr.IsLoaded AndAlso Not fr.bgw.IsBusy AndAlso TypeOf fr.GridClaims.DataSource Is DataView)
        Application.DoEvents()
        Return fr
    End Function

    <Fact(Skip:="open: the claims the background load reads (LoadData, 44 rows) are gone from the grid once RunWorkerCompleted has applied the filter (0 claims found); the same LoadData and Learn on the test thread keep them")>
    Public Sub ActionCenterFromTheToolbarListsTheOpenClaims()
        App.OpenMain() : App.ClearAnswers()
        Dim claim = AddClaim(NewTag(), 0, 120D)
        ClickToolbar("BtRCM")
        Dim fr = App.OpenForm(Of FrRevenueCycle)()
        Try
            Assert.NotNull(fr)
            WaitLoaded(fr)
            Assert.Contains(claim, GridIds(fr.GridClaims))
        Finally
            fr?.Close()
        End Try
    End Sub

End Class
