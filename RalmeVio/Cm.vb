' Provides two drop-down-list combo boxes that keep parallel data beside their displayed items.
' ComboBox1Column stores an integer id and a text id for each caption. Selecting by row, by
' caption, by id or through the control itself all go through SelectRow, which copies the chosen
' row's data into public fields. CmTime builds a list of times, either from a start, an end and a
' step in minutes or from a SchProvDay. It keeps the minute values in arMinutes beside captions
' made by Main.GetLongTimeFromMinutes and tracks the selection in ValueMinutes and ValueLongTime.
' CmTime can also cover itself with a read-only TextBox while disabled.
Imports System.Windows.Forms
Imports System.ComponentModel

<System.ComponentModel.DesignerCategory("code")> _
Public Class ComboBox1Column
Inherits ComboBox
    ''' <summary>
    ''' TextId, SelectedRow and Value describe the selected row: its text id, its one-based row
    ''' number and its id. When no row is selected they hold empty, 0 and 0.
    ''' </summary>
    Public TextId As String
    Public Count As Integer
    Public SelectedRow As Integer
    Public Value As Integer

    ''' <summary>
    ''' These three lists run parallel to Items, so index i of each belongs to item i. Only Clear
    ''' creates them, so Clear must run before the first Add.
    ''' </summary>
    Private arDataText As ArrayList
    Private arDataId As ArrayList
    Private arDataTextId As ArrayList
    Public IsDroppedDown As Boolean = False


    Public Sub New()

        MyBase.New()

        Me.AllowDrop = True

        DropDownWidth = 150
        IntegralHeight = False

        SelectedIndex = -1
        DropDownStyle = ComboBoxStyle.DropDownList

        AddHandler SelectedIndexChanged, _
            New System.EventHandler(AddressOf OnSelectedIndexChanged)


    End Sub
    Public Sub Clear()
        Items.Clear()
        Text = ""
        TextId = ""
        Count = 0
        SelectedRow = 0
        Value = 0
        arDataText = New ArrayList(0)
        arDataId = New ArrayList(0)
        arDataTextId = New ArrayList(0)

    End Sub
    Public Sub Disable()
        Enabled = False
    End Sub
    Public Sub Enable()
        Enabled = True
    End Sub
    Public Sub Add(ByVal nId As Integer, ByVal sText As String)
        Items.Add(sText)
        arDataId.Add(nId)
        arDataText.Add(sText)
        arDataTextId.Add("")
        Count += 1
    End Sub
    Public Sub Add(ByVal nID As Integer, ByVal sText As String, ByVal sTextID As String)
        Items.Add(sText)
        arDataText.Add(sText)
        arDataId.Add(nID)
        arDataTextId.Add(sTextID)
        Count += 1
    End Sub
    ''' <summary>
    ''' Row numbers are one-based. A row below 1, or any row when the list is empty, clears the
    ''' selection, and a row past the end is clamped to the last one. For example, with Count 3,
    ''' SelectRow(5) selects row 3 at index 2 and sets Value to that row's id.
    ''' </summary>
    Public Sub SelectRow(ByVal lnRow As Integer)
        If lnRow < 1 Or Count = 0 Then
            SelectedIndex = -1
            TextId = ""
            SelectedRow = 0
            Value = 0
            Return
        End If
        If lnRow > Count Then
            lnRow = Count
        End If

        SelectedIndex = lnRow - 1
        TextId = arDataTextId(lnRow - 1)
        SelectedRow = lnRow
        Value = arDataId(lnRow - 1)

    End Sub
    ''' <summary>
    ''' Trims and upper-cases both sides before comparing, so " abc " matches "ABC". The first match
    ''' wins, and no match leaves lnRow at 0, which SelectRow turns into an empty selection.
    ''' </summary>
    Public Sub SelectRow(ByVal sText As String)
        Dim lnRow As Integer
        sText = sText.Trim.ToUpper

        If Count = 0 Then
            lnRow = 0
        Else
            For i As Integer = 0 To Count - 1
                If CStr(arDataText(i)).Trim.ToUpper = sText Then
                    lnRow = i + 1
                    Exit For
                End If
            Next i
        End If

        SelectRow(lnRow)
    End Sub
    Public Sub SelectRowById(ByVal nId As Integer)
        Dim lnRow As Integer

        If Count = 0 Then
            lnRow = 0
        Else
            For i As Integer = 0 To Count - 1
                If CInt(arDataId(i)) = nId Then
                    lnRow = i + 1
                    Exit For
                End If
            Next i
        End If

        SelectRow(lnRow)
    End Sub
    Private Sub OnSelectedIndexChanged(ByVal sender As System.Object, _
                                   ByVal e As System.EventArgs)


        ' SelectedIndex is zero-based while SelectRow is one-based, so the +1 converts between
        ' them; an index of -1 becomes row 0 and clears the fields.
        SelectRow(SelectedIndex + 1)
    End Sub
    Private Sub OnKeyPress(ByVal sender As System.Object, _
                            ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = Chr(&H1B) Then 'escape
            IsDroppedDown = False
        End If
        If e.KeyChar = Chr(&HD) Then 'enter

            ' If Space opened the list, Enter only clears the flag and stays on this control.
            ' Otherwise focus moves forward to the next tab stop, wrapping at the end.
            If IsDroppedDown Then
                IsDroppedDown = False

                Return
            End If

            Parent.SelectNextControl(Me, True, True, True, True)
            IsDroppedDown = False

            Return
        End If
        If e.KeyChar = Chr(&H20) Then 'space

            If DroppedDown Then
                DroppedDown = False
                IsDroppedDown = False
            Else
                DroppedDown = True
                IsDroppedDown = True
            End If
        End If

    End Sub

End Class
Public Class CmTime
Inherits ComboBox
    Private _ReadOnlyAndDisabled As Boolean = False
    ''' <summary>
    ''' ValueMinutes and ValueLongTime hold the selected entry's minutes and caption. When nothing
    ''' is selected they hold -1 and eight spaces.
    ''' </summary>
    Public ValueMinutes As Integer
    Public ValueLongTime As String
    Public arMinutes As ArrayList
    ''' <summary>
    ''' Stays False while a reload runs, so the SelectedIndexChanged handler ignores the index
    ''' changes that loading makes.
    ''' </summary>
    Public IsLoaded As Boolean = False
    Public IsData As Boolean = False
    Public IsAddFirstTimeBlock As Boolean = True
    Public IsAddLastTimeBlock As Boolean = True
    Public IntervalMinutes As Integer = 60
    Public MinutesFr As Integer = 0
    Public MinutesTo As Integer = 1440
    Public IsEmptyValue As Boolean = False
    Public WithEvents TxReadOnly As TextBox
    Public MyParent As Form = Parent
    Public Sub New()
        DropDownStyle = ComboBoxStyle.DropDownList
        TxReadOnly = New TextBox
        TxReadOnly.TabIndex = 0
        TxReadOnly.TabStop = False
        TxReadOnly.Visible = False
        TxReadOnly.BorderStyle = BorderStyle.None
        TxReadOnly.Multiline = True
        TxReadOnly.ReadOnly = True
        TxReadOnly.BringToFront()
    End Sub
    Public Sub New(ByVal oMyParent As Form)
        MyParent = oMyParent
        DropDownStyle = ComboBoxStyle.DropDownList
        TxReadOnly = New TextBox
        TxReadOnly.TabIndex = 0
        TxReadOnly.TabStop = False
        TxReadOnly.Visible = False
        TxReadOnly.BorderStyle = BorderStyle.None
        TxReadOnly.Multiline = True
        TxReadOnly.ReadOnly = True
        ' Only this constructor adds the text box to a form's Controls, which the box needs in
        ' order to appear on screen.
        MyParent.Controls.Add(TxReadOnly)
        TxReadOnly.BringToFront()
    End Sub
    Public Sub RefreshText()
        TxReadOnly.Text = Text
    End Sub

    ''' <summary>
    ''' The loop does not stop early, so if a value appears twice the later index wins. For example,
    ''' with arMinutes 480, 540, 600, passing 540 selects index 1 and copies its caption, while 500
    ''' matches nothing and clears the selection.
    ''' </summary>
    Public Sub SetValueMunites(ByVal nValueMinutes As Integer)
        Dim lnSelectedIndex As Integer = -1

        BeginUpdate()
        For i As Integer = 0 To arMinutes.Count - 1
            If CInt(arMinutes(i)) = nValueMinutes Then
                lnSelectedIndex = i
            End If
        Next i
        ' With IsEmptyValue set, the selection is forced empty whenever Main.SH's BreakFr, BreakTo
        ' and WorkTimeFr are all equal, whatever value was asked for.
        If IsEmptyValue And
         Main.SH.BreakFr = Main.SH.BreakTo And Main.SH.BreakFr = Main.SH.WorkTimeFr Then
            SelectedIndex = -1
            Me.ValueMinutes = -1
            ValueLongTime = "        "
        Else
            If lnSelectedIndex > -1 Then
                SelectedIndex = lnSelectedIndex
                Me.ValueMinutes = nValueMinutes
                ValueLongTime = CStr(Items(lnSelectedIndex))
            Else
                SelectedIndex = -1
                Me.ValueMinutes = -1
                ValueLongTime = "        "
            End If
        End If
        RefreshText()
        EndUpdate()

    End Sub
    Public Sub ReLoadData()
        ReLoadData(ValueMinutes)
    End Sub
    ''' <summary>
    ''' Builds the list from the TimeFr of each entry in d, taking MinutesFr from the first entry
    ''' and MinutesTo from the last. Unlike the stepped overload, it adds no blank entry and skips
    ''' the Main.SH check.
    ''' </summary>
    Public Sub ReLoadData(ByVal nValueMinutes As Integer, ByVal d As SchProvDay)

        Dim I As Integer
        Dim bln As Boolean
        Dim nMin As Integer
        Dim lnMeSelectedIndex As Integer = -1

        IsData = False
        IsLoaded = False
        BeginUpdate()

        arMinutes = Nothing
        arMinutes = New ArrayList
        Items.Clear()
        If d.Count < 1 Then
            Main.mse("Er454")
            SelectedIndex = -1
            EndUpdate()
            IsLoaded = True
            Return
        End If

        If d(0).TimeFr < 0 Then
            Main.mse("Er421:" & CStr(d(0).TimeFr))
            MinutesFr = 0
        Else
            MinutesFr = d(0).TimeFr
        End If
        If d(d.Count - 1).TimeFr < 0 Then
            Main.mse("Er422:" & CStr(d(d.Count - 1).TimeFr))
            MinutesTo = 0
        Else
            MinutesTo = d(d.Count - 1).TimeFr
        End If
        If MinutesFr = 0 And MinutesTo = 0 Then
            SelectedIndex = -1
            EndUpdate()
            IsLoaded = True
            Return
        End If


        ' A negative request becomes the first time, and one past 1440 becomes the last time, or
        ' one interval before it when the last entry is left out. For example, with MinutesTo
        ' 1020, IntervalMinutes 60 and IsAddLastTimeBlock False, a request of 1500 becomes 960.
        If nValueMinutes < 0 Then
            nValueMinutes = MinutesFr
        End If
        If nValueMinutes > 1440 Then
            If IsAddLastTimeBlock Then
                nValueMinutes = MinutesTo
            Else
                nValueMinutes = MinutesTo - IntervalMinutes
            End If
        End If

        lnMeSelectedIndex = -1

        For I = 0 To d.Count - 1
            nMin = d(I).TimeFr
            bln = True
            If nMin = MinutesFr AndAlso IsAddFirstTimeBlock = False Then
                bln = False
            End If
            If nMin = MinutesTo AndAlso IsAddLastTimeBlock = False Then
                bln = False
            End If
            If bln Then
                arMinutes.Add(nMin)
                Items.Add(Main.GetLongTimeFromMinutes(nMin))
                If nMin = nValueMinutes Then
                    lnMeSelectedIndex = arMinutes.Count - 1
                End If
            End If
        Next I

        If lnMeSelectedIndex > -1 Then
            SelectedIndex = lnMeSelectedIndex
            Me.ValueMinutes = nValueMinutes
            ValueLongTime = CStr(Items(lnMeSelectedIndex))
        Else
            SelectedIndex = -1
            Me.ValueMinutes = -1
            ValueLongTime = "        "
        End If

        EndUpdate()
        IsData = True
        IsLoaded = True

    End Sub
    ''' <summary>
    ''' Steps from MinutesFr to MinutesTo by IntervalMinutes: 480 to 720 by 60 gives 480, 540, 600,
    ''' 660 and 720. With IsAddFirstTimeBlock False, 480 is dropped. For 480 to 700 the last entry
    ''' is 660, so the last-entry check never fires.
    ''' </summary>
    Public Sub ReLoadData(ByVal nValueMinutes As Integer)
        Dim I As Integer
        Dim bln As Boolean
        Dim lnMeSelectedIndex As Integer = -1

        IsData = False
        IsLoaded = False
        BeginUpdate()

        arMinutes = Nothing
        arMinutes = New ArrayList
        Items.Clear()

        If MinutesFr < 0 Then
            Main.mse("Er421:" & CStr(MinutesFr))
            MinutesFr = 0
        End If
        If MinutesTo < 0 Then
            Main.mse("Er422:" & CStr(MinutesTo))
            MinutesTo = 0
        End If

        If MinutesFr = 0 And MinutesTo = 0 Then
            SelectedIndex = -1
            EndUpdate()
            IsLoaded = True
            Return
        End If


        If nValueMinutes < 0 Then
            nValueMinutes = MinutesFr
        End If
        If nValueMinutes > 1440 Then
            If IsAddLastTimeBlock Then
                nValueMinutes = MinutesTo
            Else
                nValueMinutes = MinutesTo - IntervalMinutes
            End If
        End If

        ' The blank entry sits at index 0, which shifts every time entry after it by one in both
        ' Items and arMinutes.
        If IsEmptyValue Then
            arMinutes.Add(-1)
            Items.Add("")
        End If

        lnMeSelectedIndex = -1

        For I = MinutesFr To MinutesTo Step IntervalMinutes
            bln = True
            If I = MinutesFr AndAlso IsAddFirstTimeBlock = False Then
                bln = False
            End If
            If I = MinutesTo AndAlso IsAddLastTimeBlock = False Then
                bln = False
            End If
            If bln Then
                arMinutes.Add(I)
                Items.Add(Main.GetLongTimeFromMinutes(I))
                If I = nValueMinutes Then
                    lnMeSelectedIndex = arMinutes.Count - 1
                End If
            End If
        Next I

        If IsEmptyValue And
         Main.SH.BreakFr = Main.SH.BreakTo And Main.SH.BreakFr = Main.SH.WorkTimeFr Then
            SelectedIndex = -1
            Me.ValueMinutes = -1
            ValueLongTime = "        "
        Else
            If lnMeSelectedIndex > -1 Then
                SelectedIndex = lnMeSelectedIndex
                Me.ValueMinutes = nValueMinutes
                ValueLongTime = CStr(Items(lnMeSelectedIndex))

            Else
                SelectedIndex = -1
                Me.ValueMinutes = -1
                ValueLongTime = "        "
            End If
        End If
        EndUpdate()
        IsData = True
        IsLoaded = True

    End Sub
    ''' <summary>
    ''' Copies the chosen entry's minutes and caption into the public fields and into the read-only
    ''' box, but only after loading has finished.
    ''' </summary>
    Private Sub CmTime_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles MyBase.SelectedIndexChanged
        If IsLoaded Then
            If SelectedIndex > -1 Then
                ValueMinutes = CInt(arMinutes(SelectedIndex))
                ValueLongTime = CStr(Items(SelectedIndex))
            Else
                SelectedIndex = -1
                Me.ValueMinutes = -1
                ValueLongTime = "        "
            End If
            TxReadOnly.Text = ValueLongTime
        End If
    End Sub
    Public Property ReadOnlyAndDisabled() As Boolean
        Get
            Return _ReadOnlyAndDisabled
        End Get
        Set(ByVal Value As Boolean)

            _ReadOnlyAndDisabled = Value
            ' Lays the box over the combo, inset 4 pixels from its left and top, 25 pixels
            ' narrower and 5 lower, and gives it the combo's tab position. For example, a combo at
            ' 100, 50 sized 120 by 21 gets a box at 104, 54 sized 95 by 16. The box lines up only
            ' when both controls share a container.
            If _ReadOnlyAndDisabled Then
                TxReadOnly.Left = Me.Left + 4
                TxReadOnly.Top = Me.Top + 4
                TxReadOnly.Width = Me.Width - 25
                TxReadOnly.Text = Text
                TxReadOnly.Height = Me.Height - 5
                TxReadOnly.TabIndex = Me.TabIndex
                TxReadOnly.TabStop = Me.TabStop
                Me.Enabled = False
                TxReadOnly.Visible = True
            Else
                ' Hides the box, gives back its tab position and re-enables the combo.
                TxReadOnly.TabIndex = 0
                TxReadOnly.TabStop = False
                Me.Enabled = True
                TxReadOnly.Visible = False
            End If
        End Set
    End Property


End Class
