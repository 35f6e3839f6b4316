''' <summary>The program's entry: hands the command line to Main.bm.</summary>
Friend NotInheritable Class Program
    <STAThread>
    Friend Shared Sub Main(ByVal args As String())
        bm(args)
    End Sub
End Class
