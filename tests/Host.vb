''' <summary>
''' Tests.exe is also the host that a test starts in a process of its own, for program code that
''' ends its process (End) or waits on a message box: "mono Tests.exe JOB args" runs JOB (see
''' RunJob), closes each message box and dialog the job raises after writing its text or name to
''' standard output, and ends.
''' </summary>
Public Module Host

    Public Function Main(ByVal args As String()) As Integer
        If args.Length = 0 Then Return 2
        Dim closer As New Timer With {.Interval = 300}
        AddHandler closer.Tick, AddressOf CloseMessageBoxes
        If args(0) <> "gui" Then closer.Start()
        Return RunJob(args(0), args.Skip(1).ToArray())
    End Function

    Private reindexStarted As Boolean = False
    ''' <summary>The "network" job's password, typed once into FrNetwork before its Save.</summary>
    Private networkPassword As String = Nothing

    Private Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If TypeOf f Is RalmeVio.FrReindex Then
                ' The REINDEX job: its user starts the run once; the form closes itself when done.
                If Not reindexStarted Then reindexStarted = True : DirectCast(f, RalmeVio.FrReindex).BtOk.PerformClick()
            ElseIf TypeOf f Is RalmeVio.FrNetwork AndAlso networkPassword IsNot Nothing Then
                ' The "network" job: its user types the password and saves.
                Console.WriteLine("DIALOG: FrNetwork")
                Dim network = DirectCast(f, RalmeVio.FrNetwork)
                network.TxPassword.Text = networkPassword : networkPassword = Nothing
                network.BtSave.PerformClick()
            ElseIf f.GetType().Name.Contains("MessageBox") Then
                Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Console.WriteLine("MSGBOX: " & If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                f.Close()
            ElseIf f.Modal AndAlso HasButton(f) Then
                ' A dialog that waits on a user; one without buttons (progress) closes itself.
                Console.WriteLine("DIALOG: " & f.GetType().Name & " " & String.Join(" ", Texts(f)))
                f.Close()
            End If
        Next
    End Sub

    Private Function Texts(ByVal c As Control) As IEnumerable(Of String)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x.Text}.Concat(Texts(x)))
    End Function

    Private Function HasButton(ByVal c As Control) As Boolean
        Return c.Controls.Cast(Of Control)().Any(Function(x) TypeOf x Is ButtonBase OrElse HasButton(x))
    End Function

    Private Function RunJob(ByVal job As String, ByVal args As String()) As Integer
        Select Case job
            Case "program"
                RalmeVio.Program.Main(args)
                Return 0
            Case "network"
                ' The program whose connection fails, with its network dialog answered by this password.
                networkPassword = args(0)
                RalmeVio.Program.Main({})
                Return 0
            Case "login"
                ' The program up to its licence gate, then its login with the command line's USER=/PWD= as bm does behind the gate.
                RalmeVio.Program.Main(args)
                Console.WriteLine("LOGIN: " & RalmeVio.Main.SC.Login(RalmeVio.Main.sUser, RalmeVio.Main.sPassword) & " " & RalmeVio.Main.IdUser)
                Return 0
            Case "gui"
                ' A try as a user makes it, behind the licence gate: a fresh database, the login (demo/demo or
                ' the given user), then the main window as bm shows it, until the user closes it.
                App.Start()
                If Not App.Login(If(args.Length > 0, args(0), "demo"), If(args.Length > 1, args(1), "demo")) Then Return 1
                RalmeVio.Main.oFrMain = New RalmeVio.FrMain With {.WindowState = FormWindowState.Maximized}
                RalmeVio.Main.oFrMain.ShowDialog()
                Return 0
            Case "migrate"
                MigrateTests.RunMigrate(args(0), args(1))
                Return 0
            Case "extapi"
                IntegrationTests.RunExtApiCaller(args(0), args(1))
                Return 0
        End Select
        Return 2
    End Function

End Module
