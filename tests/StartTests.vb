' Exercises program start-up partly in a host process and partly in the test process. The first
' two tests write a conf.ini beside the test assembly with App.WriteConf, run TestEnv.RunHost,
' check its console output, then delete conf.ini and drop their database. The
' missing-configuration test writes no conf.ini and expects the start to stop on that, so it only
' holds while the other tests remove the file they wrote. The login and main-window tests use
' App.Start, App.Login and App.OpenMain inside the test process.
Imports System.IO
Imports RalmeVio
Imports Xunit

''' <summary>The start up to the licence check, the login and the main window.</summary>
Public Class StartTests

    <Fact>
    Public Sub StartCreatesTheDatabaseThenTheLicenceCheckRefuses()
        ' Eight random hex digits give each run its own database, for example
        ' RALMEVIO_START_1A2B3C4D, so runs do not share schemas; the schema check below compares
        ' against the lowercased name.
        Dim db = "RALMEVIO_START_" & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        App.WriteConf(Path.GetDirectoryName(GetType(StartTests).Assembly.Location), db)
        Dim output = TestEnv.RunHost("program")
        File.Delete(Path.Combine(Path.GetDirectoryName(GetType(StartTests).Assembly.Location), "conf.ini"))

        Assert.Contains("Your license is corrupted", output)
        ' A users table in the new schema shows the start created the database before the licence
        ' check stopped the run.
        Assert.True(CLng(TestEnv.Scalar("SELECT COUNT(*) FROM information_schema.TABLES WHERE TABLE_SCHEMA='" & db.ToLower() & "' AND TABLE_NAME='users'")) = 1)
        TestEnv.Scalar("DROP DATABASE " & db)
    End Sub

    <Fact>
    Public Sub StartWithAWrongLoginOpensFrNetworkWhoseSaveWritesConfIniAndStartsAgain()
        Dim db = "RALMEVIO_START_" & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()
        Dim conf = Path.Combine(Path.GetDirectoryName(GetType(StartTests).Assembly.Location), "conf.ini")
        App.WriteConf(Path.GetDirectoryName(conf), db)
        ' Only the PASSWORD line is blanked, so the connection fails while the server, database
        ' and port stay valid; the saved conf.ini must then hold the encrypted form of the
        ' password.
        File.WriteAllLines(conf, File.ReadAllLines(conf).Select(Function(l) If(l.StartsWith("PASSWORD="), "PASSWORD=", l)))
        Dim output = TestEnv.RunHost("network", "ralmevio")
        Dim saved = File.ReadAllText(conf)
        File.Delete(conf)
        ' IF EXISTS keeps the cleanup from failing whether or not the restarted run created the
        ' database.
        TestEnv.Scalar("DROP DATABASE IF EXISTS " & db)

        Assert.Contains("MSGBOX: Connection to Database Server Failed", output)
        Assert.Contains("DIALOG: FrNetwork", output)
        Assert.Contains("PASSWORD = " & RalmeVio.Main.GetEncryptedPassword("ralmevio"), saved)
        Assert.Contains("Your license is corrupted", output)
    End Sub

    <Fact>
    Public Sub StartWithoutConfIniSaysSoAndEnds()
        Dim output = TestEnv.RunHost("program")
        Assert.Contains("Configuration file is missing", output)
    End Sub

    <Fact>
    Public Sub LoginAcceptsTheSetupUserAndRefusesAWrongPassword()
        App.Start()
        Assert.False(App.Login("demo", "wrong"))
        Assert.False(RalmeVio.Main.SC.IsLogged)
        Assert.True(App.Login("demo", "demo"))
        Assert.True(RalmeVio.Main.SC.IsLogged)
    End Sub

    <Fact>
    Public Sub MainWindowHasTheMenuAndAMenuItemOpensItsForm()
        Dim frMain = App.OpenMain()
        ' The toolbar rebuilt: its menu bar replaces the one shown.
        frMain.ToolbarReLoad()
        Assert.Single(frMain.Controls.OfType(Of MenuStrip)())
        Dim items = App.MenuOf(frMain).Items.Cast(Of ToolStripMenuItem)().Select(Function(i) i.Text.Replace("&", "")).ToList()
        Assert.Contains("File", items)
        Assert.Contains("Reports", items)
        ' The facility menu item must leave an FrFacility open, which OpenForm finds and the test
        ' closes again.
        App.ClickMenu(Menu.Mn_Facility)
        Dim facilities = App.OpenForm(Of FrFacility)()
        Assert.NotNull(facilities)
        facilities.Close()
    End Sub

End Class
