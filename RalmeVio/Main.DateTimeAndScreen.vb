' Converts between dates, month numbers, clock strings and minute counts in fixed text formats,
' and also holds screen-scaling and wait-cursor helpers, claim-scrub XML building with its
' web-service call, and queries for HL7-flagged rows. Many date helpers use a sentinel date
' literal as "empty": the parsers return it on bad input and several formatters render it as
' blank. Time values move between three forms: HH:MM in 24-hour time, the 8-character hh:mm AM/PM
' form, and integer minutes after midnight. The short form is the hub the other conversions pass
' through. SH must hold a Schedules object before GetSchedColor is called, while GetFirstDayOfWeek
' falls back to Sunday without it. ClaimScrub builds its request with GenerateClaimScrubXML and
' turns the service reply into a ClaimScrubResult.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Net.Mail
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Windows.Forms.VisualStyles
Imports System.Xml
Imports Gecko
Imports iTextSharp.text
Imports iTextSharp.text.html
Imports iTextSharp.text.pdf
Imports LogicNP.CryptoLicensing
Imports MySql.Data.MySqlClient
Imports Renci.SshNet
Imports ReportsLibrary
Imports Telerik.ReportViewer.WinForms
Imports Telerik.Reporting

Partial Module Main

#Region "vars and constants"
	''' <summary>
	''' Read only by ClaimScrub, where it (together with IsDev) causes the generated claim XML to be
	''' passed to tr before the service call.
	''' </summary>
	Friend IsEssj As Boolean

	''' <summary>
	''' Shared Schedules object. GetFirstDayOfWeek treats Nothing as "use Sunday", but every branch
	''' of GetSchedColor reads it.
	''' </summary>
	Friend SH As Schedules

	''' <summary>
	''' Second empty-date marker: GetDateAsString224 renders this value as a blank mask, just as it
	''' does the sentinel literal.
	''' </summary>
	Friend EMPTYDATE2 As Date
	''' <summary>
	''' Multiplier that GetScrWidth applies to logical widths.
	''' </summary>
	Friend ScrDpi As Double
	''' <summary>
	''' Index 0 is empty, so month numbers 1 to 12 index the array directly. Index 0 yields "" and
	''' anything above 12 throws IndexOutOfRangeException.
	''' </summary>
	Friend MonthsShort() As String = {"", "Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec"}

#End Region

#Region "Date & Time"

	''' <summary>
	''' Weeks are consecutive 7-day blocks counted from the base date in d2, starting at 1, not
	''' calendar weeks. For example, a date 8 days after the base gives 1 + Int(8/7) = 2. Dates
	''' before the base year show an error and return 0.
	''' </summary>
	Friend Function GetWeekNumber(ByVal ddate As Date) As Integer
		'- This function will return the week number of a date
		If (ddate.Year < 1984) Then
            ShowError("Bad date")
            Return 0
        End If


		Dim d2 As New Date(1984, 1, 1)

		Dim ts As TimeSpan = ddate.Subtract(d2)
		' ts.Days takes only whole days, so any time-of-day on ddate does not move the week
		' boundary.
		Dim days As Integer = ts.Days
		Dim weeks As Integer
		weeks = 1 + Int(days / 7)
		Return weeks
	End Function

	''' <summary>
	''' A month number packs year * 12 + month, with month 1 to 12. For 25, Int(25/12) = 2 and the
	''' remainder 1 gives year 2. For 24, the remainder is 0, so that is December of the previous
	''' year and the result is 1.
	''' </summary>
	Friend Function GetYearFromMonthNumber(ByVal nNumber As Integer) As Integer
		'- This function will return Year from month number
		Dim year As Integer = Int(nNumber / 12)
		Dim mod12 As Integer = nNumber - (year * 12)
		If mod12 = 0 Then
			year -= 1
		End If
		Return year
	End Function

	''' <summary>
	''' Companion of GetYearFromMonthNumber over the same encoding. 25 gives month 1, while 24 gives
	''' a zero remainder, which is turned into month 12 of the year before.
	''' </summary>
	Friend Function GetMonthFromMonthNumber(ByVal nNumber As Integer) As Integer
		'- This function will return month from month number
		Dim year As Integer = Int(nNumber / 12)
		Dim mod12 As Integer = nNumber - (year * 12)
		If mod12 = 0 Then
			mod12 = 12
			year -= 1
		End If
		Return mod12
    End Function

    ''' <summary>
    ''' The sentinel and any earlier date return "", so blank dates print as nothing. With
    ''' RemoveSpaces the result is the 8-character MMDDYYYY text; otherwise the three parts are
    ''' separated by single spaces.
    ''' </summary>
    Friend Function GetDateAsXX_XX_XXXX(ByVal dDate As Date, Optional ByVal RemoveSpaces As Boolean = False) As String
        'Returns Date (+ everything else for now ) as XX XX XXXX string
        If dDate <= #12/30/1899# Then
			Return ""
        End If

        '- XX-XX-XXXX format
        If RemoveSpaces Then
            Return dDate.Month.ToString("00") + dDate.Day.ToString("00") + dDate.Year.ToString("D4")
        Else
            Return dDate.Month.ToString("00") + " " + dDate.Day.ToString("00") + " " + dDate.Year.ToString("D4")
		End If
	End Function

    Friend Function GetDateAsXX_XX_XX(ByVal dDate As Date, Optional ByVal RemoveSpaces As Boolean = False) As String
        'Returns Date (+ everything else for now ) as XX XX XX string
        If dDate <= #12/30/1899# Then
            Return ""
        End If

        '- XX-XX-XX format
        If RemoveSpaces Then
            ' "D4" pads the year to four digits before characters 2 and 3 are taken, so the year
            ' part is always its last two digits.
            Return dDate.Month.ToString("00") + dDate.Day.ToString("00") + dDate.Year.ToString("D4").Substring(2, 2)
        Else
            Return dDate.Month.ToString("00") + " " + dDate.Day.ToString("00") + " " + dDate.Year.ToString("D4").Substring(2, 2)
        End If
    End Function

	''' <summary>
	''' nMonth must be 1 to 12 for a real month name. Month 0 returns just a space and the two-digit
	''' year. Only the last two digits of the year are shown, so year 5 prints as "05".
	''' </summary>
	Friend Function GetDateShortest(ByVal nYear As Integer, ByVal nMonth As Integer) As String
		'- This function will return a date in shortest format from year and month number
		'- Returns string as MMM yy
		Return MonthsShort(nMonth) + " " + nYear.ToString("D4").Substring(2, 2)
    End Function

    Friend Function GetDateShortest34(ByVal nYear As Integer, ByVal nMonth As Integer) As String
        'Similar one with nyear in 4 digit and month
        Return MonthsShort(nMonth) + " " + nYear.ToString("D4")
    End Function

    ''' <summary>
    ''' Splits a packed month number into year and month and formats them. For example, 25 becomes
    ''' year 2, month 1 and prints as "Jan 02".
    ''' </summary>
    Friend Function GetDateShortest(ByVal nNumber As Integer) As String
		'- This function will return a date in shortest format from month number
		'- Returns string as MMM yy
		Dim nYear As Integer = GetYearFromMonthNumber(nNumber)
		Dim nMonth As Integer = GetMonthFromMonthNumber(nNumber)
		Return GetDateShortest(nYear, nMonth)
	End Function

    ''' <summary>
    ''' Walks backwards from dDate one day at a time until it reaches the configured first weekday.
    ''' The result keeps dDate's time of day. Example: with FirstDayOfWeek 1 (DayOfWeek.Monday) and
    ''' a Wednesday input, the method steps back two days to that Monday.
    ''' </summary>
    Friend Function GetFirstDayOfWeek(ByVal dDate As Date) As Date
        'Returns the first day of week according to FirstDayOfWeek setting
		Dim FirstDayOfWeek As Integer
		If SH Is Nothing Then
			FirstDayOfWeek = 0
		Else
			FirstDayOfWeek = SH.FirstDayOfWeek
		End If

		' Values outside the DayOfWeek range 0 to 6 fall back to 0, Sunday, so the loop below is
		' guaranteed to find a match.
		If FirstDayOfWeek < 0 OrElse FirstDayOfWeek > 6 Then
			FirstDayOfWeek = 0
        End If

        ' An unset Date compares equal to Nothing (Date.MinValue). That value is replaced with
        ' today so the backward walk never steps below the minimum date.
        If dDate = Nothing Then
            dDate = Date.Today
        End If

		Dim dStaying As Boolean = True
		' Each pass goes back one day, so the loop ends within six steps.
		Do While dStaying
            If dDate.DayOfWeek = FirstDayOfWeek Then
                dStaying = False
                Return dDate
            Else
                If dDate = Nothing Then
                    Return dDate
                Else
                    dDate = dDate.AddDays(-1)
                End If
            End If
		Loop
		Return dDate
	End Function

	''' <summary>
	''' Throws ArgumentOutOfRangeException for a month outside 1 to 12 or a year outside the Date
	''' range.
	''' </summary>
	Friend Function GetFirstDayFromMonth(ByVal nYear As Integer, ByVal nMonth As Integer) As Date
		Return New Date(nYear, nMonth, 1)
	End Function

	''' <summary>
	''' Adding one month to the first of the month and then going back one day yields the month's
	''' true length, including 29 in a leap February.
	''' </summary>
	Friend Function GetLastDayFromMonth(ByVal nYear As Integer, ByVal nMonth As Integer) As Date
        Dim dDate As New Date(nYear, nMonth, 1)
        dDate = dDate.AddMonths(1)

        dDate = dDate.AddDays(-1)
        Return dDate
    End Function

	Friend Function GetShortMonth(ByVal dDate As Date) As String
		'- This function will return month short name without Year part, MMM
		If dDate.Month > 12 Then
            mse("Er245")
            Return ""
        End If
        Return MonthsShort(dDate.Month)
    End Function

    ''' <summary>
    ''' Two-digit day, then the month abbreviation, for example "05 Mar".
    ''' </summary>
    Friend Function GetDateAsShortMonth(ByVal dDate As Date) As String
        Return dDate.Day.ToString("00") + " " + GetShortMonth(dDate)
    End Function

	''' <summary>
	''' Short weekday name followed by the MM/DD/YYYY text. Empty dates still get a weekday name in
	''' front of the blank mask.
	''' </summary>
	Friend Function GetDateAsDdd(ByVal dDate As Date) As String
		Return GetShortDayOfWeek(dDate) + " " + GetDateAsString224(dDate)
	End Function

	Friend Function GetShortDayOfWeek(ByVal dDate As Date) As String
		'- This function will return day of week short name, Day
		Select Case dDate.DayOfWeek
			Case DayOfWeek.Sunday
				Return "Sun"
			Case DayOfWeek.Monday
				Return "Mon"
			Case DayOfWeek.Tuesday
				Return "Tue"
			Case DayOfWeek.Wednesday
				Return "Wed"
			Case DayOfWeek.Thursday
				Return "Thu"
			Case DayOfWeek.Friday
                Return "Fri"
            Case DayOfWeek.Saturday
                Return "Sat"
            Case Else
                mse("Er244")
                Return ""
        End Select
	End Function

    ''' <summary>
    ''' Any input that Integer.Parse rejects, including decimals or overflowing values, gives 0, so
    ''' a failure looks the same as a real zero. A Nothing argument throws at Trim, before the Try
    ''' block.
    ''' </summary>
    Friend Function GetIntegerFromString(ByVal Str1 As String) As Integer
        Dim nReturn As Integer = 0
		If Str1.Trim = "" Then
			Return 0
		End If

		Try
			nReturn = Integer.Parse(Str1)
		Catch ex As Exception
            nReturn = 0
        End Try
		Return nReturn
	End Function

	''' <summary>
	''' Date.Parse follows the current culture. On any failure, including Nothing input, the
	''' sentinel date is returned, which the formatters treat as empty.
	''' </summary>
	Friend Function GetDateFromString(ByVal Str1 As String) As Date
		Dim dReturn As Date = #12/30/1899#

		Try
            dReturn = Date.Parse(Str1)
        Catch ex As Exception
            dReturn = #12/30/1899#
        End Try
        Return dReturn
    End Function

   ''' <summary>
   ''' Unlike GetDateAsString224, this checks for no empty marker, and the year is cut to its last
   ''' two digits.
   ''' </summary>
   Friend Function GetDateAsString(ByVal dDate As Date) As String
		'MM/DD/YY
        Return dDate.Month.ToString("00").Trim + "/" + dDate.Day.ToString("00").Trim + "/" + dDate.Year.ToString("0000").Trim.Substring(2, 2)
    End Function

	''' <summary>
	''' Both empty markers print as a blank mask of the same length as a real "MM/DD/YYYY" value, so
	''' fixed-width columns stay aligned.
	''' </summary>
	Friend Function GetDateAsString224(ByVal dDate As Date) As String
		'- MM/DD/YYYY
		If dDate = #12/30/1899# Or dDate = EMPTYDATE2 Then
			Return "  /  /    "
		Else
			Return dDate.Month.ToString("00").Trim + "/" + dDate.Day.ToString("00").Trim + "/" + dDate.Year.ToString("0000").Trim
		End If
	End Function

	Friend Function GetDateAsString() As String
		'MM/DD/YY
		Return GetDateAsString(Date.Now.Date)
	End Function

	''' <summary>
	''' Year first with zero padding, so the strings sort in date order when compared as text.
	''' </summary>
	Friend Function GetDateAs422(ByVal dDate As Date) As String
		'- This function will return the string of Date in YYYYMMDD format
		Return dDate.Year.ToString("0000") + dDate.Month.ToString("00") + dDate.Day.ToString("00")
	End Function

	''' <summary>
	''' Produces the same YYYYMMDD text as GetDateAs422; the parameterless overload below applies it
	''' to today.
	''' </summary>
	Friend Function GetDateAsStringForFile(ByVal dDate As Date) As String
		'YYYYMMDD
		Return dDate.Year.ToString("0000") + dDate.Month.ToString("00") + dDate.Day.ToString("00")
	End Function
	Friend Function GetDateAsStringForFile() As String
		'YYYYMMDD
		Return GetDateAsStringForFile(Date.Now.Date)
	End Function

	''' <summary>
	''' Parses the first 8 characters as YYYY, MM and DD. A string that is too short returns the
	''' sentinel (empty), while a string whose digits fail to parse or form an impossible date
	''' returns today instead.
	''' </summary>
	Friend Function GetDateFromString422(ByVal Str As String) As Date
		'- This function will return a date from YYYYMMDD formated string
		Dim dReturn As Date = #12/30/1899#
		Dim nYear As Integer = 0
		Dim nMonth As Integer = 0
		Dim nDay As Integer = 0
		If Str.Length < 8 Then
			Return dReturn
		End If
		Try
			nYear = Integer.Parse(Str.Substring(0, 4))
			nMonth = Integer.Parse(Str.Substring(4, 2))
			nDay = Integer.Parse(Str.Substring(6, 2))
			' Out-of-range parts are pulled into range rather than rejected: a year below 1
			' becomes the current year, the month is clamped to 1 to 12 and the day to 1 to 31.
			If nYear < 1 Then
				nYear = Date.Today.Year
			End If
			If nMonth < 1 Then
				nMonth = 1
			End If
			If nMonth > 12 Then
				nMonth = 12
			End If
			If nDay < 1 Then
				nDay = 1
			End If
			If nDay > 31 Then
				nDay = 31
			End If
			' The day is clamped only to 31, so a day 31 in a thirty-day month still makes this
			' constructor throw, and the Catch returns today.
			dReturn = New Date(nYear, nMonth, nDay)
		Catch ex As Exception
			dReturn = Date.Today
		End Try
		Return dReturn
	End Function

	''' <summary>
	''' Wraps the ISO-style date in single quotes so it can be concatenated straight into SQL text.
	''' </summary>
	Friend Function DtoC(ByVal dValue As Date) As String
		'- Converts date in proper format 'YYYY-MM-DD'
		Return "'" + dValue.Year.ToString("0000") + "-" + dValue.Month.ToString("00") + "-" + dValue.Day.ToString("00") + "'"
	End Function


	''' <summary>
	''' Builds lines word by word and inserts a CRLF once a line has grown past MaxLineLegth. The
	''' break comes after the word that crossed the limit, so lines can exceed it. Every word keeps
	''' a trailing space.
	''' </summary>
	Friend Function SplitString(ByVal strOrig As String, ByVal MaxLineLegth As Integer) As String
		'- This function will split the text in the strings not longer than nLegth
		Dim strSeparation As String = " " '- Separator
		Dim strSeparator As String = vbCrLf '- New line separator
		Dim StrLine, StrStr1, StrResult As String
		StrStr1 = ""
		StrResult = ""
		For Each StrLine In strOrig.Split(strSeparation)
			StrStr1 &= StrLine & strSeparation
			If Len(StrStr1) > MaxLineLegth Then
				StrResult &= StrStr1 & strSeparator
				StrStr1 = ""
			End If
		Next
		' A leftover tail shorter than 8 characters is joined to the previous line by removing its
		' 2-character CRLF. Example with a limit of 5: "aaa bbb ccc" gives "aaa bbb " plus a CRLF,
		' then the short tail "ccc " is joined, giving "aaa bbb ccc ".
		If Len(StrStr1) < 8 And Len(StrResult) > 0 Then
			StrResult = StrResult.Substring(0, StrResult.Length - 2)
		End If
		Return StrResult & StrStr1
    End Function

    ''' <summary>
    ''' Counts whole years, as for an age, by subtracting one when the end's month and day fall
    ''' before the start's. Example: a start of March 10 and an end of March 9 five years later
    ''' gives 4. A February 29 start is not counted in a non-leap year until March 1.
    ''' </summary>
    Function GetYearsBetweenDates(ByVal StartDate As Date, ByVal EndDate As Date) As Integer
        If Month(EndDate) < Month(StartDate) Or
            (Month(EndDate) = Month(StartDate) And EndDate.Day < StartDate.Day) Then

            Return Year(EndDate) - Year(StartDate) - 1

        Else
            Return Year(EndDate) - Year(StartDate)

        End If
    End Function

