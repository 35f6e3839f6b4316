' A patient picker made of a text box and a lookup button that shows the chosen patient's full
' name and keeps the chosen ID, PAN and name in fields. ReLoadPatients fills dvPatient1 from a
' query with an optional inactive filter and an optional primary-insurance filter, and
' SetInsurFilter and SetInActiveFilter reload it. Text typed by the user is resolved on Validating
' through GetIdByText, and when no name matches, LookUpOpen reloads the list and shows a FrLookUp
' dialog. Selections from the text box, the dialog and the ID property go through ChangeID, which
' raises ValueChanged only for interactive changes.
Imports System.ComponentModel

<DesignerCategory("code")> Public Class spLookUpPatientControl
  Inherits UserControl

  ''' <summary>
  ''' Filled by ReLoadPatients. GetIdByText scans its underlying table rather than the sorted view,
  ''' so matches follow the query's ORDER BY.
  ''' </summary>
  Public dvPatient1 As DataView
  ''' <summary>
  ''' Column layout passed to FrLookUp, rebuilt on every reload.
  ''' </summary>
  Protected BrowseInfo As bsDataGrid.bsBrowseInfo
  Protected IsInitialized As Boolean = False
  Protected cLookupCaption As String
  ''' <summary>
  ''' A read-only snapshot of ID, full name and PAN handed to ValueChanged handlers.
  ''' </summary>
  Public Class bsLookUpResultData
    Public ReadOnly PAN As String
    Public ReadOnly FullName As String
    Public ReadOnly ID As Integer
    Public Sub New(ByVal nId As Integer, ByVal sFullName As String, ByVal sPAN As String)
      PAN = sPAN
      FullName = sFullName
      ID = nId
    End Sub

  End Class
  Public Event ValueChanged(ByRef data As bsLookUpResultData)

  Private _readonly As Boolean = False
  ''' <summary>
  ''' Set as a side effect by GetIdByText to the PAN of the matched row. The FullName setter reads
  ''' it right after that call.
  ''' </summary>
  Public TempPAN As String
  Dim _PAN As String
  Friend _FullName As String
  Friend _ID As Integer
  Public IsInsurFilter As Boolean = False
  Public IdInsurFilter As Integer = C_ID_INVALID
  Private IsIncludeRetire As Boolean = True

  Public Sub New()
    MyBase.New()
    Initialize()
    'This call is required by the Windows Form Designer.
    Call InitializeComponent()
    'Add any initialization after the InitializeComponent() call
  End Sub

  ''' <summary>
  ''' The flag is stored before Initialize, so the first load already uses it.
  ''' </summary>
  Public Sub New(ByVal IsIncludeRetire As Boolean)
    MyBase.New()
    Me.IsIncludeRetire = IsIncludeRetire
    Initialize()
    'This call is required by the Windows Form Designer.
    Call InitializeComponent()
    'Add any initialization after the InitializeComponent() call
  End Sub

  ''' <summary>
  ''' Both values are set before Initialize reloads the list. The current selection and text are not
  ''' touched.
  ''' </summary>
  Public Sub SetInsurFilter(ByVal lIsInsurFilter As Boolean, ByVal nIdInsurFilter As Integer)
    IdInsurFilter = nIdInsurFilter
    IsInsurFilter = lIsInsurFilter
    Initialize()
  End Sub

  Public Sub SetInActiveFilter(ByVal lIsIncludeInactive As Boolean)
    IsIncludeRetire = lIsIncludeInactive
    Initialize()
  End Sub

  Public Property IsReadOnly() As Boolean
    Get
      Return _readonly
    End Get
    Set(ByVal Value As Boolean)
      _readonly = Value
      TxText.ReadOnly = Value
      BtLookUp.Enabled = Not Value
    End Set
  End Property

  Public Property FullName() As String
    Get
      Return _FullName
    End Get
    Set(ByVal value As String)
      ' GetIdByText also refreshes TempPAN, so TempPAN must be read after this call. When nothing
      ' matches, the result is -1, which clears PAN, name and text and is stored as the ID. No
      ' ValueChanged event is raised here.
      Dim lId As Integer = GetIdByText(value)
      If lId >= 0 Then
        _PAN = TempPAN
        _FullName = value
        _ID = lId
        TxText.Text = value
      Else
        _PAN = ""
        _FullName = ""
        _ID = lId
        TxText.Text = ""
      End If
    End Set
  End Property

  Public Property ID() As Integer
    Get
      Return _ID
    End Get
    Set(ByVal value As Integer)
      ' Non-interactive, so assigning ID from code never raises ValueChanged.
      ChangeID(value, False)
    End Set
  End Property


#Region "Methods"


  Private Sub bsLookUpControl_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
    Call RePos()
  End Sub


  ''' <summary>
  ''' Places the button at the right edge and gives the text box the rest, minus a 2-pixel gap, with
  ''' both centred vertically. Example: Width 200 and a 24-wide button give button Left 176 and text
  ''' Width 174.
  ''' </summary>
  Private Sub RePos()
    If TxText Is Nothing OrElse BtLookUp Is Nothing Then
      Return
    End If
    TxText.Left = 0
    TxText.Top = (Height - TxText.Height) \ 2
    BtLookUp.Left = Width - BtLookUp.Width
    BtLookUp.Top = (Height - BtLookUp.Height) \ 2
    TxText.Width = BtLookUp.Left - TxText.Left - 2
  End Sub


  ''' <summary>
  ''' A negative nID, or an ID with no row, resets to -1 with an empty PAN and name. Otherwise PAN
  ''' and full name come from the row. The call returns without changing anything when DM is
  ''' Nothing.
  ''' </summary>
  Public Sub ChangeID(ByVal nID As Integer, ByVal interactive As Boolean)
    If DM Is Nothing Then Return
    Dim dr As DataRow
    Dim res As spLookUpPatientControl.bsLookUpResultData
    If nID >= 0 Then
      dr = DM.Patient.GetRowById1(nID)
      If dr Is Nothing Then
        _ID = -1
        _PAN = ""
        _FullName = ""
        TxText.Text = ""
      Else
        _ID = nID
        _PAN = CStr(dr("PAN"))
        _FullName = DM.Patient.GetFullName(dr)
        TxText.Text = _FullName
      End If
    Else : _ID = -1
      _PAN = ""
      _FullName = ""
      TxText.Text = ""
    End If
    res = New bsLookUpResultData(_ID, _FullName, _PAN)
    If interactive Then
      RaiseEvent ValueChanged(res)
    End If
  End Sub


  Protected Overridable Function GetIdByText(ByVal sFullName As String) As Integer
    If dvPatient1 Is Nothing Then
      Return 0
    End If

    Dim sText As String = sFullName.ToUpper().Trim()
    Dim i As Integer
    Dim dr As DataRow
    For i = 0 To dvPatient1.Table.Rows.Count - 1
      dr = dvPatient1.Table.Rows(i)
      ' This is a prefix match of sText.Length characters, ignoring case. Typing "SMI" compares
      ' the first 3 characters of "SMITH JOHN", finds them equal and returns that row's ID, and
      ' the first matching row wins.
      If String.Compare(DM.Patient.GetFullName(dr).ToUpper.Trim, 0, sText, 0, sText.Length, True) = 0 Then
        TempPAN = CStr(dr("PAN"))
        Return CInt(dr("ID"))
      End If
    Next
    Return -1
  End Function


  ''' <summary>
  ''' Escape restores the last committed name and consumes the key only when the text differs from
  ''' it. Otherwise the key goes to the base handling.
  ''' </summary>
  Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
    Dim Key As Keys = keyData
    Dim fin As Boolean = False
    If Key = Keys.Escape Then
      If _FullName <> TxText.Text Then
        TxText.Text = _FullName
        fin = True
      End If
    End If
    If fin Then
      Return True
    End If
    Return MyBase.ProcessDialogKey(keyData)
  End Function


  ''' <summary>
  ''' The caption is always set. In the designer or without DM, it returns True without loading, and
  ''' IsInitialized stays False.
  ''' </summary>
  Protected Function Initialize() As Boolean
    cLookupCaption = "Select Patient"
    If IsDesign Or DM Is Nothing Then Return True
    ReLoadPatients()
    IsInitialized = True
    Return True
  End Function

  Private Sub ReLoadPatients()
    If IsDesign Or DM Is Nothing Then Return
    ' Example: with inactive patients excluded and the insurance filter on, sWhere becomes " WHERE
    ' patient2.ISRETIRE = FALSE  AND PI.ID = @IDINSUR ".
    Dim sWhere As String = CStr(IIf(IsIncludeRetire, "", " WHERE patient2.ISRETIRE = FALSE "))
    If IsInsurFilter Then
      sWhere &= CStr(IIf(sWhere = "", " WHERE ", " AND ")) & "PI.ID = @IDINSUR "
    End If
    Dim sSQL As String = "SELECT PATIENT1.*, ifnull(PI.CODE,'Patient Pay') AS _INSURANCE, " &
                            "P.CODE AS PCODE, " &
          "PATIENT2.DOB AS DOB, patient2.ISRETIRE FROM PATIENT1 " &
          "inner join PATIENT2 on patient2.id = patient1.id and PATIENT2.IDPHYSPROV" & SC.GetUserFilterIn() & " " &
          "LEFT JOIN PHYS P ON P.ID = PATIENT2.IDPHYSPROV" &
          " LEFT JOIN INSURDETAILS PINS ON PATIENT1.ID = PINS.IDPATIENT AND " &
          "PINS.INSTYPE = 'Primary' AND PINS.ISACTIVE " &
          "LEFT JOIN INSUR PI ON PINS.IDINSUR = PI.ID " & sWhere &
          " ORDER BY LASTNAME, FIRSTNAME, MIDDLENAME, DOB "
    ' Only the insurance-filtered query carries a parameter, so it runs through a MySqlCommand
    ' with @IDINSUR bound. The unfiltered query goes through DM.GetData.
    If IsInsurFilter Then
      Dim cmd As New MySql.Data.MySqlClient.MySqlCommand(sSQL, DM.GetConnection())
      cmd.Parameters.AddWithValue("@IDINSUR", IdInsurFilter)
      Dim dt As New DataTable
      Call New MySql.Data.MySqlClient.MySqlDataAdapter(cmd).Fill(dt)
      dvPatient1 = New DataView(dt)
    Else
      dvPatient1 = DM.GetData(sSQL)
    End If

    If dvPatient1 IsNot Nothing Then
      BrowseInfo = New bsDataGrid.bsBrowseInfo
      BrowseInfo.AddTextColumn("PAN", "PAN", 60)
      BrowseInfo.AddTextColumn("LASTNAME", "Last Name", 95, 1000)
      BrowseInfo.AddTextColumn("FIRSTNAME", "First Name", 80, 1000)
      BrowseInfo.AddTextColumn("DOB", "Birthday", 65)
      BrowseInfo.AddTextColumn("PCODE", "Provider", 110)
      BrowseInfo.AddTextColumn("_INSURANCE", "Primary", 80)
      dvPatient1.AllowNew = True
      dvPatient1.Sort = "[LASTNAME]"
    End If
  End Sub

#End Region

#Region "Events"
  Private Sub BtLookUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtLookUp.Click
    Cursor = Cursors.WaitCursor
    LookUpOpen()
    Cursor = Cursors.Default
  End Sub

  ''' <summary>
  ''' Reloads before each opening so the dialog reflects current data, and preselects the row of the
  ''' current _ID. OK takes the selected row's ID, Yes takes IdAddedPatient, and any other result
  ''' gives -1, which leaves the selection unchanged.
  ''' </summary>
  Public Sub LookUpOpen()
    Call ReLoadPatients()
    Dim nSelectedRowBefore As Integer = DM.GetRowIndexById(dvPatient1, _ID)
    Dim FormPatients As New FrLookUp(cLookupCaption, dvPatient1, BrowseInfo, _
            nSelectedRowBefore, 655, 495, 640, _
            138)

    FormPatients.BtAdd.Visible = True
    ' In demo mode the add button is disabled once the view holds 50 or more rows.
    If IsDemoMode AndAlso dvPatient1.Count > 49 Then
      FormPatients.BtAdd.Enabled = False
    End If


    Dim _drSelected As DataRow = FormPatients.SelectedRow
    FormPatients.ShowDialog(Me)
    Dim nSelectedId As Integer
    If FormPatients.DialogResult = Windows.Forms.DialogResult.OK Then
      nSelectedId = CInt(FormPatients.SelectedRow("ID"))
    ElseIf FormPatients.DialogResult = Windows.Forms.DialogResult.Yes Then
      nSelectedId = IdAddedPatient
    Else
      nSelectedId = -1
    End If
    FormPatients.Dispose()

    If nSelectedId >= 0 Then
      ChangeID(nSelectedId, True)
    End If
  End Sub

  ''' <summary>
  ''' Preselects the row for the given nId instead of the current selection, then reuses nId for the
  ''' dialog's result.
  ''' </summary>
  Public Sub LookUpOpen(ByVal nId As Integer)
    Call ReLoadPatients()
    Dim nSelectedRowBefore As Integer = DM.GetRowIndexById(dvPatient1, nId)
    Dim FormPatients As New FrLookUp(cLookupCaption, dvPatient1, BrowseInfo, nSelectedRowBefore, 655, 495, 640, 138)

    FormPatients.BtAdd.Visible = True
    If IsDemoMode AndAlso dvPatient1.Count > 49 Then
      FormPatients.BtAdd.Enabled = False
    End If

    FormPatients.ShowDialog(Me)
    If FormPatients.DialogResult = Windows.Forms.DialogResult.OK Then
      nId = CInt(FormPatients.SelectedRow("ID"))
    ElseIf FormPatients.DialogResult = Windows.Forms.DialogResult.Yes Then
      nId = IdAddedPatient
    Else
      nId = -1
    End If
    FormPatients.Dispose()

    If nId >= 0 Then
      ChangeID(nId, True)
    End If
  End Sub

  ''' <summary>
  ''' Unchanged text does nothing, blank text clears the selection with an event, and a matching
  ''' name selects that patient. Any other text opens the lookup dialog.
  ''' </summary>
  Private Sub TxText_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxText.Validating
    If TxText.Text.Trim = _FullName Then
      Return
    End If

    If TxText.Text.Trim = "" Then
      ChangeID(-1, True)
      Return
    End If
    Dim nID As Integer = GetIdByText(TxText.Text.Trim)
    If nID >= 0 Then
      ChangeID(nID, True)
    Else
      LookUpOpen()
    End If
  End Sub


#End Region
End Class
