Imports System.IO
Imports System.Reflection
Imports RalmeVio
Imports Xunit

''' <summary>Jobs C5-C7: electronic billing and its SFTP upload, remittance, statements, labels.</summary>
Public Class BillingTests

    Private Shared Function NextId(ByVal table As String) As Integer
        Return CInt(App.Scalar("SELECT IFNULL(MAX(ID),0)+1 FROM " & table))
    End Function

    ''' <summary>A clearinghouse row (FrMedicare's table) pointing its SFTP settings at this machine.</summary>
    Private Shared Function AddClearinghouse(ByVal code As String, ByVal folder As String) As Integer
        Dim id = NextId("MEDICARE")
        App.Scalar("INSERT INTO MEDICARE (ID,CODE,RECEIVER,RECEIVERID,SUBMITTER,ISFTPACTIVE,FTPHOST,FTPUSERNAME,FTPPASSWORD,FTPPORT,FTPSENDTOFOLDER,WEBURL) VALUES (" &
                   id & ",'" & code & "','RECV" & code & "','R" & id & "','S" & id & "',1,'127.0.0.1','ralmevio-sftp','ralmevio','22','" & folder & "','')")
        Return id
    End Function

    <Fact>
    Public Sub ElectronicBillingSendsThe837FileToTheClearinghouseBySftp()
        App.OpenMain()
        App.ClearAnswers()
        Dim folder = "in" & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim remote = "/home/ralmevio-sftp/" & folder
        Directory.CreateDirectory(remote)
        Process.Start("chown", "ralmevio-sftp " & remote).WaitForExit()
        Dim idMed = AddClearinghouse("SF" & folder.Substring(2, 4), folder)
        Dim local = Path.Combine(Path.GetTempPath(), "claims" & folder & ".txt")
        File.WriteAllText(local, "ISA*00*~")
        App.OnForm(Function(f) f.GetType() IsNot GetType(FrBill) AndAlso f.GetType() IsNot GetType(FrMain) AndAlso CloseIt(f))

        Dim fr As New FrBill(FrBill.BillTypeEnum.ELECTRONIC)
        fr.Show()
        fr.CmMedicare.Value = idMed
        GetType(FrBill).GetMethod("AutoUpload837IfActive", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(fr, {local})
        fr.Close()

        Assert.Equal("ISA*00*~", File.ReadAllText(Path.Combine(remote, Path.GetFileName(local))))
    End Sub

    Private Shared Function Click(ByVal b As Button) As Boolean
        b.PerformClick()
        Return True
    End Function

    Private Shared Function CloseIt(ByVal f As Form) As Boolean
        f.Close()
        Return True
    End Function

    <Fact>
    Public Sub LabelsForAnInsurancePrintItsAddress()
        App.OpenMain()
        App.ClearAnswers()
        Dim code = "LB" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        Dim idIns = NextId("INSUR")
        App.Scalar("INSERT INTO INSUR (ID,CODE,NAME,ADDRESS,ADDRESS2,CITY,IDSTATE,ZIP) VALUES (" & idIns & ",'" & code & "','Ins " & code & "','12 Label Road','','Springfield',625,'12345')")
        App.OnForm(Function(f) TypeOf f Is FrRptLabels AndAlso Click(CType(f, FrRptLabels).BtOK))
        App.OnForm(Function(f)
                       If TypeOf f Is FrLabels4Insurance Then
                           Dim dv = CType(GetType(FrLabels4Insurance).GetField("dvData", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), DataView)
                           For Each r As DataRow In dv.Table.Rows
                               r("_SELECT") = idIns.Equals(r("ID"))
                           Next
                           CType(f, FrLabels4Insurance).BtPrint.PerformClick()
                           Return True
                       End If
                       Return False
                   End Function)
        App.ClickMenu(Menu.Mn_Labels)

        Dim preview = App.OpenForm(Of FrPreviewRepSys)()
        Assert.NotNull(preview)
        Dim rep = CType(GetType(FrPreviewRepSys).GetField("oRepSys", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(preview), RepSys)
        Dim texts = rep.Pages.Cast(Of RepSysPage)().SelectMany(Function(p) p.Texts.Cast(Of RepSysText)()).Select(Function(t) t.Text.Trim()).ToList()
        Dim pdf = PrintToPdf(Sub() preview.BtPrint.PerformClick())
        preview.Close()
        Assert.Contains("12 Label Road", texts)
        Assert.Contains("Ins " & code, texts)
        Assert.True(rep.IsPrinted)
    End Sub

    ''' <summary>Runs a print with its print dialog answered OK, and returns the text of the PDF the CUPS printer writes.</summary>
    Private Shared Function PrintToPdf(ByVal print As Action) As String
        Dim pdfDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Directory.CreateDirectory(pdfDir)
        Dim before = Directory.GetFiles(pdfDir).ToList()
        App.OnForm(Function(f)
                       If f.AcceptButton Is Nothing OrElse TypeOf f Is FrMain Then Return False
                       f.AcceptButton.PerformClick()
                       Return True
                   End Function)
        print()
        Dim until = Date.Now.AddSeconds(20)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(200)
            Dim added = Directory.GetFiles(pdfDir).Except(before).ToList()
            If added.Count > 0 Then
                Threading.Thread.Sleep(500)
                Dim txt = Path.GetTempFileName()
                Process.Start("pdftotext", "-layout """ & added(0) & """ """ & txt & """").WaitForExit()
                Return File.ReadAllText(txt)
            End If
        Loop While Date.Now < until
        Return ""
    End Function

End Class
