''' <summary>
''' Edits one prior authorization code, either a new one or an existing one, held in a single
''' DataRow. Each constructor records the ids and the mode, then calls FormNew. FormNew loads the
''' row into the controls and locks them if the user lacks the setup right. BtSave_Click writes the
''' controls back into the same row and saves it. It then exposes the saved id and closes the form
''' with OK.
''' </summary>
Public Class FrPriorAutEdit
    Dim rwPriorAut As DataRow
    Public IdSavedPriorForPatient As Integer
    Dim IdPriorAut As Integer
    Dim Mode As Integer
    Dim IdPatient As Integer
    Dim PatientFullName As String


    Public Sub New()
        InitializeComponent()
        FormNew()
    End Sub

    ''' <summary>
    ''' An id of 0 means a new row and any other id means editing that row. Fields are set before
    ''' FormNew because LoadData reads them.
    ''' </summary>
    Public Sub New(ByVal nIdPriorAut As Integer)
        IdPriorAut = nIdPriorAut
        If (nIdPriorAut = 0) Then
            Mode = C_NEW
        Else
            Mode = C_EDIT
        End If
        InitializeComponent()
        FormNew()
    End Sub
    ''' <summary>
    ''' A positive nIdPatient ties the code to that patient and shows sPatientFullName without
    ''' looking the name up.
    ''' </summary>
    Public Sub New(ByVal nIdPriorAut As Integer, ByVal nIdPatient As Integer, ByVal sPatientFullName As String)
        IdPriorAut = nIdPriorAut
        IdPatient = nIdPatient
        PatientFullName = sPatientFullName
        If (nIdPriorAut = 0) Then
            Mode = C_NEW
        Else
            Mode = C_EDIT
        End If
        InitializeComponent()
        FormNew()
    End Sub

    Private Sub FormNew()
        ' The wait cursor stays on until FormShown resets it after loading.
        Me.Cursor = Cursors.WaitCursor
        If Mode = C_NEW Then
            Me.Text = "Edit New Prior Authorization Code"
        Else
            Me.Text = "Edit Prior Authorization Code"
        End If

        LoadData()
        SetControls()
        WaitDelete()
    End Sub

    Private Sub FormShown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Cursor = Cursors.Default
        TxCode.Focus()
    End Sub

    Private Sub SetControls()
        ' Without access to the "ENSETUP" right, the Save button and every input are disabled, so
        ' the form is view-only.
        If Not (SC.GetRight("ENSETUP").CanAccess) Then
            BtSave.Enabled = False
            TxCode.Enabled = False
            TxDescrp.Enabled = False
            CmMaxVisits.Enabled = False
            TxMaxDate.Enabled = False
            ChDisable.Enabled = False
        End If
    End Sub

    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click

        ' A blank or whitespace-only code cancels the save and returns focus to the code box.
        If TxCode.Text.Trim = "" Then
            TxCode.Focus()
            Exit Sub
        End If

        rwPriorAut("CODE") = TxCode.Text
        rwPriorAut("DESCRP") = TxDescrp.Text
        ' The combo index equals the visit count because index 0 is the blank item, so "12" stores
        ' 12 and the blank stores 0.
        rwPriorAut("MAXVISITS") = CmMaxVisits.SelectedIndex
        rwPriorAut("MAXDATE") = TxMaxDate.Value
        rwPriorAut("ISDISABLED") = ChDisable.Checked
        rwPriorAut("IDPATIENT") = IdPatient

        DM.PriorAut.SaveRowById(rwPriorAut, IdPriorAut)
        ' The id is read after SaveRowById, so a new row gives the id it was saved with. Callers
        ' read this public field after DialogResult OK.
        IdSavedPriorForPatient = rwPriorAut("ID")
        RF.RefreshData(RF.C_PriorAut, 1)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Function LoadData() As Boolean
        rwPriorAut = DM.PriorAut.GetRowAddById(IdPriorAut)
        If (rwPriorAut Is Nothing) Then
            Return False
        End If

        Dim nIdPat As Integer
        ' A patient passed in takes precedence over the row's own patient. Otherwise IdPatient is
        ' taken from the row, so saving keeps the same patient.
        If (IdPatient > 0) Then
            FillTxText(TxPatient, PatientFullName)
        Else
            nIdPat = rwPriorAut("IDPATIENT")
            IdPatient = nIdPat
            If (nIdPat > 0) Then
                FillTxText(TxPatient, DM.Patient.GetFullName(nIdPat))
            Else
                TxPatient.Text = ""
            End If
        End If

        FillTxText(TxCode, rwPriorAut("CODE"))

        If Not (TypeOf (rwPriorAut("DESCRP")) Is DBNull) Then FillTxText(TxDescrp, rwPriorAut("DESCRP"))

        LbVisited.Text = "( " & CInt(rwPriorAut("VISITED")).ToString & " visited )"

        Dim nNumVisit As Integer = rwPriorAut("MAXVISITS")
        Dim i As Integer
        Dim nIndexVis As Integer = 0
        CmMaxVisits.Items.Clear()
        ' Items 1 to 52 sit at the index matching their number. A stored MAXVISITS of 0 or outside
        ' 1..52 leaves index 0, the blank item, selected.
        For i = 0 To 52
            If i = 0 Then
                CmMaxVisits.Items.Add("   ")
            Else
                CmMaxVisits.Items.Add(i.ToString)
                If i = nNumVisit Then nIndexVis = i
            End If
        Next
        CmMaxVisits.SelectedIndex = nIndexVis

        TxMaxDate.Value = rwPriorAut("MAXDATE")
        ChDisable.Checked = rwPriorAut("ISDISABLED")
    End Function

End Class
