''' <summary>
''' Edits the partner export settings held in SI: an export file path, a program with its arguments,
''' an on/off flag and a logo image. The constructor copies the stored values into the controls and
''' shows the logo. SetControls enables the program fields only while the flag is checked. Save
''' copies the controls into SI, copies the logo next to the program and saves. The default export
''' path and logo deletion change SI at once, even if the form then closes without saving.
''' </summary>
Class FrPartners
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        FormNew()
    End Sub

    Private Sub FormNew()
        Main.WaitDelete()

        Text = "Partners Options"

        ' A blank path is replaced by EXPPARTNER.TXT in TempPath. This is written straight into
        ' SI, so it holds even without Save.
        If SI.PartFile.Trim = "" Then
            SI.PartFile = IO.Path.Combine(TempPath, "EXPPARTNER.TXT")
        End If
        FillTxText(TxPartFile, SI.PartFile, 150)
        FillTxText(TxPartProg, SI.PartProg, 150)
        FillTxText(TxPartArg, SI.PartArg, 150)

        ' Starts as the stored logo path, so saving without choosing a new logo keeps it.
        sPartnerLogo = SI.PartnerLogo
        If IO.File.Exists(Main.SI.PartnerLogo) Then
            Try
                ' Image.FromFile holds the file open while the image lives. A file that fails to
                ' load is reported and the box stays empty.
                PictureBox1.Image = Image.FromFile(Main.SI.PartnerLogo)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If

        ChIsPart.Checked = SI.IsPart

        ' ChIsPart_Click checks this flag, so SetControls runs from clicks only once loading is
        ' complete.
        IsLoaded = True
        SetControls()
    End Sub

    Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Cursor = Cursors.Default

        TxPartFile.Focus()
    End Sub

    Private Sub SetControls()
        If ChIsPart.Checked = True Then
            TxPartProg.Enabled = True
            BtGetPartProg.Enabled = True
            TxPartArg.Enabled = True
        Else
            TxPartProg.Enabled = False
            BtGetPartProg.Enabled = False
            TxPartArg.Enabled = False
        End If
    End Sub

    Private Sub BtGetPartFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGetPartFile.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.ShowHelp = False
        OpenFileDialog1.FileName = TxPartFile.Text.Trim
        OpenFileDialog1.Title = "Select Export File"
        OpenFileDialog1.Filter = "TXT Data (*.TXT)|*.TXT|All files(*.*)|*.*"
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            TxPartFile.Text = OpenFileDialog1.FileName.Trim
        End If
    End Sub

    Private Sub BtGetLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGetLogo.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.ShowHelp = False
        OpenFileDialog1.Title = "Select Logo File"
        OpenFileDialog1.Filter = "JPG Image (*.JPG)|*.JPG|All files(*.*)|*.*"
        Try
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                sPartnerLogo = OpenFileDialog1.FileName.Trim
                ' The old image is disposed only after the new one is shown, which releases its
                ' file.
                Dim oldImage As Image = PictureBox1.Image
                PictureBox1.Image = Image.FromFile(OpenFileDialog1.FileName)
                If oldImage IsNot Nothing Then
                    oldImage.Dispose()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub BtGetPartProg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtGetPartProg.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        OpenFileDialog1.ShowHelp = False
        OpenFileDialog1.FileName = TxPartProg.Text.Trim
        OpenFileDialog1.Title = "Select EXE File"
        OpenFileDialog1.Filter = "EXE File (*.EXE)|*.EXE|All files(*.*)|*.*"
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            TxPartProg.Text = OpenFileDialog1.FileName.Trim
        End If
    End Sub

    Private Sub BtSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' These fields change only in SI's memory until SaveData below.
        Main.SI.PartFile = TxPartFile.Text.Trim
        Main.SI.PartProg = TxPartProg.Text.Trim
        Main.SI.PartArg = TxPartArg.Text.Trim
        Main.SI.IsPart = ChIsPart.Checked
        Try
            ' Logo errors have their own Try, so SaveData and Close still run when the copy fails.
            SI.PartnerLogo = sPartnerLogo
            If sPartnerLogo <> "" Then
                ' Copies the logo next to the program under a fixed name, keeping its extension
                ' and overwriting any earlier copy; "D:\img\acme.jpg" becomes ExePath &
                ' "PartLogo.jpg". A name with no extension is copied as "PartLogo".
                System.IO.File.Copy(Me.sPartnerLogo, Main.ExePath & "PartLogo" & System.IO.Path.GetExtension(Me.sPartnerLogo), True)
            End If
            SI.SavePartnerLogoData()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        SI.SaveData()

        Me.Close()
    End Sub

    Private Sub ChIsPart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChIsPart.Click
        If IsLoaded Then
            SetControls()
        End If
    End Sub

    Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ' While the handle is being recreated the form lives on with the same image, so the image
        ' is freed only when the form is really destroyed.
        If Not RecreatingHandle AndAlso PictureBox1.Image IsNot Nothing Then
            Dim oldImage As Image = PictureBox1.Image
            PictureBox1.Image = Nothing
            oldImage.Dispose()
        End If

    End Sub

    Private Sub BtDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtDelete.Click
        PictureBox1.Image = Nothing
        sPartnerLogo = ""
        ' Clears the stored path and saves the logo data at once. The PartLogo copy next to the
        ' program is left in place.
        SI.PartnerLogo = ""
        SI.SavePartnerLogoData()
        MsgBox("Logo was deleted successfully.")
    End Sub

    ''' <summary>
    ''' Path of the logo chosen in this form, or empty after Delete.
    ''' </summary>
    Private sPartnerLogo As String
End Class
