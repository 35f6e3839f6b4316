' A four-tab wizard that imports an electronic remittance (835) file. Tab 0 picks the file and
' options. Entering tab 1 reads the header (payer, provider, check, date, total) through EP, and
' entering tab 2 parses the claims and lists their errors. Entering tab 3 shows the counts,
' rejects a file whose SHA-256 hash is already in Imported835Files, moves the file to
' ERA\Imported, saves payments and adjustments, then records the hash. EP and oClaims carry state
' from tab to tab, so the tabs must be entered in order.
Imports System.IO

Imports System.Security.Cryptography
Imports System.Text

Public Class FrElectronicRemittance
    Inherits bsFormRf

    ''' <summary>
    ''' One clearinghouse instance for the whole wizard: tab 1 fills its header values, tab 2 its
    ''' error list, and SavePaynAdj sets its write-off and copay flags before saving.
    ''' </summary>
    Private EP As New EP_Clearinghouse
    ''' <summary>
    ''' Stays Nothing until tab 2 runs LoadClaims; tab 3 and both report buttons read it afterwards.
    ''' </summary>
    Private oClaims As epClaim = Nothing

    Public Sub New()

        InitializeComponent()
        FormNew()

    End Sub

    Private Sub FormNew()
        Me.Text = "Electronic Remittance Advice Import Wizard"
        ' Set to a fixed date here; LoadGeneralData replaces it with the file's payment date when
        ' tab 1 is entered.
        TxDate.Value = #12/30/1899#

        CmInsurance.ReloadData()
        CmProvider.ReloadData()
        CmType.ReloadData()
    End Sub

    Private Sub LoadGeneralData()
        ' The header must be parsed first, because the lines below only read values that this call
        ' leaves on EP.
        EP.GetGeneralData(TxFileName.Text)
        TxDate.Value = EP.PaymentDate
        CmInsurance.Value = EP.IdInsur
        CmProvider.Value = EP.IdProvider
        TxCheck.Text = EP.CheckNo.Trim
        ' Format example: 1234.5 shows as "$ 1,234.50". BuildImported835Message later reuses this
        ' exact text.
        TxTotalPayment.Text = EP.PaymentTotal.ToString("$ ###,##0.00")
    End Sub

    Private Sub LoadClaims()
        ' The write-off choice is passed to the parser, and the error list bound just below comes
        ' from the same EP after this call.
        oClaims = EP.GetClaimsData(TxFileName.Text, rbWriteOff.Checked)

        LboxErrors.DataSource = EP.arrErrors

        ' Only the zero-error case touches these controls; when errors exist, they keep their
        ' designer state.
        If EP.arrErrors.Count = 0 Then
            LbNoErrors.Visible = True
            btErrorReport.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The flags must be set on EP before SavePayAndAdj runs. The pay type is read only for
    ''' write-off. A True result is what lets tab 3 record the file's hash.
    ''' </summary>
    Private Function SavePaynAdj() As Boolean
        If rbWriteOff.Checked Then
            EP.IsWriteOffBalance = True
            EP.IdPayType = CmType.Value
        End If
        If RbCopay.Checked Then EP.IsCopayBalance = True
        Return EP.SavePayAndAdj(oClaims)
    End Function

    ''' <summary>
    ''' Runs before every read or write of the table, so the first import on a new database still
    ''' works. The unique key on FileHash makes a second insert of the same hash fail in the
    ''' database. CHAR(64) fits a hex SHA-256 digest (32 bytes x 2).
    ''' </summary>
    Private Sub EnsureImported835FilesTable()
        Main.DM.Execute( _
            "CREATE TABLE IF NOT EXISTS Imported835Files (" & _
            "Id INT NOT NULL AUTO_INCREMENT, " & _
            "FileName VARCHAR(255) NULL, " & _
            "FileHash CHAR(64) NOT NULL, " & _
            "DateImported DATETIME NOT NULL, " & _
            "ImportStatus VARCHAR(50) NULL, " & _
            "ImportMessage TEXT NULL, " & _
            "PRIMARY KEY (Id), " & _
            "UNIQUE KEY UX_IMPORTED835FILES_FILEHASH (FileHash)" & _
            ")")
    End Sub

    ''' <summary>
    ''' Streams the file's bytes through SHA-256, so identical content gives the same result
    ''' whatever its name or folder. Throws if the file can't be opened; tab 3 catches this.
    ''' </summary>
    Private Function GetImported835FileHash(ByVal fullFileName As String) As String
        Using hasher As SHA256 = SHA256.Create()
            Using stream As FileStream = File.OpenRead(fullFileName)
                Dim hash() As Byte = hasher.ComputeHash(stream)
                Dim sb As New StringBuilder(hash.Length * 2)

                For Each bt As Byte In hash
                    ' "x2" writes two lowercase hex digits per byte (10 becomes "0a"), so the
                    ' result is always 64 characters long.
                    sb.Append(bt.ToString("x2"))
                Next

                Return sb.ToString()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns True as soon as any row carries this hash.
    ''' </summary>
    Private Function IsImported835Duplicate(ByVal fileHash As String) As Boolean
        EnsureImported835FilesTable()

        Dim dv As DataView = Main.DM.GetData( _
            "SELECT Id FROM Imported835Files WHERE FileHash = '" & SqlText(fileHash) & "' LIMIT 1")

        Return (dv IsNot Nothing AndAlso dv.Count > 0)
    End Function

    Private Sub RecordImported835File( _
        ByVal fileName As String, _
        ByVal fileHash As String, _
        ByVal importStatus As String, _
        ByVal importMessage As String)

        ' File name and status are cut to their column sizes, 255 and 50. The message goes into a
        ' TEXT column and is not cut. The import time comes from the database server's NOW().
        EnsureImported835FilesTable()

        Main.DM.Execute( _
            "INSERT INTO Imported835Files " & _
            "(FileName, FileHash, DateImported, ImportStatus, ImportMessage) VALUES (" & _
            "'" & SqlText(TruncateSqlText(fileName, 255)) & "', " & _
            "'" & SqlText(fileHash) & "', " & _
            "NOW(), " & _
            "'" & SqlText(TruncateSqlText(importStatus, 50)) & "', " & _
            "'" & SqlText(importMessage) & "')")
    End Sub

    Private Function BuildImported835Message(ByVal fileName As String) As String
        Dim payer As String = ""
        Try
            ' A failed payer lookup only drops the payer part; the message is still built.
            payer = Main.DM.Insur.GetNameById(CmInsurance.Value)
        Catch
            payer = ""
        End Try

        ' Example result: "Imported 835 file: a.txt | Payer: P | Amount: $ 1,234.50"; each empty
        ' part is left out.
        Dim msg As String = "Imported 835 file: " & fileName
        If payer.Trim.Length > 0 Then
            msg &= " | Payer: " & payer.Trim
        End If

        If TxTotalPayment.Text.Trim.Length > 0 Then
            msg &= " | Amount: " & TxTotalPayment.Text.Trim
        End If

        Return msg
    End Function

    Private Sub LogImported835Message(ByVal message As String)
        ' Writes only to the console.
        Console.WriteLine(message)
    End Sub

    Private Function TruncateSqlText(ByVal value As String, ByVal maxLength As Integer) As String
        If value Is Nothing Then Return ""
        If value.Length <= maxLength Then Return value
        Return value.Substring(0, maxLength)
    End Function

    ''' <summary>
    ''' Doubles backslashes and single quotes so the value can sit inside a quoted SQL literal:
    ''' O'B\x becomes O''B\\x. Nothing becomes an empty string.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' In dev mode it returns True with no copy and no delete. Otherwise the file is copied into
    ''' ERA\Imported under the program folder and then deleted from where it was. A missing source
    ''' or an existing target stops the import.
    ''' </summary>
    Private Function CopyFile() As Boolean
        If Main.IsDev Then Return True

        Dim FileName As String = ""
        ' The last path segment is the bare file name, as Path.GetFileName would return.
        Dim arr() As String = Split(TxFileName.Text, Path.DirectorySeparatorChar)
        FileName = arr.GetValue(arr.Length - 1)

        Dim nPath As String = Main.ExePath & "ERA\Imported\" & FileName

        If File.Exists(TxFileName.Text) Then
            If Not File.Exists(nPath) AndAlso nPath.Length > 0 Then
                Try
                    File.Copy(TxFileName.Text, nPath)
                Catch ex As IOException
                    MsgBox("Error copying file to " & nPath & " folder" & vbNewLine & ex.Message)
                    Return False
                Catch ex As Exception
                    MsgBox("Error copying file to " & nPath & " folder" & vbNewLine & ex.Message)
                    Return False
                End Try

                Try
                    ' The delete is tried only after a successful copy. A failed delete only
                    ' warns, and the function still returns True.
                    File.Delete(TxFileName.Text)
                Catch ex As Exception
                    MsgBox("Error deleting file : " & nPath & vbNewLine & ex.Message)
                End Try
            Else
                MsgBox("File " & TxFileName.Text & " already exists", vbOKOnly Or vbInformation, "Electronic Payment")
                Return False
            End If
        Else
            MsgBox("File " & TxFileName.Text & " does not exist", vbOKOnly Or vbInformation, "Electronic Payment")
            Return False
        End If

        Return True
    End Function

    Private Sub BtGenerateReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGenerateReport.Click
        If Not oClaims Is Nothing Then

            Dim rptP As New RptEPayments.RptParams
            rptP.Claims = oClaims
            rptP.PaymentDate = EP.PaymentDate

            Dim R As New RptEPayments(rptP, Main.DM.Insur.GetNameById(CmInsurance.Value))
            R.RunReport()
            Me.Cursor = Cursors.Default
        Else
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Returns False to keep the wizard on the current tab, focusing the field at fault. Tab 0
    ''' needs a non-blank path to an existing file, plus a positive pay type when write-off is
    ''' chosen. Tab 1 needs a non-zero insurance and provider. Every other tab passes.
    ''' </summary>
    Private Function ValidateTab(ByVal CurrentTab As Integer) As Boolean
        Select Case CurrentTab
            Case 0
                If TxFileName.Text.Trim <> "" Then
                    If Not File.Exists(TxFileName.Text.Trim) Then
                        MsgBox("Invalid file selected.")
                        Return False
                    End If
                Else
                    TxFileName.Focus()
                    Return False
                End If

                If rbWriteOff.Checked AndAlso CmType.Value <= 0 Then
                    CmType.Focus()
                    Return False
                End If
            Case 1
                If CmInsurance.Value = 0 Then
                    CmInsurance.Focus()
                    Return False
                ElseIf CmProvider.Value = 0 Then
                    CmProvider.Focus()
                    Return False
                Else
                    Return True
                End If
            Case 2
                Return True

            Case 3


        End Select
        Return True
    End Function
    Private Sub btErrorReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btErrorReport.Click
        Dim rptP As New RptEPaymentsErrors.RptParams
        rptP.Claims = oClaims
        Dim R As New RptEPaymentsErrors(rptP, Main.DM.Insur.GetNameById(CmInsurance.Value))

        R.RunReport()

    End Sub

    Private Sub BtNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtNext.Click
        ' Only the tab being left is checked. The loading itself happens in SelectedIndexChanged
        ' when the new tab is selected.
        If Not ValidateTab(tabStripERA.SelectedIndex) Then Exit Sub
        If Not tabStripERA.SelectedIndex = tabStripERA.TabCount - 1 Then
            tabStripERA.SelectTab(tabStripERA.SelectedIndex + 1)
        End If
    End Sub

    Private Sub BtBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtBack.Click
        ' Going back skips validation, and re-entering tab 1 or 2 reloads its data through
        ' SelectedIndexChanged.
        If Not tabStripERA.SelectedIndex = 0 Then
            tabStripERA.SelectTab(tabStripERA.SelectedIndex - 1)
        End If
    End Sub

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        ' On the last tab this button reads "Finish", but it still only closes the form.
        Me.Close()
    End Sub

    Private Sub BtSelectFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSelectFolder.Click
        Dim openFileDialog1 As New OpenFileDialog

            openFileDialog1.DefaultExt = "*.TXT"

            openFileDialog1.Title = "Select ERA file"
            openFileDialog1.Filter = "TXT Files (*.txt)|*.txt|All files (*.*)|*.*"
            ' This empty value overrides the earlier "*.TXT", and with AddExtension False no
            ' extension is added to the chosen name.
            openFileDialog1.DefaultExt = ""
            openFileDialog1.AddExtension = False
            openFileDialog1.Multiselect = False
            openFileDialog1.FilterIndex = 1
            openFileDialog1.RestoreDirectory = True
        If openFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then TxFileName.Text = openFileDialog1.FileName

    End Sub

    Private Sub tabStripERA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabStripERA.SelectedIndexChanged
        If tabStripERA.SelectedIndex = tabStripERA.TabCount - 1 Then
            BtNext.Enabled = False
            BtCancel.Text = "Finish"
        Else
            BtNext.Enabled = True
            BtCancel.Text = "Cancel"
        End If

        ' Work runs each time a tab is entered, so moving back and forth repeats it.
        Select Case tabStripERA.SelectedIndex
            Case 1
                Main.WaitShow()

                LoadGeneralData()

                Main.WaitDelete()
            Case 2
                Main.WaitShow()

                tabStripERA.TabPages(2).SuspendLayout()

                LoadClaims()

                tabStripERA.TabPages(2).ResumeLayout()

                Main.WaitDelete()
            Case 3
                Main.WaitShow()

                lbClaimsCount.Text = oClaims.Count.ToString
                ' Passed is claims minus error lines: 12 claims with 3 errors show 9 passed and 3
                ' failed.
                lbPaymentsPassed.Text = (oClaims.Count - LboxErrors.Items.Count).ToString
                lbPaymentsFailed.Text = LboxErrors.Items.Count.ToString

                Dim currentFileName As String = Path.GetFileName(TxFileName.Text)
                Dim currentFileHash As String = ""
                Dim canSaveImport As Boolean = True

                ' The hash must be taken before CopyFile, because CopyFile deletes the source
                ' file.
                Try
                    currentFileHash = GetImported835FileHash(TxFileName.Text)

                    If IsImported835Duplicate(currentFileHash) Then
                        Dim skipMessage As String = "835 skipped duplicate: " & currentFileName
                        LogImported835Message(skipMessage)
                        MsgBox(skipMessage, vbOKOnly Or vbInformation, "Electronic Payment")
                        canSaveImport = False
                    End If
                Catch ex As Exception
                    MsgBox("Unable to verify 835 duplicate status." & vbNewLine & ex.Message, _
                        vbOKOnly Or vbExclamation, "Electronic Payment")
                    canSaveImport = False
                End Try

                ' The order is duplicate check, move, save, record. A blocked file or failed move
                ' sends the wizard back to tab 0. A failed save leaves the file already moved and
                ' its hash unrecorded.
                If canSaveImport AndAlso CopyFile() Then
                    If SavePaynAdj() Then
                        RecordImported835File(currentFileName, currentFileHash, "Imported", _
                            BuildImported835Message(currentFileName))
                    End If
                Else
                    tabStripERA.SelectedIndex = 0
                End If

                Main.WaitDelete()
            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Empty handler; clicking the button does nothing.
    ''' </summary>
    Private Sub BtDebug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDebug.Click
    End Sub
End Class
