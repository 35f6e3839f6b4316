''' <summary>
''' Edits one code and name pair, kept in either the Occur or the UBValueCodes table of Main.DM,
''' chosen by the CodeType given. An id of zero starts a new row, and any other id loads that
''' existing row. Save copies both trimmed text boxes into the row, stores it under the same id,
''' then closes the form. Save is refused while the trimmed code is blank. It is enabled only when
''' the "ENSETUP" right grants access.
''' </summary>
Public Class FrUBOccurCodeEdit
	Private _idOccur As Integer
	Public Enum CodeType
		OccurCode = 1
		ValueCode = 2
	End Enum
	Private FormMode As Integer
	Private rw As DataRow
	Private _codeType As CodeType

	''' <summary>
	''' Both fields must be set before FormNew runs, because FormMode and the table choice depend on
	''' them.
	''' </summary>
	Public Sub New(ByVal idOccur As Integer, codeType As CodeType)
		Me._idOccur = idOccur
		_codeType = codeType
		' This call is required by the designer.
		InitializeComponent()
		' Add any initialization after the InitializeComponent() call.
		FormNew()
	End Sub
	Private Sub FormNew()
		Me.SuspendLayout()
		If _idOccur = 0 Then
			Text = "Add New Value/Occur Code"
			FormMode = Main.C_NEW
		Else
			Text = "Edit Value/Occur Code"
			FormMode = Main.C_EDIT
		End If
		LoadData()
		SetControls()
		Me.ResumeLayout(False)
	End Sub
	Private Sub Form_Shown(ByVal sender As Object, ByVal e As System.EventArgs)
		Me.Cursor = Cursors.Default
	End Sub
	Private Sub SetControls()
		Select Case FormMode
			Case Main.C_NEW, Main.C_EDIT
		End Select
		BtSave.Enabled = Main.SC.GetRight("ENSETUP").CanAccess
	End Sub
	Private Sub BtCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtCancel.Click
		Me.Close()
	End Sub
	Private Sub BtSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtSave.Click
		If CheckData() Then
			SaveData()
			Me.Close()
		End If
	End Sub
	Private Function LoadData() As Boolean
		If FormMode = Main.C_NEW Then
			If _codeType = CodeType.OccurCode Then
				rw = Main.DM.Occur.GetNewRow
			Else
				rw = Main.DM.UBValueCodes.GetNewRow
			End If
		Else
			If _codeType = CodeType.OccurCode Then
				rw = Main.DM.Occur.GetRowById(_idOccur)
			Else
				rw = Main.DM.UBValueCodes.GetRowById(_idOccur)
			End If
		End If
		Main.FillTxText(TxCode, rw.Item("CODE"))
		Main.FillTxText(TxName, rw.Item("NAME"))
		IsLoaded = True
		Return True
	End Function
	''' <summary>
	''' Only the code is required, and a blank name passes.
	''' </summary>
	Private Function CheckData() As Boolean
		If TxCode.Text.Trim = "" Then
			TxCode.Focus()
			Return False
		End If
		Return True
	End Function
	Private Sub SaveData()
		rw.Item("CODE") = TxCode.Text.Trim
		rw.Item("NAME") = TxName.Text.Trim
		If _codeType = CodeType.OccurCode Then
			Main.DM.Occur.SaveRowById(rw, _idOccur)
		Else
			Main.DM.UBValueCodes.SaveRowById(rw, _idOccur)
		End If
	End Sub
	Private Sub Form_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
		Main.RF.Close(Me)
	End Sub
End Class
