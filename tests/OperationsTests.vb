Imports RalmeVio
Imports Xunit

''' <summary>Jobs C8 (action center), C9 (dashboard), B1 (schedules) and B2 (tasks).</summary>
Public Class OperationsTests

    ''' <summary>Adds a row under the program's own next id (PrimaryKeys) and returns that id.</summary>
    Private Shared Function AddRow(ByVal table As String, ByVal columns As String, ByVal values As String) As Integer
        Dim id = RalmeVio.Main.PK.GetNewId(table)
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

    <Fact>
    Public Sub ActionCenterFromTheToolbarListsTheOpenClaims()
        App.OpenMain() : App.ClearAnswers()
        Dim claim = AddClaim(NewTag(), 0, 120D)
        ClickToolbar("BtRCM")
        Dim fr = App.OpenForm(Of FrRevenueCycle)()
        Try
            Assert.NotNull(fr)
            Dim dv = CType(fr.GridClaims.DataSource, DataView)
            Assert.True(GridIds(fr.GridClaims).Contains(claim), fr.LbStatus.Text & " " & dv.RowFilter & " " & String.Join(",", dv.Table.Select("ID=" & claim).Select(Function(r) r("OWNER") & "/" & r("RCMINSURANCEQUEUE") & "/" & r("STATUS"))))
        Finally
            fr?.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AddTaskFromTheMenuSavesItsRow()
        App.OpenMain() : App.ClearAnswers()
        Dim text = "Task " & Guid.NewGuid().ToString("N").Substring(0, 8)
        App.OnForm(Function(f)
                       Dim ed = TryCast(f, FrTodoEdit)
                       If ed Is Nothing Then Return False
                       ed.TxTask.Text = text
                       ed.BtSave.PerformClick()
                       Return True
                   End Function)
        App.ClickMenu(Menu.Mn_TDoAdd)
        Assert.Equal(1L, CLng(App.Scalar("SELECT COUNT(*) FROM TODOLIST WHERE TEXT = '" & text & "'")))
    End Sub

End Class