#Region "Times"

		''' <summary>
		''' Environment.TickCount is milliseconds since system start. The division gives a Double,
		''' which is rounded on conversion to Integer, so 1600 ms yields 2.
		''' </summary>
		Friend Function GetSeconds() As Integer
			Return Environment.TickCount / 1000
		End Function

	Friend Function GetShortTime(ByVal sTime As String) As String
		' Padding with five spaces keeps the Substring calls in range for short input. An empty
		' string therefore comes back as four spaces, not "". Input "09:30" gives "0930".
		sTime = sTime.Trim + "     "
		If sTime = "" Then
			Return ""
		Else
			Return sTime.Substring(0, 2) + sTime.Substring(3, 2)
		End If
	End Function

    ''' <summary>
    ''' Hours are not wrapped at 24, so 1500 minutes gives "25:00". 605 minutes gives "10:05".
    ''' </summary>
    Friend Function GetShortTimeFromMinutes(ByVal TimeMinutes As Integer) As String
        'HH:MM
        Dim nHours As Integer = Int(TimeMinutes / 60)
        Dim nMinutes As Integer = TimeMinutes - (nHours * 60)
        Return nHours.ToString("00").Trim + ":" + nMinutes.ToString("00").Trim
    End Function
    ''' <summary>
    ''' Compact 12-hour form with no hour padding and no space before AM or PM. For example, 545
    ''' gives "9:05AM", 750 gives "12:30PM" and 1410 gives "11:30PM".
    ''' </summary>
    Friend Function GetLongTimeCompactFromMinutes(ByVal TimeMinutes As Integer) As String
        Dim nHours As Integer = Int(TimeMinutes / 60)
        Dim nMinutes As Integer = TimeMinutes - (nHours * 60)
        If nHours = 0 Then
            Return "12:" + nMinutes.ToString("D2") + "AM"
        Else
            If nHours = 12 Then
                Return "12:" + nMinutes.ToString("D2") + "PM"
            Else
                If nHours < 12 Then
                    Return nHours.ToString().Trim + ":" + nMinutes.ToString("D2") + "AM"
                Else
                    Return (nHours - 12).ToString().Trim + ":" + nMinutes.ToString("D2") + "PM"
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Padded 8-character "hh:mm AM" form, the shape GetShortTimeFromLong expects. Hour 0 and hour
    ''' 24 (1440 minutes) both print as 12 AM, and 810 minutes gives "01:30 PM".
    ''' </summary>
    Friend Function GetLongTimeFromMinutes(ByVal TimeMinutes As Integer) As String
        Dim nHours As Integer = Int(TimeMinutes / 60)
        Dim nMinutes As Integer = TimeMinutes - (nHours * 60)
        If nHours = 24 Or nHours = 0 Then
            Return "12:" + nMinutes.ToString("D2") + " AM"
        Else
            If nHours = 12 Then
                Return "12:" + nMinutes.ToString("D2") + " PM"
            Else
                If nHours < 12 Then
                    Return nHours.ToString("D02") + ":" + nMinutes.ToString("D2") + " AM"
                Else
                    Return (nHours - 12).ToString("D02") + ":" + nMinutes.ToString("D2") + " PM"
                End If
            End If
        End If
    End Function

	''' <summary>
	''' Expects exactly "hh:mm AM" or "hh:mm PM" and returns 24-hour "HH:MM". 12 AM maps to 00 and
	''' 12 PM stays 12; other PM hours get 12 added, so "01:30 PM" gives "13:30". A wrong length
	''' reports the value through mse and returns "00:00".
	''' </summary>
	Friend Function GetShortTimeFromLong(ByVal sTime As String) As String
		If sTime.Length <> 8 Then
            mse("Er904:" + sTime + "<")
            Return "00:00"
        End If
		Dim ReturnString As String = sTime
		Dim HourNumb As Integer
		Try
			HourNumb = Integer.Parse(sTime.Substring(0, 2))
		Catch
			HourNumb = 0
		End Try
		' Only the character at index 6 is checked; anything other than "A" there is handled as
		' PM. Substring(2, 3) carries over the ":mm" part unchanged.
		If sTime.Substring(6, 1) = "A" Then
			'- AM
			If HourNumb = 12 Then
				ReturnString = "00" + sTime.Substring(2, 3)
			Else
				ReturnString = HourNumb.ToString("D02") + sTime.Substring(2, 3)
			End If
		Else
			'- PM
			If HourNumb = 12 Then
				ReturnString = "12" + sTime.Substring(2, 3)
			Else
                ReturnString = (HourNumb + 12).ToString("D02") + sTime.Substring(2, 3)
            End If
        End If
        Return ReturnString
    End Function

    ''' <summary>
    ''' Returns the absolute difference, so argument order does not matter: 600 and 540 give 60
    ''' either way.
    ''' </summary>
    Friend Function GetMinutesFromTimes(ByVal nTime1 As Integer, ByVal nTime2 As Integer) As Integer

        If nTime1 > nTime2 Then
            GetMinutesFromTimes = nTime1 - nTime2
        Else
            GetMinutesFromTimes = nTime2 - nTime1
        End If

		If GetMinutesFromTimes < 0 Then GetMinutesFromTimes = 0
	End Function

	''' <summary>
	''' Reads "HH:MM" as hours * 60 + minutes, so "10:05" gives 605. Blank input gives 0, but
	''' non-digits or a string shorter than 5 characters throw, since nothing here catches the
	''' error.
	''' </summary>
	Friend Function GetMinutesFromShortTime(ByVal ShortTime As String) As Integer
		If ShortTime.Trim.Length = 0 Then
			GetMinutesFromShortTime = 0
		Else
			GetMinutesFromShortTime = Integer.Parse(ShortTime.Substring(0, 2)) * 60 + Integer.Parse(ShortTime.Substring(3, 2))
		End If
	End Function

	''' <summary>
	''' Goes through GetShortTimeFromLong, so "01:30 PM" becomes "13:30" and then 810. A malformed
	''' value falls back to "00:00" and returns 0.
	''' </summary>
	Friend Function GetMinutesFromLongTime(ByVal LongTime As String) As Integer
		Dim ShrtString As String = GetShortTimeFromLong(LongTime)
		Return Integer.Parse(ShrtString.Substring(0, 2)) * 60 + Integer.Parse(ShrtString.Substring(3, 2))
	End Function

	''' <summary>
	''' Turns 24-hour "HH:MM" into the padded "hh:mm AM/PM" form. "00:10" gives "12:10 AM" and
	''' "13:45" gives "01:45 PM". Input that is not 5 characters long reports through mse and
	''' returns "00:00 AM".
	''' </summary>
	Friend Function GetLongTimeFromShort(ByVal sTime As String) As String

		If sTime.Length <> 5 Then
			mse("Er905:" + sTime + "<")
			Return "00:00 AM"
		End If

		Dim ReturnString As String = sTime
		Dim HourNumb As Integer
		Try
			HourNumb = Integer.Parse(sTime.Substring(0, 2))
		Catch
			HourNumb = 0
		End Try
		If HourNumb = 0 Then
			'- nn:00 => 12:00 AM
			ReturnString = "12" + sTime.Substring(2, 3) + " AM"
		Else
			If HourNumb = 12 Then
				'- nn:00 => nn:00 PM
				ReturnString = "12" + sTime.Substring(2, 3) + " PM"
			Else
				If HourNumb < 12 Then
					'- n:00 => 0n:00 AM
					ReturnString = HourNumb.ToString("D02") + sTime.Substring(2, 3) + " AM"
				Else
                    '- n:00 => 0n:00 PM
                    ReturnString = (HourNumb - 12).ToString("D02") + sTime.Substring(2, 3) + " PM"
                End If
            End If
        End If
        Return ReturnString
    End Function

