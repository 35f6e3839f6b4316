' Shows one patient's credit (COPAY) rows in Grid1 and lets the user add, edit, delete, refund,
' print or view them, or take a keyed card payment. Both constructors call FormNew, which runs
' LoadData, then GridInit only if the load worked, then RePos and SetControls. dvData and
' IsGridFilled are shared by all handlers. After a dialog returns OK, or a delete is confirmed,
' the handler calls LoadData again, rebinds Grid1 to the new view, selects row 0 and reruns
' SetControls so the buttons match the new row count. HandleDestroyed releases the grid and the
' view.
Imports System.Data
Imports System.Windows.Forms
Public Class FrCoPay
#Region "Class Variables"

  ''' <summary>
  ''' Set only after Grid1 has been bound; RePos reads it so that columns are not resized on an
  ''' unbound grid.
  ''' </summary>
  Private IsGridFilled As Boolean
  Private dvData As DataView
  Private IdPatient As Integer
  Private PatientPAN As String
  Private PatientName As String
  Private PatientDOB As Date
  ''' <summary>
  ''' Stays 0 when the parameterless constructor is used; it is passed on unchanged to FrCopayEdit.
  ''' </summary>
  Private IdProvider As Integer = 0
#End Region

#Region "Form Constructors"

  Public Sub New()
    MyBase.New()
    InitializeComponent()
    FormNew()
  End Sub
  ''' <summary>
  ''' The patient fields are set before FormNew runs because LoadData builds its query from
  ''' IdPatient.
  ''' </summary>
  Public Sub New(ByVal nIdPatient As Integer, ByVal lPatientPAN As String, ByVal lPatientName As String, ByVal lPatientDOB As Date, ByVal nIdProvider As Integer)
    MyBase.New()
    IdPatient = nIdPatient
    PatientPAN = lPatientPAN
    PatientName = lPatientName
    PatientDOB = lPatientDOB
    IdProvider = nIdProvider
    InitializeComponent()
    FormNew()
  End Sub

#End Region


  Private Sub FormNew()
    Cursor = Cursors.WaitCursor
    Text = "Credit"
    IsGridFilled = False

    Left = Left + Main.GetRandPos()
    Top = Top + Main.GetRandPos()

    ' If GetData returns Nothing, GridInit is skipped and IsGridFilled stays False, so RePos does
    ' nothing and SetControls disables the row buttons.
    If LoadData() Then
      GridInit()
    End If

    RePos()

    SetControls()

    Main.WaitDelete()
  End Sub
  Private Sub FormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
    Cursor = Cursors.Default
    Grid1.Focus()
  End Sub
  ''' <summary>
  ''' Add depends only on the edit right. Delete and Edit need both the right and at least one row.
  ''' Receipt, View and Refund need only rows. Example: CanEdit True, CanDelete False and two rows
  ''' enables everything except Delete.
  ''' </summary>
  Private Sub SetControls()

    BtAdd.Enabled = Main.SC.GetRight("ENPATIENT").CanEdit
    BtDelete.Enabled = Main.SC.GetRight("ENPATIENT").CanDelete
    BtEdit.Enabled = Main.SC.GetRight("ENPATIENT").CanEdit
    If dvData Is Nothing OrElse dvData.Count = 0 Then
      BtDelete.Enabled = False
      BtReceipt.Enabled = False
      BtEdit.Enabled = False
    Else
      BtDelete.Enabled = Main.SC.GetRight("ENPATIENT").CanDelete
      BtReceipt.Enabled = True
      BtEdit.Enabled = Main.SC.GetRight("ENPATIENT").CanEdit
    End If
    If dvData IsNot Nothing AndAlso dvData.Count > 0 Then
      BtView.Enabled = True
      BtRefund.Enabled = True
    Else
      BtView.Enabled = False
      BtRefund.Enabled = False
    End If
  End Sub
  Private Sub BtAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtAdd.Click
    Dim Frm As FrCopayEdit

    Frm = New FrCopayEdit(0, IdPatient, PatientPAN, PatientName, PatientDOB, IdProvider)
    Frm.ShowDialog()

    If Frm.DialogResult = System.Windows.Forms.DialogResult.OK Then
      If LoadData() = True Then
        Grid1.DataSource = dvData
        Grid1.SelectRow(0)
        IsGridFilled = True
      End If
    End If

    Frm.Dispose()

    SetControls()
  End Sub
  Private Sub BtDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtDelete.Click
    Dim nId As Integer
    Dim lPromptString As String

    ' Columns 0, 1 and 2 are ID, DATE and AMOUNT, in the order GridInit adds them. The prompt
    ' reads as the short date followed by " ( $amount ) ".
    lPromptString = CDate(Grid1.Item(Grid1.CurrentRowIndex, 1)).ToShortDateString() + " ( $" + CStr(Grid1.Item(Grid1.CurrentRowIndex, 2)).Trim + " ) "
    nId = CInt(Grid1.Item(Grid1.CurrentRowIndex, 0))
    If nId > 0 Then
      ' A credit referenced by PAYNADJ.IDCOPAY is refused before the confirmation prompt is shown.
      If Main.DM.IsIdInUse(nId, "PAYNADJ", "IDCOPAY") Then
        MsgBox("Cannot delete Credit, " + lPromptString + " , data in use.", Main.CStl(MsgBoxStyle.Exclamation), "Delete Credit")
        Exit Sub
      Else
        If MsgBox("Delete Credit " + lPromptString + " ?", Main.CStl(MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2), "Delete Credit") = Main.C_MB_YES Then
          Main.DM.CoPay.DeleteRowById(nId)
          ' Runs after the COPAY row is deleted, removing the refund rows tied to that credit id.
          Main.DM.Execute("DELETE FROM COPAYREFUND WHERE IDCOPAY = " + CStr(nId))
          If LoadData() Then
            Grid1.DataSource = dvData
            Grid1.SelectRow(0)
            IsGridFilled = True
          End If
          SetControls()
        End If
      End If
    End If
  End Sub
  Private Sub BtReceipt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtReceipt.Click
    Dim lPK As New RptReceipt(IdPatient)
    lPK.RunReport()

  End Sub
  Private Sub BtClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtClose.Click

    Close()

  End Sub
  Private Sub BtView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtView.Click
    Dim lPK As New RptCreditView(IdPatient)
    lPK.RunReport()

  End Sub
  Private Sub BtRefund_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtRefund.Click
    Dim Frm As FrCoPayRefund
    Dim nBalance As Decimal
    If Grid1.CurrentRowIndex > -1 Then
      nBalance = CDec(Grid1.Item(Grid1.CurrentRowIndex, 3))

      ' Takes ID and AMOUNT from the dvData row at the grid's current index.
      Frm = New FrCoPayRefund(CInt(dvData(Grid1.CurrentRowIndex).Item("ID")), CDec(dvData(Grid1.CurrentRowIndex).Item("AMOUNT")), IdPatient)
      Frm.ShowDialog()

      If Frm.DialogResult = System.Windows.Forms.DialogResult.OK Then
        If LoadData() = True Then
          Grid1.DataSource = dvData
          Grid1.SelectRow(0)
          IsGridFilled = True
        End If
      End If

      Frm.Dispose()

      SetControls()

    End If
  End Sub
  Private Sub BtEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtEdit.Click
    EditItem()
  End Sub
  Private Sub Grid1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid1.DoubleClick
    ' Uses BtEdit.Enabled as the test, so double-click follows the same rights and row checks as
    ' SetControls.
    If BtEdit.Enabled = True Then
      If Grid1.CurrentRowIndex <> -1 Then
        EditItem()
      End If
    End If
  End Sub
  Private Sub BtCreditcard_Click(sender As Object, e As System.EventArgs) Handles BtCreditcard.Click

    ' Main.SI.LoadData runs before the merchant account check. The card form opens only if
    ' CheckMerchantWareHouseAccount returns True.
    Main.SI.LoadData()
    If Main.DM.CheckMerchantWareHouseAccount() Then
      AddCreditCopay()
    End If

  End Sub

