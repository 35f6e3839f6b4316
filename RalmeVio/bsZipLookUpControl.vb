' Base for a lookup control that binds a text box, an extra text box, a dash label and a picker
' button to a DataView from which a subclass names an integer id column and a text column. The
' control keeps an id (_value) and its display text (_text) in step: leaving the text box resolves
' typed text to an id by exact match, and the picker opens FrLookUp on the current row and takes
' the chosen row's id. Changes made by the user raise ValueChanged, while setting Value or Text
' from code does not. A subclass must supply the column names and the data, and must set
' IsInitialized, or every lookup returns -1.
Imports System.ComponentModel
Imports System.Windows.Forms

Public MustInherit Class bsZipLookUpControl

    Protected colText As String
    Protected colValue As String
    ''' <summary>
    ''' These are column ordinals resolved from colValue and colText whenever the view is loaded;
    ''' IndexOf gives -1 for a name that is not found.
    ''' </summary>
    Private colValueIndex As Integer
    Private colTextIndex As Integer

    ''' <summary>
    ''' This is the cached view, filled on first read of data and cleared again when the window
    ''' handle is destroyed.
    ''' </summary>
    Private _data As DataView

    ''' <summary>
    ''' It is called from the constructor before InitializeComponent, so the child controls do not
    ''' exist yet while it runs, and its return value is ignored.
    ''' </summary>
    Protected Overloads MustOverride Function Initialize() As Boolean

    Protected browseinfo As bsDataGrid.bsBrowseInfo
    ''' <summary>
    ''' While this is False, getRowIndexByValue and getRowIndexByText return -1, so no text or id
    ''' can be resolved.
    ''' </summary>
    Protected IsInitialized As Boolean = False

    Protected cLookupCaption As String

    ''' <summary>
    ''' The event is raised only from interactive paths (the picker or validation of the text box)
    ''' and passes the new id and text.
    ''' </summary>
    Public Event ValueChanged(ByRef data As bsLookUpControl.bsLookUpResultData)

#Region "Properties"

    ''' <summary>
    ''' The getter loads the view through GetDataForLookup on first use and resolves the column
    ''' ordinals; the setter does not recompute them, so a view assigned with a different column
    ''' layout keeps the old ordinals until it is set to Nothing and read again.
    ''' </summary>
    Protected Property data As DataView
        Get
            If _data Is Nothing Then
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

    Private _readonly As Boolean = False
    ''' <summary>
    ''' Setting this applies read-only to both text boxes and disables the picker, so the value
    ''' cannot be changed through the UI.
    ''' </summary>
    Public Property IsReadOnly() As Boolean
        Get
            Return _readonly
        End Get

        Set(ByVal value As Boolean)
            _readonly = value

            TxText.ReadOnly = value
            TxTextExt.ReadOnly = value
            BtLookUp.Enabled = Not value
        End Set
    End Property

    Dim _text As String
    Public Property Text As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            ' The text is always stored and shown; only the id depends on the match. For example,
            ' "Smith" on a row with id 12 gives _value 12, while unmatched text keeps the text and
            ' sets _value to -1, with no event.
            Dim val As Integer = GetValueByText(value)

            If val >= 0 Then
                _text = value
                _value = val
                TxText.Text = value
            Else
                _text = value
                _value = -1
                TxText.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' This has no backing field; it reads and writes TxTextExt directly.
    ''' </summary>
    Public Property TextExt() As String
        Get
            Return TxTextExt.Text
        End Get
        Set(ByVal Value As String)
            TxTextExt.Text = Value
        End Set
    End Property

    Dim _value As Integer
    Public Property Value() As Integer
        Get
            Return Me._value
        End Get
        Set(ByVal Value As Integer)
            ' At design time the setter does nothing. At run time it goes through ChangeValue2
            ' without raising ValueChanged.
            If Not Main.IsDesign Then
                ChangeValue2(Value, False)
            End If
        End Set
    End Property

