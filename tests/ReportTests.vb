Imports System.IO
Imports RalmeVio
Imports Xunit

''' <summary>Jobs F: the Reports menu's reports, printed (RepSys to the CUPS PDF printer) or shown (Telerik stand-in viewer).</summary>
Public Class ReportTests

    Private Shared ReadOnly PdfFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "PDF")

    ''' <summary>Prints the open RepSys preview (its Print button, OK in the print dialog) and returns the PDF's text.</summary>
    Private Shared Function PrintPreview() As String
        Dim preview = App.OpenForm(Of FrPreviewRepSys)()
        Assert.NotNull(preview)
        Directory.CreateDirectory(PdfFolder)
        Dim before = Directory.GetFiles(PdfFolder).ToList()
        App.OnForm(Function(f)
                       Dim ok = TryCast(f.AcceptButton, IButtonControl)
                       If ok Is Nothing Then Return False
                       ok.PerformClick()
                       Return True
                   End Function)
        preview.BtPrint.PerformClick()
        preview.Close()
        Dim pdf As String = Nothing
        For i = 1 To 100
            pdf = Directory.GetFiles(PdfFolder, "*.pdf").Except(before).FirstOrDefault()
            If pdf IsNot Nothing AndAlso New FileInfo(pdf).Length > 0 Then Exit For
            Threading.Thread.Sleep(200)
        Next
        Assert.NotNull(pdf)
        Threading.Thread.Sleep(500)
        Dim txt = pdf & ".txt"
        Process.Start("pdftotext", "-layout """ & pdf & """ """ & txt & """").WaitForExit()
        Dim text = File.ReadAllText(txt)
        File.Delete(txt) : If Environment.GetEnvironmentVariable("KEEPPDF") Is Nothing Then File.Delete(pdf)
        Return text
    End Function

    ''' <summary>The main window, with the CUPS printer "PDF" and Letter paper chosen in Reports Setup, as a user does first.</summary>
    Private Shared Sub Prepare()
        App.OpenMain() : App.ClearAnswers()
        App.OnForm(Function(f) TypeOf f Is FrReportsSetup AndAlso ChoosePrinter(DirectCast(f, FrReportsSetup)))
        App.ClickMenu(Menu.Mn_RepSetup)
        Dim setup = App.OpenForm(Of FrReportsSetup)()
        If setup IsNot Nothing Then ChoosePrinter(setup)
        App.ClearAnswers()
    End Sub

    Private Shared Function ChoosePrinter(ByVal setup As FrReportsSetup) As Boolean
        setup.CmPrinter.Text = "PDF"
        setup.CmPaper.DroppedDown = True : setup.CmPaper.DroppedDown = False
        setup.CmPaper.SelectRow("US Letter")
        setup.BtClose.PerformClick()
        Return True
    End Function

    <Fact>
    Public Sub UsersListPrintsEachUser()
        Prepare()
        App.ClickMenu(Menu.Mn_RptUsers)
        Dim text = PrintPreview()
        Assert.Contains("DEMO", text.ToUpper)
    End Sub

End Class