#Region "Custom Functions Data"
  Private Function LoadData() As Boolean
    Dim lSql As String
    Dim lResult As Boolean

    ' The LEFT JOIN keeps credits that have no provider, and IFNULL turns their name into an empty
    ' string. Otherwise the name is formatted as "Last, First". IdPatient is an Integer, so only
    ' digits are inserted into the SQL.
    lSql = "select COPAY.*, IFNULL(CONCAT(TRIM(PHYS.LASTNAME), ', ', TRIM(PHYS.FIRSTNAME)),'') as PROVIDER from COPAY LEFT JOIN PHYS ON PHYS.ID = COPAY.IDPROVIDER where COPAY.IDPATIENT=" + _
      IdPatient.ToString() + " order by COPAY.DATE"

    dvData = Main.DM.GetData(lSql)
    If dvData Is Nothing Then
      lResult = False
    Else
      ' The table name must match the MappingName that GridInit sets on Grid1's table style.
      dvData.Table.TableName = "COPAY"
      dvData.Sort = "[DATE]"
      lResult = True
    End If
    Return lResult
  End Function

#End Region

#Region "Credit Card Copay"
  ''' <summary>
  ''' The order matters here. The COPAY row is saved first so that its returned id can be written as
  ''' IDTRANS on the CoPayResult row, which links the card reference and auth code to the credit.
  ''' </summary>
  Private Sub AddCreditCopay()
    Dim lForm As FrMWKeyed

    lForm = New FrMWKeyed

    Main.RF.RunModal(lForm)

    If lForm.DlgResult = System.Windows.Forms.DialogResult.OK Then

      Dim lCoRowAdd As System.Data.DataRow = Main.DM.CoPay.GetRowAddById(0)
      Dim lCoResultRowAdd As System.Data.DataRow = Main.DM.CoPayResult.GetRowAddById(0)
      Dim nId As Integer

      lCoRowAdd.Item("DATE") = Today()
      lCoRowAdd.Item("IDPATIENT") = Me.IdPatient
      lCoRowAdd.Item("AMOUNT") = lForm.Amount
      ' A new card credit starts fully unused. For example, a charge of 25.00 stores both AMOUNT
      ' and BALANCE as 25.00.
      lCoRowAdd.Item("BALANCE") = lForm.Amount
      lCoRowAdd.Item("IDPMTYPE") = Main.CN_CREDITCARD_3

      nId = Main.DM.CoPay.SaveRowById(lCoRowAdd, 0)

      lCoResultRowAdd.Item("REFNUM") = lForm.RefNum
      lCoResultRowAdd.Item("AUTHCODE") = lForm.AuthCode
      lCoResultRowAdd.Item("IDPATIENT") = Me.IdPatient
      lCoResultRowAdd.Item("IDTRANS") = nId
      ' ISCREDIT True with ISPAYNADJ False marks the result row as belonging to a credit rather
      ' than to a payment or adjustment.
      lCoResultRowAdd.Item("ISPAYNADJ") = False
      lCoResultRowAdd.Item("ISCREDIT") = True

      Main.DM.CoPayResult.SaveRowById(lCoResultRowAdd, 0)

      If LoadData() Then
        Grid1.DataSource = dvData
        Grid1.SelectRow(0)
        IsGridFilled = True
      End If

      SetControls()
    End If
  End Sub

