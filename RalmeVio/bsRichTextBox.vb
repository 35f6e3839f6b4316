' A rich text box that pastes clipboard text as plain text and expands typed shortcuts. Alt+A
' starts capturing, the KeyDown handler collects the names of the keys typed, and Enter replaces
' the typed text with the expansion found by Main.DM.AutoCompletes. ProcessCmdKey and KeyDown
' share StartPosition, Shortcut, KeysPressed and IsBeginShortcut, and each press of Alt+A resets
' them.
Imports System.Windows.Forms

Public Class bsRichTextBox
    Inherits System.Windows.Forms.RichTextBox

    ''' <summary>
    ''' The kind of text the box is for. AnyChar, the only kind the forms set, takes every
    ''' character.
    ''' </summary>
    Public Enum FieldDataType
        AnyChar
    End Enum
    Public Property DataType As FieldDataType = FieldDataType.AnyChar

    Private IsBeginShortcut As Boolean = False
    Private Shortcut As String = ""
    Private StartPosition As Integer = 0
    Private KeysPressed As Integer = 0
    ''' <summary>
    ''' Read while the control is being built, before it holds any text, and restored whenever a
    ''' shortcut ends.
    ''' </summary>
    Private ColorDef As Color = Me.SelectionColor
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim ReturnValue As Boolean
        If (keyData And (Keys.V Or Keys.Control)) = (Keys.V Or Keys.Control) Or (keyData And (Keys.Insert Or Keys.Shift)) = (Keys.Insert Or Keys.Shift) Then

            ' Clearing the clipboard and writing the text back leaves only the plain-text format,
            ' so the paste that follows brings no formatting.
            If Clipboard.ContainsText() Then
                Dim ClipText As String
                ClipText = Clipboard.GetText()
                Clipboard.Clear()
                Clipboard.SetText(ClipText)
            End If
        End If

        If (keyData And (Keys.S Or Keys.Alt)) = (Keys.S Or Keys.Alt) Then
            ReturnValue = False

        ElseIf (keyData And (Keys.C Or Keys.Alt)) = (Keys.C Or Keys.Alt) Then
            ReturnValue = False

        ElseIf (keyData And (Keys.D Or Keys.Alt)) = (Keys.D Or Keys.Alt) Then
            ReturnValue = False

        ElseIf (keyData And Keys.KeyCode) = Keys.A AndAlso (keyData And Keys.Alt) = Keys.Alt Then
            ' Text typed from here on is drawn dark orange, and returning True stops Alt+A from
            ' reaching the base handling.
            IsBeginShortcut = True
            Shortcut = ""
            StartPosition = Me.SelectionStart
            KeysPressed = 0
            Me.SelectionColor = Color.DarkOrange
            ReturnValue = True

        ElseIf (keyData And Keys.Alt) = (Keys.Alt) Then
            ReturnValue = False
        ElseIf (keyData And Keys.KeyCode) = (Keys.Enter) AndAlso IsBeginShortcut = True Then
            Dim Text As String
            ' This covers everything typed since Alt+A, measured to the caret; e.g. a start of 10
            ' and a caret at 12 removes two characters.
            Dim TypedLength As Integer = Me.SelectionStart - StartPosition
            Text = Main.DM.AutoCompletes.GetAutoCompleteText(Shortcut)
            If Text.Trim() <> "" Then
                Me.Text = Me.Text.Remove(StartPosition, TypedLength)
                Me.Text = Me.Text.Insert(StartPosition, Text)
                IsBeginShortcut = False
                Me.SelectionStart = StartPosition + Text.Length
                Me.SelectionColor = ColorDef
            End If
            ' Enter is consumed even when no expansion is found, and shortcut mode stays on.
            ReturnValue = True
        Else
            ReturnValue = MyBase.ProcessCmdKey(msg, keyData)
        End If
        Return ReturnValue
    End Function

    Private Sub bsRichTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If IsBeginShortcut = True Then
            Shortcut &= e.KeyCode.ToString
            KeysPressed += 1
            ' The eleventh key ends capture and restores the color.
            If KeysPressed > 10 Then
                IsBeginShortcut = False
                Me.SelectionColor = ColorDef
            End If
        End If
    End Sub

    Public Sub InsertAutoComplete(ByVal AutoCompl As arAutoCompletes.drAutoComplete)
        Dim InsertPosition As Integer = Me.SelectionStart
        Me.Text = Me.Text.Insert(InsertPosition, AutoCompl.Text)
        IsBeginShortcut = False
        Me.SelectionStart = InsertPosition + AutoCompl.Text.Length
    End Sub

End Class
