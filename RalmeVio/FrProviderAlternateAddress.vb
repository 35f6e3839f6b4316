' Dialog form that loads one alternate billing provider address row by Id, shows it for editing,
' checks the required fields and writes the edits back to that row. The constructor stores the
' mode and Id. FormNew then sets up the controls, titles the window by mode, and calls LoadData
' before SetControls so the name field's enabled state follows the loaded entity. Save runs
' ValidateData, then SaveData, which rejects a duplicate CODE before SaveRowById stores the row.
' Only after both succeed does the dialog close with OK.
Option Strict Off
Option Explicit On

Imports RalmeVio.bsLookUpControl

Public Class FrProviderAlternateAddress
    Inherits bsFormRf
    Dim FormMode As Integer
    Public Sub New(ByVal Mode As Integer, ByVal Id As Integer)
		MyBase.New()
        FormMode = Mode
        ' Id is assigned before FormNew runs, because LoadData looks the row up by it.
        Me.Id = Id
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        FormNew()
    End Sub
    Private Sub FormNew()

        Me.TxAddress1.IsCapitalizeAllWords = True
        Me.TxAddress2.IsCapitalizeAllWords = True
        Me.TxName33.IsCapitalizeAllWords = True

        Me.CmStates.ReloadData()
        ' Index 0 is Person and index 1 is Non-Person; SetControls, LoadData and SaveData all
        ' depend on this order.
        Me.CmEnity.Items.Add("Person")
        Me.CmEnity.Items.Add("Non-Person")
        Me.CmEnity.DropDownStyle = ComboBoxStyle.DropDownList

        Select Case FormMode

            Case Main.C_NEW
                Me.Text = "Add New Alternate Billing Provider Address"

            Case Main.C_EDIT
                Me.Text = "Edit Alternate Billing Provider Address"
        End Select
        ' LoadData must come before SetControls, since it picks the entity index that decides
        ' whether TxName33 is enabled.
        Me.LoadData()
        SetControls()
        Main.WaitDelete()
    End Sub
    Private Sub SetControls()
        ' Person disables the name field; Non-Person, or no selection (-1), leaves it enabled.
        If Me.CmEnity.SelectedIndex = 0 Then
            Me.TxName33.Enabled = False
        Else
            Me.TxName33.Enabled = True
        End If
    End Sub
    Private rwPhysAddress As DataRow
    Private Id As Integer = 0

    Private Function LoadData() As Boolean
        rwPhysAddress = DM.PhysAddress.GetRowAddById(Id)
        If rwPhysAddress Is Nothing Then Return False
        FillTxText(Me.TxCode, rwPhysAddress("CODE"))
        FillTxText(Me.TxCity, rwPhysAddress("CITY"))
        FillTxText(Me.TxAddress1, rwPhysAddress("ADDRESS1"))
        FillTxText(Me.TxAddress2, rwPhysAddress("ADDRESS2"))
        FillTxText(Me.TxName33, rwPhysAddress("NAME33"))
        Me.TxZip.Text = CStr(rwPhysAddress("ZIP")).Trim
        Me.TxZip.TextExt = CStr(rwPhysAddress("ZIPEXT")).Trim

        Me.TxPhone.Value = CStr(rwPhysAddress("PHONE"))
        Me.TxFax.Value = CStr(rwPhysAddress("FAX"))
        Me.TxCell.Value = CStr(rwPhysAddress("CELL"))
        Me.CmStates.Value = CInt(rwPhysAddress("IDSTATE"))
        ' A stored entity of 0 or the person id both show as Person; any other value shows as
        ' Non-Person.
        If CInt(rwPhysAddress("IDENITY")) = 0 Or CInt(rwPhysAddress("IDENITY")) = C_ID_PERSON Then
            Me.CmEnity.SelectedIndex = 0
        Else : Me.CmEnity.SelectedIndex = 1
        End If
        Return True
    End Function

    Private Function ValidateData() As Boolean
        Dim sMessage As String = ""
        Dim sAdd As String
        If Me.TxAddress1.Text.Trim.Length = 0 Then
            sAdd = "Address"
            AddErrorField(sMessage, sAdd)
        End If
        If Me.TxZip.Text.Trim.Length = 0 Then
            sAdd = "Zip Code"
            AddErrorField(sMessage, sAdd)
        End If
        If Me.TxCity.Text.Trim.Length = 0 Then
            sAdd = "City"
            AddErrorField(sMessage, sAdd)
        End If
        ' A state value of 0 counts as no state chosen.
        If Me.CmStates.Value = 0 Then
            sAdd = "State"
            AddErrorField(sMessage, sAdd)
        End If
        ' For example, with Address and City empty the warning reads "You left following fields
        ' empty: Address, City."
        If sMessage.Length > 0 Then
            MessageBox.Show("You left following fields empty: " + sMessage + ".".ToString + Chr(13) + _
                " Please fill them in before saving provider data.", _
            C_MED, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' The first missing field starts the list as is, and each later one is appended after ", ", so
    ''' Address then City gives "Address, City".
    ''' </summary>
    Private Sub AddErrorField(ByRef sMessage As String, ByRef sAdd As String)
        If sMessage.Length = 0 Then
            sMessage = sAdd
            Exit Sub
        End If
        sMessage = sMessage + ", " + sAdd.Trim
        Exit Sub
    End Sub
    Private Function SaveData() As Boolean
        rwPhysAddress("CODE") = Me.TxCode.Text.Trim
        rwPhysAddress("CITY") = Me.TxCity.Text.Trim 'City
        rwPhysAddress("ADDRESS1") = Me.TxAddress1.Text.Trim 'Address
        rwPhysAddress("ADDRESS2") = Me.TxAddress2.Text.Trim 'Address
        rwPhysAddress("IDSTATE") = Me.CmStates.Value 'State
        rwPhysAddress("ZIP") = Me.TxZip.Text.Trim  'ZIp
        rwPhysAddress("ZIPEXT") = Me.TxZip.TextExt.Trim  'ZIp
        rwPhysAddress("PHONE") = Me.TxPhone.Value 'Phone
        rwPhysAddress("FAX") = Me.TxFax.Text.Trim 'Fax
        rwPhysAddress("CELL") = Me.TxCell.Text.Trim 'Cell
        rwPhysAddress("NAME33") = Me.TxName33.Text.Trim
        ' Maps the combo index back to an entity id, the reverse of the mapping in LoadData.
        If Me.CmEnity.SelectedIndex = 0 Then
            rwPhysAddress("IDENITY") = C_ID_PERSON
        Else : rwPhysAddress("IDENITY") = C_ID_NONPERSON
        End If

        ' The row's own ID is passed so the row is not counted against itself. On a duplicate, the
        ' row already holds the edited values, but it is not saved and the dialog stays open.
        If DM.PhysAddress.ValueIsNotUnique("CODE", Trim(TxCode.Text), CInt(rwPhysAddress("ID"))) Then
            MsgBox("Code " & Trim(TxCode.Text) & "  already exist," & _
                   " please enter another", CStl(MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly), _
                "Save New Provider Address")
            Return False
        Else
            ' Id takes the value returned by SaveRowById.
            Id = DM.PhysAddress.SaveRowById(rwPhysAddress, Id)
        End If
        Return True
    End Function

    Private Sub BtCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
        ' Validation runs first, so nothing is written when fields are missing; a failed save also
        ' keeps the dialog open.
        If Not ValidateData() Then Exit Sub
        If Not SaveData() Then Exit Sub
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub TxZip_ValueChanged(ByRef data As bsLookUpControl.bsLookUpResultData) Handles TxZip.ValueChanged
        ' When the zip matches a stored row, city and state are filled from it, with the state set
        ' through the combo's Text rather than its Value.
        Dim rw As DataRow = DM.ZipCodes.GetRowById2(data.Value)
        If Not rw Is Nothing Then
            Me.TxCity.Text = CStr(rw("CITY")).Trim
            Me.CmStates.Text = CStr(rw("STATE")).Trim
        End If
    End Sub

    Private Sub CmEnity_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmEnity.SelectedIndexChanged
        SetControls()
    End Sub
End Class
