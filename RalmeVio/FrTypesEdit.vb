''' <summary>
''' One dialog edits a code and name pair for one of five lookup tables, chosen by the table-name
''' string given to the constructor, where an id of zero means a new record and anything else means
''' edit. FormNew loads the row from the matching DM table, fills the text boxes, and sets lengths,
''' labels and caption, then SetControls hides the fields that table does not use. On save the same
''' table name picks the required-field checks and the SaveRowById call, and the dialog closes with
''' OK. Cancel closes it with Cancel. STATES, PAYTYPE and PROVNPI keep their loaded row in a field
''' until save, while INSIDTPS and SERVPL read the row again when saving.
''' </summary>
Public Class FrTypesEdit : Inherits bsFormRf

  Dim rwTypes As DataRow
  Dim rwProvNPI As DataRow
  Dim rwState As DataRow
  Dim IdCurRow As Integer
  Dim Mode As Integer
  Dim TabName As String
  ''' <summary>
  ''' With this constructor TabName is never set, so FormNew and SetControls match none of the named
  ''' cases and FormNew reaches Case Else.
  ''' </summary>
  Public Sub New()
    MyBase.New()
    _New()
  End Sub
  Public Sub New(ByVal nIdCurRow As Integer, ByVal sTabName As String)
    MyBase.New()
    Me.IdCurRow = nIdCurRow
    If nIdCurRow = 0 Then
      Mode = C_NEW
    Else
      Mode = C_EDIT
    End If
    ' TabName and Mode must be set before _New, because FormNew and SetControls branch on them
    ' during construction.
    Me.TabName = sTabName
    _New()
  End Sub
  Private Sub _New()
    'This call is required by the Windows Form Designer.
    InitializeComponent()
    FormNew()
  End Sub
  Private Sub FormNew()
    Select Case TabName
      Case "STATES"
        ' The row is kept in rwState so that BtSave_Click writes the edits into this same row
        ' object.
        rwState = DM.States.GetRowAddById(IdCurRow)
        TxCode.MaxLength = 2
        TxName.MaxLength = 30
        TxCode.Text = rwState("CODE").ToString.Trim
        TxName.Text = rwState("NAME").ToString.Trim
        LbName.Text = "State:"
        LbCode.Text = "Code:"
        If Mode = C_NEW Then
          Me.Text = CS_ADDNEW + " State"
        Else
          Me.Text = CS_EDIT + " State"
        End If
      Case "INSIDTPS"
        Dim rwInsIdTPS As DataRow = DM.InsIdTPS.GetRowById(IdCurRow)
        TxCode.MaxLength = 2
        TxName.MaxLength = 30
        ' GetRowById can return Nothing here, and in that case the boxes stay empty.
        If Not rwInsIdTPS Is Nothing Then
          TxCode.Text = rwInsIdTPS("CODE").ToString.Trim
          TxName.Text = rwInsIdTPS("NAME").ToString.Trim
        End If
        LbName.Text = "Descrp:"
        LbCode.Text = "Code:"
        If Mode = C_NEW Then
          Me.Text = CS_ADDNEW + CS_IDTYPE
        Else
          Me.Text = CS_EDIT + CS_IDTYPE
        End If
      Case "PAYTYPE"
        rwTypes = DM.PayType.GetRowAddById(IdCurRow)
        TxName.MaxLength = 25
        TxCode.Text = ""
        TxName.Text = rwTypes("NAME").ToString.Trim
        LbName.Text = "Type:"
        If Mode = C_NEW Then
          Me.Text = "Add New Adjustment Type"
        Else
          Me.Text = "Edit Adjustment Type"
        End If
        ' PAYTYPE has no code field, so the name label and box move up into the code row's place.
        LbName.Top = LbCode.Top
        TxName.Top = TxCode.Top
      Case "PROVNPI"
        rwProvNPI = DM.ProvNPI.GetRowAddById(IdCurRow)
        TxCode.MaxLength = 2
        TxName.MaxLength = 50
        TxCode.Text = rwProvNPI("CODE").ToString.Trim
        TxName.Text = rwProvNPI("NAME").ToString.Trim
        LbName.Text = "Name:"
        If Mode = C_NEW Then
          Me.Text = CS_ADDNEW + CS_PROVNPI
        Else
          Me.Text = CS_EDIT + CS_PROVNPI
        End If
      Case "SERVPL"
        Dim rwServPl As DataRow = DM.ServPl.GetRowAddById(IdCurRow)
        TxCode.MaxLength = 2
        TxName.MaxLength = 50
        If Not rwServPl Is Nothing Then
          TxCode.Text = rwServPl("CODE").ToString.Trim
          TxName.Text = rwServPl("NAME").ToString.Trim
        End If
        ' CBool turns the stored ISHSPDTMND value into the checkbox state.
        ChHospDates.Checked = CBool(rwServPl("ISHSPDTMND"))
        LbName.Text = "Name:"
        If Mode = C_NEW Then
          Me.Text = CS_ADDNEW + CS_PLACEOFSERVICE
        Else
          Me.Text = CS_EDIT + CS_PLACEOFSERVICE
        End If
      Case Else
        mse(TabName)
    End Select
    SetControls()
  End Sub
  ''' <summary>
  ''' Focus goes to the first box the user can edit, which is the code box, or the name box for
  ''' PAYTYPE because its code box is hidden.
  ''' </summary>
  Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    Me.Cursor = Cursors.Default
    Select Case TabName
      Case "STATES"
        TxCode.Focus()
      Case "INSIDTPS"
        TxCode.Focus()
      Case "PAYTYPE"
        TxName.Focus()
      Case "PROVNPI"
        TxCode.Focus()
      Case "SERVPL"
        TxCode.Focus()
    End Select
  End Sub
  ''' <summary>
  ''' The code box and its label show for every table except PAYTYPE, and the hospital-dates
  ''' checkbox shows only for SERVPL. An unknown table name leaves the designer defaults.
  ''' </summary>
  Private Sub SetControls()
    Select Case TabName
      Case "STATES"
        TxCode.Visible = True
        LbCode.Visible = True
        ChHospDates.Visible = False
      Case "INSIDTPS"
        TxCode.Visible = True
        LbCode.Visible = True
        ChHospDates.Visible = False
      Case "PAYTYPE"
        TxCode.Visible = False
        LbCode.Visible = False
        ChHospDates.Visible = False
      Case "PROVNPI"
        TxCode.Visible = True
        LbCode.Visible = True
        ChHospDates.Visible = False
      Case "SERVPL"
        TxCode.Visible = True
        LbCode.Visible = True
        ChHospDates.Visible = True
    End Select
  End Sub
  Private Sub BtClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
    Me.Close()
  End Sub
  ''' <summary>
  ''' Each case checks its required fields after trimming, and a blank one gets focus and exits,
  ''' leaving the dialog open. STATES needs only the code, PAYTYPE only the name, and the others
  ''' need both.
  ''' </summary>
  Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
    Select Case TabName
      Case "STATES"
        If TxCode.Text.Trim = "" Then
          TxCode.Focus()
          Exit Sub
        End If
        ' Text is stored as typed here, and only the INSIDTPS branch trims before storing.
        rwState("CODE") = TxCode.Text
        rwState("NAME") = TxName.Text
        DM.States.SaveRowById(rwState, IdCurRow)
        RF.RefreshData(RF.C_States)
      Case "INSIDTPS"
        If TxCode.Text.Trim = "" Then
          TxCode.Focus()
          Exit Sub
        End If
        If TxName.Text.Trim = "" Then
          TxName.Focus()
          Exit Sub
        End If
        Dim rwInsIdTPS As DataRow = DM.InsIdTPS.GetRowById(IdCurRow)
        ' For a new record no row exists yet, so a row from GetNewRow is filled and saved under
        ' IdCurRow.
        If rwInsIdTPS Is Nothing Then rwInsIdTPS = DM.InsIdTPS.GetNewRow()
        rwInsIdTPS("CODE") = TxCode.Text.Trim
        rwInsIdTPS("NAME") = TxName.Text.Trim
        DM.InsIdTPS.SaveRowById(rwInsIdTPS, IdCurRow)
        RF.RefreshData(RF.C_InsIdTypes)
      Case "PAYTYPE"
        If TxName.Text.Trim = "" Then
          TxName.Focus()
          Exit Sub
        End If
        rwTypes("NAME") = TxName.Text
        DM.PayType.SaveRowById(rwTypes, IdCurRow)
      Case "PROVNPI"
        If TxCode.Text.Trim = "" Then
          TxCode.Focus()
          Exit Sub
        End If
        If TxName.Text.Trim = "" Then
          TxName.Focus()
          Exit Sub
        End If
        rwProvNPI("CODE") = TxCode.Text
        rwProvNPI("NAME") = TxName.Text
        DM.ProvNPI.SaveRowById(rwProvNPI, IdCurRow)
      Case "SERVPL"
        Dim rwServPl As DataRow = DM.ServPl.GetRowById(IdCurRow)
        If TxCode.Text.Trim = "" Then
          TxCode.Focus()
          Exit Sub
        End If
        If TxName.Text.Trim = "" Then
          TxName.Focus()
          Exit Sub
        End If
        If rwServPl Is Nothing Then rwServPl = DM.ServPl.GetNewRow
        rwServPl("CODE") = TxCode.Text
        rwServPl("NAME") = TxName.Text
        rwServPl("ISHSPDTMND") = ChHospDates.Checked
        DM.ServPl.SaveRowById(rwServPl, IdCurRow)
    End Select
    ' This is reached only when no check exited early. An unmatched table name also gets here,
    ' with nothing saved.
    Me.DialogResult = Windows.Forms.DialogResult.OK
    Me.Close()
  End Sub
  ''' <summary>
  ''' This override has an empty body, so it runs nothing when RePos is called on this form.
  ''' </summary>
  Public Overrides Sub RePos()

  End Sub
End Class