#End Region
#End Region

#Region "System"

	''' <summary>
	''' True only means ExitWindows returned without throwing; any exception is swallowed and
	''' reported as False.
	''' </summary>
	Friend Function ShutDownWindows() As Boolean
        Dim Controller As New WindowsController
        Try
			Controller.ExitWindows(WindowsController.RestartOptions.ShutDownPowerOff, True)
		Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

#End Region

    Friend Sub Msg(ByVal sStr1 As String)
		MsgBox(sStr1, CStl(48), C_ZENTEVEL)
    End Sub

#Region "Screen"

	''' <summary>
	''' Enum values Color2 to Color14 map straight to SH's fixed brushes. Every other id, Color1
	''' included, is first tried as a slot-type id and then falls back to Color1. Every path reads
	''' SH, so SH must be set before this is called.
	''' </summary>
	Friend Function GetSchedColor(ByVal IdColor As Integer) As Brush
		Select Case IdColor
			Case IdSchedColor.Color2
                Return SH.Color2.Brush
            Case IdSchedColor.Color3
                Return SH.Color3.Brush
            Case IdSchedColor.Color4
                Return SH.Color4.Brush
            Case IdSchedColor.Color5
                Return SH.Color5.Brush
            Case IdSchedColor.Color6
                Return SH.Color6.Brush
            Case IdSchedColor.Color7
                Return SH.Color7.Brush
            Case IdSchedColor.Color8
                Return SH.Color8.Brush
            Case IdSchedColor.Color9
                Return SH.Color9.Brush
            Case IdSchedColor.Color10
                Return SH.Color10.Brush
            Case IdSchedColor.Color11
                Return SH.Color11.Brush
            Case IdSchedColor.Color12
                Return SH.Color12.Brush
            Case IdSchedColor.Color13
                Return SH.Color13.Brush
            Case IdSchedColor.Color14
                Return SH.Color14.Brush
            Case Else
                ' An id equal to one of the named enum values above never reaches this slot-type
                ' lookup.
                If Not SH Is Nothing Then
                    Dim b As Brush = SH.GetSlotTypeBrushFromId(IdColor)
                    If b IsNot Nothing Then
                        Return b
                    End If
                End If
                Return SH.Color1.Brush
        End Select
    End Function

    ''' <summary>
    ''' The product is a Double that is rounded when returned as Integer. For example, 100 with
    ''' ScrDpi 1.25 gives 125.
    ''' </summary>
    Friend Function GetScrWidth(ByVal nWidth As Integer) As Integer
        Dim dpi_ = nWidth * ScrDpi
        Return dpi_
    End Function

    ''' <summary>
    ''' Reads LOGPIXELSX, the horizontal logical pixels per inch, from the desktop's device context.
    ''' Windows reports 96 at 100% scaling.
    ''' </summary>
    Friend Function GetDpi() As Integer
        Dim desktopWindowHandle As IntPtr
        desktopWindowHandle = W32.GetDesktopWindow

        Dim desktopHandle As IntPtr
        desktopHandle = W32.GetDC(desktopWindowHandle)

        Dim LogicalScreenHeight As Integer
        LogicalScreenHeight = W32.GetDeviceCaps(desktopHandle, W32.DeviceCap.LOGPIXELSX)
        ' A DC obtained with GetDC has to be handed back with ReleaseDC. It is released here,
        ' after the value has been read, and before returning.
        W32.ReleaseDC(desktopWindowHandle, desktopHandle)

        Return LogicalScreenHeight
    End Function

    ''' <summary>
    ''' Sets the wait cursor on the main form only while it is visible, then pumps pending messages
    ''' so the cursor change is drawn before the caller's long work begins. WaitDelete restores the
    ''' cursor.
    ''' </summary>
    Friend Sub WaitShow(ByVal sStr1 As String)
        If oFrMain IsNot Nothing Then
            If oFrMain.Visible Then
                oFrMain.Cursor = Cursors.WaitCursor
                ' DoEvents also processes any queued user input, so UI event handlers can run at
                ' this point.
                Application.DoEvents()
            End If
        End If
	End Sub
	''' <summary>
	''' Only pumps messages; the cursor is left unchanged.
	''' </summary>
	Friend Sub WaitShow()
		If oFrMain IsNot Nothing Then
			If oFrMain.Visible Then
                Application.DoEvents()
            End If
		End If
	End Sub

	''' <summary>
	''' Resets the cursor even when the form is hidden, so it can follow either WaitShow overload.
	''' </summary>
	Friend Sub WaitDelete()
		If oFrMain IsNot Nothing Then
			oFrMain.Cursor = Cursors.Default
		End If
	End Sub


