' Provides a masked box for dates typed as MM/DD/YYYY, with the typed value kept in Value as a
' Date. Setting Value rewrites Text, either as the invariant MM/dd/yyyy form or, for an empty
' date, as the blank mask. OnValidating reads the text back and fills any missing month, day or
' year from today. It also expands a two-digit year around YearRollover, and it assigns Value and
' raises the change event only when the date differs from the last one assigned. IsMandatory and
' IsGreenEmptyAlways both make RefreshBackColor paint a blank field with the mandatory color, and
' restore the saved color once the field has text.
Imports System.Globalization
Imports System.ComponentModel
Namespace bsMask
    Public Class bsDateTextBox
        Inherits bsMaskedTextBox

        ''' <summary>
        ''' Date last accepted through the Value setter; the constructor starts it at the empty
        ''' sentinel.
        ''' </summary>
        Private _Value As Date
        ''' <summary>
        ''' Pivot for two-digit years: a typed year YY becomes 20YY when 2000+YY is below this
        ''' value, otherwise 19YY; with the default 2030, 29 gives 2029 and 30 gives 1930.
        ''' </summary>
        Private _YearRollover As Integer = 2030
        ''' <summary>
        ''' Copy of the date last written through Value; OnValidating compares the parsed date with
        ''' it to decide whether anything changed.
        ''' </summary>
        Dim __dOldValue As Date
        Private _IsMandatory As Boolean = False


        Public Property IsMandatory As Boolean
            Get
                Return _IsMandatory
            End Get
            Set(value As Boolean)
                If (value = True) Then
                    ' The current BackColor is saved only when switching on from a state where
                    ' neither flag was set, so RefreshBackColor later restores the color the
                    ' control had before any mandatory coloring.
                    If Not _IsMandatory And Not _IsGreenEmptyAlways Then BackColorNoMandatory = BackColor
                End If
                _IsMandatory = value
                RefreshBackColor()
            End Set
        End Property

        Dim _IsGreenEmptyAlways As Boolean = False
        Public Property IsGreenEmptyAlways As Boolean
            Get
                Return _IsGreenEmptyAlways
            End Get
            Set(value As Boolean)
                If (value = True) Then
                    ' Same save rule as IsMandatory: the original BackColor is captured only
                    ' before the first of the two flags is turned on.
                    If Not _IsMandatory And Not _IsGreenEmptyAlways Then BackColorNoMandatory = BackColor
                End If
                _IsGreenEmptyAlways = value
                RefreshBackColor()
            End Set
        End Property
        ''' <summary>
        ''' Color that RefreshBackColor restores when the field has content or neither flag is set;
        ''' it keeps the Color default until one of the flags is first switched on.
        ''' </summary>
        Dim BackColorNoMandatory As Color
        ''' <summary>
        ''' The field counts as blank when its trimmed text is empty or is the trimmed mask '/  /',
        ''' meaning no digits were typed. A blank field under either flag gets
        ''' Main.ColorMandatoriField; any other text gets the saved color.
        ''' </summary>
        Public Sub RefreshBackColor()
            If Me.IsMandatory Then
                If Me.Text.Trim() = "" Then
                    BackColor = Main.ColorMandatoriField
                    Exit Sub
                ElseIf Me.Text.Trim() = "/  /" Then
                    BackColor = Main.ColorMandatoriField
                    Exit Sub
                Else
                    BackColor = BackColorNoMandatory
                    Exit Sub
                End If
            ElseIf _IsGreenEmptyAlways Then
                If Me.Text.Trim() = "" Then
                    BackColor = Main.ColorMandatoriField
                    Exit Sub
                ElseIf Me.Text.Trim() = "/  /" Then
                    BackColor = Main.ColorMandatoriField
                    Exit Sub
                Else
                    BackColor = BackColorNoMandatory
                    Exit Sub
                End If
            Else
                BackColor = BackColorNoMandatory
                Exit Sub
            End If
        End Sub

        ''' <summary>
        ''' Shadows the base InputMask as read-only and keeps it out of designer serialization, so
        ''' the date mask fixed in the constructor cannot be replaced from the designer.
        ''' </summary>
        <Browsable(True)>
        <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Overloads ReadOnly Property InputMask As String
            Get
                Return MyBase.InputMask
            End Get
        End Property

        Property Value As Date
            Get
                Return _Value
            End Get
            Set(value As Date)
                _Value = value
                ' Resetting the old-value copy here means a later OnValidating reports a change
                ' only relative to what code last assigned.
                __dOldValue = value
                ' The empty-date sentinel (12/30/1899) and the windows' empty date 1/1/1900 are
                ' written as the blank mask instead of being formatted.
                If _Value = New Date(599264352000000000L) OrElse _Value = CDATE_EMPTY Then
                    Me.Text = "  /  /    "
                Else
                    ' Invariant culture keeps the slashes and digit order matching the ##/##/####
                    ' mask whatever the machine's regional settings are.
                    Me.Text = value.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture)
                End If
                If (Me.IsMandatory Or Me.IsGreenEmptyAlways) Then _
                    Me.RefreshBackColor()
            End Set
        End Property


        ''' <summary>
        ''' Hidden from the property grid; OnValidating reads it both for its own two-digit-year
        ''' rule and as the parsing culture's TwoDigitYearMax.
        ''' </summary>
        <Browsable(False)>
        <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Property YearRollover As Integer
            Get
                Return _YearRollover
            End Get
            Set(value As Integer)
                _YearRollover = value
            End Set
        End Property

        Sub New()
            Me.IsTxDate = True
            MyBase.InputMask = "##/##/####"
            ' Overwrite mode keeps each digit in its slot, so typing never pushes characters
            ' across the slashes.
            Me.oMask.OverWriteMode = True
            ' Starting at the empty sentinel makes Text show the blank mask '  /  /    ' instead
            ' of a formatted date.
            Me.Value = New Date(599264352000000000L)
        End Sub


        ''' <summary>
        ''' Rebuilds a complete MM/DD/YYYY string from whatever was typed, then parses it with an
        ''' en-US culture. Example: '12/  /' (month only) becomes month 12 with today's day and
        ''' today's year, and a year of '25' becomes 2025 under the default rollover.
        ''' </summary>
        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            Dim sText As String
            sText = Me.Text.Trim
            Dim dFechaText As Date
            Dim cValue = sText
            Dim cMM = "  "
            Dim cDD = "  "
            Dim cYY = "    "
            Dim cSeparador = "/"
            ' A blank field is accepted and reset to the empty sentinel without a message; one
            ' holding the empty date 1/1/1900 keeps it.
            If sText = "/  /" Then
                e.Cancel = False
                If _Value <> CDATE_EMPTY Then Me.Value = New Date(599264352000000000L)
                Exit Sub
            End If
            Try
                ' The en-US culture is created with user overrides enabled, and its
                ' TwoDigitYearMax is set to YearRollover for this parse only.
                Dim ci As New CultureInfo("en-US", True)
                ci.Calendar.TwoDigitYearMax = _YearRollover


                ' Splits on the first two slashes: the text before the first is the month, the
                ' text between them is the day, and the text after the second is the year. A part
                ' that is missing or only blanks is replaced by today's value, zero-padded.
                Dim Index = cValue.IndexOf(cSeparador)
                If Index > -1 Then
                    cMM = cValue.Substring(0, Index)
                    If cValue.Length = Index Then
                        cValue = ""
                    Else
                        cValue = cValue.Substring(Index + 1)
                        Index = cValue.IndexOf(cSeparador)
                        If Index > -1 Then
                            cDD = cValue.Substring(0, Index)
                            If cValue.Length = Index Then
                                cValue = ""
                                cYY = Today.Date.Year.ToString("D04")
                            Else
                                cYY = cValue.Substring(Index + 1)
                            End If
                        Else
                            cDD = Today.Date.Day.ToString("D02")
                        End If
                    End If
                Else
                    ' With no slash at all, month, day and year are all taken from today.
                    cMM = Today.Date.Month.ToString("D02")
                End If
                If cMM.Trim = "" Then
                    cMM = Today.Date.Month.ToString("D02")
                End If
                If cDD.Trim = "" Then
                    cDD = Today.Date.Day.ToString("D02")
                End If
                If cYY.Trim = "" Then
                    cYY = Today.Year.ToString("D04")
                End If
                Dim ValYY As Integer


                Try
                    ' Blanks inside the year are removed before parsing; for '12/05/24' the year
                    ' part is '24'.
                    cYY = cYY.Replace(" ", "")
                    ValYY = Integer.Parse(cYY)


                    ' Examples with the default rollover: '24' gives 2024 because 2024 < 2030,
                    ' '75' gives 1975, and a four-digit '1985' fails both tests and stays as
                    ' typed.
                    If (ValYY + 2000) < Me._YearRollover Then
                        ValYY = 2000 + ValYY

                    ElseIf ValYY <= 100 Then
                        ValYY = 1900 + ValYY

                    End If
                    cYY = ValYY.ToString("D04")


                Catch ex As Exception

                End Try
                ' If the year failed to parse, ValYY is still 0 and fails this range check, so
                ' every bad year ends in the outer handler; the accepted years run from 1900
                ' through 2099.
                If ValYY < 1900 Or ValYY > 2099 Then Throw New Exception
                ' The rebuilt text replaces what was typed, so the box shows the normalized string
                ' even if the parse below then fails.
                Me.Text = cMM & cSeparador & cDD & cSeparador & cYY

                dFechaText = DateTime.Parse(Me.Text, ci)
                ' Assigning Value reformats Text again and resets the old-value copy; the event is
                ' raised only for a real change.
                If __dOldValue <> dFechaText Then
                    Me.Value = dFechaText
                    Me.RaiseEvent_ValueChanged()
                End If
            Catch ex As Exception
                ' A failed parse shows a message and sets Cancel, which keeps focus in the box
                ' until the text is fixed or cleared.
                If sText.Trim <> "/  /" Then
                    MsgBox("Invalid date: " & sText, MsgBoxStyle.Exclamation, Main.C_ZENTEVEL)
                    e.Cancel = True
                Else
                    e.Cancel = False
                End If
            End Try
        End Sub

    End Class
End Namespace
