' Runs one HL7 synchronization pass between the practice database and an SFTP server. Flagged
' patients become ADT messages, and scheduling changes become SIU messages in three passes. Remote
' DFT files are downloaded into the incoming folder and turned into claims and transactions, then
' everything in the outgoing folder is uploaded and deleted locally. The form drives this through
' a BackgroundWorker that calls Run, or Run directly when a developer declines thread mode;
' RunBatch does the same from the settings flags without the checkboxes. Chech4HL7Messages fills
' the shared counters that size the progress bar and label the checkboxes, so it runs before each
' pass.
Option Explicit On

Imports System.IO
Imports System.Collections.ObjectModel
Imports Renci.SshNet
Imports Renci.SshNet.Common
Imports Renci.SshNet.Sftp
Imports HL7Lib


Public Class FrHL7Sync
    ''' <summary>
    ''' The view of the batch currently being generated; GenerateADTMessages and GenerateSIUMessages
    ''' both overwrite it, so only one of them may be iterating at a time.
    ''' </summary>
    Private dv As DataView
    ''' <summary>
    ''' Cancellation is cooperative: the loops below poll CancellationPending between items, so a
    ''' file or message already in progress always finishes.
    ''' </summary>
    Private WithEvents oWorker As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Pending counts refreshed by Chech4HL7Messages; Run copies them into ProgressBar1.Maximum
    ''' before each stage, and the checkbox captions show them.
    ''' </summary>
    Private nADTCount As Integer = 0
    Private nSIUCount As Integer = 0
    Private nDFTCount As Integer = 0
    Private nFilesUpload As Integer = 0

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        oWorker.WorkerSupportsCancellation = True
        Me.FormNew()
    End Sub

    ''' <summary>
    ''' Each checkbox is enabled and ticked from the matching settings flag, so a message type that
    ''' is switched off in settings can't be chosen here.
    ''' </summary>
    Private Sub FormNew()
        ChGenerateADT.Enabled = Main.SI.HL7_IsADT
        ChGenerateSIU.Enabled = Main.SI.HL7_IsSIU
        ChReadDFT.Enabled = Main.SI.HL7_IsDFT

        ChGenerateADT.Checked = Main.SI.HL7_IsADT
        ChGenerateSIU.Checked = Main.SI.HL7_IsSIU
        ChReadDFT.Checked = Main.SI.HL7_IsDFT

        ' With no remote folder configured there is nowhere to upload, so the upload option is
        ' forced off and locked.
        If Main.SI.HL7_FTPFolder.Trim.Length = 0 Then
            ChUpload.Enabled = False
            ChUpload.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' While the worker runs, this button reads "Cancel"; the click only requests cancellation and
    ''' disables itself, and the form closes at once only when the worker is already idle, otherwise
    ''' RunWorkerCompleted re-enables the button for a second click.
    ''' </summary>
    Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtClose.Click
        BtClose.Text = "Close"
        BtClose.Enabled = False
        oWorker.CancelAsync()
        If oWorker.IsBusy = False Then Me.Close()
    End Sub

    Private Sub ClearLog()
        lbLog.Items.Clear()
    End Sub

    ''' <summary>
    ''' When Main.IsHL7 is set the form runs unattended, so nothing is written to the list box.
    ''' The worker's lines are handed to the window's thread.
    ''' </summary>
    Private Sub AddLog(ByVal msg As String)
        ' Invoke is synchronous, so a worker thread that logs waits until the window's thread has
        ' added the line.
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String)(AddressOf AddLog), msg)
            Return
        End If
        If Not Main.IsHL7 Then
            lbLog.Items.Add(msg)
            ' Selecting the last item keeps the newest line scrolled into view.
            lbLog.SelectedIndex = lbLog.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' The worker's progress and counts are handed to the window's thread, as AddLog does.
    ''' </summary>
    Private Sub OnUi(ByVal a As Action)
        ' Every progress bar and caption change from Run and its helpers goes through here,
        ' because those controls may only be touched on the window's thread.
        If Me.InvokeRequired Then
            Me.Invoke(a)
        Else
            a()
        End If
    End Sub

    Private Sub BtStartSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtStartSync.Click

        ' Every outbound entry point checks this guard first; when it refuses, the whole sync is
        ' skipped without touching the buttons.
        If SamplePracticeGuard.AssertOutboundAllowed("HL7 synchronization") = False Then
            Return
        End If

        ' Only in developer mode, answering No runs the sync on the window's thread; the form then
        ' stays unresponsive until it ends, and the buttons are not switched into their running
        ' state.
        If Main.IsDev AndAlso MsgBox("Start in thread mode?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Me.Run()
        Else
            oWorker.RunWorkerAsync()
            ' These controls are restored in oWorker_RunWorkerCompleted.
            BtStartSync.Enabled = False
            GroupBox2.Enabled = False
            BtClose.Text = "Cancel"
            BtClose.Image = Main.IC.BtCancel_A
        End If
    End Sub

    Private Sub Run()
        ' Stages run in a fixed order: ADT, then the three SIU passes, then DFT download and
        ' import, then upload, so messages generated here are already in the outgoing folder when
        ' the upload stage counts it.
        OnUi(Sub() ProgressBar1.Minimum = 0)

        If ChGenerateADT.Checked Then
            OnUi(Sub() ProgressBar1.Maximum = nADTCount)
            OnUi(Sub() ProgressBar1.Value = 0)

            If Me.GenerateADTMessages() Then Me.AddLog("Patients Data Generation Completed.")
        End If

        If ChGenerateSIU.Checked Then
            ' All three SIU passes share the one total from nSIUCount as their maximum, and the
            ' bar is reset to zero between passes.
            OnUi(Sub() ProgressBar1.Maximum = nSIUCount)
            OnUi(Sub() ProgressBar1.Value = 0)

            If Me.GenerateSIUMessages(PatientData.SIUAction.Scheduling) Then Me.AddLog("Schedules Data Generation Completed(12).")

            OnUi(Sub() ProgressBar1.Value = 0)

            If Me.GenerateSIUMessages(PatientData.SIUAction.PendingEvent) Then Me.AddLog("Schedules Data Generation Completed(15).")

            OnUi(Sub() ProgressBar1.Value = 0)

            If Me.GenerateSIUMessages(PatientData.SIUAction.Update) Then Me.AddLog("Schedules Data Generation Completed(14).")
        End If

        If ChReadDFT.Checked Then

            Dim nDFTServer As Integer = 0
            Try
                ' The remote source folder is derived from the configured upload folder by
                ' replacing "incoming" with "outgoing"; its file count sizes the bar for the
                ' download.
                nDFTServer = Me.GetFTPFilesList(Main.SI.HL7_FTPServer, Main.SI.HL7_FTPUserName, Main.SI.HL7_FTPPwd, Main.SI.HL7_FTPFolder.Replace("incoming", "outgoing")).Count
                OnUi(Sub() ProgressBar1.Maximum = nDFTServer)
                OnUi(Sub() ProgressBar1.Value = 0)
                Me.GetFilesFromFTP()
            Catch ex As Exception
                Main.tr("Failed to download files from FTP")
            End Try

            ' Recounting after the download makes nDFTCount include the files just fetched, so the
            ' import stage's maximum matches the local folder.
            Chech4HL7Messages()
            OnUi(Sub() ProgressBar1.Maximum = nDFTCount)
            OnUi(Sub() ProgressBar1.Value = 0)

            If Me.GetDFTMessages() Then Me.AddLog("Financial Data Import Completed.")
        End If

        ' Upload runs only when the box is ticked and the outgoing folder holds at least one file;
        ' the file count becomes the bar's maximum.
        If ChUpload.Checked AndAlso Directory.GetFiles(Main.SI.HL7_OUTGOING).Length > 0 Then
            OnUi(Sub() ProgressBar1.Maximum = Directory.GetFiles(Main.SI.HL7_OUTGOING).Length)
            UploadToSFTP()
        End If

    End Sub

    ''' <summary>
    ''' Unattended counterpart of Run: stages are chosen from the settings flags instead of the
    ''' checkboxes, and no progress bar is sized.
    ''' </summary>
    Public Sub RunBatch()
        If SamplePracticeGuard.AssertOutboundAllowed("HL7 synchronization") = False Then
            Return
        End If

        If Main.SI.HL7_IsADT Then Me.GenerateADTMessages()

        If Main.SI.HL7_IsSIU Then
            Me.GenerateSIUMessages(PatientData.SIUAction.Scheduling)
            Me.GenerateSIUMessages(PatientData.SIUAction.PendingEvent)
            Me.GenerateSIUMessages(PatientData.SIUAction.Update)
        End If

        If Main.SI.HL7_IsDFT Then
            ' Any download failure here is swallowed so that the import of local files still runs.
            Try
                Dim nDFTServer As Integer = Me.GetFTPFilesList(Main.SI.HL7_FTPServer, Main.SI.HL7_FTPUserName, Main.SI.HL7_FTPPwd, Main.SI.HL7_FTPFolder.Replace("incoming", "outgoing")).Count
                Me.GetFilesFromFTP()
            Catch ex As Exception
            End Try

            Chech4HL7Messages()
            Me.GetDFTMessages()
        End If

        ' In unattended mode the upload ignores the checkbox; interactively it still needs
        ' ChUpload ticked.
        If Main.IsHL7 Then
            If Directory.GetFiles(Main.SI.HL7_OUTGOING).Length > 0 Then Me.UploadToSFTP()
        Else
            If ChUpload.Checked AndAlso Directory.GetFiles(Main.SI.HL7_OUTGOING).Length > 0 Then Me.UploadToSFTP()
        End If

    End Sub

    ''' <summary>
    ''' Imports every top-level file in the incoming folder and deletes each one whether
    ''' DecodeDFTMessage accepts it or not, so a file that fails to import is not retried on the
    ''' next run. Returns False only when cancelled.
    ''' </summary>
    Private Function GetDFTMessages() As Boolean
        Dim alFiles As New ArrayList
        alFiles = GetLocalFilesList(Main.SI.HL7_INCOMING)

        Dim nCount As Integer
        For nCount = 0 To alFiles.Count - 1
            ' Cancellation, progress and per-file logging are skipped in unattended mode.
            If Not Main.IsHL7 Then
                If oWorker.CancellationPending Then
                    AddLog("Process cancelled.")
                    Return False
                End If
            End If
            If DecodeDFTMessage(alFiles(nCount).ToString) Then
                If Not Main.IsHL7 Then
                    OnUi(Sub() ProgressBar1.Value += 1)
                    ' The logged name is the part after the last backslash, for example
                    ' "C:\in\a.hl7" logs "a.hl7".
                    AddLog("File " & alFiles(nCount).ToString.Substring(alFiles(nCount).ToString.LastIndexOf("\"c) + 1) & " read successfully.")
                End If
                File.Delete(alFiles(nCount).ToString)
            Else
                If Not Main.IsHL7 Then
                    Main.tr("Failed to read file : " & alFiles(nCount).ToString)
                End If
                File.Delete(alFiles(nCount).ToString)
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Pulls every file from the remote outgoing folder into the local incoming folder; errors from
    ''' MoveAllFilesFromFTP propagate to the caller.
    ''' </summary>
    Private Function GetFilesFromFTP() As Boolean
        If SamplePracticeGuard.AssertOutboundAllowed("HL7 SFTP download") = False Then
            Return False
        End If
        MoveAllFilesFromFTP(Main.SI.HL7_INCOMING,
                            Main.SI.HL7_FTPServer, Main.SI.HL7_FTPUserName, Main.SI.HL7_FTPPwd,
                            Main.SI.HL7_FTPFolder.Replace("incoming", "outgoing"))
        Return True
    End Function

    ''' <summary>
    ''' Lists the remote folder over one connection, then downloads over a second one, so a file
    ''' that appears in between is left for the next run. Returns the number of files handled, or 0
    ''' when blocked or cancelled.
    ''' </summary>
    Public Function MoveAllFilesFromFTP(ByVal LocalFolderPath As String, ByVal SFTPServerName As String, ByVal SFTPUserName As String,
                     ByVal SFTPPassword As String, ByVal RemoteFolderPath As String) As Integer

        If SamplePracticeGuard.AssertOutboundAllowed("HL7 SFTP download") = False Then
            Return 0
        End If

        Dim lstSuccessFiles As New ArrayList
        Dim lstRemoteFilesPath = GetFTPFilesList(SFTPServerName, SFTPUserName, SFTPPassword, RemoteFolderPath)
        Dim strRemoteFilePath As String
        Dim oClient = ClearinghouseSftpClient.WithHostKeyCheck(New SftpClient(SFTPServerName, SFTPUserName, SFTPPassword))
        ' Connection failures are rethrown with the cause and full trace, so the caller's handler
        ' receives them instead of a partial run.
        Try
            oClient.Connect()
        Catch oEx As SshConnectionException
            Throw New Exception("Failed to connect to SFTP Server ERROR:" + oEx.Message + "\nTrace:" + oEx.ToString)
        Catch oEx As SshAuthenticationException
            Throw New Exception("Failed to authenticate to SFTP Server. Please check the username and password provided. ERROR:" + oEx.Message + "\nTrace:" + oEx.ToString)
        Catch ex As Exception
            Throw New Exception("Failed to create connection to SFTP Server Reason:" + ex.Message + "\nTrace:" + ex.ToString)
        End Try

        Dim lstExceptionList As New ArrayList()
        Dim lstListOfDeletedRemoteFiles As New ArrayList()

        For Each strRemoteFilePath In lstRemoteFilesPath

            Dim strRemoteFileName = System.IO.Path.GetFileName(strRemoteFilePath)
            Dim strLocalFilePath As String = Path.Combine(LocalFolderPath, strRemoteFileName)
            ' The local copy takes the remote file's name, so the incoming folder mirrors the
            ' remote names.
            Dim strFileStream As FileStream = File.OpenWrite(strLocalFilePath)

            Try
                ' Cancellation is checked before each download, so files already fetched stay
                ' local and their remote copies stay deleted.
                If oWorker.CancellationPending Then
                    AddLog("Process cancelled.")
                    Return 0
                End If
                oClient.DownloadFile(strRemoteFilePath, strFileStream)
                OnUi(Sub() ProgressBar1.Value += 1)
                AddLog("File " & strRemoteFilePath.ToString & " downloaded successfully.")
            Catch ex As Exception
                strFileStream.Close()
                Dim oLocallyCreatedFile As New FileInfo(strLocalFilePath)
                oLocallyCreatedFile.Delete()

                lstExceptionList.Add("Exception while downloading file " + strRemoteFileName _
                                     + " from remote SFTP to " + strLocalFilePath + ". Exception: " + ex.Message)
                Continue For
            End Try
            strFileStream.Close()
            Try
                ' Remote files are deleted after download except in developer mode, where they
                ' stay so the same data can be fetched again.
                If Not Main.IsDev Then
                    oClient.DeleteFile(strRemoteFilePath)
                End If
            Catch ex As Exception
                lstExceptionList.Add("Exception while deleting remote file " + strRemoteFilePath _
                                     + " in SFTP Server. Exception: " + ex.Message)
            End Try

            ' A name is added here even when the remote delete failed, because that failure is
            ' already in the error list.
            lstListOfDeletedRemoteFiles.Add(strRemoteFileName)
        Next

        ' All per-file errors are gathered and raised together after the loop, so one bad file
        ' does not stop the rest from downloading.
        If lstExceptionList.Count > 0 Then
            oClient.Disconnect()
            Throw New Exception("Exception(s) Occured while moving files from remote location:" + String.Join(", ", lstExceptionList.ToArray))
        End If
        oClient.Disconnect()
        Return lstListOfDeletedRemoteFiles.Count
    End Function

    ''' <summary>
    ''' Returns full remote paths of the folder's entries; a refused guard yields an empty list, so
    ''' callers see zero files.
    ''' </summary>
    Private Function GetFTPFilesList(ByVal SFTPServerName As String, ByVal SFTPUserName As String,
                      ByVal SFTPPassword As String, ByVal RemoteFolderPath As String) As ArrayList

        If SamplePracticeGuard.AssertOutboundAllowed("HL7 SFTP folder listing") = False Then
            Return New ArrayList()
        End If

        Dim oClient = ClearinghouseSftpClient.WithHostKeyCheck(New SftpClient(SFTPServerName, SFTPUserName, SFTPPassword))
        ' Unlike MoveAllFilesFromFTP, connection errors here are not wrapped and reach the caller
        ' as SSH.NET raises them.
        oClient.Connect()

        Dim lstRemoteFilesPath As New ArrayList

        Dim lstFilesInRemoteFolder As List(Of Renci.SshNet.Sftp.SftpFile) = oClient.ListDirectory(RemoteFolderPath)
        Dim SftpFileDetails As Renci.SshNet.Sftp.SftpFile
        For Each SftpFileDetails In lstFilesInRemoteFolder
            Dim remoteFileName As String = Path.GetFileName(SftpFileDetails.FullName)
            ' Only the "." and ".." entries are dropped; any other entry is returned as a file
            ' path.
            If remoteFileName <> "." And remoteFileName <> ".." Then
                lstRemoteFilesPath.Add(SftpFileDetails.FullName)
            End If
        Next
        oClient.Disconnect()

        Return lstRemoteFilesPath
    End Function

    ''' <summary>
    ''' Turns one DFT file into a claim with one transaction per FT line. It returns False only when
    ''' no patient matches the PAN, and returns True even when the message has no FT lines, in which
    ''' case nothing is saved.
    ''' </summary>
    Private Function DecodeDFTMessage(ByVal sFileName As String) As Boolean
        Dim HL7DFT As New HL7Lib.DFTData
        HL7DFT = Main.DecodeDFT(sFileName, False)
        Dim nIDPat = 0
        nIDPat = Main.DM.Patient.GetIdByPAN(HL7DFT.Patient.PAN)
        If nIDPat <= 0 Then
            Main.tr(" Patient does not exist PAN : " + HL7DFT.Patient.PAN)
            Return False
        End If
        If HL7DFT.Patient.FT IsNot Nothing AndAlso HL7DFT.Patient.FT.Count > 0 Then
            Dim DRFocus As DataRow
            Dim nIDClaim As Integer = 0
            Dim nServicePlace As Integer = 0

            DRFocus = Main.DM.Claims.GetNewRow
            DRFocus("IDPATIENT") = nIDPat
            DRFocus("FILEDATE") = Now
            ' Every imported claim is created as an original claim.
            DRFocus("IDCLMFREQ") = Main.C_ID_CLAIM_FREQ_ORIGINAL_1 ' Original Claim
            ' The rendering provider is found by the attending doctor's ID, and the facility and
            ' place of service are taken from that provider when the lookup returns a row.
            DRFocus("IDRENDPROV") = Main.DM.Phys.GetIdByCode(HL7DFT.Patient.Visit.AttendingDoctor.ID.ToString)
            Dim drProv As DataRow = Main.DM.Phys.GetRowById(DRFocus("IDRENDPROV"))
            If drProv Is Nothing = False Then
                DRFocus("IDFACILITY") = drProv("IDFACILITY")
                nServicePlace = Main.DM.GetDataFieldInt("select idservpl from facility where id = " & drProv("IDFACILITY").ToString)
            End If


            ' Collects the distinct diagnosis codes of all FT lines in first-seen order; a field
            ' may hold several codes separated by "~".
            Dim al As New ArrayList

            For nCount As Integer = 0 To HL7DFT.Patient.FT.Count - 1
                Dim ft As DFTData.FTData = CType(HL7DFT.Patient.FT.Item(nCount), DFTData.FTData)
                If ft.DiagnosisCode.Trim.Length > 0 Then

                    ' Example: lines with "A~B" and "B" give ["A", "B"], so the claim gets
                    ' IDDIAGNOS1 = id of A and IDDIAGNOS2 = id of B.
                    If ft.DiagnosisCode.Contains("~") Then
                        Dim arCodes() As String = ft.DiagnosisCode.Split("~"c)

                        For i As Integer = 0 To arCodes.Length - 1
                            If al.Contains(arCodes(i)) = False Then
                                al.Add(arCodes(i))
                            End If
                        Next
                    Else
                        If al.Contains(ft.DiagnosisCode) = False Then
                            al.Add(ft.DiagnosisCode)
                        End If
                    End If
                End If
            Next

            For nCountDiag As Integer = 0 To al.Count - 1
                DRFocus("IDDIAGNOS" & (nCountDiag + 1).ToString) = Main.DM.Diagnos.GetIdByCode(al.Item(nCountDiag).ToString)
            Next

            ' Transactions are written only when the claim save returns a positive ID.
            nIDClaim = Main.DM.Claims.SaveRow(DRFocus)

            If nIDClaim > 0 Then
                For i As Integer = 0 To HL7DFT.Patient.FT.Count - 1
                    Dim ft As DFTData.FTData = CType(HL7DFT.Patient.FT.Item(i), DFTData.FTData)
                    Dim dr As DataRow = Main.DM.Transact.GetNewRow
                    dr("IDCLAIMS") = nIDClaim
                    dr("IDPATIENT") = nIDPat
                    ' Service dates are read as yyyyMMdd: the first four characters are the year,
                    ' the next two the month, the last two the day.
                    dr("SERVFROM") = New Date(ft.FromDateService.Substring(0, 4), ft.FromDateService.Substring(4, 2), ft.FromDateService.Substring(6, 2))
                    ' A missing end date makes the service a single day, and missing units default
                    ' to one.
                    If ft.ToDateService.Trim.Length = 0 Then ft.ToDateService = ft.FromDateService
                    dr("SERVTO") = New Date(ft.ToDateService.Substring(0, 4), ft.ToDateService.Substring(4, 2), ft.ToDateService.Substring(6, 2))
                    If ft.Units.Trim.Length = 0 Then ft.Units = "1"
                    dr("UNITSDAYS") = ft.Units

                    dr("IDPROCCODE") = Main.DM.ProcCode.GetIdByCode(ft.ProcedureCode)
                    ' Charge is units times the procedure's DOLLARS, for example 2 units of a
                    ' procedure priced 50 give 100.
                    dr("UNITSCHARG") = CInt(ft.Units) * Main.DM.GetDataFieldDec("SELECT DOLLARS FROM PROCCODE WHERE ID = " & dr("IDPROCCODE").ToString)
                    dr("IDSERVPL") = nServicePlace
                    If ft.DiagnosisCode.Trim.Length > 0 Then
                        If ft.DiagnosisCode.Contains("~") Then
                            Dim arCodes() As String = ft.DiagnosisCode.Split("~"c)

                            For j As Integer = 0 To arCodes.Length - 1
                                Dim nIDs As Integer = 0
                                nIDs = Main.DM.Diagnos.GetIdByCode(arCodes(j))
                                If nIDs > 0 Then
                                    ' Each line's code is matched against claim diagnosis slots 1
                                    ' to 4; the matching slot number picks the transaction column,
                                    ' "IDDIAGNOS" for slot 1 and "IDDIAGNOS2" and up for the
                                    ' others. For example, a line coded only "B" on the claim
                                    ' above fills IDDIAGNOS2.
                                    Dim k As Integer = 1
                                    Do
                                        If CType(DRFocus("IDDIAGNOS" & k.ToString), Integer) = nIDs Then
                                            dr("IDDIAGNOS" & IIf(k > 1, k, "").ToString) = DRFocus("IDDIAGNOS" & k.ToString)
                                            Exit Do
                                        End If
                                        k += 1
                                    Loop While k <= 4
                                End If
                            Next
                        Else
                            Dim nIDs As Integer = 0
                            nIDs = Main.DM.Diagnos.GetIdByCode(ft.DiagnosisCode)
                            If nIDs > 0 Then
                                Dim k As Integer = 1
                                Do
                                    If CType(DRFocus("IDDIAGNOS" & k.ToString), Integer) = nIDs Then
                                        dr("IDDIAGNOS" & IIf(k > 1, k, "").ToString) = DRFocus("IDDIAGNOS" & k.ToString)
                                        Exit Do
                                    End If
                                    k += 1
                                Loop While k <= 4
                            End If

                        End If
                    End If

                    Main.DM.Transact.SaveRow(dr)
                Next
            End If

            ' Totals, balances, insurance history and the insurer are set only after all
            ' transactions exist, because each step reads the saved rows.
            Main.DM.Execute(String.Format("UPDATE CLAIMS SET TOTALCHARG = (SELECT SUM(UNITSCHARG) FROM TRANSACT WHERE IDCLAIMS = {0} ) WHERE ID = {1}", nIDClaim, nIDClaim))
            Main.DM.UpdateClaimBalances(nIDClaim, nIDPat)

            Main.DM.SaveClaimInsurHistory(nIDClaim, nIDPat)

            ' The claim is reloaded because the saves and updates above may have changed
            ' IDINSURDET in the database.
            DRFocus = Main.DM.Claims.GetRowById(nIDClaim)
            If CType(DRFocus("IDINSURDET"), Integer) > 0 Then
                Main.DM.Execute(String.Format("UPDATE CLAIMS SET IDINSUR = ( SELECT IDINSUR FROM INSURDETAILS WHERE ID = {0} ) WHERE ID = {1}", DRFocus("IDINSURDET").ToString, nIDClaim))
            End If

            ' This statement has no claim filter: every claim whose DOS is null or equals this
            ' literal gets the earliest SERVFROM of its transactions.
            Main.DM.Execute("UPDATE CLAIMS AS C SET C.DOS =(SELECT MIN(SERVFROM) FROM TRANSACT AS T  WHERE T.IDCLAIMS = C.ID) WHERE (C.DOS IS NULL OR C.DOS = '1899-12-30')")

        End If


        Return True

    End Function

    ''' <summary>
    ''' Processes one SIU pass and clears each patient's pending marker only after generation
    ''' succeeds, so failed patients are picked up again next time. Returns False only when
    ''' cancelled.
    ''' </summary>
    Private Function GenerateSIUMessages(ByVal action As PatientData.SIUAction) As Boolean
        Select Case action
            Case PatientData.SIUAction.Scheduling
                Me.dv = Main.GetHL7Data(Main.HL7Type.Schedules, PatientData.SIUAction.Scheduling)
            Case PatientData.SIUAction.PendingEvent
                Me.dv = Main.GetHL7Data(Main.HL7Type.Schedules, PatientData.SIUAction.PendingEvent)
            Case Else
                Me.dv = Main.GetHL7Data(Main.HL7Type.Schedules, PatientData.SIUAction.Update)
        End Select
        ' A null view means nothing to send, and the pass still counts as completed.
        If Me.dv Is Nothing = False Then
            For nCount As Integer = 0 To Me.dv.Count - 1
                If oWorker.CancellationPending Then
                    AddLog("Process cancelled.")
                    Return False
                End If

                Select Case action
                    Case PatientData.SIUAction.Scheduling
                        If Main.GenerateSIU(CInt(dv.Item(nCount)("IDPAT")), PatientData.SIUAction.Scheduling) Then
                            If Not Main.IsHL7 Then
                                ' Only the scheduling pass advances the progress bar; the delete
                                ' and update passes reset it but leave it at zero.
                                OnUi(Sub() ProgressBar1.Value += 1)
                            End If
                            ' Clearing ISHL7 removes the patient from the next scheduling batch.
                            Main.DM.Execute("UPDATE SCHEDPAT SET ISHL7 = 0 WHERE IDPAT = " & dv.Item(nCount)("IDPAT").ToString)
                            AddLog("SIU Message generated for Patient ID : " & dv.Item(nCount)("IDPAT").ToString.Trim)
                        End If

                    Case PatientData.SIUAction.PendingEvent
                        'Pre Scheduled appointments delete action
                        If Main.GenerateSIU(CInt(dv.Item(nCount)("IDPAT")), PatientData.SIUAction.PendingEvent) Then
                            Main.DM.Execute("DELETE FROM SCHEDPAT_DEL WHERE IDPAT = " & dv.Item(nCount)("IDPAT").ToString)
                            AddLog("SIU (D) Message generated for Patient ID : " & dv.Item(nCount)("IDPAT").ToString.Trim)
                        End If
                    Case PatientData.SIUAction.Update
                        'Pre Scheduled appointments update action
                        If Main.GenerateSIU(CInt(dv.Item(nCount)("IDPAT")), PatientData.SIUAction.Update) Then
                            Main.DM.Execute("DELETE FROM SCHEDPAT_UPDATE WHERE IDPAT = " & dv.Item(nCount)("IDPAT").ToString)
                            AddLog("SIU (U) Message generated for Patient ID : " & dv.Item(nCount)("IDPAT").ToString.Trim)
                        End If
                End Select
            Next
        End If
        Return True

    End Function

    ''' <summary>
    ''' Sends an ADT message for each flagged patient and clears PATIENT1.ISHL7 only when generation
    ''' succeeds; returns False only when cancelled.
    ''' </summary>
    Private Function GenerateADTMessages() As Boolean
        Me.dv = Main.GetHL7Data(Main.HL7Type.Patients, Nothing)
        If Me.dv Is Nothing = False Then
            For nCount As Integer = 0 To Me.dv.Count - 1

                If oWorker.CancellationPending Then
                    AddLog("Process cancelled.")
                    Return False
                End If

                If Main.GenerateADT(CInt(dv.Item(nCount)("ID"))) Then
                    If Not Main.IsHL7 Then
                        OnUi(Sub() ProgressBar1.Value += 1)
                    End If
                    Main.DM.Execute("UPDATE PATIENT1 SET ISHL7 = 0 WHERE ID = " & dv.Item(nCount)("ID").ToString)
                    AddLog("ADT Message generated for PAN : " & dv.Item(nCount)("PAN").ToString.Trim)
                End If
            Next
        End If
        Return True
    End Function

    ''' <summary>
    ''' Uploads the whole outgoing folder to the configured remote folder; unlike the download, this
    ''' folder name is used as is.
    ''' </summary>
    Private Function UploadToSFTP() As Boolean
        If SamplePracticeGuard.AssertOutboundAllowed("HL7 SFTP upload") = False Then
            Return False
        End If

        If Me.ChUpload.Checked = True Or Main.IsHL7 Then
            If Not Main.IsHL7 Then
                AddLog("connecting to Server : " & Main.SI.HL7_FTPServer)
                AddLog("username : " & Main.SI.HL7_FTPUserName)
                AddLog("remote folder : " & Main.SI.HL7_FTPFolder)
                ' A blank server name is asked for once and kept in the settings for the rest of
                ' the session.
                If Main.SI.HL7_FTPServer.Trim.Length = 0 Then
                    Main.SI.HL7_FTPServer = InputBox("Input server name:")
                End If
            End If

            Me.CopyToSFTP(Main.SI.HL7_OUTGOING, Main.SI.HL7_FTPServer, Main.SI.HL7_FTPUserName,
                          Main.SI.HL7_FTPPwd, Main.SI.HL7_FTPFolder)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Uploads each top-level file of the local folder and deletes it locally after a successful
    ''' upload, so a file left behind is retried next run. Returns False when blocked, cancelled,
    ''' missing credentials or unable to connect, and True otherwise even if some files failed.
    ''' </summary>
    Public Function CopyToSFTP(ByVal LocalFilePath As String, ByVal SFTPServerName As String, ByVal SFTPUserName As String,
                               ByVal SFTPPassword As String, ByVal RemoteFolderPath As String) As Boolean
        If SamplePracticeGuard.AssertOutboundAllowed("HL7 SFTP upload") = False Then
            Return False
        End If

        Dim fileCopied As New ArrayList()
        Dim filesInLocalFolder As ArrayList = GetLocalFilesList(LocalFilePath)
        OnUi(Sub() ProgressBar1.Value = 0)
        ' All four connection values must be non-blank; the check runs before any connection is
        ' attempted.
        If SFTPServerName.Trim.Length = 0 Or SFTPUserName.Trim.Length = 0 Or SFTPPassword.Trim.Length = 0 Or RemoteFolderPath.Trim.Length = 0 Then
            AddLog("FTP Credentials are missing or incorrect")
            Return False
        End If
        Dim fileToBeDeleted As String
        Dim SFTPClient = ClearinghouseSftpClient.WithHostKeyCheck(New SftpClient(SFTPServerName, SFTPUserName, SFTPPassword))

        Try
            SFTPClient.Connect()

            AddLog("Connection to server : " & Main.SI.HL7_FTPServer & " has been established")
        Catch ex As SshConnectionException
            AddLog("Failed to connect to SFTP Server ERROR:" + ex.Message)
            Return False
        Catch ex As SshAuthenticationException
            AddLog("Failed to authenticate to SFTP Server. Please check the username and password provided")
            Return False
        Catch ex As Exception
            AddLog("Failed to create connection to SFTP Server Reason:" + ex.Message)
            Return False
        End Try

        For Each fileToBeDeleted In filesInLocalFolder
            If oWorker.CancellationPending Then Return False
            Dim fileInfo = New FileInfo(fileToBeDeleted)
            ' Remote paths are joined with "/", for example folder "up" and file "a.hl7" give
            ' "up/a.hl7".
            Dim remoteFileName As String = RemoteFolderPath.ToString + "/" + fileInfo.Name
            Try
                Try
                    Dim fs As FileStream = File.OpenRead(fileToBeDeleted)
                    SFTPClient.UploadFile(fs, remoteFileName)
                    AddLog(String.Format("File : {0} uploaded successfully.", remoteFileName.Trim))
                    fs.Close()
                    OnUi(Sub() ProgressBar1.Value += 1)
                Catch ex As SftpPermissionDeniedException
                    AddLog("Permission denied to upload the file " + remoteFileName)
                    Continue For
                Catch ex As Exception
                    AddLog("Unable to upload file " + fileInfo.Name + " Error: " + ex.Message)
                    Continue For
                End Try

                Try
                    ' The local file is removed only after the upload call returned, so the
                    ' outgoing folder holds just the files not yet sent.
                    fileInfo.Delete()
                    fileCopied.Add(fileToBeDeleted)
                Catch ex As Exception
                    AddLog("Failed to delete file " + fileToBeDeleted + " from the local system. Exception:" + ex.ToString())
                    Continue For
                End Try
            Catch ex As SshException
                AddLog("Failed to upload file " + fileToBeDeleted + " to " + SFTPServerName + " system. Exception:" + ex.ToString())
            End Try
        Next
        SFTPClient.Disconnect()
        AddLog("Connection to server has been closed.")
        Return True

    End Function

    ''' <summary>
    ''' Returns the full paths of all files directly in the folder; subfolders are not searched.
    ''' </summary>
    Private Function GetLocalFilesList(ByVal LocalFolderPath As String) As ArrayList

        Dim lstLocalFilesPath As New ArrayList
        Dim filesInLocalFolder As ReadOnlyCollection(Of [String]) = My.Computer.FileSystem.GetFiles(LocalFolderPath, FileIO.SearchOption.SearchTopLevelOnly, "*")
        Dim CurrentFile As String
        For Each CurrentFile In filesInLocalFolder
            lstLocalFilesPath.Add(CurrentFile)
        Next
        Return lstLocalFilesPath
    End Function


    Private Sub oWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles oWorker.DoWork

        ' Counts are refreshed on the worker thread before Run sizes the progress bar from them.
        Me.Chech4HL7Messages()

        Me.Run()
    End Sub

    Private Sub oWorker_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles oWorker.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs on the window's thread, so the controls are restored directly; an exception thrown by
    ''' Run arrives here as e.Error and is logged.
    ''' </summary>
    Private Sub oWorker_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oWorker.RunWorkerCompleted
        If e.Error IsNot Nothing Then AddLog("Sync stopped: " & e.Error.Message)
        BtStartSync.Enabled = True
        GroupBox2.Enabled = True
        BtClose.Text = "Close"
        BtClose.Enabled = True
        BtClose.Image = Main.IC.BtClose_A
        ProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' Counts are refreshed when the form appears so the checkbox captions show pending work before
    ''' a sync is started.
    ''' </summary>
    Private Sub FrHL7Sync_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Chech4HL7Messages()
    End Sub

    ''' <summary>
    ''' Refreshes the four pending counters; when a folder does not exist its counter keeps the
    ''' previous value and a message box is shown, also in unattended mode.
    ''' </summary>
    Private Sub Chech4HL7Messages()
        nADTCount = Main.GetHL7DataCount(Main.HL7Type.Patients)
        nSIUCount = Main.GetHL7DataCount(Main.HL7Type.Schedules)
        If Directory.Exists(Main.SI.HL7_INCOMING) Then
            nDFTCount = Directory.GetFiles(Main.SI.HL7_INCOMING).Length
        Else
            MsgBox("Incoming folder path is not valid : " & Main.SI.HL7_INCOMING)
        End If

        If Directory.Exists(Main.SI.HL7_OUTGOING) Then
            nFilesUpload = Directory.GetFiles(Main.SI.HL7_OUTGOING).Length
        Else
            MsgBox("Outgoing folder path is not valid : " & Main.SI.HL7_OUTGOING)
        End If

        ' The captions are only updated interactively and go through OnUi because this method also
        ' runs on the worker thread.
        If Not Main.IsHL7 Then
            OnUi(Sub() ChGenerateADT.Text = "ADT Messages" & " (" & nADTCount.ToString & ")")
            OnUi(Sub() ChGenerateSIU.Text = "SIU Messages" & " (" & nSIUCount.ToString & ")")
            OnUi(Sub() ChReadDFT.Text = "DFT Messages" & " (" & nDFTCount.ToString & ")")
            OnUi(Sub() ChUpload.Text = "Pending Uploads" & " (" & nFilesUpload.ToString & ")")
        End If

    End Sub

End Class
