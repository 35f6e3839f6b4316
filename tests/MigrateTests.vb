' Drives the migration window's Start button against folders the tests lay out, then checks what
' lands in the new folder. RunMigrate is the host job: it puts the old and new folder paths into
' FrMigrate's two labels, shows the form and clicks Start. The tests reach it through
' TestEnv.RunHost with the "migrate" job and both folders, and read the returned output for the
' outcome message.
Imports System.IO
Imports Xunit

Public Class MigrateTests

    ''' <summary>Host job: FrMigrate with both folders chosen, then its Start button.</summary>
    Friend Shared Sub RunMigrate(ByVal oldFolder As String, ByVal newFolder As String)
        Dim f As New MELVENIAMigrate.FrMigrate()
        f.LbZENTEVEL.Text = oldFolder
        f.LbVertigaPM.Text = newFolder
        ' Shown first, because Button.PerformClick raises Click only when the button can be
        ' selected, and that needs its form visible.
        f.Show()
        f.BtStart.PerformClick()
    End Sub

    <Fact>
    Public Sub StartCopiesKeyIniAndDocuments()
        Dim oldFolder = TestEnv.NewFolder("old"), newFolder = TestEnv.NewFolder("new")
        File.WriteAllText(Path.Combine(oldFolder, "VertigaPM.key"), "KEY")
        File.WriteAllText(Path.Combine(oldFolder, "VertigaPM.ini"), "[DB]")
        Directory.CreateDirectory(Path.Combine(oldFolder, "Documents", "P1"))
        File.WriteAllText(Path.Combine(oldFolder, "Documents", "P1", "a.txt"), "doc")

        Dim output = TestEnv.RunHost("migrate", oldFolder, newFolder)

        Assert.Contains("Operation completed successfully", output)
        ' The key file arrives renamed to License.key and the ini renamed to Conf.ini, while a.txt
        ' keeps its Documents\P1 path.
        Assert.Equal("KEY", File.ReadAllText(Path.Combine(newFolder, "License.key")))
        Assert.Equal("[DB]", File.ReadAllText(Path.Combine(newFolder, "Conf.ini")))
        Assert.Equal("doc", File.ReadAllText(Path.Combine(newFolder, "Documents", "P1", "a.txt")))
        ' Run again into the same folder: the documents already there are copied over.
        File.WriteAllText(Path.Combine(oldFolder, "Documents", "P1", "a.txt"), "doc2")
        Assert.Contains("Operation completed successfully", TestEnv.RunHost("migrate", oldFolder, newFolder))
        Assert.Equal("doc2", File.ReadAllText(Path.Combine(newFolder, "Documents", "P1", "a.txt")))
    End Sub

    <Fact>
    Public Sub StartSaysWhichFileIsMissing()
        Dim oldFolder = TestEnv.NewFolder("old"), newFolder = TestEnv.NewFolder("new")
        File.WriteAllText(Path.Combine(oldFolder, "VertigaPM.ini"), "[DB]")

        Dim output = TestEnv.RunHost("migrate", oldFolder, newFolder)

        Assert.Contains("VertigaPM.key does not exist", output)
        Assert.False(File.Exists(Path.Combine(newFolder, "License.key")))
        ' The missing key does not stop the run, because Conf.ini is still copied.
        Assert.True(File.Exists(Path.Combine(newFolder, "Conf.ini")))
    End Sub

End Class
