''' <summary>
''' Runs an insurance and/or patient import from XML or CSV files for a chosen provider, handing the
''' actual work to a ZENTEVELConvert object. Construction resets the inputs and only then sets
''' IsLoaded, which the format radio handlers wait for. SetControls keeps each file box and browse
''' button enabled only while its import is ticked, and reruns on every tick or format change.
''' BtImport_Click captures the trimmed paths and provider, validates them, then builds a converter
''' around this form, sets its two import flags and calls Run. ProgBarRefresh is public so code
''' holding the form can drive its progress bar.
''' </summary>
Public Class FrConverter
    ''' <summary>
    ''' Filled from the provider combo only when Import is clicked, so it reflects the choice at
    ''' that moment.
    ''' </summary>
    Public IdProvider As Integer
    Dim FilePatients As String
    Dim FileInsurance As String
    ''' <summary>
    ''' Holds a converter only while an import runs; it is set back to Nothing whether Run succeeds
    ''' or fails.
    ''' </summary>
    Public Convert As ZENTEVELConvert
    ''' <summary>
    ''' Stays False until FormNew finishes, so the radio click handlers ignore clicks raised during
    ''' initialization.
    ''' </summary>
    Dim IsLoaded As Boolean
    Dim IsImportInsurance As Boolean = False
    Dim IsImportPatients As Boolean = False

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Must follow InitializeComponent because FormNew reads and writes designer-created
        ' controls.
        FormNew()
    End Sub

    Private Sub FormNew()
        'clear wait
        WaitDelete()
        'reload combo with providers
        CmbProviders.ReloadData()
        ChIsImportInsurs.Checked = False
        ChIsImportPatients.Checked = False
        TxFileInsurs.Text = ""
        TxFilePatients.Text = ""
        ' Called directly because CheckedChanged fires only on an actual change, so unticking
        ' already unticked boxes would not enable or disable anything.
        SetControls()
        IsLoaded = True
    End Sub

    Private Sub FormShown(sender As Object, e As EventArgs) Handles Me.Shown
    End Sub

    Private Sub BtClose_Click(sender As System.Object, e As System.EventArgs) Handles BtClose.Click
        Close()
    End Sub

    Private Sub BtGetFilePatients_Click(sender As System.Object, e As System.EventArgs) Handles BtGetFilePatients.Click
        Dim OpenFileDialog As New OpenFileDialog()

        OpenFileDialog.ShowHelp = False
        ' Pre-fills the dialog with the current path so it reopens at the last choice.
        OpenFileDialog.FileName = TxFilePatients.Text

        ' With neither format selected, the dialog keeps its default title and filter.
        If RbCSV.Checked = True Then
            'csv
            OpenFileDialog.Title = "Select CSV file"
            OpenFileDialog.Filter = "CSV Data (*.CSV)|*.CSV|DAT Data (*.DAT)|*.DAT|All files(*.*)|*.*"
        End If
        If RbXML.Checked = True Then
            'xml
            OpenFileDialog.Title = "Select XML file"
            OpenFileDialog.Filter = "XML Data (*.XML)|*.XML|All files(*.*)|*.*"
        End If

        ' Cancelling leaves the existing path untouched.
        If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            TxFilePatients.Text = OpenFileDialog.FileName
        End If
    End Sub

    Private Sub BtGetFileInsurance_Click(sender As System.Object, e As System.EventArgs) Handles BtGetFileInsurs.Click
        Dim OpenFileDialog As New OpenFileDialog()

        OpenFileDialog.ShowHelp = False
        OpenFileDialog.FileName = TxFileInsurs.Text

        If RbCSV.Checked = True Then
            'csv
            OpenFileDialog.Title = "Select CSV file"
            OpenFileDialog.Filter = "CSV Data (*.CSV)|*.CSV|DAT Data (*.DAT)|*.DAT|All files(*.*)|*.*"
        End If
        If RbXML.Checked = True Then
            'xml
            OpenFileDialog.Title = "Select XML file"
            OpenFileDialog.Filter = "XML Data (*.XML)|*.XML|All files(*.*)|*.*"
        End If

        If OpenFileDialog.ShowDialog() = DialogResult.OK Then
            TxFileInsurs.Text = OpenFileDialog.FileName
        End If
    End Sub

    Private Sub BtImport_Click(sender As System.Object, e As System.EventArgs) Handles BtImport.Click
        FileInsurance = TxFileInsurs.Text.Trim
        FilePatients = TxFilePatients.Text.Trim
        IdProvider = CmbProviders.Value
        ' CheckData only rejects empty paths for ticked imports and just moves focus, without a
        ' message; with nothing ticked it passes.
        If CheckData() = False Then
            Exit Sub
        End If

        ' Every early exit below resets the cursor first, otherwise the wait cursor would stay on
        ' the form.
        Me.Cursor = Cursors.WaitCursor

        If RbXML.Checked Then
            'check for XML
            If ChIsImportInsurs.Checked Then
                If Not System.IO.File.Exists(TxFileInsurs.Text) Then
                    Me.Cursor = Cursors.Default
                    MsgBox("File " & TxFileInsurs.Text & " not found, please select input file!", MsgBoxStyle.Critical, C_CON)
                    TxFileInsurs.Focus()
                    Exit Sub
                End If
            End If

            If ChIsImportPatients.Checked Then
                If Not System.IO.File.Exists(TxFilePatients.Text) Then
                    Me.Cursor = Cursors.Default
                    MsgBox("File " & TxFilePatients.Text & " not found, please select input file!", MsgBoxStyle.Critical, C_CON)
                    TxFilePatients.Focus()
                    Exit Sub
                End If

                ' if is not PAN2 patients
                If Not SI.IsPAN2 Then
                    DM.Execute("UPDATE SYSINFO SET ISPAN2=1")
                    SI.LoadData()
                End If
                WaitShow()
            End If
        ElseIf RbCSV.Checked Then
            'check for CSV
            If ChIsImportInsurs.Checked Then
                If Not System.IO.File.Exists(TxFileInsurs.Text) Then
                    Me.Cursor = Cursors.Default
                    MsgBox("File " & TxFileInsurs.Text & " not found, please select input folder with INSURANCES.CSV file!", MsgBoxStyle.Critical, C_CON)
                    TxFileInsurs.Focus()
                    Exit Sub
                End If
            End If

            If ChIsImportPatients.Checked Then
                If Not System.IO.File.Exists(TxFilePatients.Text) Then
                    Me.Cursor = Cursors.Default
                    MsgBox("File " & TxFilePatients.Text & " not found, please select input folder with PATIENTS.CSV file!", MsgBoxStyle.Critical, C_CON)
                    TxFilePatients.Focus()
                    Exit Sub
                End If
            End If
        Else
            ' Reached only when neither format radio is checked.
            ms("Er345")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        ' A fresh converter is built for each import, taking this form as its argument.
        Convert = New ZENTEVELConvert(Me)

        Convert.IsConvertInsurances = ChIsImportInsurs.Checked
        Convert.IsConvertPatients = ChIsImportPatients.Checked

        ' The success and failure paths do the same cleanup; failure simply returns early.
        If Not Convert.Run Then
            Me.Cursor = Cursors.Default
            Convert = Nothing
            Exit Sub
        End If
        'succes
        Convert = Nothing
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ChIsImportInsurs_CheckedChanged(sender As Object, e As EventArgs) Handles ChIsImportInsurs.CheckedChanged
        SetControls()
    End Sub

    Private Sub ChIsImportPatients_CheckedChanged(sender As Object, e As EventArgs) Handles ChIsImportPatients.CheckedChanged
        SetControls()
    End Sub

    Private Sub RbXML_Clicked(sender As Object, e As EventArgs) Handles RbXML.Click
        If Not IsLoaded Then
            Exit Sub
        End If
        ' Both radios are set explicitly so exactly one format stays selected.
        RbXML.Checked = True
        RbCSV.Checked = False
        SetControls()
    End Sub

    Private Sub RbCSV_Clicked(sender As Object, e As EventArgs) Handles RbCSV.Click
        If Not IsLoaded Then
            Exit Sub
        End If
        RbCSV.Checked = True
        RbXML.Checked = False
        SetControls()
    End Sub

    Public Sub ProgBarRefresh(ByVal value As Integer, ByVal max As Integer)
        ' Maximum is set before Value because Value must lie within Minimum..Maximum; with an old
        ' maximum of 100, setting Value to 150 first would throw before the new maximum of 200
        ' applied.
        ProgressBar.Maximum = max
        ProgressBar.Value = value
    End Sub

    Private Sub SetControls()
        ' Only the selected format keeps TabStop, so tabbing lands on the chosen radio.
        If RbXML.Checked Then
            RbXML.TabStop = True
            RbCSV.TabStop = False
        End If
        If RbCSV.Checked Then
            RbCSV.TabStop = True
            RbXML.TabStop = False
        End If

        If ChIsImportInsurs.Checked Then
            TxFileInsurs.Enabled = True
            BtGetFileInsurs.Enabled = True
        Else
            TxFileInsurs.Enabled = False
            BtGetFileInsurs.Enabled = False
        End If
        If ChIsImportPatients.Checked Then
            TxFilePatients.Enabled = True
            BtGetFilePatients.Enabled = True
        Else
            TxFilePatients.Enabled = False
            BtGetFilePatients.Enabled = False
        End If
    End Sub

    Private Function CheckData() As Boolean
        ' Insurance is checked before patients, so with both ticked and both empty, focus goes to
        ' the insurance box.
        If ChIsImportInsurs.Checked Then
            If Me.TxFileInsurs.Text.Trim = "" Then
                TxFileInsurs.Focus()
                Return False
            End If
        End If
        If ChIsImportPatients.Checked Then
            If Me.TxFilePatients.Text.Trim = "" Then
                TxFilePatients.Focus()
                Return False
            End If
        End If
        Return True
    End Function
End Class
