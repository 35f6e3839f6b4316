Imports System.IO
Imports RalmeVio
Imports Renci.SshNet
Imports Xunit

''' <summary>HL7 synchronization with the EMR (FrHL7Sync): ADT and SIU out, DFT in, through the local OpenSSH.</summary>
Public Class HL7SyncTests

    ''' <summary>This process's open connections to the SSH port, as ss lists them.</summary>
    Private Shared Function OpenSsh() As String()
        ' -t limits the listing to TCP, -n keeps ports numeric, -p adds the owning process as
        ' "pid=N," and -H drops the header, so each line left is one established connection to
        ' port 22.
        Dim ss = Process.Start(New ProcessStartInfo("ss", "-tnpH state established ( dport = :22 )") With {.RedirectStandardOutput = True, .UseShellExecute = False})
        Dim lines = ss.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        ss.WaitForExit()
        ' The comma after the pid keeps pid 12 from matching a line of pid 123.
        Return lines.Where(Function(l) l.Contains("pid=" & Process.GetCurrentProcess().Id & ",")).ToArray()
    End Function

    <Fact>
    Public Sub SyncSendsTheFlaggedPatientAndImportsTheEMRsCharges()
        App.OpenMain()
        App.ClearAnswers()
        ' The tag is "H" and six upper-case hex digits. It serves as PAN, provider code and part
        ' of the names, so assertions only ever match this run's rows.
        Dim tag = "H" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        Dim idPhys = BillingTests.AddRow("PHYS", "CODE", tag, "LASTNAME", "Doc" & tag, "FIRSTNAME", "Ann", "PROVIDER", 1)
        Dim idPat = BillingTests.AddRow("PATIENT1", "LASTNAME", "Hl7" & tag, "FIRSTNAME", "Eve", "PAN", tag, "ISHL7", 1)
        BillingTests.AddRow("PATIENT2", "ID", idPat, "ADDRESS1", "9 Home Ln", "CITY", "Hometown", "DOB", New Date(1970, 1, 2), "SEX", "F", "IDPHYSPROV", idPhys)
        ' The code is "P" plus the tag's six digits, the same code FT1-25 names below. At 40
        ' dollars a unit and FT1-10's quantity of 2, the claim totals 80, as asserted after the
        ' sync.
        BillingTests.AddRow("PROCCODE", "CODE", "P" & tag.Substring(1), "NAME", "Visit", "DOLLARS", 40, "ISDOLLARS", 1, "UNIT", 1)
        ' ISHL7 flags the appointment for an SIU message. The SIU check expects its start as
        ' 20261220100000, which is SCHEDFR 600 read as minutes after midnight.
        BillingTests.AddRow("SCHEDPAT", "IDPAT", idPat, "IDPROV", idPhys, "DATE", New Date(2026, 12, 20), "SCHEDFR", 600, "ISHL7", 1)
        ' The EMR's SFTP folders: it reads from .../incoming and leaves its DFT messages in .../outgoing.
        Dim remote = "/home/ralmevio-sftp/sync-" & tag
        Using sftp As New SftpClient("127.0.0.1", "ralmevio-sftp", "ralmevio")
            sftp.Connect()
            sftp.CreateDirectory(remote) : sftp.CreateDirectory(remote & "/incoming") : sftp.CreateDirectory(remote & "/outgoing")
            ' Segments are joined by carriage returns, HL7's segment separator, with one more
            ' after FT1. PV1-7 carries the physician's code, which becomes the claim's rendering
            ' provider. FT1-4 is the service date, FT1-10 the quantity, FT1-19 the diagnosis and
            ' FT1-25 the procedure.
            sftp.WriteAllText(remote & "/outgoing/dft1.hl7", String.Join(vbCr, {
                "MSH|^~\&|EMR|Clinic||C1|20240105120000||DFT^P03|1|P|2.3",
                "PID|1||" & tag & "||Hl7" & tag & "^Eve||19700102|F",
                "PV1|1|O|||||" & tag & "^Doc" & tag & "^Ann",
                "FT1|1|||20240105||||||2|||||||||J10.1||||||P" & tag.Substring(1)}) & vbCr)
            ' A message for a patient the program does not know: read once, no claim, not kept.
            sftp.WriteAllText(remote & "/outgoing/dft2.hl7", "MSH|^~\&|EMR|Clinic||C1|20240105120000||DFT^P03|2|P|2.3" & vbCr &
                "PID|1||NO" & tag & "||Nobody^No" & vbCr & "FT1|1|||20240105||||||1|||||||||||||||P" & tag.Substring(1) & vbCr)
        End Using
        Dim si = RalmeVio.Main.SI
        ' All three message kinds are on: ADT for the flagged patient, SIU for the flagged
        ' appointment and DFT charges to import.
        si.HL7_IsADT = True : si.HL7_IsSIU = True : si.HL7_IsDFT = True
        si.HL7_OUTGOING = TestEnv.NewFolder("hl7-out") : si.HL7_INCOMING = TestEnv.NewFolder("hl7-in")
        ' The upload target is the remote incoming folder, and the DFT files wait in the sibling
        ' outgoing folder.
        si.HL7_FTPServer = "127.0.0.1" : si.HL7_FTPUserName = "ralmevio-sftp" : si.HL7_FTPPwd = "ralmevio" : si.HL7_FTPFolder = remote & "/incoming"

        ' The count before the run lets the later +1 check prove that the unknown patient's
        ' message made no claim.
        Dim claimsBefore = CLng(App.Scalar("SELECT COUNT(*) FROM CLAIMS"))
        App.ClickMenu(Menu.Mn_HL7Sync)
        Dim fr = App.OpenForm(Of FrHL7Sync)()
        ' With upload checked, generated messages leave the local outgoing folder for the server.
        fr.ChUpload.Checked = True
        fr.RunBatch()
        fr.Close()

        Assert.Empty(OpenSsh()) ' each SFTP session of the sync, listings too, is closed
        Assert.Empty(App.Messages)
        ' Both ISHL7 flags are cleared once their messages are sent, so the next sync does not
        ' send them again.
        Assert.Equal(0L, CLng(App.Scalar("SELECT ISHL7 FROM PATIENT1 WHERE ID=" & idPat)))
        Assert.Equal(0L, CLng(App.Scalar("SELECT ISHL7 FROM SCHEDPAT WHERE IDPAT=" & idPat)))
        Assert.Equal(80D, CDec(App.Scalar("SELECT TOTALCHARG FROM CLAIMS WHERE IDPATIENT=" & idPat)))
        Assert.Equal(idPhys, CInt(App.Scalar("SELECT IDRENDPROV FROM CLAIMS WHERE IDPATIENT=" & idPat)))
        ' Both local folders end empty: sent messages are removed, and both downloaded DFT files
        ' are gone, the unknown patient's one included.
        Assert.Empty(Directory.GetFiles(si.HL7_OUTGOING))
        Assert.Empty(Directory.GetFiles(si.HL7_INCOMING))
        Assert.Equal(claimsBefore + 1, CLng(App.Scalar("SELECT COUNT(*) FROM CLAIMS")))
        Using sftp As New SftpClient("127.0.0.1", "ralmevio-sftp", "ralmevio")
            sftp.Connect()
            ' IsRegularFile skips the "." and ".." entries that ListDirectory also returns.
            Dim sent = sftp.ListDirectory(remote & "/incoming").Where(Function(f) f.IsRegularFile).Select(Function(f) sftp.ReadAllText(f.FullName)).ToList()
            Assert.Equal(2, sent.Count)
            ' Assert.All needs every message to carry the PAN between field separators.
            Assert.All(sent, Sub(m) Assert.Contains("|" & tag & "|", m)) ' PID-3: the patient's PAN
            Assert.Contains(sent, Function(m) m.Contains("|ADT^A08|"))
            Assert.Contains(sent, Function(m) m.Contains("|SIU^S12|") AndAlso m.Contains("|^^^20261220100000|") AndAlso m.Contains("AIP|1||" & tag & "^Doc" & tag))
            ' Each DFT file is removed from the server after download, so a second sync would not
            ' import the charges twice.
            Assert.Empty(sftp.ListDirectory(remote & "/outgoing").Where(Function(f) f.IsRegularFile))
        End Using
    End Sub

    <Fact>
    Public Sub StartSyncInTheWindowUploadsTheMessagesAndEnds()
        App.OpenMain()
        App.ClearAnswers()
        ' The "W" prefix and the fresh six digits keep this test's PANs, tag plus 1 to 16, apart
        ' from the other tests.
        Dim tag = "W" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        ' More patients to send than the log shows at once: its list scrolls while the worker fills it.
        For i = 1 To 15
            Dim idPat = BillingTests.AddRow("PATIENT1", "LASTNAME", "Hl7" & tag, "FIRSTNAME", "Eve", "PAN", tag & i, "ISHL7", 1)
            BillingTests.AddRow("PATIENT2", "ID", idPat, "DOB", New Date(1970, 1, 2), "SEX", "F")
        Next
        Dim remote = "/home/ralmevio-sftp/window-" & tag
        Using sftp As New SftpClient("127.0.0.1", "ralmevio-sftp", "ralmevio")
            sftp.Connect()
            sftp.CreateDirectory(remote) : sftp.CreateDirectory(remote & "/incoming") : sftp.CreateDirectory(remote & "/outgoing")
        End Using
        Dim si = RalmeVio.Main.SI
        si.HL7_IsADT = True : si.HL7_IsSIU = False : si.HL7_IsDFT = False
        si.HL7_OUTGOING = TestEnv.NewFolder("hl7-out") : si.HL7_INCOMING = TestEnv.NewFolder("hl7-in")
        si.HL7_FTPServer = "127.0.0.1" : si.HL7_FTPUserName = "ralmevio-sftp" : si.HL7_FTPPwd = "ralmevio" : si.HL7_FTPFolder = remote & "/incoming"

        App.ClickMenu(Menu.Mn_HL7Sync)
        Dim fr = App.OpenForm(Of FrHL7Sync)()
        fr.ChUpload.Checked = True
        ' Pending window messages are handled here, so the window is fully shown before the late
        ' patient is added.
        Application.DoEvents()
        ' One more patient flagged while the window is open: the sync counts again, shown from the window's thread.
        Dim idLate = BillingTests.AddRow("PATIENT1", "LASTNAME", "Hl7" & tag, "FIRSTNAME", "Eve", "PAN", tag & 16, "ISHL7", 1)
        BillingTests.AddRow("PATIENT2", "ID", idLate, "DOB", New Date(1970, 1, 2), "SEX", "F")
        Dim offThread = False
        ' The handler records whether any text change of the ADT box came from another thread.
        ' OrElse keeps the flag true once it is set.
        AddHandler fr.ChGenerateADT.TextChanged, Sub() offThread = offThread OrElse fr.InvokeRequired
        ' The sync runs on the window's worker while the program waits in its message loop (here a
        ' modal loop), until the run's end turns Cancel back into Close.
        Dim log = RunSync(fr)

        ' Only the run's end puts "Close" back on the button, so any other text means the
        ' 60-second wait ran out.
        Assert.True(fr.BtClose.Text = "Close", "the sync did not end: " & String.Join(" / ", log))
        Assert.False(offThread)
        Assert.Contains("Connection to server has been closed.", log)
        Assert.Empty(Directory.GetFiles(si.HL7_OUTGOING))
        Using sftp As New SftpClient("127.0.0.1", "ralmevio-sftp", "ralmevio")
            sftp.Connect()
            ' 16 is the 15 patients from the loop plus the late one. Matching "|" and the tag
            ' counts every PAN that starts with it.
            Assert.Equal(16, sftp.ListDirectory(remote & "/incoming").Count(Function(f) f.IsRegularFile AndAlso sftp.ReadAllText(f.FullName).Contains("|" & tag)))
        End Using
    End Sub

    <Fact>
    Public Sub StartSyncTellsWhyItStoppedAtAChargeWithNoDate()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = "D" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        ' Without ISHL7 the patient sends nothing, so the only work is the DFT file placed in the
        ' local incoming folder.
        BillingTests.AddRow("PATIENT1", "LASTNAME", "Hl7" & tag, "FIRSTNAME", "Eve", "PAN", tag)
        Dim remote = "/home/ralmevio-sftp/nodate-" & tag
        Using sftp As New SftpClient("127.0.0.1", "ralmevio-sftp", "ralmevio")
            sftp.Connect()
            sftp.CreateDirectory(remote) : sftp.CreateDirectory(remote & "/incoming") : sftp.CreateDirectory(remote & "/outgoing")
        End Using
        Dim si = RalmeVio.Main.SI
        si.HL7_IsADT = False : si.HL7_IsSIU = False : si.HL7_IsDFT = True
        si.HL7_OUTGOING = TestEnv.NewFolder("hl7-out") : si.HL7_INCOMING = TestEnv.NewFolder("hl7-in")
        si.HL7_FTPServer = "127.0.0.1" : si.HL7_FTPUserName = "ralmevio-sftp" : si.HL7_FTPPwd = "ralmevio" : si.HL7_FTPFolder = remote & "/incoming"
        ' FT1-4, the date of service, is empty.
        File.WriteAllText(Path.Combine(si.HL7_INCOMING, "nodate.hl7"), "MSH|^~\&|EMR|Clinic||C1|20240105120000||DFT^P03|3|P|2.3" & vbCr &
            "PID|1||" & tag & "||Hl7" & tag & "^Eve" & vbCr & "FT1|1|||||||||1" & vbCr)

        App.ClickMenu(Menu.Mn_HL7Sync)
        Dim fr = App.OpenForm(Of FrHL7Sync)()
        ' Upload stays off, so the run never reaches the server and stops only at the dateless
        ' charge.
        fr.ChUpload.Checked = False
        Dim log = RunSync(fr)

        Assert.True(fr.BtClose.Text = "Close", "the sync did not end: " & String.Join(" / ", log))
        Assert.Contains(log, Function(l) l.StartsWith("Sync stopped: "))
    End Sub

    <Fact>
    Public Sub AFailedSFTPLoginKeepsTheMessagesForTheNextRun()
        App.OpenMain()
        App.ClearAnswers()
        Dim tag = "F" & Guid.NewGuid().ToString("N").Substring(0, 6).ToUpper()
        Dim idPat = BillingTests.AddRow("PATIENT1", "LASTNAME", "Hl7" & tag, "FIRSTNAME", "Eve", "PAN", tag, "ISHL7", 1)
        BillingTests.AddRow("PATIENT2", "ID", idPat, "DOB", New Date(1970, 1, 2), "SEX", "F")
        Dim si = RalmeVio.Main.SI
        si.HL7_IsADT = True : si.HL7_IsSIU = False : si.HL7_IsDFT = False
        si.HL7_OUTGOING = TestEnv.NewFolder("hl7-out") : si.HL7_INCOMING = TestEnv.NewFolder("hl7-in")
        ' The password is wrong, so the first run fails at login.
        si.HL7_FTPServer = "127.0.0.1" : si.HL7_FTPUserName = "ralmevio-sftp" : si.HL7_FTPPwd = "wrong" : si.HL7_FTPFolder = "/tmp"

        App.ClickMenu(Menu.Mn_HL7Sync)
        Dim fr = App.OpenForm(Of FrHL7Sync)()
        fr.ChUpload.Checked = True
        ' This first run fails to authenticate and leaves its ADT message in the local outgoing
        ' folder.
        fr.RunBatch()
        ' The right password, to a server that offers another host key than the one trusted before.
        Dim known = Path.Combine(Application.StartupPath, "sftp_known_hosts.txt")
        ' The known-hosts line has the form "host:port type base64-key". It is written beside the
        ' program, where the second run looks for trusted keys.
        File.WriteAllText(known, "127.0.0.1:22 ssh-rsa " & Convert.ToBase64String(New Byte(99) {}) & vbLf)
        si.HL7_FTPPwd = "ralmevio"
        fr.RunBatch()
        ' Deleting the file right after the run keeps later tests connecting without a stored key.
        File.Delete(known)
        ' The log is read before Close, while the window's list is still there.
        Dim log = fr.lbLog.Items.Cast(Of String)().ToList()
        fr.Close()

        Assert.Contains(log, Function(l) l.StartsWith("Failed to authenticate to SFTP Server"))
        Assert.Contains(log, Function(l) l.StartsWith("Failed to connect to SFTP Server ERROR:The host key"))
        ' Single requires exactly one kept file after both failed runs, so neither failure deleted
        ' the message or wrote a second copy.
        Assert.Contains("|" & tag & "|", File.ReadAllText(Directory.GetFiles(si.HL7_OUTGOING).Single()))
        ' The flag is cleared even though nothing was uploaded, because the message lives on in
        ' the kept file.
        Assert.Equal(0L, CLng(App.Scalar("SELECT ISHL7 FROM PATIENT1 WHERE ID=" & idPat)))
    End Sub

    ''' <summary>Starts the sync as the Start button does and returns the window's log once the run has ended.</summary>
    Private Shared Function RunSync(ByVal fr As FrHL7Sync) As List(Of String)
        fr.BtStartSync.PerformClick()
        ' The wait is capped at 60 seconds, so a run that never ends fails the assertion instead
        ' of hanging the test.
        Dim until = Now.AddSeconds(60)
        ' A 1×1 modal form gives the test a message loop, so the worker's calls back into the
        ' window are handled while the test waits.
        Using waiting As New Form With {.Size = New Size(1, 1)}, tick As New Timer With {.Interval = 200}
            ' Every 200 ms the timer checks for the end, or the timeout, and closes the dialog,
            ' which returns ShowDialog.
            AddHandler tick.Tick, Sub() If fr.BtClose.Text = "Close" OrElse Now > until Then waiting.Close()
            tick.Start()
            waiting.ShowDialog()
        End Using
        ' The log is copied before the window closes, so the caller can still check it.
        Dim log = fr.lbLog.Items.Cast(Of String)().ToList()
        fr.Close()
        Return log
    End Function
End Class
