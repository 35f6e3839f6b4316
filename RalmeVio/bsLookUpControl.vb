' A text box and a button let the user pick one row from a DataView, and the row's integer value
' column and text column are exposed as Value and Text. A subclass supplies the column names,
' caption, browse info and rows through Initialize, the data setter or GetDataForLookup. Every
' change goes through ChangeValue2, which keeps _value, _text and the text box in step. Typed text
' is resolved on Validating, first by exact match and then by the nearest prefix shown in the
' FrLookUp dialog.
Option Explicit On
Imports System.ComponentModel

Partial Public MustInherit Class bsLookUpControl

	''' <summary>
	''' Column names are read after Initialize runs, and their positions are cached in colValueIndex
	''' and colTextIndex for every row read.
	''' </summary>
	Protected colText As String
	Protected colValue As String
	Private colValueIndex As Integer
	Private colTextIndex As Integer
	Private _data As DataView
	Protected browseinfo As bsDataGrid.bsBrowseInfo
	Protected IsInitialized As Boolean = False
	Protected cLookupCaption As String


	Public Sub New()
		MyBase.New()

		' Initialize runs before InitializeComponent; if it assigned rows through data, the column
		' positions are cached here, otherwise the data getter caches them on first use.
		Initialize()
		If Not _data Is Nothing Then
			colValueIndex = _data.Table.Columns.IndexOf(colValue)
			colTextIndex = _data.Table.Columns.IndexOf(colText)
		End If


		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	Protected MustOverride Function Initialize() As Boolean

	''' <summary>
	''' Raised only for user-driven changes (a button pick or validated typing); setting Value or
	''' Text never raises it. Value -1 with empty text means cleared.
	''' </summary>
	Public Shadows Event ValueChanged(ByRef data As bsLookUpResultData)

	Public Class bsLookUpResultData
		Public ReadOnly Value As Integer
		Public ReadOnly Text As String

		Sub New(ByVal v As Integer, ByVal t As String)
			Text = t
			Value = v
		End Sub
	End Class


	Private Sub bsLookUpControl_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
		RePos()
	End Sub

	Private Sub RePos()
		' SizeChanged can fire before both child controls exist, hence the null check.
		If Not TxText Is Nothing AndAlso Not BtLookUp Is Nothing Then
			TxText.Left = 0
			' Both controls are centred vertically, and the text box fills the space up to 2 px
			' before the button; e.g. width 200 with a 24-wide button gives button Left 176 and
			' text width 174.
			TxText.Top = (Me.Height - TxText.Height) \ 2
			BtLookUp.Left = Me.Width - BtLookUp.Width
			BtLookUp.Top = (Me.Height - BtLookUp.Height) \ 2

            TxText.Width = BtLookUp.Left - TxText.Left - 2
        End If
	End Sub

	Private Sub BtLookUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtLookUp.Click
		Dim r As Integer = OpenLookUpWindow(_value)

		' -1 means the dialog was cancelled, so the current value stays.
		If r >= 0 Then
			ChangeValue2(r, True)
		End If
	End Sub

	Public Function getRowByIndex(ByVal index As Integer) As DataRow
		' Index is a position in the DataView, not in the table; out of range gives Nothing, which
		' callers turn into Nothing text or value -1.
		If index >= 0 And index < data.Count Then
			Return data(index).Row
		Else
			Return Nothing
		End If
	End Function

	Public Function getTextByIndex(ByVal index As Integer) As String
		Dim dr As DataRow = getRowByIndex(index)
		If dr Is Nothing Then
			Return Nothing
		Else
			Return getTextByRow(dr)
		End If
	End Function

	Public Function getValueByIndex(ByVal index As Integer) As Integer
		Dim dr As DataRow = getRowByIndex(index)
		If dr Is Nothing Then
			Return -1
		Else
			Return getValueByRow(dr)
		End If
	End Function

	Private Function OpenLookUpWindow(ByVal value As Integer) As Integer
		Dim result As Integer
		' The dialog opens on the row that holds the current value, or row -1 when none matches.
		Dim row As Integer = getRowIndexByValue(value)

		Dim frmSelector As New FrLookUp(cLookupCaption, _
		 data, browseinfo, row, 655, 300, 655, 100)
		frmSelector.ShowDialog(Me)
		If frmSelector.DialogResult = DialogResult.OK Then
			result = getValueByRow(data(frmSelector.SelectedRowIndex).Row)
		Else
			result = -1
		End If
		frmSelector.Dispose()

		Return result
	End Function

	Private Sub ChangeValue2(ByVal value As Integer, ByVal interactive As Boolean)
        Dim data As bsLookUpResultData
		' Any negative value clears the control to -1 and empty text; a non-negative value absent
		' from the data leaves _text as whatever GetTextByValue returns.
		If value >= 0 Then
			_value = value
			_text = GetTextByValue(value)
			TxText.Text = _text
			data = New bsLookUpResultData(_value, _text)
		Else
			_value = -1
			_text = ""
			TxText.Text = _text
			data = New bsLookUpResultData(_value, _text)
		End If


		' The Value setter passes False, so programmatic sets do not notify listeners.
		If interactive Then
            RaiseEvent ValueChanged(data)
		End If

	End Sub

	Public Function getTextByRow(ByVal row As DataRow) As String
		Return CStr(row(colTextIndex))
	End Function

	Public Function getValueByRow(ByVal row As DataRow) As Integer
		Return CInt(row(colValueIndex))
	End Function

	Public Function getRowIndexByValue(ByVal value As Integer) As Integer
		' A linear scan returns the first row with that value; it stays -1 until IsInitialized is
		' set.
		If IsInitialized Then
			Dim index As Integer = -1
			For i As Integer = 0 To data.Count - 1
				If CInt(data(i).Row(colValueIndex)) = value Then
					index = i
					Exit For
				End If
			Next
			Return index
		Else
			Return -1
		End If
	End Function

	Public Function getRowIndexByText(ByVal text As String, ByVal near As Boolean) As Integer
		If IsInitialized Then
			Dim index As Integer = -1
			text = text.Trim()
			Dim i As Integer
			Dim t As String
			' Near mode finds the row with the longest case-insensitive prefix in common with
			' text; e.g. rows Adams, Baker, Barnes, Cole and text "Bar": Baker reaches 2 chars,
			' Barnes 3 (index 2), and Cole fails at 3, which stops the search.
			If near Then
				Dim minrepeat As Integer = 0
				For i = 0 To data.Count - 1
					t = CStr(data(i).Row(colTextIndex)).Trim
					Dim j As Integer
					Dim break As Boolean
					' j starts at the best length so far; failing at exactly that length ends the
					' whole search, while failing beyond it only moves on to the next row.
					For j = minrepeat To text.Length
						If String.Compare(t, 0, text, 0, j, True) = 0 Then
							If minrepeat < j Then
								minrepeat = j
								index = i
							End If
						ElseIf minrepeat = j Then
							break = True
							Exit For
						Else
							Exit For
						End If
					Next
					If break Then Exit For
				Next
			Else
				' Exact mode compares trimmed text case-sensitively, and the first match wins.
				For i = 0 To data.Count - 1
					If CStr(data(i).Row(colTextIndex)).Trim = text Then
						index = i
						Exit For
					End If
				Next
			End If
			Return index
		Else
			Return -1
		End If
	End Function

	Private _readonly As Boolean = False
	Public Property IsReadOnly() As Boolean
		Get
			Return _readonly
		End Get
		Set(ByVal Value As Boolean)
			_readonly = Value
			' The button is disabled too, so the dialog cannot change a read-only value.
			TxText.ReadOnly = Value
			BtLookUp.Enabled = Not Value
		End Set
	End Property

	Private _text As String

	Private Sub TxText_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxText.Validating
		' Проверка txtext на реальность ввода 
		' Вызов лукапа, если данная строка никаких известных значений в базе не имеет

		If TxText.Text.Trim <> Trim(_text) Then
			' Если текст не пустой, то проверяем его на предмет наличия в справочнике
			If TxText.Text.Trim = "" Then
				' Emptying the box clears the value.
				ChangeValue2(-1, True)
			Else
				Dim r As Integer
				' проверка на полное совпадение
				r = GetValueByText(TxText.Text.Trim)

				' An exact match is committed without opening the dialog.
				If r >= 0 Then
					ChangeValue2(r, True)
				Else
					' проверка на неполное совпадение
					Dim index As Integer = getRowIndexByText(TxText.Text.Trim, True)
					' With no exact match, the dialog opens on the best prefix row; if nothing
					' matches, value -1 is passed.
					r = OpenLookUpWindow(getValueByIndex(index))

					' Вызов справочника с найденным элементом
					If r >= 0 Then
						ChangeValue2(r, True)
					Else
						' Cancelling keeps focus in the box so unresolved text is not left behind;
						' Escape restores the committed text.
						e.Cancel = True
					End If
				End If
			End If
		End If
	End Sub
	Private _value As Integer

	Protected Overridable Function GetDataForLookup() As DataView
		Return Nothing
	End Function
	Protected Property data() As DataView
		Get
			If _data Is Nothing Then
				' Rows are loaded lazily on first access, and column positions are cached at the
				' same time.
				_data = GetDataForLookup()
				colValueIndex = _data.Table.Columns.IndexOf(colValue)
				colTextIndex = _data.Table.Columns.IndexOf(colText)
			End If
			Return _data
		End Get
		Set(ByVal Value As DataView)
			_data = Value
		End Set
	End Property

	Public Property Text() As String
		Get
			Return _text
		End Get
		Set(ByVal Value As String)
			' Only an exact match is accepted; anything else clears the control. No ValueChanged
			' is raised in either case.
			Dim r As Integer = GetValueByText(Value)
			If r >= 0 Then
				_text = Value
				_value = r
				TxText.Text = Value
			Else
				_text = ""
				_value = r
				TxText.Text = ""
			End If
		End Set
	End Property

    Protected Overridable Function GetValueByText(ByVal text As String) As Integer
        Return getValueByIndex(getRowIndexByText(text, False))
    End Function

    Protected Overridable Function GetTextByValue(ByVal value As Integer) As String
        Return getTextByIndex(getRowIndexByValue(value))
    End Function

    Public Property Value() As Integer
        Get
            Return _value
        End Get
        Set(ByVal Value As Integer)
            ChangeValue2(Value, False)
        End Set
    End Property

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' При нажатии на ESC откатываем изменения (заместо того, чтобы закрывать форму)
        Dim rst As Boolean = False
        ' Escape reverts only uncommitted typing, and returning True consumes the key so the form
        ' does not act on it; with nothing to revert, the key passes through.
        If keyData = Keys.Escape AndAlso _text <> TxText.Text Then
            TxText.Text = _text
            rst = True
        End If

        If rst Then
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function
End Class