#End Region

#Region "Claim Scrubbing"

    ''' <summary>
    ''' Builds the claim request by string concatenation from a header row (rendering provider, date
    ''' of service, patient record number, birth date and sex) and the claim's transaction lines.
    ''' Returns "" when no claim row is found, which ClaimScrub treats as nothing to send. Every
    ''' date is written as yyyy-MM-dd.
    ''' </summary>
    Private Function GenerateClaimScrubXML(ByVal nIdClaim As Integer) As String
        Dim sXml As String = ""
        Dim drClaim As DataRow = DM.GetDataRow("select Prov.FIRSTNAME PROV_FIRSTNAME, Prov.LASTNAME PROV_LASTNAME,dos, PATIENT1.PAN, PATIENT2.DOB, PATIENT2.SEX from claims C left join phys Prov on C.IDRENDPROV = Prov.ID LEFT JOIN PATIENT1 ON PATIENT1.ID = C.IDPATIENT LEFT JOIN PATIENT2 ON PATIENT2.ID = PATIENT1.ID where C.id = " & nIdClaim)
        Dim dvTrans As DataView = DM.GetData("SELECT servpl.CODE SERVPL_CODE, SERVFROM, SERVTO, IDPROCCODE, IDDIAGNOS,IDDIAGNOS2, IDDIAGNOS3, IDDIAGNOS4, IDDIAGNOS5, IDDIAGNOS6, UNITSDAYS, IDMODIF1, IDMODIF2, IDMODIF3, IDMODIF4 FROM TRANSACT LEFT JOIN servpl ON servpl.ID = TRANSACT.IDSERVPL WHERE TRANSACT.IDCLAIMS = " & nIdClaim)

        If drClaim IsNot Nothing Then
            sXml = "<?xml version='1.0' encoding='UTF-8'?><claim id = '" & nIdClaim & "'>"
            sXml = sXml & "<provider>" & DS.GetFullName(CStr(drClaim("PROV_FIRSTNAME")), CStr(drClaim("PROV_LASTNAME"))) & "</provider>"
            sXml = sXml & "<date-of-service>" & CDate(drClaim("DOS")).ToString("yyyy-MM-dd") & "</date-of-service>"
            ' The first transaction's place-of-service code serves as the claim-level default;
            ' with no transactions an empty element is written.
            If dvTrans IsNot Nothing AndAlso dvTrans.Count > 0 Then
                sXml = sXml & "<default-place-of-service>" & CStr(dvTrans(0)("SERVPL_CODE")) & "</default-place-of-service>"
            Else
                sXml &= "<default-place-of-service />"
            End If
            sXml &= "<patient>"
            sXml = sXml & "<medical-record-number>" & CStr(drClaim("PAN")) & "</medical-record-number>"
            sXml = sXml & "<birth>" & CDate(drClaim("DOB")).ToString("yyyy-MM-dd") & "</birth>"
            If Not CStr(drClaim("SEX")).Equals("") Then
                sXml = sXml & "<gender>" & CStr(drClaim("SEX")) & "</gender>"
            Else
                sXml &= "<gender />"
            End If
            sXml &= "</patient>"
            ' A missing view omits the procedure list entirely, while an empty view yields an
            ' empty <procedure-list>.
            If dvTrans IsNot Nothing Then
                sXml &= "<procedure-list>"
                For Each drv As DataRowView In dvTrans
                    sXml &= "<procedure>"
                    Dim nIdProc As Integer = CInt(drv("IDPROCCODE"))
                    ' A procedure code is written only for a positive id, so lines without one
                    ' still appear with dates, diagnoses and modifiers.
                    If nIdProc > 0 Then
                        sXml &= "<procedure-code>"
                        sXml &= DM.ProcCode.GetCodeById(nIdProc).Trim()
                        sXml &= "</procedure-code>"
                    End If
                    sXml = sXml & "<from-date>" & CDate(drv("SERVFROM")).ToString("yyyy-MM-dd") & "</from-date>"
                    sXml = sXml & "<to-date>" & CDate(drv("SERVTO")).ToString("yyyy-MM-dd") & "</to-date>"
                    sXml &= "<diagnosis-list>"
                    Dim nDiag1 As Integer = CInt(drv("IDDIAGNOS"))
                    Dim nDiag2 As Integer = CInt(drv("IDDIAGNOS2"))
                    Dim nDiag3 As Integer = CInt(drv("IDDIAGNOS3"))
                    Dim nDiag4 As Integer = CInt(drv("IDDIAGNOS4"))
                    Dim nDiag5 As Integer = CInt(drv("IDDIAGNOS5"))
                    Dim nDiag6 As Integer = CInt(drv("IDDIAGNOS6"))
                    ' Each of the six diagnosis slots is written only when non-zero. The element
                    ' carries both the stored id as an attribute and the looked-up code as its
                    ' text.
                    If nDiag1 <> 0 Then
                        sXml = sXml & "<diagnosis-code id='" & nDiag1 & "'>" & CStr(DM.Diagnos.GetRowById(nDiag1)("CODE")) & "</diagnosis-code>"
                    End If
                    If nDiag2 <> 0 Then
                        sXml = sXml & "<diagnosis-code id='" & nDiag2 & "'>" & CStr(DM.Diagnos.GetRowById(nDiag2)("CODE")) & "</diagnosis-code>"
                    End If
                    If nDiag3 <> 0 Then
                        sXml = sXml & "<diagnosis-code id='" & nDiag3 & "'>" & CStr(DM.Diagnos.GetRowById(nDiag3)("CODE")) & "</diagnosis-code>"
                    End If
                    If nDiag4 <> 0 Then
                        sXml = sXml & "<diagnosis-code id='" & nDiag4 & "'>" & CStr(DM.Diagnos.GetRowById(nDiag4)("CODE")) & "</diagnosis-code>"
                    End If
                    If nDiag5 <> 0 Then
                        sXml = sXml & "<diagnosis-code id='" & nDiag5 & "'>" & CStr(DM.Diagnos.GetRowById(nDiag5)("CODE")) & "</diagnosis-code>"
                    End If
                    If nDiag6 <> 0 Then
                        sXml = sXml & "<diagnosis-code id='" & nDiag6 & "'>" & CStr(DM.Diagnos.GetRowById(nDiag6)("CODE")) & "</diagnosis-code>"
                    End If
                    sXml &= "</diagnosis-list>"
                    sXml = sXml & "<place-of-service>" & CStr(drv("SERVPL_CODE")) & "</place-of-service>"
                    ' Units go through Decimal before becoming text, so fractional units are kept.
                    sXml = sXml & "<units>" & CStr(CDec(drv("UNITSDAYS"))) & "</units>"
                    sXml &= "<modifier-list>"
                    Dim nMod1 As Integer = CInt(drv("IDMODIF1"))
                    Dim nMod2 As Integer = CInt(drv("IDMODIF2"))
                    Dim nMod3 As Integer = CInt(drv("IDMODIF3"))
                    Dim nMod4 As Integer = CInt(drv("IDMODIF4"))
                    ' The same non-zero rule as the diagnoses applies to the four modifier slots.
                    If nMod1 <> 0 Then
                        sXml = sXml & "<modifier-code id='" & nMod1 & "'>" & CStr(DM.Modifier.GetRowById(nMod1)("CODE")) & "</modifier-code>"
                    End If
                    If nMod2 <> 0 Then
                        sXml = sXml & "<modifier-code id='" & nMod2 & "'>" & CStr(DM.Modifier.GetRowById(nMod2)("CODE")) & "</modifier-code>"
                    End If
                    If nMod3 <> 0 Then
                        sXml = sXml & "<modifier-code id='" & nMod3 & "'>" & CStr(DM.Modifier.GetRowById(nMod3)("CODE")) & "</modifier-code>"
                    End If
                    If nMod4 <> 0 Then
                        sXml = sXml & "<modifier-code id='" & nMod4 & "'>" & CStr(DM.Modifier.GetRowById(nMod4)("CODE")) & "</modifier-code>"
                    End If
                    sXml &= "</modifier-list>"
                    sXml &= "</procedure>"
                Next
                sXml &= "</procedure-list>"
            End If
            sXml &= "</claim>"
        End If
        Return sXml
    End Function

    ''' <summary>
    ''' Returns a result holding a single error when the outbound guard refuses. It returns Nothing
    ''' when credentials are missing or any step throws. Otherwise it returns a result with one
    ''' error per message row in the reply. A result with no errors means the service reported
    ''' nothing; an empty request also gives such a result without calling the service.
    ''' </summary>
    Friend Function ClaimScrub(ByVal IdClaim As Integer) As ClaimScrubResult
        If Not SamplePracticeGuard.AssertOutboundAllowed("Claim scrubbing") Then
            Dim oDisabled As New ClaimScrubResult(IdClaim)
            oDisabled.AddError("", "", "Claim scrubbing is disabled in Sample Practice.")
            Return oDisabled
        End If
        ' The password must be non-blank after trimming, while the user name only has to be
        ' non-empty.
        If SI.ClaimScrubbingPassword.Trim = "" Or SI.ClaimScrubbingUserName = "" Then
            Return Nothing
        End If

        Dim sXml As String = GenerateClaimScrubXML(IdClaim)
        Dim sResponse As String = ""
        Dim oResult As New ClaimScrubResult(IdClaim)
        If IsDev Or IsEssj Then
            tr(sXml)
        End If
        Try
            ' When GenerateClaimScrubXML found no claim, the request text is empty, the service is
            ' skipped and oResult comes back without errors.
            If sXml.Trim.ToString <> "" Then
                Dim oService As New ClaimScrubbing.cciCheckService
                sResponse = oService.validate(SI.ClaimScrubbingUserName, SI.ClaimScrubbingPassword, sXml, "P")
                ' Every ampersand in the reply is escaped before parsing, so bare ampersands in
                ' descriptions no longer break the XML read. Entity references that were already
                ' escaped come back as literal text, for example "&amp;" reads as "&amp;".
                sResponse = sResponse.Replace("&", "&amp;")
                Dim oReader As New XmlTextReader(New StringReader(sResponse))
                ' With no resolver set, DTDs or external entities referenced by the reply are not
                ' fetched while it is read.
                oReader.XmlResolver = Nothing
                Dim oDataSet As New DataSet
                oDataSet.ReadXml(oReader)
                ' DataSet.ReadXml infers tables from element names, so messages appear only if the
                ' reply contains <message> elements. Each row must have CODE, TOKEN and
                ' DESCRIPTION columns, or the lookup throws and the Catch returns Nothing.
                If oDataSet.Tables.Contains("message") Then
                    For Each oRow As DataRow In oDataSet.Tables("message").Rows
                        oResult.AddError(oRow("CODE").ToString, oRow("TOKEN").ToString, oRow("DESCRIPTION").ToString)
                    Next
                End If
            End If
        Catch ex As Exception
            ' Any failure, from the service call or from parsing, is shown to the user and
            ' reported to the caller as Nothing.
            MsgBox(ex.Message)
            Return Nothing
        End Try
        Return oResult
    End Function

#End Region

#Region "HL7"

    ''' <summary>
    ''' Patients come from PATIENT1 rows flagged ISHL7. For schedules, S12 reads flagged SCHEDPAT
    ''' rows, S15 reads SCHEDPAT_DEL, and any other action reads SCHEDPAT_UPDATE. Those three
    ''' queries group by IDPAT, giving one row per patient.
    ''' </summary>
    Friend Function GetHL7Data(ByVal oType As HL7Type, ByVal action As HL7Lib.PatientData.SIUAction) As DataView
        Dim dvData As DataView
        Select Case oType
            Case HL7Type.Patients
                dvData = DM.GetData("SELECT * FROM PATIENT1 WHERE ISHL7")
            Case HL7Type.Schedules
                Select Case action
                    Case HL7Lib.PatientData.SIUAction.S12
                        dvData = DM.GetData("SELECT * FROM SCHEDPAT WHERE ISHL7 GROUP BY IDPAT")
                    Case HL7Lib.PatientData.SIUAction.S15
                        dvData = DM.GetData("SELECT * FROM SCHEDPAT_DEL GROUP BY IDPAT")
                    Case Else
                        dvData = DM.GetData("SELECT * FROM SCHEDPAT_UPDATE GROUP BY IDPAT")
                End Select
            Case Else
                Return Nothing
        End Select
        ' An empty view is returned as Nothing, so callers need only one check.
        If dvData IsNot Nothing AndAlso dvData.Count > 0 Then
            Return dvData
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' The schedules count reads only flagged SCHEDPAT rows and is not grouped by patient, so it
    ''' can differ from the number of rows GetHL7Data returns for S12, S15 or update actions.
    ''' </summary>
    Friend Function GetHL7DataCount(ByVal oType As HL7Type) As Integer
        Dim nCount As Integer = 0
        Select Case oType
            Case HL7Type.Patients
                nCount = DM.GetDataCount("SELECT count(*) FROM PATIENT1 WHERE ISHL7")
            Case HL7Type.Schedules
                nCount = DM.GetDataCount("SELECT count(*) FROM SCHEDPAT WHERE ISHL7")
            Case Else
                Return 0
        End Select
        Return nCount
    End Function

#End Region
End Module