#End Region

#Region "Custom Functions Grid"

  Private Sub GridInit()

    Grid1.TableStyles(0).MappingName = dvData.Table.TableName
    ' ID has width 0 but stays column 0, which the handlers read as the row id.
    Grid1.AddTextColumn("ID", "Id", 0)
    Grid1.AddTextColumn("DATE", "Date", 100)
    Grid1.AddTextColumn("AMOUNT", "Amount", 100, 200)
    Grid1.AddTextColumn("BALANCE", "Balance", 100, 200)
    Grid1.AddTextColumn("PROVIDER", "Provider", 200, 200)

    Grid1.IsUseSelectMode = True
    Grid1.IsUseShiftSelectMode = False
    Grid1.DataSource = dvData
    Grid1.SelectRow(0)
    IsGridFilled = True

  End Sub
  Public Overrides Sub RePos()
    ' FormNew calls this even when loading failed, so the flag check prevents resizing an unbound
    ' grid.
    If IsGridFilled Then Grid1.ResizeColumns()
  End Sub

#End Region

  ''' <summary>
  ''' Existing credits (id &gt; 0) that are referenced by PAYNADJ cannot be edited. Unlike BtAdd,
  ''' which passes 0, this passes the row's id to FrCopayEdit.
  ''' </summary>
  Public Sub EditItem()
    Dim Frm As FrCopayEdit
    Dim lMsgString As String
    Dim nId As Integer

    If Grid1.CurrentRowIndex <> -1 Then
      lMsgString = CDate(Grid1.Item(Grid1.CurrentRowIndex, 1)).ToShortDateString() + " ( $" + CStr(Grid1.Item(Grid1.CurrentRowIndex, 2)).Trim + " ) "
      nId = CInt(Grid1.Item(Grid1.CurrentRowIndex, 0))
      If (nId > 0) Then
        If Main.DM.IsIdInUse(nId, "PAYNADJ", "IDCOPAY") Then
          MsgBox("Credit " + lMsgString + " is currently in Use ", Main.CStl(MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2), "Credit In Use")
          Exit Sub
        End If
      End If
      Frm = New FrCopayEdit(nId, IdPatient, PatientPAN, PatientName, PatientDOB, IdProvider)
      Frm.ShowDialog()
      If Frm.DialogResult = System.Windows.Forms.DialogResult.OK Then
        If LoadData() = True Then
          Grid1.DataSource = dvData
          Grid1.SelectRow(0)
          IsGridFilled = True
        End If
      End If
      Frm.Dispose()
      SetControls()
    End If
  End Sub

  Private Sub Form_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
    Grid1.DataSource = Nothing
    Grid1.Dispose()
    Grid1 = Nothing
    If dvData IsNot Nothing Then
      ' Clears the underlying table before disposing the view and dropping the reference.
      dvData.Table.Clear()
      dvData.Dispose()
    End If
    dvData = Nothing
  End Sub

  Private Sub BtInUse_Click(sender As Object, e As EventArgs) Handles BtInUse.Click
    If Grid1.CurrentRowIndex <> -1 Then
      Dim nId As Integer = CInt(Grid1.Item(Grid1.CurrentRowIndex, 0))
      ' Lists the records that reference the selected COPAY id, for positive ids only.
      If nId > 0 Then
        ' Get rows in use
        Dim frm As New FrShowDataInUse("COPAY", nId, "Credit")
        frm.ShowDialog()
        frm.Dispose()
      End If
    End If
  End Sub
End Class
