' Shared helpers for the rest of the program, kept in one module with no module-level fields. File
' and folder checks catch I/O exceptions and return a Boolean, and DataRow or DataRowView readers
' return a default value instead of throwing. String utilities split lines, format money and phone
' text, escape control characters and fit text to a printed width. GetStringForPrint and
' GetArrayStringForPrint measure text through GetStringLengthForPrint, which builds a throwaway
' 1x1 bitmap graphics context for each measurement.
Partial Module Main
    ''' <summary>
    ''' File.Create returns an open FileStream and truncates any existing file to zero length;
    ''' closing it at once releases the handle so the empty file can be opened again; any failure is
    ''' reported through ms with the path and returned as False.
    ''' </summary>
    Friend Function CreateFile(sFileFullName As String) As Boolean
        Dim IsCreate As Boolean = True
        Try
            IO.File.Create(sFileFullName).Close()
        Catch
            ms("Error create file:" & sFileFullName)
            IsCreate = False
        End Try
        Return IsCreate
    End Function

    ''' <summary>
    ''' Returns True when the file was deleted or was not there at all; only an exception from the
    ''' delete or the check, such as a locked file or a denied path, gives False.
    ''' </summary>
    Friend Function DeleteFile(sFileFullName As String) As Boolean
        Dim IsOK As Boolean = True
        Try
            If IO.File.Exists(sFileFullName) Then
                IO.File.Delete(sFileFullName)
            End If
        Catch
            ms("Error delete file:" & sFileFullName)
            IsOK = False
        End Try
        Return IsOK
    End Function

    ''' <summary>
    ''' Starts from False and sets True only on success, so an exception leaves False after the path
    ''' is passed to mse; IsFileExist below gives the same result for the same path but reports
    ''' through ms.
    ''' </summary>
    Friend Function FileExist(sFileFullName As String) As Boolean
        Dim IsOk As Boolean = False
        Try
            If System.IO.File.Exists(sFileFullName) Then IsOk = True
        Catch
            mse("Er398:" & sFileFullName)
        End Try
        Return IsOk
    End Function

    ''' <summary>
    ''' Starts from True and clears it when the file is missing or the check throws.
    ''' </summary>
    Friend Function IsFileExist(sFileFullName As String) As Boolean
        Dim IsOK As Boolean = True
        Try
            If Not IO.File.Exists(sFileFullName) Then
                IsOK = False
            End If
        Catch
            ms("Error find file:" & sFileFullName)
            IsOK = False
        End Try
        Return IsOK
    End Function

    ''' <summary>
    ''' Same pattern as IsFileExist but for a directory, so a path that names a file returns False.
    ''' </summary>
    Friend Function IsFolderExist(sFolderPath As String) As Boolean
        Dim IsOK As Boolean = True
        Try
            If Not IO.Directory.Exists(sFolderPath) Then
                IsOK = False
            End If
        Catch
            ms("Error find folder:" & sFolderPath)
            IsOK = False
        End Try
        Return IsOK
    End Function

    ''' <summary>
    ''' Normalizes a folder so a file name can be appended directly: "" or blanks give ".\" (the
    ''' current folder) and "C:\Data" gives "C:\Data\"; a null argument throws on Trim.
    ''' </summary>
    Friend Function CheckFolderPath(sPath As String) As String
        Dim s As String = sPath.Trim
        If s.Length = 0 Then
            s = ".\"
        End If
        ' The empty case was replaced first, so Substring never gets a negative start here.
        If s.Substring(s.Length - 1) <> "\" Then
            s = s & "\"
        End If
        Return s
    End Function

    ''' <summary>
    ''' The test is a case-insensitive search anywhere in the name, not a suffix check: with ".txt",
    ''' "report" gives "report.txt", "REPORT.TXT" comes back as passed, and "a.txt.bak" is also left
    ''' alone because ".TXT" occurs inside it.
    ''' </summary>
    Friend Function CheckFileExtention(sFile As String, sExt As String) As String
        If sFile.Trim.Length = 0 Then Return ""
        If sFile.Trim.ToUpper.IndexOf(sExt.Trim.ToUpper) < 0 Then
            sFile = sFile.Trim & sExt
        End If
        Return sFile
    End Function

    ''' <summary>
    ''' Only the seven listed characters are removed; every other character, path separators
    ''' included, is kept, and blank input gives "".
    ''' </summary>
    Friend Function CheckFileName(sFile As String) As String
        sFile = sFile.Trim
        If sFile.Length = 0 Then Return ""
        sFile = sFile.Replace("?", "")
        sFile = sFile.Replace("*", "")
        sFile = sFile.Replace("@", "")
        sFile = sFile.Replace("&", "")
        sFile = sFile.Replace("+", "")
        sFile = sFile.Replace("'", "")
        sFile = sFile.Replace(ControlChars.Quote, "")
        Return sFile
    End Function

    ''' <summary>
    ''' Typed text for a RowFilter LIKE literal: single quotes are doubled, and *, %, [ and ] are
    ''' bracketed so that they match themselves. "50% [A]" gives "50[%] [[]A[]]".
    ''' </summary>
    Friend Function LikeFilterText(sText As String) As String
        ' Quotes are doubled before the regex runs, so the brackets it adds never touch the quote
        ' escaping; $0 inserts the matched character between the brackets.
        Return System.Text.RegularExpressions.Regex.Replace(sText.Replace("'", "''"), "[\[\]\*%]", "[$0]")
    End Function

    ''' <summary>
    ''' Converts an integer-like object to MsgBoxStyle without checking that the value is a defined
    ''' member of the enum.
    ''' </summary>
    Friend Function CStl(Obj As Object) As MsgBoxStyle
        CStl = CType(Obj, MsgBoxStyle)
    End Function

    ''' <summary>
    ''' Every guard returns "" so a missing row, a detached row, an unknown column or DBNull never
    ''' throws; a non-string value goes through CStr, so an Integer 5 gives "5".
    ''' </summary>
    Friend Function rwStr(rw As DataRowView, ItemName As String) As String
        If rw Is Nothing Then Return ""
        If rw.Row Is Nothing Then Return ""
        If rw.Row.Table Is Nothing Then Return ""
        If Not rw.Row.Table.Columns.Contains(ItemName) Then Return ""
        If rw.Row.IsNull(ItemName) Then Return ""
        Return CStr(rw(ItemName))
    End Function

    ''' <summary>
    ''' DataRow overload with the same guards as the DataRowView one, minus the Row step.
    ''' </summary>
    Friend Function rwStr(rw As DataRow, ItemName As String) As String
        If rw Is Nothing Then Return ""
        If rw.Table Is Nothing Then Return ""
        If Not rw.Table.Columns.Contains(ItemName) Then Return ""
        If rw.IsNull(ItemName) Then Return ""
        Return CStr(rw(ItemName))
    End Function

    ''' <summary>
    ''' Same guards with 0 as the default; CInt rounds halves to even, so 2.5 gives 2, and throws on
    ''' text that is not numeric.
    ''' </summary>
    Friend Function rwInt(rw As DataRow, ItemName As String) As Integer
        If rw Is Nothing Then Return 0
        If rw.Table Is Nothing Then Return 0
        If Not rw.Table.Columns.Contains(ItemName) Then Return 0
        If rw.IsNull(ItemName) Then Return 0
        Return CInt(rw(ItemName))
    End Function

    Friend Function rwInt(rw As DataRowView, ItemName As String) As Integer
        If rw Is Nothing Then Return 0
        If rw.Row Is Nothing Then Return 0
        If rw.Row.Table Is Nothing Then Return 0
        If Not rw.Row.Table.Columns.Contains(ItemName) Then Return 0
        If rw.Row.IsNull(ItemName) Then Return 0
        Return CInt(rw(ItemName))
    End Function

    ''' <summary>
    ''' Same guards with False as the default; CBool turns any nonzero number into True and accepts
    ''' the strings "True" and "False".
    ''' </summary>
    Friend Function rwBool(rw As DataRow, ItemName As String) As Boolean
        If rw Is Nothing Then Return False
        If rw.Table Is Nothing Then Return False
        If Not rw.Table.Columns.Contains(ItemName) Then Return False
        If rw.IsNull(ItemName) Then Return False
        Return CBool(rw(ItemName))
    End Function

    Friend Function rwBool(rw As DataRowView, ItemName As String) As Boolean
        If rw Is Nothing Then Return False
        If rw.Row Is Nothing Then Return False
        If rw.Row.Table Is Nothing Then Return False
        If Not rw.Row.Table.Columns.Contains(ItemName) Then Return False
        If rw.Row.IsNull(ItemName) Then Return False
        Return CBool(rw(ItemName))
    End Function

    ''' <summary>
    ''' All missing and null cases return the same fixed date literal, not Date.MinValue, so a
    ''' caller that must tell "no value" apart has to compare against that literal.
    ''' </summary>
    Friend Function rwDate(rw As DataRow, ItemName As String) As Date
        If rw Is Nothing Then Return #12/30/1899#
        If rw.Table Is Nothing Then Return #12/30/1899#
        If Not rw.Table.Columns.Contains(ItemName) Then Return #12/30/1899#
        If rw.IsNull(ItemName) Then Return #12/30/1899#
        Return CDate(rw(ItemName))
    End Function

    Friend Function rwDate(rw As DataRowView, ItemName As String) As Date
        If rw Is Nothing Then Return #12/30/1899#
        If rw.Row Is Nothing Then Return #12/30/1899#
        If rw.Row.Table Is Nothing Then Return #12/30/1899#
        If Not rw.Row.Table.Columns.Contains(ItemName) Then Return #12/30/1899#
        If rw.Row.IsNull(ItemName) Then Return #12/30/1899#
        Return CDate(rw(ItemName))
    End Function

    ''' <summary>
    ''' Counts LF-separated lines.
    ''' </summary>
    Friend Function GetLinesCount(Str As String) As Integer
        Return GetLinesCount(Str, False)
    End Function

    ''' <summary>
    ''' Counts separators (LF, or CR when IsCalcChr13) and adds one unless the text ends with one,
    ''' so a trailing separator does not add an empty line: "a\nb" and "a\nb\n" both give 2, and ""
    ''' gives 0. In LF mode, CRLF text counts correctly and the CR stays part of each line.
    ''' </summary>
    Friend Function GetLinesCount(Str As String, IsCalcChr13 As Boolean) As Integer
        Dim cntLns As Integer = 0
        If Str.Length = 0 Then Return 0
        For I As Integer = 0 To Str.Length - 1
            If IsCalcChr13 Then
                If AscW(Str.Chars(I)) = 13 Then
                    cntLns += 1
                End If
            Else
                If AscW(Str.Chars(I)) = 10 Then
                    cntLns += 1
                End If
            End If
        Next
        If IsCalcChr13 Then
            If AscW(Str.Chars(Str.Length - 1)) <> 13 Then cntLns += 1
        Else
            If AscW(Str.Chars(Str.Length - 1)) <> 10 Then cntLns += 1
        End If
        Return cntLns
    End Function

    Friend Function GetLine(Str1 As String, nLine As Integer) As String
        Return GetLine(Str1, nLine, False)
    End Function

    ''' <summary>
    ''' nLine is zero-based. A separator is appended first so the last line also ends on one and the
    ''' loop can stop there. For "ab\ncd" and nLine 1 the first LF sets nBegin to 3, the appended LF
    ''' at 5 matches, and Substring(3, 2) gives "cd".
    ''' </summary>
    Friend Function GetLine(Str1 As String, nLine As Integer, IsCalcChr13 As Boolean) As String
        Dim StrLine As String = ""
        Dim I As Integer
        Dim nBegin As Integer = 0
        Dim nEnd As Integer = 0
        Dim CntLn As Integer = 0
        If Str1.Length = 0 Then Return ""
        If IsCalcChr13 Then
            Str1 = Str1 & Chr(13)
        Else
            Str1 = Str1 & Chr(10)
        End If
        For I = 0 To Str1.Length - 1
            nEnd = I
            If IsCalcChr13 Then
                If AscW(Str1.Chars(I)) = 13 Then
                    If nLine = CntLn Then Exit For
                    CntLn += 1
                    nBegin = I + 1
                End If
            Else
                If AscW(Str1.Chars(I)) = 10 Then
                    If nLine = CntLn Then Exit For
                    CntLn += 1
                    nBegin = I + 1
                End If
            End If
        Next
        ' A line index past the end or negative never matches, so the loop runs out with nEnd one
        ' before nBegin; that and an empty line both fall to "".
        Dim nStr As Integer = nEnd - nBegin
        If nStr > 0 Then
            StrLine = Str1.Substring(nBegin, nStr)
        Else
            StrLine = ""
        End If
        Return StrLine
    End Function

    ''' <summary>
    ''' Each item is followed by ", " and the final two characters are cut off: {"a", "b"} builds
    ''' "a, b, " and returns "a, b"; an empty list returns "".
    ''' </summary>
    Friend Function ArrayList2String(arr As ArrayList) As String
        Dim sRet As String = ""
        For I As Integer = 0 To arr.Count - 1
            sRet = sRet & CStr(arr(I))
            sRet = sRet & ", "
        Next
        If sRet.Length > 1 Then sRet = sRet.Substring(0, sRet.Length - 2).Trim
        Return sRet
    End Function

    ''' <summary>
    ''' Joins one column of every row in view order; {"x", "y"} builds "x, y, " and cutting at the
    ''' last comma gives "x, y". CStr is applied directly, so the column must not hold DBNull.
    ''' </summary>
    Friend Function DataView2String(dv As DataView, ColumnName As String) As String
        Dim sRet As String = ""
        For I As Integer = 0 To dv.Count - 1
            sRet = sRet & CStr(dv.Item(I)(ColumnName))
            sRet = sRet & ", "
        Next
        If sRet.Length > 0 Then sRet = sRet.Trim.Substring(0, sRet.LastIndexOf(CChar(",")))
        Return sRet
    End Function

    ''' <summary>
    ''' "D4" pads to four digits before the last two are taken, so 2024 gives "24" and 7 gives "07".
    ''' </summary>
    Friend Function GetYearAsString00(Year As Integer) As String
        Return Year.ToString("D4").Substring(2, 2)
    End Function

    ''' <summary>
    ''' Chooses between the four-digit form and the same two-digit form as GetYearAsString00.
    ''' </summary>
    Friend Function GetFourDigitYearAsString(Year As Integer, YrFmt4Dgt As Boolean) As String
        If YrFmt4Dgt Then
            Return Year.ToString("D4")
        Else
            Return Year.ToString("D4").Substring(2, 2)
        End If
    End Function

    Friend Function GetYearAsString(Year As Integer) As String
        Return Year.ToString("D4")
    End Function

    ''' <summary>
    ''' Drops one character from the end; GetStringForPrint calls it repeatedly to shorten text one
    ''' character at a time.
    ''' </summary>
    Friend Function RemoveRightChar(Str1 As String) As String
        If Str1.Length = 0 Then Return ("")
        Return Str1.Substring(0, Str1.Length - 1)
    End Function

    ''' <summary>
    ''' Removes at most one trailing comma and does not trim first, so "a,," gives "a," and "a, " is
    ''' returned unchanged.
    ''' </summary>
    Friend Function RemoveRightComma(Str1 As String) As String
        If Str1.Length = 0 Or Str1 = "," Then Return ("")
        If Str1.Substring(Str1.Length - 1) = "," Then
            Str1 = Str1.Substring(0, Str1.Length - 1)
        End If
        Return Str1
    End Function

    Friend Function GetRightChar(Str1 As String) As String
        If Str1.Length = 0 Then Return ("")
        Return Str1.Substring(Str1.Length - 1, 1)
    End Function

    ''' <summary>
    ''' For negatives the digit width is one less so the minus sign fits in nLen: (-5, 3) gives
    ''' "-05" and (5, 3) gives "005"; longer numbers are not cut.
    ''' </summary>
    Friend Function ToStrLen(n As Integer, nLen As Integer) As String
        Dim s As String = ""
        If n < 0 Then
            s = n.ToString("D" & (nLen - 1).ToString)
        Else
            s = n.ToString("D" & nLen.ToString)
        End If
        Return s
    End Function

    ''' <summary>
    ''' Builds two parts joined by ", ", each a random prefix followed by one to three random
    ''' three-letter suffixes, since Int(3 * Rnd()) is 0 to 2; Rnd is below 1, so Int(n * Rnd()) is
    ''' always a valid index.
    ''' </summary>
    Friend Function GetRandomName() As String
        Dim Str1 As String
        Dim I2 As Integer
        Dim I1 As Integer
        Dim arrPr() As String = {"Ser", "Dok", "Eov", "Loa", "Dir", "Gov", "Ade", "Vis"}
        Dim arrSf() As String = {"bse", "doe", "wov", "voa", "kir", "uov", "wde", "tis", "fat", "wru", "qwa", "zro", "mva", "vio", "bfa"}

        Str1 = ""
        I1 = Int(arrPr.Length * Rnd())
        Str1 = Str1 & arrPr(I1)
        For I2 = 0 To Int(3 * Rnd())
            I1 = Int(arrSf.Length * Rnd())
            Str1 = Str1 & arrSf(I1)
        Next
        Str1 = Str1 & ", "
        I1 = Int(arrPr.Length * Rnd())
        Str1 = Str1 & arrPr(I1)
        For I2 = 0 To Int(3 * Rnd())
            I1 = Int(arrSf.Length * Rnd())
            Str1 = Str1 & arrSf(I1)
        Next
        Return Str1
    End Function

    ''' <summary>
    ''' Strips a trailing "ext" in any case only when nothing follows it, so "(123) 456-7890 ext"
    ''' gives "(123) 456-7890", while text with digits after the ext is kept whole.
    ''' </summary>
    Friend Function GetPhoneForReport(FullPhone As String) As String
        Dim RetPhone As String
        FullPhone = FullPhone.Trim
        RetPhone = FullPhone
        If FullPhone.Length > 3 Then
            If FullPhone.Substring(FullPhone.Length - 3).ToUpper = "EXT" Then
                'Remove ext
                RetPhone = FullPhone.Substring(0, FullPhone.Length - 3).Trim
            End If
        End If

        ' These tests use the trimmed input, not RetPhone, so the pattern punctuation with no
        ' digits is blanked with or without its ext suffix.
        If FullPhone = "(   )    -     ext" Then RetPhone = ""
        If FullPhone = "(   )    -" Then RetPhone = ""
        If FullPhone = "" Then RetPhone = ""
        Return RetPhone
    End Function

    ''' <summary>
    ''' Expects the area code in parentheses in the first five characters: "(123) 456-7890" is cut
    ''' to "(123)", becomes "123)", and InStr finds ")" at 1-based position 4, so Substring(0, 3)
    ''' gives "123". A missing "(" or ")" in those five characters gives "".
    ''' </summary>
    Friend Function GetPhoneCityCode(FullPhone As String) As String
        Dim sPh As String
        If FullPhone.Trim.Length >= 5 Then
            'Pattern (   )
            sPh = FullPhone.Trim.Substring(0, 5) 'Remove all after area code
        Else
            sPh = ""
        End If
        Dim i As Integer
        i = InStr(sPh, "(")
        If i > 0 Then
            sPh = Replace(sPh, "(", "")
        Else
            sPh = ""
        End If
        i = InStr(sPh, ")")
        If i > 0 Then
            sPh = sPh.Substring(0, i - 1)
        Else
            sPh = ""
        End If
        sPh = sPh.Trim
        Return sPh
    End Function

    ''' <summary>
    ''' InStr is 1-based, so using its result as a 0-based start skips the ")" itself: "(123)
    ''' 456-7890" gives "456-7890"; without ")" the whole trimmed input is returned.
    ''' </summary>
    Friend Function GetPhoneLocalNumbers(FullPhone As String) As String
        Dim sPh As String
        Dim i As Integer
        sPh = FullPhone.Trim
        ''Pattern (   )
        i = InStr(sPh, ")")
        If i > 0 Then
            sPh = sPh.Substring(i)
        End If
        sPh = sPh.Trim
        Return sPh
    End Function

    ''' <summary>
    ''' Takes the fractional part times 100 with at least two digits, so 12.05 gives "05" and 12.5
    ''' gives "50".
    ''' </summary>
    Friend Function GetCents(Value As Decimal) As String
        Dim d As Decimal
        d = 100 * (Value - Int(Value))
        Return d.ToString("##00")
    End Function

    ''' <summary>
    ''' Gives "" for zero or negative values and otherwise the same cents as the one-argument
    ''' overload.
    ''' </summary>
    Friend Function GetCents(Value As Decimal, IsRetunIfZero As Boolean) As String
        If Value > 0 Then
            Dim d As Decimal
            d = 100 * (Value - Int(Value))
            Return d.ToString("##00")
        Else
            Return ""
        End If
    End Function

    Friend Function GetMoneyString(nValue As Decimal) As String
        Return GetMoneyString(nValue, False)
    End Function

    ''' <summary>
    ''' Zero becomes "0", or "" when IsRemoveZero; anything else always has two decimals and a
    ''' leading digit, so 0.5 gives "0.50" and 1234.5 gives "1234.50" with no grouping.
    ''' </summary>
    Friend Function GetMoneyString(nValue As Decimal, IsRemoveZero As Boolean) As String
        If nValue = 0 Then
            If IsRemoveZero Then Return ""
            Return "0"
        End If
        Return nValue.ToString("#0.00")
    End Function

    ''' <summary>
    ''' With IsRemoveLastZero, whole amounts lose ".00" and one trailing zero is dropped: 12 gives
    ''' "12", 12.5 gives "12.5" and 12.55 stays "12.55".
    ''' </summary>
    Friend Function GetMoneyString(nValue As Decimal, IsRemoveZero As Boolean, IsRemoveLastZero As Boolean) As String
        If nValue = 0 Then
            If IsRemoveZero Then Return ""
            Return "0"
        End If
        Dim s As String = nValue.ToString("#0.00").Trim
        If IsRemoveLastZero Then
            If s.IndexOf(".00") > -1 Then
                Return s.Substring(0, s.IndexOf(".00"))
            End If
            If GetRightChar(s) = "0" And s.IndexOf(".") > -1 Then
                Return s.Substring(0, s.Length - 1)
            End If
        End If
        Return s
    End Function

    ''' <summary>
    ''' With IsShowZero every value has two decimals and zero is "0.00". Without it, zero is "0",
    ''' values below 1 have no leading digit (0.5 gives ".50", -3 gives "-3.00"), and ".00" is
    ''' removed only from whole amounts (7 gives "7", 7.5 gives "7.50").
    ''' </summary>
    Friend Function GetMoneyString2(nValue As Decimal, IsShowZero As Boolean) As String
        Dim s As String = ""
        If IsShowZero Then
            If nValue = 0 Then
                s = "0.00"
            Else
                s = nValue.ToString("##############0.00")
            End If
        Else
            If nValue = 0 Then
                s = "0"
            Else
                If nValue < 1 Then
                    s = nValue.ToString(".00")
                Else
                    Dim s1 As String = nValue.ToString("##############0.00")
                    If s1.IndexOf(".00") > -1 Then
                        s = s1.Replace(".00", "")
                    Else
                        s = s1
                    End If
                End If
            End If
        End If
        Return s
    End Function

    ''' <summary>
    ''' Cuts cString from the right until its measured width is below nLength. With IsDelimSpace it
    ''' keeps cutting back to a space, hyphen, period, closing parenthesis or apostrophe, so no word
    ''' is split; that character stays at the end. Text with none of them is returned as cut, and
    ''' the result is "" when not even one character fits.
    ''' </summary>
    Friend Function GetStringForPrint(cString As String, cFont As Font, nLength As Integer, IsDelimSpace As Boolean) As String
        Dim s As String = cString
        If cString.Length > 0 Then
            For K As Integer = cString.Length To 0 Step -1
                If IsDelimSpace Then
                    If GetStringLengthForPrint(s, cFont) < nLength Then
                        ' Reached only once the text fits, so any further cutting keeps it
                        ' narrower than nLength.
                        If s.IndexOf(" ") > -1 Or s.IndexOf("-") > -1 Or s.IndexOf(".") > -1 Or s.IndexOf(")") > -1 Or s.IndexOf("'") > -1 Then
                            Dim s1 As String = GetRightChar(s)
                            If s1 = " " Or s1 = "-" Or s1 = "." Or s1 = ")" Or s1 = "'" Then
                                Exit For
                            Else
                                s = RemoveRightChar(s)
                            End If
                        Else
                            Exit For
                        End If
                    Else
                        s = RemoveRightChar(s)
                    End If
                Else
                    If GetStringLengthForPrint(s, cFont) < nLength Then
                        Exit For
                    Else
                        s = RemoveRightChar(s)
                    End If
                End If
            Next
        End If
        Return s
    End Function

    Friend Function GetStringForPrint(cString As String, cFont As Font, nLength As Integer) As String
        Return GetStringForPrint(cString, cFont, nLength, False)
    End Function

    ''' <summary>
    ''' Splits text into lines of at most nLength measured width, breaking at CR characters or at
    ''' the last space seen before overflow, and mid-word when the segment has no space. Blank input
    ''' gives a list holding one "" so a caller always gets at least one line.
    ''' </summary>
    Public Function GetArrayStringForPrint(cString As String, cFont As Font, nLength As Integer) As ArrayList
        Dim arr As New ArrayList
        If cString.Trim.Length = 0 Then
            arr.Add("")
            Return arr
        End If
        Dim s As String = cString.Trim
        Dim nLen As Integer = s.Length
        Dim nSpace As Integer = 0
        Dim s2 As String = ""
        Dim IsSp As Boolean = False
        Dim I As Integer = 0
        Do While s.Length > 0
            Dim c As Char = s.Chars(I)
            If CStr(c) = " " Then
                IsSp = True
                nSpace = I
            End If
            ' A CR ends the current line at once, and a remainder that is only a CR is dropped
            ' instead of becoming an extra empty line.
            If c = Chr(13) Then
                s2 = s.Substring(0, I).Trim
                s = s.Substring(I + 1)
                If s = CStr(Chr(13)) Then s = ""
                arr.Add(s2)
                nSpace = 0
                I = 0
                IsSp = False
            Else
                s2 = s.Substring(0, I).Trim
                If GetStringLengthForPrint(s2, cFont) > nLength Then
                    If IsSp Then
                        s2 = s.Substring(0, nSpace)
                        s = s.Substring(nSpace + 1)
                    Else
                        s2 = s.Substring(0, I - 1)
                        s = s.Substring(I - 1)
                    End If
                    arr.Add(s2.Trim)
                    nSpace = 0
                    I = 0
                    IsSp = False
                Else
                    I += 1
                    ' When the scan reaches the next-to-last character, the remaining text is
                    ' emitted whole as the final line and the loop ends.
                    If I >= s.Length - 1 Then
                        s2 = s
                        arr.Add(s2.Trim)
                        s = ""
                        I = 0
                        IsSp = False
                    End If
                End If
            End If
        Loop
        Return arr
    End Function

    ''' <summary>
    ''' Measures on a graphics context from a 1x1 bitmap, so the width is in that context's pixels
    ''' and includes the padding GDI+ MeasureString adds; the Single width is converted to Integer
    ''' on return, and "" gives 0 without creating anything.
    ''' </summary>
    Friend Function GetStringLengthForPrint(cString As String, cFont As Font) As Integer
        If cString.Length = 0 Then Return 0
        Dim oSize As SizeF
        Dim oBitmap As Bitmap = New Bitmap(1, 1)
        Dim oGraphics As Graphics = Graphics.FromImage(oBitmap)
        oSize = oGraphics.MeasureString(cString, cFont)
        ' Both objects are disposed on every call; GetStringForPrint calls this once per removed
        ' character, so each step pays for a new bitmap.
        oGraphics.Dispose()
        oBitmap.Dispose()
        Return oSize.Width
    End Function

    ''' <summary>
    ''' Same trailing-ext strip as GetPhoneForReport without the pattern checks; input shorter than
    ''' four characters, "ext" alone included, is returned trimmed.
    ''' </summary>
    Friend Function RemovePhoneExt(cString As String) As String
        cString = cString.Trim
        'Last 3 chars ext
        If cString.Length < 4 Then Return cString
        If cString.Substring(cString.Length - 3).ToUpper = "EXT" Then
            cString = cString.Substring(0, cString.Length - 3).Trim
        End If
        Return cString
    End Function

    ''' <summary>
    ''' Joins the two hour and two minute characters of an "HH:mm" string, so "09:30" gives "0930";
    ''' anything after the minutes is dropped and shorter input is returned unchanged.
    ''' </summary>
    Friend Function GetTimeMilString(sTime As String) As String
        If sTime.Length >= 5 Then
            sTime = sTime.Substring(0, 2) & sTime.Substring(3, 2)
        End If
        Return sTime
    End Function

    ''' <summary>
    ''' Unlike RemovePhoneExt, cuts at the last "EXT" anywhere, removing the extension number too:
    ''' "(123) 456-7890 ext 12" gives "(123) 456-7890"; an "EXT" at position 0 is left in place.
    ''' </summary>
    Friend Function RemovePhoneExtAlways(cString As String) As String
        cString = cString.Trim
        If cString.Length < 4 Then Return cString
        Dim i As Integer = cString.ToUpper.LastIndexOf("EXT")
        If i > 0 Then
            cString = cString.Substring(0, i).Trim
        End If
        Return cString
    End Function

    ''' <summary>
    ''' Only a value that trims to exactly "0" becomes ""; "00" or "0.0" are kept.
    ''' </summary>
    Friend Function RemoveZero(cString As String) As String
        cString = cString.Trim
        If cString.Length = 1 AndAlso cString = "0" Then cString = ""
        Return cString
    End Function

    ''' <summary>
    ''' Keeps only characters between "/" and ":", which are the ASCII digits 0 to 9, so "(123)
    ''' 456-7890" gives "1234567890".
    ''' </summary>
    Friend Function RemoveLetters(cString As String) As String
        Dim s As String = ""
        cString = cString.Trim
        cString = cString.ToUpper
        For I As Integer = 0 To cString.Length - 1
            Dim c As Char = cString.Chars(I)
            If c > "/"c And c < ":"c Then
                'Determine a digit
                s = s & CStr(c)
            End If
        Next
        s = s.Trim
        Return s
    End Function

    ''' <summary>
    ''' Keeps every character outside "0" to "9" and trims the result, so "Apt 12B" gives "Apt B".
    ''' </summary>
    Friend Function RemoveDigits(cString As String) As String
        Dim s As String = ""
        cString = cString.Trim
        For I As Integer = 0 To cString.Length - 1
            Dim c As Char = cString.Chars(I)
            If c > "9"c Or c < "0"c Then
                s = s & CStr(c)
            End If
        Next
        s = s.Trim
        Return s
    End Function

    ''' <summary>
    ''' Splits on spaces into search words; the remainder is trimmed each round, so runs of spaces
    ''' add no empty entries: "a  b" gives {"a", "b"}, and blank input gives an empty list.
    ''' </summary>
    Friend Function GetArrayStringForFind(cString As String) As ArrayList
        Dim arr As New ArrayList
        If cString.Trim.Length = 0 Then
            Return arr
        End If
        Dim s As String = cString.Trim
        Dim I As Integer = 0
        Do While s.Length > 0
            I = s.IndexOf(" ")
            If I > 0 Then
                arr.Add(s.Substring(0, I).Trim)
                s = s.Trim
                s = s.Substring(I, s.Length - I).Trim
            Else
                arr.Add(s)
                s = ""
            End If
        Loop
        Return arr
    End Function

    Friend Function RemoveEnters(cString As String) As String
        Return RemoveEnters(cString, 999999999)
    End Function

    ''' <summary>
    ''' Removes every CR and LF with nothing put in their place, so "ab\r\ncd" gives "abcd", then
    ''' cuts the result to nLenMax characters; the one-argument overload passes a limit large enough
    ''' to mean no cut.
    ''' </summary>
    Friend Function RemoveEnters(cString As String, nLenMax As Integer) As String
        cString = cString.Trim
        If cString.Length < 1 Then Return cString
        cString = cString.Replace(CStr(Chr(10)), "")
        cString = cString.Replace(CStr(Chr(13)), "")
        cString = cString.Trim
        If cString.Length > nLenMax Then
            cString = cString.Substring(0, nLenMax).Trim
        End If
        Return cString
    End Function

    ''' <summary>
    ''' Turns each CRLF into LF, then deletes any CR left. The repeat is needed because one Replace
    ''' pass turns "\r\r\n" into "\r\n", which the next pass turns into "\n"; so "a\r\nb\rc" ends as
    ''' "a\nbc".
    ''' </summary>
    Friend Function RemoverChr13(Str1 As String) As String
        Dim sRet As String
        If Str1.Length = 0 Then
            Return ""
        End If
