' Lists patients with their primary insurer, lets the user tick some, and for each ticked row
' fills a proof of service PDF template with iTextSharp, writing one file per patient to a chosen
' folder. Construction sets both date pickers to a sentinel, loads the patient query into the
' shared DataView dv, binds it to the grid, then restores the form's entries from pos.txt.
' Generate reads the ticked rows from dv, calls FillData once per row, opens the folder in
' Explorer and raises ProofOfServiceGenerated. Closing the form writes the entries back to pos.txt
' in the same fourteen-line order that LoadDataFile reads them.
Imports System.IO
Imports iTextSharp.text

Public Class FrProofOfService
    Inherits bsFormRf
    ''' <summary>
    ''' Raised only after every selected patient's PDF has been written and Explorer has been
    ''' started.
    ''' </summary>
    Public Event ProofOfServiceGenerated()
    ''' <summary>
    ''' Shared by the grid, the selection methods and Generate; it stays Nothing when the query
    ''' fails, which is why each user of it checks for Nothing first.
    ''' </summary>
    Dim dv As DataView

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub

    Private Sub FormNew()
        ' The 12/30/1899 value is treated as "no date" throughout, so FillData leaves RFA-Date and
        ' PR2-Date blank unless the user picks a real date.
        TxRFADate.Value = #12/30/1899#
        TxPR2Date.Value = #12/30/1899#
        ' The grid is built only when the query returned a view, but the saved entries are
        ' restored in either case.
        If LoadData() Then
            GridInit()
        End If

        LoadDataFile()
    End Sub

    Private Function LoadData() As Boolean
        ' The LEFT JOINs keep patients who have no insurer. When there is no active primary detail,
        ' the INSUR columns and IDNO come back blank. _SELECT starts at 0 and
        ' holds the grid check box.
        dv = Main.DM.GetData("SELECT 0 as _SELECT, P1.ID, trim(P1.FIRSTNAME) as FIRSTNAME, trim(P1.LASTNAME) AS LASTNAME," +
                             "trim(P1.PAN) AS PAN, P2.DOB, IFNULL(P.CODE,'') AS PHYSCODE, " +
                             "IFNULL(I.CODE,'') AS INSURPRI, ifnull(I.NAME,'') as INSURNAME, " +
                             "ifnull(I.ADDRESS, '') as INSURADDRESS, IFNULL(I.ZIP,'') AS INSURZIP, ifnull(I.CITY,'') as INSURCITY, " +
                             "IFNULL(I.IDSTATE,'') AS INSURIDSTATE, ifnull(I.FAX,'') as INSURFAX, " +
                             "ifnull(IDET.IDNO,'') as IDNO , " +
                             "IFNULL(PATDEF.LOCDATE,'') as LOCDATE " +
                             "FROM PATIENT1 P1 LEFT JOIN PATIENT2 P2 ON P2.ID = P1.ID LEFT JOIN" +
                             " PHYS P ON P.ID = P2.IDPHYSPROV" +
                             " LEFT JOIN insurdetails IDET ON IDET.IDPATIENT = P1.ID AND UPPER(TRIM(IDET.INSTYPE)) = 'PRIMARY' AND IDET.ISACTIVE " +
                             " LEFT JOIN INSUR I ON I.ID = IDET.IDINSUR" +
                             " LEFT JOIN PATDEF ON PATDEF.ID = P1.ID" +
                             " order by p1.LASTNAME,p1.FIRSTNAME,pan")

        ' GetData returning Nothing makes the form open with an empty, unbound grid.
        If dv Is Nothing Then
            LoadData = False
            Exit Function
        End If

        LoadData = True
    End Function

    Private Sub GridInit()
        GridPatients.AddColumnId("ID")
        ' Bound to _SELECT in edit mode, so ticking a box writes straight into dv, which is what
        ' Generate filters on.
        GridPatients.AddColumnCheck("_SELECT", "", 20, bsGrid.ColMode.Edit)
        GridPatients.AddColumnText("PAN", "PAN", 80)
        GridPatients.AddColumnText("LASTNAME", "Last Name", 120)
        GridPatients.AddColumnText("FIRSTNAME", "First Name", 120)
        GridPatients.AddColumnText("DOB", "Birthday", 75)
        GridPatients.AddColumnText("PHYSCODE", "Provider", 100)
        GridPatients.AddColumnText("INSURPRI", "Primary")
        GridPatients.DataSource = dv
    End Sub

    Private Sub BtCancel_Click(sender As Object, e As EventArgs) Handles BtCancel.Click
        Me.Close()
    End Sub

    Private Sub GridPatients_RowValidated(sender As Object, e As DataGridViewCellEventArgs) Handles GridPatients.RowValidated
        If Not dv Is Nothing Then
            Try
                ' Any failure here, such as an index outside dv, is swallowed and only leaves the
                ' row colour as it was.
                If dv(e.RowIndex)("_SELECT") Then
                    GridPatients.Rows.Item(e.RowIndex).DefaultCellStyle.BackColor = Color.LightGreen
                Else
                    GridPatients.Rows.Item(e.RowIndex).DefaultCellStyle.BackColor = Color.Empty
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub BtBrowse_Click(sender As Object, e As EventArgs) Handles BtBrowse.Click
        Dim f As New FolderBrowserDialog()
        If f.ShowDialog() = DialogResult.OK Then
            TxDestinationPath.Text = f.SelectedPath
        End If

    End Sub

    Private Sub BtGenerate_Click(sender As Object, e As EventArgs) Handles BtGenerate.Click
        ' With no folder entered, the folder browser opens and the user must press Generate again;
        ' nothing is generated on this click.
        If TxDestinationPath.Text.Trim.Length = 0 Then
            BtBrowse_Click(Nothing, Nothing)
            Exit Sub
        End If

        If Not IO.Directory.Exists(TxDestinationPath.Text) Then
            MsgBox("Destination folder is not valid")
            Exit Sub
        End If

        If dv Is Nothing Then
            Exit Sub
        End If
        ' ToTable copies the view's rows in the view's order, so files are produced in last name,
        ' first name, PAN order; three ticked rows give three PDFs.
        Dim ar() As DataRow = dv.ToTable().Select("_SELECT = TRUE")
        If ar.Length = 0 Then
            MsgBox("No Patients selected, please select a patient")
            Exit Sub
        End If

        ' An exception from FillData is not caught here, so it stops the remaining rows, the
        ' Explorer window and the event.
        For i As Integer = 0 To ar.Length - 1
            FillData(ar(i))
        Next

        System.Diagnostics.Process.Start("explorer.exe", TxDestinationPath.Text.Trim())

        RaiseEvent ProofOfServiceGenerated()

    End Sub

    ''' <summary>
    ''' Ticks exactly the row whose ID matches and unticks every other row; an ID of zero or less,
    ''' or one not in the list, leaves the selection unchanged or cleared respectively.
    ''' </summary>
    Public Sub SelectPatientById(idPatient As Integer)
        If idPatient <= 0 Then
            Exit Sub
        End If

        If dv Is Nothing Then
            Exit Sub
        End If

        For i As Integer = 0 To dv.Count - 1
            Dim isToSelect As Boolean = (CInt(dv(i)("ID")) = idPatient)
            dv(i)("_SELECT") = isToSelect

            If isToSelect Then
                ' Guards against the grid holding fewer rows than dv.
                If i < GridPatients.Rows.Count Then
                    GridPatients.ClearSelection()
                    GridPatients.Rows(i).Selected = True
                    ' Index 1 is the check column, given the order GridInit adds columns, so focus
                    ' lands on the selected patient's box.
                    GridPatients.CurrentCell = GridPatients.Rows(i).Cells(1)
                End If
            End If

        Next

        GridPatients.Refresh()

    End Sub

    Private Function FillData(rw As DataRow) As Boolean

        ' The template is fetched again for every patient, because the reader and stream are
        ' closed at the end of each call.
        Dim stream As Stream = Main.RM.GetFileAsStream("ProofOfService.pdf")
        Dim pdfFile As String = ""
        ' For PAN "A12" the name is POS_A12_ followed by the date as yyyyMMdd and the time down to
        ' ten-millionths of a second, so rows written in quick succession get distinct names;
        ' FileMode.Create overwrites any file of the same name.
        pdfFile = TxDestinationPath.Text.Trim & "\POS_" & rw("PAN").ToString.Trim & "_" & Today.ToString("yyyyMMdd") + "_" + Now.ToString("HHmmss_fffffff") & ".pdf"

        Dim reader As Pdf.PdfReader = New Pdf.PdfReader(stream)
        Dim fs As FileStream = New FileStream(pdfFile, FileMode.Create)
        ' The Finally block closes the output file and both template objects even if stamping
        ' fails; the stamper itself is closed only on success.
        Try
            Dim stamper As Pdf.PdfStamper = New Pdf.PdfStamper(reader, fs)

            Dim field As Pdf.AcroFields = stamper.AcroFields

            field.SetField("TxState", Me.TxResident.Text.Trim)
            field.SetField("TxAddress", Me.TxMailingAddress.Text.Trim)
            field.SetField("TxTelephone", Me.TxTel.Text.Trim)
            field.SetField("TxFax", Me.TxFAX.Text.Trim)

            field.SetField("TxDate", Today.ToString("MM/dd/yyyy"))
            field.SetField("TxPatientLastFirst", rw("LASTNAME").ToString.Trim & " " & rw("FIRSTNAME").ToString.Trim)

            ' LOCDATE comes back as an empty string when the patient has no PATDEF row, and the
            ' sentinel date is also printed as blank.
            If rw("LOCDATE").ToString.Trim.Length = 0 Then
                field.SetField("TxPatientDate", "")
            ElseIf CDate(rw("LOCDATE")) <> #12/30/1899# Then
                field.SetField("TxPatientDate", CDate(rw("LOCDATE")).ToString("MM/dd/yyyy"))
            Else
                field.SetField("TxPatientDate", "")
            End If

            field.SetField("TxPriIDNo", rw("IDNO").ToString.Trim)

            ' CStr is safe for these columns because the query turns their nulls into empty
            ' strings.
            field.SetField("TxPriInsurName", CStr(rw("INSURNAME")).Trim)
            field.SetField("TxInsurCity", CStr(rw("INSURCITY")).Trim)

            ' The insurer's state is stored as a numeric ID and is printed as the code that States
            ' maps it to.
            If rw("INSURIDSTATE").ToString.Trim.Length > 0 Then
                field.SetField("TxInsurState", Main.DM.States.GetCodeById(CInt(rw("INSURIDSTATE"))))
            Else
                field.SetField("TxInsurState", "")
            End If

            field.SetField("TxInsurZip", CStr(rw("INSURZIP")).Trim)
            field.SetField("TxInsurFax", CStr(rw("INSURFAX")).Trim)
            field.SetField("TxInsurAddress", CStr(rw("INSURADDRESS")).Trim)

            field.SetField("TxNameDeclarant", Me.TxDeclarant.Text.Trim)

            ' These three are PDF check boxes and take "On" or "Off", while the four fields below
            ' are text fields marked with "X" or left empty.
            field.SetField("BPLIM", GetBoolValue(ChMail))
            field.SetField("BPS", GetBoolValue(ChPersonalService))
            field.SetField("BET", GetBoolValue(ChElectronicTrasmission))

            field.SetField("TxFacsimile1", GetBoolValue(ChFacsimile1, True))
            field.SetField("TxEmail1", GetBoolValue(ChEmail1, True))
            field.SetField("TxEmail2", GetBoolValue(ChEmail2, True))
            field.SetField("TxFacsimile2", GetBoolValue(ChFacsimile2, True))

            If TxRFADate.Value <> #12/30/1899# Then
                field.SetField("RFA-Date", TxRFADate.Value.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture))
            Else
                field.SetField("RFA-Date", "")
            End If

            If TxPR2Date.Value <> #12/30/1899# Then
                field.SetField("PR2-Date", TxPR2Date.Value.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture))
            Else
                field.SetField("PR2-Date", "")
            End If

            ' The stamped fields stay editable in the written PDF.
            stamper.FormFlattening = False
            stamper.Close()
        Finally
            fs.Close()
            reader.Close()
            stream.Close()
        End Try

        FillData = True
    End Function

    ''' <summary>
    ''' Maps a check box to the value a PDF field expects: "On"/"Off" by default, or "X"/"" when
    ''' returnX is True.
    ''' </summary>
    Private Function GetBoolValue(ch As CheckBox, Optional returnX As Boolean = False) As String
        If Not returnX Then
            Return If(ch.Checked, "On", "Off")
        End If

        Return If(ch.Checked, "X", "")
    End Function

    ''' <summary>
    ''' Restores the entries by line position; a short file leaves later controls at their defaults,
    ''' extra lines are ignored, and a line CBool cannot read ends the loading there while keeping
    ''' what was already set.
    ''' </summary>
    Private Sub LoadDataFile()
        Dim fileDt As String = Main.ExePath & "pos.txt"
        If Not File.Exists(fileDt) Then
            Return
        End If

        Dim sw As StreamReader = New StreamReader(Main.ExePath & "pos.txt", System.Text.Encoding.UTF8)
        Dim text As String = Nothing
        Dim row As Integer = 0

        Try
            Do While sw.Peek <> -1
                text = sw.ReadLine
                Select Case row
                    Case 0
                        Me.TxResident.Text = text
                    Case 1
                        Me.TxMailingAddress.Text = text
                    Case 2
                        Me.TxTel.Text = text
                    Case 3
                        Me.TxFAX.Text = text
                    Case 4
                        Me.ChMail.Checked = CBool(text)
                    Case 5
                        Me.ChPersonalService.Checked = CBool(text)
                    Case 6
                        Me.ChElectronicTrasmission.Checked = CBool(text)
                    Case 7
                        Me.ChFacsimile1.Checked = CBool(text)
                    Case 8
                        Me.ChEmail1.Checked = CBool(text)
                    Case 9
                        Me.ChRecipientAgreed.Checked = CBool(text)
                    Case 10
                        Me.ChFacsimile2.Checked = CBool(text)
                    Case 11
                        Me.ChEmail2.Checked = CBool(text)
                    Case 12
                        Me.TxDeclarant.Text = text
                    Case 13
                        Me.TxDestinationPath.Text = text
                End Select
                row = row + 1
            Loop
        Catch ex As Exception
        End Try

        sw.Close()
        sw.Dispose()
    End Sub

    Private Sub SaveDataFile()
        Dim fileDt As String = Main.ExePath & "pos.txt"
        ' The order of these lines must match the Select Case in LoadDataFile; the booleans are
        ' written as True or False, which CBool reads back.
        Using sw As StreamWriter = New StreamWriter(File.Open(fileDt, FileMode.OpenOrCreate))
            sw.WriteLine(Me.TxResident.Text)
            sw.WriteLine(Me.TxMailingAddress.Text)
            sw.WriteLine(Me.TxTel.Text)
            sw.WriteLine(Me.TxFAX.Text)
            sw.WriteLine(Me.ChMail.Checked)
            sw.WriteLine(Me.ChPersonalService.Checked)
            sw.WriteLine(Me.ChElectronicTrasmission.Checked)
            sw.WriteLine(Me.ChFacsimile1.Checked)
            sw.WriteLine(Me.ChEmail1.Checked)
            sw.WriteLine(Me.ChRecipientAgreed.Checked)
            sw.WriteLine(Me.ChFacsimile2.Checked)
            sw.WriteLine(Me.ChEmail2.Checked)
            sw.WriteLine(Me.TxDeclarant.Text)
            sw.WriteLine(Me.TxDestinationPath.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Saves on every close, including Cancel, so the last-used entries are restored the next time
    ''' the form opens.
    ''' </summary>
    Private Sub FrProofOfService_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        SaveDataFile()

    End Sub
End Class
