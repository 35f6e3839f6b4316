Imports System.IO

''' <summary>What the tests share: temporary folders, the test database and the host process.</summary>
Public Module TestEnv

    ''' <summary>The MariaDB that .ci/run starts; TEST_MYSQL overrides it.</summary>
    Public ReadOnly Property ServerConnectionString As String
        Get
            Dim cs = Environment.GetEnvironmentVariable("TEST_MYSQL")
            Return If(String.IsNullOrEmpty(cs), "Server=127.0.0.1;Port=3306;Uid=ralmevio;Pwd=ralmevio;SslMode=None;", cs)
        End Get
    End Property

    ''' <summary>Runs a statement on the server and returns the first column of the first row.</summary>
    Public Function Scalar(ByVal sql As String) As Object
        Using cn As New MySql.Data.MySqlClient.MySqlConnection(ServerConnectionString)
            cn.Open()
            Using cmd As New MySql.Data.MySqlClient.MySqlCommand(sql, cn)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Public Function NewFolder(ByVal name As String) As String
        Dim p = Path.Combine(Path.GetTempPath(), "ralmevio-tests", name & "-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(p)
        Return p
    End Function

    ''' <summary>
    ''' Runs the action with a program of this name in the current folder, where Mono looks for the programs the
    ''' code starts by name (the program's stand-in among them), and returns what it was asked to open, a line a start.
    ''' </summary>
    Public Function OpenedBy(ByVal program As String, ByVal action As Action) As String()
        Dim bin = NewFolder("shell")
        Dim opened = Path.Combine(bin, "opened.txt")
        File.WriteAllText(Path.Combine(bin, program), "#!/bin/sh" & vbLf & "echo ""$@"" >> '" & opened & "'" & vbLf)
        Process.Start("chmod", "+x """ & Path.Combine(bin, program) & """").WaitForExit()
        Dim dirBefore = Environment.CurrentDirectory
        Environment.CurrentDirectory = bin
        Try
            action()
            For i = 1 To 50
                If File.Exists(opened) AndAlso File.ReadAllLines(opened).Length > 0 Then Exit For
                Threading.Thread.Sleep(100)
            Next
        Finally
            Environment.CurrentDirectory = dirBefore
        End Try
        Return If(File.Exists(opened), File.ReadAllLines(opened), {})
    End Function

    ''' <summary>Runs "Tests.exe job args" under Mono and returns what it wrote.</summary>
    Public Function RunHost(ByVal job As String, ByVal ParamArray args As String()) As String
        Dim exe = GetType(TestEnv).Assembly.Location
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & job & " " & String.Join(" ", args.Select(Function(a) """" & a & """"))) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True,
            .WorkingDirectory = Path.GetDirectoryName(exe)}
        Using p = Process.Start(psi)
            Dim err = p.StandardError.ReadToEndAsync()
            Dim out = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(300000) Then p.Kill()
            Return out.Result & err.Result
        End Using
    End Function

End Module
