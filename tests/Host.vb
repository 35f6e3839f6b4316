''' <summary>
''' Tests.exe is also the host that a test starts in a process of its own, for program code that
''' ends its process (End) or waits on a message box: "mono Tests.exe JOB args" runs JOB (see
''' RunJob), closes each message box the job raises after writing its text to standard output,
''' and ends.
''' </summary>
Public Module Host

    Public Function Main(ByVal args As String()) As Integer
        If args.Length = 0 Then Return 2
        Dim closer As New Timer With {.Interval = 300}
        AddHandler closer.Tick, AddressOf CloseMessageBoxes
        closer.Start()
        Return RunJob(args(0), args.Skip(1).ToArray())
    End Function

    Private Sub CloseMessageBoxes(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name.Contains("MessageBox") Then
                Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Console.WriteLine("MSGBOX: " & If(text Is Nothing, f.Text, CStr(text.GetValue(f))))
                f.Close()
            End If
        Next
    End Sub

    Private Function RunJob(ByVal job As String, ByVal args As String()) As Integer
        Select Case job
            Case "program"
                RalmeVio.Program.Main(args)
                Return 0
            Case "migrate"
                MigrateTests.RunMigrate(args(0), args(1))
                Return 0
            Case "extapi"
                IntegrationTests.RunExtApiCaller(args(0), args(1))
                Return 0
            Case "cardsale"
                IntegrationTests.RunCardSale()
                Return 0
        End Select
        Return 2
    End Function

End Module