RepeatRemove13:
        If Str1.IndexOf(Chr(13) & Chr(10)) > -1 Then
            Str1 = Str1.Replace(Chr(13) & Chr(10), CStr(Chr(10)))
            GoTo RepeatRemove13
        Else
            Do While Str1.IndexOf(Chr(13)) > -1
                Str1 = Str1.Replace(CStr(Chr(13)), "")
            Loop
            sRet = Str1
        End If
        Return sRet
    End Function

    ''' <summary>
    ''' Strips only trailing LF, CR and space characters, not tabs, and leaves the start untouched:
    ''' "ab \r\n" gives "ab", and text made only of these gives "".
    ''' </summary>
    Friend Function TrimLastEnters(Str1 As String) As String
        If Str1.Length = 0 Then
            Return ""
        End If
        Dim I As Integer
        For I = Str1.Length - 1 To 0 Step -1
            Select Case AscW(Str1.Chars(I))
                Case 10, 13, 32
                Case Else
                    Return Str1.Substring(0, I + 1)
            End Select
        Next
        Return ""
    End Function

    Friend Function PackEnters(cString As String) As String
        Return PackEnters(cString, 999999999)
    End Function

    ''' <summary>
    ''' Encodes tab, LF, CR, double quote and apostrophe as the three-character markers ^t^, ^n^,
    ''' ^e^, ^k^ and ^a^, so the text holds no line breaks or quotes; UnPackEnters reverses it. The
    ''' cut runs before and after encoding because each marker makes the text longer.
    ''' </summary>
    Friend Function PackEnters(cString As String, nLenMax As Integer) As String
        If cString.Length < 1 Then Return cString
        If cString.Length > nLenMax Then cString = cString.Substring(0, nLenMax).Trim
        cString = cString.Replace(CStr(Chr(9)), "^t^")
        cString = cString.Replace(CStr(Chr(10)), "^n^")
        cString = cString.Replace(CStr(Chr(13)), "^e^")
        cString = cString.Replace(CStr(Chr(34)), "^k^")
        cString = cString.Replace(CStr(Chr(39)), "^a^")
        If cString.Length > nLenMax Then cString = cString.Substring(0, nLenMax).Trim
        Return cString
    End Function

    Friend Function UnPackEnters(cString As String) As String
        Return UnPackEnters(cString, 999999999)
    End Function

    ''' <summary>
    ''' Restores the five markers written by PackEnters, then applies nLenMax to the decoded text.
    ''' </summary>
    Friend Function UnPackEnters(cString As String, nLenMax As Integer) As String
        If cString.Length < 1 Then Return cString
        cString = cString.Replace("^t^", CStr(Chr(9)))
        cString = cString.Replace("^n^", CStr(Chr(10)))
        cString = cString.Replace("^e^", CStr(Chr(13)))
        cString = cString.Replace("^k^", CStr(Chr(34)))
        cString = cString.Replace("^a^", CStr(Chr(39)))
        If cString.Length > nLenMax Then cString = cString.Substring(0, nLenMax).Trim
        Return cString
    End Function

    ''' <summary>
    ''' Trims, then pads with spaces or cuts to exactly nLen characters: (" ab", 4) gives "ab  ".
    ''' </summary>
    Friend Function Padr(sString As String, nLen As Integer) As String
        sString = sString.Trim
        If sString.Length >= nLen Then
            sString = sString.Substring(0, nLen)
        Else
            sString = sString & Space(nLen - sString.Length)
        End If
        Return sString
    End Function

    ''' <summary>
    ''' Trims and cuts to at most nLen characters; unlike Padr, a shorter string is not padded.
    ''' </summary>
    Friend Function Left(sString As String, nLen As Integer) As String
        If nLen < 1 Then Return ""
        sString = sString.Trim
        If sString.Length > nLen Then
            sString = sString.Substring(0, nLen)
        End If
        Return sString
    End Function

    ''' <summary>
    ''' Trims, then right-aligns in exactly nLen characters: ("42", 5) gives "   42", and a longer
    ''' string keeps its last nLen characters.
    ''' </summary>
    Friend Function Right(sString As String, nLen As Integer) As String
        If nLen < 1 Then Return ""
        sString = sString.Trim
        If sString.Length < nLen Then
            sString = Space(nLen - sString.Length) & sString
        Else
            sString = sString.Substring(sString.Length - nLen)
        End If
        Return sString
    End Function

    ''' <summary>
    ''' Lays the text out vertically, so its length runs along Height, and returns that height
    ''' within the 100 by 200 layout size given in sz; MeasureTrailingSpaces makes trailing spaces
    ''' count, which GetStringLengthForPrint does not request.
    ''' </summary>
    Friend Function GetStringPixelLength(sText As String, fn As Font) As Integer
        Dim Ret As Integer = -1
        Dim bmp = New Bitmap(1, 1)
        Dim g = Graphics.FromImage(bmp)
        Dim sz As New SizeF(100, 200)
        Dim sf As New StringFormat
        sf.FormatFlags = StringFormatFlags.DirectionVertical Or StringFormatFlags.MeasureTrailingSpaces
        Dim cpf, ll As Integer
        Dim sztf As New SizeF

        sztf = g.MeasureString(sText, fn, sz, sf, cpf, ll)
        Ret = sztf.Height
        g.Dispose()
        bmp.Dispose()
        sf.Dispose()
        sf = Nothing
        fn = Nothing
        sText = Nothing
        Return Ret
    End Function

    ''' <summary>
    ''' Keeps the first occurrence of each item in the original order; ArrayList.Contains compares
    ''' with Equals, so boxed numbers match by value: {1, 2, 1} gives {1, 2}.
    ''' </summary>
    Friend Function RemoveDuplicates(items As System.Collections.ArrayList) As System.Collections.ArrayList
        Dim result As New System.Collections.ArrayList()
        For i As Integer = 0 To items.Count - 1
            If Not result.Contains(items(i)) Then
                result.Add(items(i))
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' On equal values the first argument is returned; the overloads below follow the same rule.
    ''' </summary>
    Friend Function Max(nValue1 As Decimal, nValue2 As Decimal) As Decimal
        Max = nValue1
        If nValue2 > nValue1 Then Max = nValue2
    End Function

    Friend Function Max(nValue1 As Integer, nValue2 As Integer) As Integer
        Max = nValue1
        If nValue2 > nValue1 Then Max = nValue2
    End Function

    Friend Function Min(nValue1 As Integer, nValue2 As Integer) As Integer
        Min = nValue1
        If nValue2 < nValue1 Then Min = nValue2
    End Function

    ''' <summary>
    ''' Clamps nValue into the range: (15, 0, 10) gives 10 and (-3, 0, 10) gives 0; when nMin is
    ''' above nMax, the upper bound is checked last and wins.
    ''' </summary>
    Friend Function CheckRange(nValue As Integer, nMin As Integer, nMax As Integer) As Integer
        CheckRange = nValue
        If CheckRange < nMin Then CheckRange = nMin
        If CheckRange > nMax Then CheckRange = nMax
    End Function

    ''' <summary>
    ''' DBNull gives "" and any other value is converted with CStr and trimmed.
    ''' </summary>
    Public Function GetStr(o As Object) As String
        If TypeOf (o) Is DBNull Then Return ""
        Return CStr(o).Trim
    End Function

End Module
