' Implements the keystroke logic behind the masked boxes. ProcessKey receives the box's text and
' selection by reference, rewrites them for one key event, and reports whether the key was
' consumed. In the mask, '#' and '0' take a digit and 'X' takes any character; backslashes are
' skipped when counting positions, and every other character is a fixed delimiter. Cleared or
' shifted slots are refilled from GetEmptyValidString, which is the mask with '#' and 'X' turned
' into spaces. When AllowUnaryMinus is set, a leading minus is stripped before each edit and
' restored afterwards so that offsets line up with the mask.
Namespace bsMask
    Public Class bsMask
        ''' <summary>
        ''' Mask pattern; it is set only in the constructor, so MaxLength always equals
        ''' getFormatLength.
        ''' </summary>
        Dim mask As String
        Dim MaxLength As Integer


        Sub New(ByVal mask As String)
            Me.mask = mask
            MaxLength = getFormatLength()
        End Sub

        ''' <summary>
        ''' Dispatches on the event kind. Printable input is handled on KeyPress, Backspace and
        ''' Delete do their work on KeyDown, and their KeyUp is reported handled. lIsTxDate matters
        ''' only to the Delete path.
        ''' </summary>
        Overloads Function ProcessKey(ByRef text As bsMaskedTextData, ByVal key As bsMaskedKeyData, ByVal lIsTxDate As Boolean) As bsMaskedResult
            Select Case key.KeyEvent
                Case bsMaskedEvent.KeyPress
                    Select Case key.KeyChar
                        ' Backspace arrives both as a KeyPress character and as a KeyDown; the
                        ' character is ignored here because the KeyDown branch does the editing.
                        Case Chr(Keys.Back)
                        Case Else
                            ' When Control is held, Ctrl+V, Ctrl+C and Ctrl+X arrive as these
                            ' control characters and are routed to paste, copy and cut.
                            If (key.Control And key.KeyChar = Chr(22)) Then
                                Me.paste(text)
                            ElseIf (key.Control And key.KeyChar = Chr(3)) Then
                                Me.copy(text)
                            ElseIf (key.Control And key.KeyChar = Chr(24)) Then
                                Me.cut(text)
                            ElseIf (Me.AllowUnaryMinus And key.KeyChar = "-"c) Then
                                ' A minus is accepted only when everything before the caret is
                                ' blank and the text does not already start with one; in '
                                ' 12.50', caret 2 qualifies and caret 3 does not.
                                If (text.SelectionStart = 0 Or text.Text.Substring(0, text.SelectionStart).Trim = "") AndAlso text.Text.Chars(0) <> "-"c Then
                                    ProcessSelectionDrop(text)
                                    If text.Text.Chars(0) <> "-"c Then
                                        ' The minus is prepended rather than placed at the caret,
                                        ' so it always sits at index 0, where RemoveUnaryMinus
                                        ' looks for it.
                                        text.Text = "-" & text.Text
                                        text.SelectionStart = 1 '//We have added a minus at the start of the string, so shift the caret forward by one character
                                        Return bsMaskedResult.Handled
                                    End If
                                End If
                            Else
                                ' Any highlighted text is cleared first, so typing over a
                                ' selection replaces it.
                                ProcessSelectionDrop(text)

                                Dim negative As Boolean = RemoveUnaryMinus(text)

                                '//If the character entered is not a delimiter, move to the next suitable position
                                If Not IsDelimiterChar(key.KeyChar) Then
                                    ' Example with '(###) ###-####': caret 0 sits on '(', so
                                    ' typing '5' first moves the caret to 1. Stepping stops at a
                                    ' placeholder or past the mask end, where getFormatChar
                                    ' returns ''.
                                    While IsDelimiterChar(text, 0)
                                        text.SelectionStart += 1
                                    End While
                                End If

                                '//Get a temporary copy of the SelectionStart. This is because when we paste data ending with a delimiter
                                '//(eg. text is "(1234) 987-654" and we select the entire text and paste "987-654"),
                                '//the caret position goes out of the maximum allowed text and gets reset to zero when we set
                                '//the Text. Fortunately insertChar pads the string to the appropriate length, so we don't
                                '//have to worry about it
                                Dim temp As Integer = text.SelectionStart

                                Dim isHandled As Boolean = False
                                ' The mask position under the caret decides: '#' and '0' accept
                                ' digits, 'X' accepts anything, and delimiters or positions past
                                ' the mask accept nothing.
                                If isAllowedChar(text, key, 0) Then
                                    If OverWriteMode Then
                                        ' Overwrite mode replaces the character in the slot;
                                        ' insert mode shifts the rest of the field right, up to
                                        ' its delimiter.
                                        text.Text = Me.replaceChar(text.Text, temp, key.KeyChar)
                                    Else
                                        text.Text = Me.insertChar(text.Text, temp, key.KeyChar)
                                    End If
                                    text.SelectionStart = temp + 1
                                    isHandled = True
                                Else
                                    If IsDelimiterChar(key.KeyChar) Then
                                        '//If the character pressed is a delimiter, find the next delimiter in the mask
                                        '//and move the caret to it's immediately next position
                                        Dim pos As Integer = findDelimiterOffset(text.SelectionStart, 1, key.KeyChar)
                                        ' Example with '##/##/####': at caret 0, typing '/' finds
                                        ' the slash at 2; with ClearTextOnEnterDelimiter, slots 0
                                        ' and 1 are blanked and the caret lands on 3. A delimiter
                                        ' not found ahead of the caret leaves text and caret
                                        ' unchanged, but the key is still consumed.
                                        If pos >= 0 Then
                                            If ClearTextOnEnterDelimiter Then text.Text = Me.ClearText(text.Text, text.SelectionStart, pos - text.SelectionStart, True)
                                            text.SelectionStart = pos + 1
                                        End If
                                        isHandled = True
                                    Else
                                        '//Incorrect character entered. Simply ignore this message
                                        isHandled = True
                                    End If
                                End If

                                ' The minus is put back even for rejected keys, because it was
                                ' stripped before the checks.
                                AddUnaryMinus(text, negative)

                                If isHandled Then
                                    Return bsMaskedResult.Handled
                                Else
                                    Return bsMaskedResult.Unhandled
                                End If
                            End If
                    End Select
                Case bsMaskedEvent.KeyDown
                    Select Case key.KeyCode
                        ' The selection is cleared first, and a Backspace right after a leading
                        ' minus removes only the minus.
                        Case (Keys.Back)
                            ProcessSelectionDrop(text)

                            If AllowUnaryMinus AndAlso text.SelectionStart = 1 AndAlso text.Text.Chars(0) = "-"c Then
                                RemoveUnaryMinus(text)
                                Return bsMaskedResult.Handled

                            Else
                                Dim negative As Boolean = RemoveUnaryMinus(text)

                                '//If the preceding character is a delimiter, then move back to the next suitable position
                                While IsDelimiterChar(text, -1)
                                    ' With '12/05/2024' and the caret at 3, the caret first steps
                                    ' back to 2, so the digit before the slash is the one erased.
                                    text.SelectionStart -= 1
                                End While

                                ' At the start of the text there is nothing to erase.
                                If text.SelectionStart > 0 Then
                                    Dim i As Integer = findDelimiterOffset(text.SelectionStart, 1)

                                    ' The search starts at the caret, so i is -1, the caret
                                    ' itself, or a later position. In every branch the character
                                    ' before the caret is replaced by its template character and
                                    ' the length is kept; '12/05/2024' with the caret at 2 becomes
                                    ' '1 /05/2024'.
                                    If i < 0 Or i > text.SelectionStart Then
                                        text.SelectionStart -= 1
                                        Dim head As String = text.Text.Substring(0, text.SelectionStart)
                                        Dim tail As String = text.Text.Substring(text.SelectionStart + 1)
                                        text.Text = head & GetEmptyChar(text.SelectionStart) & tail
                                    Else
                                        '//Move the caret back by one position and substitute the character
                                        '//Then shift the entire last portion from mask starting at the caret position
                                        text.SelectionStart -= 1
                                        Dim head As String = text.Text.Substring(0, text.SelectionStart)
                                        Dim middle As String = text.Text.Substring(text.SelectionStart + 1, i - text.SelectionStart - 1)
                                        Dim tail As String = text.Text.Substring(i)
                                        text.Text = head & middle & GetEmptyChar(text.SelectionStart) & tail
                                    End If
                                End If
                                AddUnaryMinus(text, negative)
                            End If
                        Case (Keys.Delete)
                            ' With a selection, Delete only clears the highlighted span to
                            ' template characters.
                            If text.SelectionLength > 0 Then
                                '//If there is any highlighted selection, delete all the highlighted portion
                                ProcessSelectionDrop(text)

                            Else
                                If (AllowUnaryMinus And text.SelectionStart = 0) Then
                                    '//If the caret is at start position and we press delete and we are unary minus enabled
                                    '//simply delete the unary minus sign
                                    If text.Text.Chars(0) = "-"c Then
                                        RemoveUnaryMinus(text)
                                        Return bsMaskedResult.Handled
                                    End If
                                End If


                                Dim negative As Boolean = RemoveUnaryMinus(text)
                                ' Nothing is deleted when the caret is on a delimiter or at the
                                ' end of the text.
                                If Not IsDelimiterChar(text, 0) And text.SelectionStart < text.Text.Length Then
                                    '//First find the next delimiter after the current caret position
                                    Dim i As Integer = findDelimiterOffset(text.SelectionStart, 1)
                                    ' No delimiter ahead means the caret is in the last field. For
                                    ' a date call, offsets above 5 are the year digits of
                                    ' '##/##/####'; these slide left and a space is appended.
                                    ' Other masks just blank the slot.
                                    If i < 0 Then

                                        text.SelectionStart = text.SelectionStart
                                        '//No delimiter found. Simply delete the character on the caret position
                                        Dim head As String = text.Text.Substring(0, text.SelectionStart)
                                        Dim tail As String = text.Text.Substring(text.SelectionStart + 1)
                                        If lIsTxDate Then
                                            If text.SelectionStart > 5 Then
                                                text.Text = head & tail & " "
                                            Else
                                                text.Text = head & Me.GetEmptyChar(text.SelectionStart) & tail
                                            End If
                                        Else
                                            text.Text = head & GetEmptyChar(text.SelectionStart) & tail
                                        End If


                                    Else
                                        '//Shift the entire last portion from mask starting at the caret position
                                        text.SelectionStart = text.SelectionStart
                                        ' The rest of the field slides left one place, and the
                                        ' template character for the caret position fills the last
                                        ' slot before the delimiter; '12/05/2024' with the caret
                                        ' at 0 becomes '2 /05/2024'.
                                        Dim head As String = text.Text.Substring(0, text.SelectionStart)
                                        Dim middle As String = text.Text.Substring(text.SelectionStart + 1, i - text.SelectionStart - 1)
                                        Dim tail As String = text.Text.Substring(i)
                                        text.Text = head & middle & GetEmptyChar(text.SelectionStart) & tail

                                    End If
                                End If
                                AddUnaryMinus(text, negative)
                            End If
                        ' Keys other than Backspace and Delete, such as arrows, are reported
                        ' unhandled.
                        Case Else
                            Return bsMaskedResult.Unhandled
                    End Select
                ' Backspace and Delete were already applied on KeyDown, so their KeyUp is reported
                ' handled; every other KeyUp is left unhandled.
                Case bsMaskedEvent.KeyUp
                    Select Case key.KeyCode
                        Case Keys.Back
                            Return bsMaskedResult.Handled
                        Case Keys.Delete
                            Return bsMaskedResult.Handled
                    End Select
                    Return bsMaskedResult.Unhandled
            End Select
        End Function


        Public OverWriteMode As Boolean = True 'This is the preference whether newly entering character should be over-written in Text between masked characters
        Public ClearTextOnEnterDelimiter As Boolean = False 'This is the preference whether on entering a delimiter the text should be cleared before moving to next position
        Public AllowUnaryMinus As Boolean = False 'This is the preference if a unary minus sign should be allowed at the start of the string


        ''' <summary>
        ''' Returns True after removing a leading minus. The caret moves left with the text, or,
        ''' when it is at 0, the selection length is reduced instead. With AllowUnaryMinus off
        ''' nothing is assigned, so the result is False.
        ''' </summary>
        Private Function RemoveUnaryMinus(ByRef text As bsMaskedTextData) As Boolean
            '//Returns true if there was a unary minus at the start and we removed it
            If AllowUnaryMinus Then
                If text.Text.Length > 0 Then
                    If text.Text.Chars(0) = "-"c Then
                        text.Text = text.Text.Substring(1, text.Text.Length - 1)
                        If text.SelectionStart > 0 Then
                            text.SelectionStart -= 1
                        Else
                            text.SelectionLength -= 1
                        End If
                        RemoveUnaryMinus = True
                    Else
                        RemoveUnaryMinus = False
                    End If
                Else
                    RemoveUnaryMinus = False
                End If
            End If
        End Function


        ''' <summary>
        ''' Undoes RemoveUnaryMinus, whose result the callers pass in; the caret moves right so it
        ''' stays on the same character.
        ''' </summary>
        Private Sub AddUnaryMinus(ByRef text As bsMaskedTextData, ByVal [add] As Boolean)
            If Me.AllowUnaryMinus Then
                If [add] Then
                    text.Text = "-" & text.Text
                    text.SelectionStart += 1
                End If
            End If
        End Sub


        ''' <summary>
        ''' A selection that starts at 0 covers the minus, so the minus is cleared along with it and
        ''' not restored.
        ''' </summary>
        Private Sub ProcessSelectionDrop(ByRef text As bsMaskedTextData)
            '//If text is highlighted, clear the highlighted text and start processing from that position
            If text.SelectionLength > 0 Then
                Dim dropZeroPos As Boolean = False
                If Me.AllowUnaryMinus Then
                    If text.SelectionStart = 0 Then dropZeroPos = True
                End If

                '//Temporarily remove and re-add any unary minus
                Dim negative As Boolean = RemoveUnaryMinus(text)

                '//If there is any highlighted selection, delete all the highlighted portion
                text.Text = ClearText(text.Text, text.SelectionStart, text.SelectionLength, False)
                text.SelectionLength = 0
                AddUnaryMinus(text, negative And Not dropZeroPos)
            End If
        End Sub


        ''' <summary>
        ''' Scans forward from nOffset for the first mask position holding a delimiter and returns
        ''' it, or -1 past the mask end; nDirection is a Byte, and every call here passes 1.
        ''' </summary>
        Private Overloads Function findDelimiterOffset(ByVal nOffset As Integer, ByVal nDirection As Byte) As Integer
            Dim i As Integer
            i = nOffset
            While True
                If i < 0 Then
                    findDelimiterOffset = -1
                    Exit While
                End If
                If i >= getFormatLength() Then
                    findDelimiterOffset = -1
                    Exit While
                End If
                If IsDelimiterChar(getFormatChar(i)) Then
                    findDelimiterOffset = i
                    Exit While
                End If
                i = i + nDirection
            End While
        End Function


        ''' <summary>
        ''' Same scan, but looks for the exact character c; ProcessKey uses it to jump to the next
        ''' matching delimiter.
        ''' </summary>
        Private Overloads Function findDelimiterOffset(ByVal nOffset As Integer, ByVal nDirection As Byte, ByVal c As Char) As Integer
            Dim i As Integer
            i = nOffset
            While True
                If i < 0 Then
                    findDelimiterOffset = -1
                    Exit While
                End If
                If i >= getFormatLength() Then
                    findDelimiterOffset = -1
                    Exit While
                End If
                If getFormatChar(i) = c Then
                    findDelimiterOffset = i
                    Exit While
                End If
                i = i + nDirection
            End While
        End Function


        ''' <summary>
        ''' An empty string, which getFormatChar returns outside the mask, is never a delimiter;
        ''' this is what stops the caret-stepping loops at either end of the text.
        ''' </summary>
        Private Overloads Function IsDelimiterChar(ByVal c As String) As Boolean
            If c = "" Then Return False Else Return IsDelimiterChar(c.Chars(0))
        End Function


        ''' <summary>
        ''' A space always counts as a delimiter. Any other character counts only if it appears in
        ''' the mask and is not a placeholder; for '(###) ###-####', '-' and ')' are delimiters but
        ''' '/' is not.
        ''' </summary>
        Private Overloads Function IsDelimiterChar(ByVal c As Char) As Boolean
            '//Check for common delimiters #, -, 0 and blank space
            Select Case c
                Case "#"c
                    Return False
                Case "0"c
                    Return False
                Case " "c
                    Return True
                Case "X"c
                    Return False
                Case Else
                    Dim s As String = c
                    For i As Integer = 0 To getFormatLength() - 1
                        If getFormatChar(i) = s Then Return True
                    Next
                    Return False
            End Select
        End Function


        ''' <summary>
        ''' Decides by the mask character at nOffset: '#' and '0' accept only digits, 'X' accepts
        ''' any character, and delimiters or offsets outside the mask accept nothing.
        ''' </summary>
        Private Overloads Function isAllowedChar(ByRef c As Char, ByVal nOffset As Integer) As Boolean
            Dim s As String = getFormatChar(nOffset)
            Select Case s
                Case "#"
                    If Char.IsDigit(c) Then Return True Else Return False
                Case "0"
                    If Char.IsDigit(c) Then Return True Else Return False
                Case ""
                    Return False
                Case "X"
                    Return True
                Case Else
                    Return False
            End Select
        End Function


        Private Overloads Function isAllowedChar(ByRef text As bsMaskedTextData, ByVal key As bsMaskedKeyData, ByVal nOffset As Integer) As Boolean
            Return isAllowedChar(key.KeyChar, text.SelectionStart + nOffset)
        End Function


        Private Overloads Function IsDelimiterChar(ByRef text As bsMaskedTextData, ByVal nOffset As Integer) As Boolean
            '//If the text is "(510) )345-4443" and current caret position is 0 and nOffset = 5
            '//then we need to check if String.charAt(5) ')' is a delimiter
            Dim s As String = getFormatChar(text.SelectionStart + nOffset)
            Return IsDelimiterChar(s)
        End Function


        ''' <summary>
        ''' Counts the mask characters other than backslash; each counted character is one text
        ''' position.
        ''' </summary>
        Private Function getFormatLength() As Integer
            Dim ret As Integer = 0
            For i As Integer = 0 To mask.Length - 1
                If mask.Chars(i) <> "\"c Then
                    ret += 1
                End If
            Next
            Return ret
        End Function


        ''' <summary>
        ''' Maps a text offset to its mask character, skipping backslashes. Offsets below 0, or at
        ''' or past the end, give ''; for '##/##', offset 2 gives '/' and offset 5 gives ''.
        ''' </summary>
        Private Function getFormatChar(ByVal nOffset As Integer) As String
            If getFormatLength() <= nOffset Then
                If MaxLength <= nOffset Then Return "" Else Return "X"
            End If
            If nOffset >= 0 Then
                Dim nIndex As Integer = 0
                For i As Integer = 0 To mask.Length - 1
                    If mask.Chars(i) <> "\"c Then
                        If nIndex = nOffset Then
                            Return mask.Substring(i, 1)
                        End If
                        nIndex += 1
                    End If
                Next
            Else
                Return ""
            End If
            Return ""
        End Function


        ''' <summary>
        ''' Overwrites the character at nOffset. If the text is shorter than nOffset, the gap is
        ''' first filled from the template; text '12' with '##/##/####' at offset 3 gives '12/'
        ''' followed by the typed character.
        ''' </summary>
        Private Function replaceChar(ByVal cText As String, ByVal nOffset As Integer, ByVal cCharacter As Char) As String
            Dim t As String
            Dim cRet As String

            If cText.Length <= nOffset Then
                t = ""
            Else
                t = cText.Substring(nOffset + 1)
            End If
            If nOffset > 0 Then
                If nOffset >= cText.Length Then
                    Dim cEmptyText As String = GetEmptyValidString()
                    cRet = cText & cEmptyText.Substring(cText.Length, nOffset - cText.Length)
                Else
                    cRet = cText.Substring(0, nOffset)
                End If
            Else
                cRet = ""
            End If

            replaceChar = cRet & cCharacter & t
        End Function


        ''' <summary>
        ''' Inserts at nOffset and shifts the rest of the field right by one, up to its delimiter.
        ''' The field's last character drops off so the delimiter keeps its place, and a shifted
        ''' character the mask rejects at its new position becomes the template character. With
        ''' '###0.00', typing '3' at offset 2 of '  12.50' gives '  31.50'.
        ''' </summary>
        Private Function insertChar(ByVal cText As String, ByVal nOffset As Integer, ByVal cCharacter As Char) As String
            '//Get the first portion of the head
            Dim head As String = cText.Substring(0, nOffset) & cCharacter
            '//Now find how much of portion is to be shifted out. For this, we need to locate the next delimiter
            Dim i As Integer = Me.findDelimiterOffset(nOffset, 1)
            Dim tail As String
            If i >= 0 Then
                tail = cText.Substring(i)
            Else
                '//No delimiter found. Shift the entire tail
                i = cText.Length
                tail = ""
            End If
            '//Now we shift characters one place forward till i - 2 (-2 since we also need to check if the character
            '//before the delimiter is allowed)
            Dim j As Integer
            Dim ct As String = GetEmptyValidString()
            Dim cshift As String = ""
            For j = nOffset To i - 2
                If isAllowedChar(cText(j), j + 1) Then
                    cshift += cText(j)
                Else
                    cshift += ct(j)
                End If
            Next

            Return head + cshift + tail
        End Function

        ''' <summary>
        ''' Replaces nCount characters at nOffset with the template characters for those positions.
        ''' With useBlanks, '0' placeholders become spaces instead of zeros. At offset 0 the count
        ''' is capped at the template length.
        ''' </summary>
        Private Function ClearText(ByVal Str As String, ByVal nOffset As Integer, ByVal nCount As Integer, ByVal useBlanks As Boolean) As String
            Dim cText As String = GetEmptyValidString()
            Dim head, Middle, tail As String
            head = Str.Substring(0, nOffset)
            If nOffset = 0 Then
                Middle = cText.Substring(nOffset, Main.Min(cText.Length, nCount))
            Else
                Middle = cText.Substring(nOffset, nCount)
            End If
            If useBlanks Then Middle = Middle.Replace("0"c, " "c)
            tail = Str.Substring(nOffset + nCount)
            ClearText = head & Middle & tail
        End Function


        ''' <summary>
        ''' Builds the blank template: '#' and 'X' become spaces, and every other mask character,
        ''' including the '0' placeholder, is kept. '(###) ###-####' gives '(   )    -    ', while
        ''' '000-00-0000' comes back unchanged.
        ''' </summary>
        Public Function GetEmptyValidString() As String
            Dim ret As String = ""
            Dim s As String
            Dim c As Char

            For i As Integer = 0 To getFormatLength() - 1
                s = getFormatChar(i)
                If s.Length <> 1 Then
                    Exit For
                End If
                c = s.Chars(0)
                Select Case c
                    Case "#"c
                        ret += " "
                    Case "X"c
                        ret += " "
                    Case Else
                        ret += c

                End Select
            Next

            Return ret
        End Function


        ''' <summary>
        ''' nOffset must lie inside the template, or Substring throws.
        ''' </summary>
        Private Function GetEmptyChar(ByVal nOffset As Integer) As String
            Return GetEmptyValidString().Substring(nOffset, 1)
        End Function


        ''' <summary>
        ''' Lays value onto the mask. Delimiter positions take the mask character; placeholder
        ''' positions take the next character of value if the mask allows it there, else the
        ''' template character; positions past the end of value are padded from the template.
        ''' InsertMaskChars True means value holds only the entered characters, while False means it
        ''' already contains delimiters, so the value index also steps over them. For the SSN mask,
        ''' '123456789' with True and '123-45-6789' with False both give '123-45-6789'.
        ''' </summary>
        Public Function GetText(ByVal value As String, ByVal InsertMaskChars As Boolean) As String
            Dim emptytext As String = GetEmptyValidString()
            Dim cadena As String = ""
            Dim s As String
            Dim c As Char
            Dim l As Integer = 0
            For i As Integer = 0 To emptytext.Length - 1
                s = getFormatChar(i)
                If IsDelimiterChar(s) Then
                    cadena += s
                    If Not InsertMaskChars Then
                        l += 1
                    End If
                Else

                    If value.Length > l Then
                        c = value(l)
                    Else
                        c = emptytext(i)
                    End If
                    If isAllowedChar(c, i) Then
                        cadena += c
                    Else
                        cadena += emptytext(i)
                    End If
                    l += 1
                End If

            Next


            Return cadena
        End Function


        ''' <summary>
        ''' Normalizes text through reformat; with excludeMaskChars it then drops every character
        ''' IsDelimiterChar accepts, spaces included. '(555) 123-4567' gives '5551234567', and a
        ''' blank slot disappears rather than staying a space.
        ''' </summary>
        Public Function getValue(ByVal text As String, ByVal excludeMaskChars As Boolean) As String
            getValue = ""
            Dim s As String
            Dim formatText As String = reformat(text)
            For i As Integer = 0 To formatText.Length - 1
                s = formatText.Chars(i)
                If IsDelimiterChar(s) Then
                    If Not excludeMaskChars Then getValue += s
                Else
                    getValue += s
                End If
            Next
        End Function


        ''' <summary>
        ''' Treats the text as already containing its delimiters.
        ''' </summary>
        Public Function reformat(ByVal text As String) As String
            Return (GetText(text, False))
        End Function


        ''' <summary>
        ''' Feeds each clipboard character through ProcessKey as an unmodified KeyPress, so pasted
        ''' text follows the same rules as typing: rejected characters are dropped and delimiters
        ''' jump to their field. Non-text clipboard content is ignored.
        ''' </summary>
        Public Sub paste(ByRef text As bsMaskedTextData)
            Dim data As IDataObject = Clipboard.GetDataObject
            If (data.GetDataPresent(DataFormats.Text)) Then


                Dim cb As String = data.GetData(DataFormats.Text).ToString
                Dim key As bsMaskedKeyData
                For index As Integer = 0 To cb.Length - 1
                    key = New bsMaskedKeyData(cb(index), Keys.None)
                    Me.ProcessKey(text, key, False)
                Next

            End If

        End Sub


        ''' <summary>
        ''' Copies the highlighted span, then clears it to template characters; the True argument
        ''' keeps the data on the clipboard after the program exits.
        ''' </summary>
        Public Sub cut(ByRef text As bsMaskedTextData)
            If (text.SelectionLength > 0) Then
                Clipboard.SetDataObject(text.Text.Substring(text.SelectionStart, text.SelectionLength), True)
                ProcessSelectionDrop(text)
            End If
        End Sub


        ''' <summary>
        ''' Does nothing when there is no selection.
        ''' </summary>
        Public Sub copy(ByRef text As bsMaskedTextData)
            If (text.SelectionLength > 0) Then
                Clipboard.SetDataObject(text.Text.Substring(text.SelectionStart, text.SelectionLength), True)
            End If
        End Sub
    End Class
End Namespace