#End Region

    Public Sub New()
        Initialize()

        ' If Initialize assigned _data directly, the ordinals are resolved here; otherwise the
        ' data getter resolves them lazily.
        If _data IsNot Nothing Then
            colValueIndex = _data.Table.Columns.IndexOf(colValue)
            colTextIndex = _data.Table.Columns.IndexOf(colText)

        End If

        'This call is required by the Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub


    Private Sub bsZipLookUpControl_HandleDestroyed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.HandleDestroyed
        ' Clearing the cache makes the next read of data call GetDataForLookup again.
        data = Nothing
    End Sub

    Private Sub bsLookUpControl_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        RePos()
    End Sub


    ''' <summary>
    ''' The layout runs from right to left: the picker sits flush right, TxTextExt 5 px to its left,
    ''' and TxText fills from 0 to 10 px short of TxTextExt, with the dash in that gap. Everything
    ''' is centred vertically. For example, with Width 300, a picker 25 wide and TxTextExt 60 wide,
    ''' the picker Left is 275, TxTextExt Left is 210 and TxText Width is 200. The guard matters
    ''' because SizeChanged can fire before InitializeComponent has created the children.
    ''' </summary>
    Private Sub RePos()
        If TxText Is Nothing OrElse TxTextExt Is Nothing OrElse BtLookUp Is Nothing Then Return

        TxText.Left = 0
        TxText.Top = (Height - TxText.Height) \ 2

        BtLookUp.Left = Width - BtLookUp.Width
        BtLookUp.Top = (Height - BtLookUp.Height) \ 2

        TxTextExt.Left = BtLookUp.Left - TxTextExt.Width - 5
        TxTextExt.Top = (Height - TxTextExt.Height) \ 2

        TxText.Width = TxTextExt.Left - TxText.Left - 10

        LbDash.Left = TxText.Left + TxText.Width
        LbDash.Top = TxText.Top
    End Sub

    Private Sub BtLookUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtLookUp.Click
        Cursor = Cursors.WaitCursor
        ParentForm.Cursor = Cursors.WaitCursor
        Dim value As Integer = OpenLookUpWindow(Me._value)
        ' A cancelled dialog returns -1, which leaves the current id and text untouched.
        If value >= 0 Then
            ChangeValue2(value, True)
        End If
        Cursor = Cursors.Default
        ParentForm.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' An out-of-range index, including -1 from a failed search, gives Nothing, which the two
    ''' functions below turn into Nothing and -1.
    ''' </summary>
    Public Function getRowByIndex(ByVal index As Integer) As DataRow
        If index >= 0 And index < data.Table.Rows.Count Then
            Return data(index).Row
        End If
        Return Nothing
    End Function

    Public Function getTextByIndex(ByVal index As Integer) As String
        Dim row As DataRow = getRowByIndex(index)
        If row Is Nothing Then
            Return Nothing
        End If

        Return getTextByRow(row)
    End Function

    Public Function getValueByIndex(ByVal index As Integer) As Integer
        Dim row As DataRow = getRowByIndex(index)
        If row Is Nothing Then
            Return -1
        End If

        Return getValueByRow(row)
    End Function

    Private Function OpenLookUpWindow(ByVal value As Integer) As Integer
        Cursor = Cursors.WaitCursor

        ' dataIndex is -1 when the current id is not in the data.
        Dim dataIndex As Integer = getRowIndexByValue(value)
        Dim lookup As New FrLookUp(cLookupCaption, data, browseinfo, dataIndex)

        lookup.Width = 380
        lookup.Height = 500

        lookup.ShowDialog(Me)

        Cursor = Cursors.Default

        Dim val As Integer = -1
        If lookup.DialogResult = DialogResult.OK Then
            ' The selected row index is mapped back through the view to its id.
            val = getValueByRow(data(lookup.SelectedRowIndex).Row)
        End If

        lookup.Dispose()

        Return val
    End Function

    ''' <summary>
    ''' For an id of 0 or more, the text is fetched through GetTextByValue; an id that is absent
    ''' gives Nothing, which the text box shows as empty. A negative id sets _value to -1 and leaves
    ''' both _text and the text box as they are.
    ''' </summary>
    Private Sub ChangeValue2(ByVal value As Integer, ByVal interactive As Boolean)
        If value >= 0 Then
            _value = value
            _text = GetTextByValue(value)
            TxText.Text = _text
            Dim data As New bsLookUpControl.bsLookUpResultData(Me._value, Me._text)

            If interactive Then
                RaiseEvent ValueChanged(data)
            End If
        Else
            _value = -1
            _text = _text
            Dim data As New bsLookUpControl.bsLookUpResultData(Me._value, Me._text)
            If interactive Then
                RaiseEvent ValueChanged(data)
            End If

        End If
    End Sub

    Public Function getTextByRow(ByVal row As DataRow) As String
        Return CType(row.Item(colTextIndex), String)
    End Function


    Public Function getValueByRow(ByVal row As DataRow) As Integer
        Return CType(row.Item(colValueIndex), Integer)
    End Function

    Public Function getRowIndexByValue(ByVal value As Integer) As Integer
        ' Returns -1 until a subclass sets IsInitialized. The value column is compared and the
        ' first match wins.
        If IsInitialized Then
            Dim val As Integer = -1
            For i As Integer = 0 To data.Table.Rows.Count - 1
                Dim rVal As Integer = CType(data(i).Row(colValueIndex), Integer)
                If rVal = value Then
                    val = i
                    Exit For
                End If
            Next
            Return val
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Both the search text and each row's text are trimmed. The exact path compares with =, and
    ''' the near path ignores case.
    ''' </summary>
    Public Function getRowIndexByText(ByVal text As String, ByVal near As Boolean) As Integer
        If IsInitialized Then
            Dim val As Integer = -1

            text = text.Trim()

            ' The near path is a longest-prefix search that assumes rows are sorted by text. For
            ' example, with "smi" against Adams, Smith and Smythe: Adams fails at 1 character,
            ' Smith matches 3 characters so val becomes 1, and Smythe fails at the current best
            ' length 3, so the search returns 1 at once. Empty text, or text where no row shares
            ' even the first character, returns -1.
            If near Then
                Dim lastMatchIndex As Integer = 0
                For i As Integer = 0 To data.Table.Rows.Count - 1
                    Dim str As String = CType(data(i).Row(colTextIndex), String).Trim()

                    For j As Integer = lastMatchIndex To text.Length
                        If (String.Compare(str, 0, text, 0, j, True) = 0) Then
                            If (lastMatchIndex < j) Then
                                lastMatchIndex = j
                                val = i
                            End If
                        Else
                            If (lastMatchIndex = j) Then
                                Return val
                            End If
                            Exit For
                        End If
                    Next
                Next
            Else
                For i As Integer = 0 To data.Table.Rows.Count - 1
                    Dim str As String = CType(data(i).Row(colTextIndex), String).Trim()
                    If str = text Then
                        val = i
                        Exit For
                    End If
                Next
            End If

            Return val
        Else
            Return -1
        End If
    End Function

    Private Sub TxText_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles TxText.Validating
        Cursor = Cursors.WaitCursor
        ' Nothing happens unless the trimmed text differs from the stored text, and e.Cancel is
        ' never set.
        If TxText.Text.Trim() <> _text Then
            If TxText.Text.Trim() = "" Then
                ' A blank box clears the id to -1 and raises ValueChanged.
                ChangeValue2(-1, True)
            Else
                Dim val As Integer = GetValueByText(TxText.Text.Trim())
                If val >= 0 Then
                    ChangeValue2(val, True)
                Else
                    ' _text is stored first, because the negative branch of ChangeValue2 keeps
                    ' _text, so the event then reports the unmatched text typed by the user.
                    _text = TxText.Text.Trim()
                    ChangeValue2(val, True)
                End If
            End If
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The data getter dereferences the result, so a subclass must override this or assign data
    ''' before it is first read.
    ''' </summary>
    Protected Overridable Function GetDataForLookup() As DataView
        Return Nothing
    End Function

    ''' <summary>
    ''' This uses an exact match only and returns -1 when nothing matches.
    ''' </summary>
    Protected Overridable Function GetValueByText(ByVal text As String) As Integer
        Dim index As Integer = getRowIndexByText(text, False)
        Return getValueByIndex(index)
    End Function

    ''' <summary>
    ''' This returns Nothing when the id is not found or the control is not yet initialised.
    ''' </summary>
    Protected Overridable Function GetTextByValue(ByVal value As Integer) As String
        Dim index As Integer = getRowIndexByValue(value)
        Return getTextByIndex(index)
    End Function


    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        Dim flag = False
        ' The first Escape after an unvalidated edit restores the stored text and consumes the
        ' key. A second Escape passes on to the form, for example to its cancel button. The
        ' comparison here is untrimmed, unlike in validation.
        If keyData = Keys.Escape AndAlso _text <> TxText.Text Then
            TxText.Text = _text
            flag = True
        End If

        If flag Then
            Return True
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function


End Class
