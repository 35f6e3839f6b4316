Imports System.IO
Imports RalmeVio

''' <summary>
''' The program as the tests start it. Start does what RalmeVio.Main.bm does up to the licence check (its
''' conf.ini beside the program, the connection, the database and its tables, the globals); the
''' licence check refuses here, so the tests begin behind it: Login and OpenMain do what bm does
''' once a user is past it (SC.Login, the user's settings, FrMain).
''' </summary>
Friend Module App

    ''' <summary>RALMEVIO_TESTS, or TEST_DATABASE where runs side by side need one database each.</summary>
    Public ReadOnly DefaultDatabase As String = If(Environment.GetEnvironmentVariable("TEST_DATABASE"), "RALMEVIO_TESTS")
    Private startedDatabase As String = Nothing

    ''' <summary>conf.ini beside the program, written as FrNetwork writes it.</summary>
    Public Sub WriteConf(ByVal folder As String, ByVal database As String, Optional ByVal server As String = "127.0.0.1")
        Dim lines = {"SERVER=" & server, "USERID=ralmevio", "PASSWORD=" & RalmeVio.Main.GetEncryptedPassword("ralmevio"),
                     "DATABASE=" & database, "POOLING=False", "PORT=3306", "BACKUPPATH=" & Path.Combine(folder, "Backup") & "\",
                     "DEFPRINT=", "PAGPRINT=", "REPDISP=0,0,0,0", "LICENSESTORAGEMODE=1"}
        File.WriteAllLines(Path.Combine(folder, "conf.ini"), lines)
    End Sub

    Public Sub Start(Optional ByVal database As String = Nothing)
        If database Is Nothing Then database = DefaultDatabase
        If startedDatabase = database Then Return
        ' Each run starts from an empty database, which the program fills as on a first start.
        TestEnv.Scalar("DROP DATABASE IF EXISTS `" & database & "`")
        RalmeVio.Main.ExePath = Application.StartupPath & "\"
        WriteConf(Application.StartupPath, database)
        RalmeVio.Main.EMPTYDATE2 = New Date
        RalmeVio.Main.nFormRefreshDelay = 5
        Dim loaded = RalmeVio.Main.LoadIniFile()
        File.Delete(Path.Combine(Application.StartupPath, "conf.ini"))
        Assert(loaded, "LoadIniFile")
        Assert(RalmeVio.Main.TestConnection(), "TestConnection")
        Assert(RalmeVio.Main.CheckCreateDataBase(RalmeVio.Main.DbName), "CheckCreateDataBase")
        RalmeVio.Main.CN = New Constants
        RalmeVio.Main.RM = New RalmeVio.ResourceManager
        RalmeVio.Main.RF = New RunnedForms
        RalmeVio.Main.IC = New Icons
        RalmeVio.Main.DS = New DataStructure
        RalmeVio.Main.DM = New DataManager
        RalmeVio.Main.FN = New bsFonts
        RalmeVio.Main.PN = New bsPens
        RalmeVio.Main.PK = New PrimaryKeys
        RalmeVio.Main.RL = New RandLib
        RalmeVio.Main.SC = New Security
        RalmeVio.Main.TL = New TimeLog
        RalmeVio.Main.US = New UserSet
        RalmeVio.Main.FI = New Find
        RalmeVio.Main.TD = New TodoList
        RalmeVio.Main.WM = New WordManager
        RalmeVio.Main.CV = New ZENTEVELConvert
        RalmeVio.Main.CLMSN = New ClaimsSerialNumbers
        RalmeVio.Main.IsOkVer = True
        RalmeVio.Main.SI = New SysInfo
        Assert(RalmeVio.Main.CheckData(), "CheckData")
        ' The practice's printer, as a user first sets it in FrReportsSetup: the system default (CUPS PDF).
        RalmeVio.Main.SI.DefPrinterName = New Printing.PrinterSettings().PrinterName
        RalmeVio.Main.SI.SaveData()
        SamplePracticeGuard.RefreshCurrentDatabaseIdentity()
        RalmeVio.Main.SH = New Schedules
        RalmeVio.Main.RP = New ReportParams
        startedDatabase = database
    End Sub

    ''' <summary>bm behind the licence check: the login, and DEMO/DEMO's demo features.</summary>
    Public Function Login(ByVal user As String, ByVal password As String) As Boolean
        RalmeVio.Main.IsUser = True
        If Not RalmeVio.Main.SC.Login(user, password) Then Return False
        If user.Trim.ToUpper = "DEMO" AndAlso password.Trim.ToUpper = "DEMO" Then
            RalmeVio.Main.IsDemoMode = True
            RalmeVio.Main.LC_AllowedUsers = 5
            RalmeVio.Main.LC_AnesthesiaMinutes = True : RalmeVio.Main.LC_CMS1500 = True : RalmeVio.Main.LC_UB04 = True
            RalmeVio.Main.LC_Statements = True : RalmeVio.Main.LC_Reports = True : RalmeVio.Main.LC_Schedules = True
            RalmeVio.Main.LC_Network = True : RalmeVio.Main.LC_ImportExport = True : RalmeVio.Main.LC_SuperBill = True
            RalmeVio.Main.LC_Ambulance = True : RalmeVio.Main.LC_DocumentCreator = True : RalmeVio.Main.LC_Electronic_Statements = True
            RalmeVio.Main.LC_Electronic_Payments = True : RalmeVio.Main.LC_HL7 = True : RalmeVio.Main.LC_ImportProcedures = True
            RalmeVio.Main.LC_Notes = True : RalmeVio.Main.LC_ProReports = True : RalmeVio.Main.LC_RCM = True : RalmeVio.Main.LC_RFA = True
            RalmeVio.Main.LC_Task_Reminders = True
        End If
        RalmeVio.Main.C_MEDICARE = "Clearinghouse"
        RalmeVio.Main.US.SetUser(RalmeVio.Main.IdUser)
        RalmeVio.Main.US.LoadSettings()
        Return True
    End Function

    ''' <summary>Started, logged in as demo/demo, with the main window open (as bm shows it, not modal).</summary>
    Public Function OpenMain() As FrMain
        Start()
        If RalmeVio.Main.oFrMain IsNot Nothing AndAlso Not RalmeVio.Main.oFrMain.IsDisposed Then Return RalmeVio.Main.oFrMain
        Assert(Login("demo", "demo"), "Login")
        StartAnswering()
        RalmeVio.Main.oFrMain = New FrMain
        RalmeVio.Main.oFrMain.Show()
        Application.DoEvents()
        Return RalmeVio.Main.oFrMain
    End Function

    ''' <summary>The main window's menu bar.</summary>
    Public Function MenuOf(ByVal frMain As Form) As MenuStrip
        Return frMain.Controls.OfType(Of MenuStrip)().First()
    End Function

    ''' <summary>Clicks the main window's menu item of this id (Menu.Mn_*), as a user does.</summary>
    Public Sub ClickMenu(ByVal id As Integer)
        Dim item = FindMenuItem(MenuOf(OpenMain()).Items, "MN" & id)
        If item Is Nothing Then Throw New InvalidOperationException("no menu item " & id)
        item.PerformClick()
        Application.DoEvents()
    End Sub

    Friend Function FindMenuItem(ByVal items As ToolStripItemCollection, ByVal name As String) As ToolStripMenuItem
        For Each i As ToolStripItem In items
            Dim mi = TryCast(i, ToolStripMenuItem)
            If mi Is Nothing Then Continue For
            If mi.Name = name Then Return mi
            Dim found = FindMenuItem(mi.DropDownItems, name)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>The open form of this type, if any.</summary>
    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
    End Function

    ''' <summary>
    ''' Modal windows (message boxes, dialogs) block the test's thread until closed: a timer on that
    ''' thread answers them. Each message box is closed with its default button and its text added
    ''' to Messages; each other new form goes to the handlers given to OnForm, first that takes it.
    ''' </summary>
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly formHandlers As New List(Of Func(Of Form, Boolean))
    Private answering As Timer

    Public Sub OnForm(ByVal handler As Func(Of Form, Boolean))
        formHandlers.Add(handler)
        StartAnswering()
    End Sub

    Public Sub ClearAnswers()
        formHandlers.Clear()
        Messages.Clear()
    End Sub

    Public Sub StartAnswering()
        If answering IsNot Nothing Then Return
        answering = New Timer With {.Interval = 200}
        AddHandler answering.Tick, AddressOf Answer
        answering.Start()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name.Contains("MessageBox") Then
                Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Messages.Add(If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                f.Close()
            ElseIf f.Modal AndAlso f.Visible Then
                For Each h In formHandlers.ToList()
                    If h(f) Then
                        formHandlers.Remove(h)
                        Exit For
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>Runs a query on the test database and returns the first column of the first row.</summary>
    Public Function Scalar(ByVal sql As String) As Object
        Using cn As New MySql.Data.MySqlClient.MySqlConnection(TestEnv.ServerConnectionString & "Database=" & RalmeVio.Main.DbName & ";")
            cn.Open()
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand(sql, cn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Sub Assert(ByVal ok As Boolean, ByVal what As String)
        If Not ok Then Throw New InvalidOperationException(what & " failed")
    End Sub

End Module
