Imports RalmeVio
Imports Xunit

''' <summary>Jobs C8 (action center), C9 (dashboard), B1 (schedules) and B2 (tasks).</summary>
Public Class OperationsTests

    ''' <summary>A provider, a facility, a patient and a claim with one service line, by SQL; returns the claim id.</summary>
    Private Shared Function AddClaim(ByVal tag As String, ByVal isUB04 As Integer, ByVal balance As Decimal) As Integer
        Dim prov = CInt(App.Scalar("INSERT INTO PHYS (CODE, LASTNAME, FIRSTNAME, MIDDLENAME, TITLE) VALUES ('" & tag & "', 'Doc" & tag & "', 'A', '', ''); SELECT LAST_INSERT_ID()"))
        Dim fac = CInt(App.Scalar("INSERT INTO FACILITY (CODE, FACILITY, ADDRESS, CITY) VALUES ('" & tag & "', 'Fac " & tag & "', '', ''); SELECT LAST_INSERT_ID()"))
        Dim pat = CInt(App.Scalar("INSERT INTO PATIENT1 (PAN, LASTNAME, FIRSTNAME) VALUES ('" & tag & "', 'Pat" & tag & "', 'B'); SELECT LAST_INSERT_ID()"))
        App.Scalar("INSERT INTO PATIENT2 (ID) VALUES (" & pat & ")")
        Dim ins = CInt(App.Scalar("INSERT INTO INSUR (CODE, NAME, ADDRESS, CITY) VALUES ('" & tag & "', 'Ins " & tag & "', '', ''); SELECT LAST_INSERT_ID()"))
        Dim det = CInt(App.Scalar("INSERT INTO INSURDETAILS (IDPATIENT, INSTYPE, ISACTIVE, IDINSUR) VALUES (" & pat & ", 1, 1, " & ins & "); SELECT LAST_INSERT_ID()"))
        Dim claim = CInt(App.Scalar("INSERT INTO CLAIMS (IDPATIENT, IDFACILITY, IDRENDPROV, ISUB04, DOS, BALANCE, TOTALCHARG, IDINSUR, IDINSURDET, IDINSURPRI) VALUES (" &
                                    pat & ", " & fac & ", " & prov & ", " & isUB04 & ", CURDATE(), " & balance & ", " & balance & ", " & ins & ", " & det & ", " & det & "); SELECT LAST_INSERT_ID()"))
        App.Scalar("INSERT INTO TRANSACT (IDCLAIMS, IDPATIENT, IDRENDPROV, SERVFROM, SERVTO) VALUES (" & claim & ", " & pat & ", " & prov & ", CURDATE(), CURDATE())")
        Return claim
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
    Public Sub ActionCenterFromTheMenuListsTheOpenClaims()
        App.OpenMain() : App.ClearAnswers()
        Dim tag = "RC" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        Dim claim = AddClaim(tag, 0, 120D)
        ClickToolbar("BtRCM")
        Dim fr = App.OpenForm(Of FrRevenueCycle)()
        Try
            Assert.NotNull(fr)
            Assert.True(GridIds(fr.GridClaims).Contains(claim), fr.LbStatus.Text & " " & CType(fr.GridClaims.DataSource, DataView).RowFilter & " " & String.Join(",", CType(fr.GridClaims.DataSource, DataView).Table.Select("ID=" & claim).Select(Function(r) r("OWNER") & "/" & r("RCMINSURANCEQUEUE") & "/" & r("STATUS"))))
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
