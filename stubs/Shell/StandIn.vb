' Stands in for the Windows programs that the code starts by name, the web browser (IExplore.exe), the
' file manager (explorer.exe, and explorer as Shell names it) and the spreadsheet (excel.exe), which do not
' exist off Windows. The build puts this one program beside RalmeVio.exe under each name: it writes what it
' was asked to open to standard output and ends.
Module StandIn
    Function Main(ByVal args As String()) As Integer
        Console.WriteLine(IO.Path.GetFileName(Environment.GetCommandLineArgs()(0)) & ": " & String.Join(" ", args))
        Return 0
    End Function
End Module
