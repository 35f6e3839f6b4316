''' <summary>
''' Models one provider's schedule for a single day as an ordered list of time-block cells, plus a
''' separate list of providers. SchProvDay holds the day's header captions, working hours, up to
''' three breaks and status flags, and the cells are stored through CollectionBase in the order Add
''' is called. Each Cell starts from a minute value and spans one block of SH.TimeBlockMinutes, then
''' carries whatever appointment, patient and slot-type data callers write into it. CalcHeaderSpaceX
''' must run after the three header strings are set, since the offsets are derived from them.
''' SchProviders is a positional list of id, name and code records.
''' </summary>
Public Class SchProvDay
    Inherits System.Collections.CollectionBase

    Public Id As Integer = 0
    ''' <summary>
    ''' Stays at this default until a caller assigns the real day.
    ''' </summary>
    Public DayDate As Date = #12/30/1899#
    Public IdProv As Integer = 0
    Public ProvIndex As Integer = 0
    ''' <summary>
    ''' Each header string pairs with a SpaceX offset that only CalcHeaderSpaceX fills in, so
    ''' changing a string afterwards leaves its offset stale until the method runs again.
    ''' </summary>
    Public HeaderDayMonth As String = ""
    Public HeaderDayMonthSpaceX As Integer = 0
    Public HeaderDayWeek As String = ""
    Public HeaderDayWeekSpaceX As Integer = 0
    Public HeaderProvName As String = ""
    Public HeaderProvNameSpaceX As Integer = 0
    ''' <summary>
    ''' These have no initializer, so they start at 0 like the other integer fields.
    ''' </summary>
    Public WorkTimeFr As Integer
    Public WorkTimeTo As Integer
    Public IsFirstProv As Boolean = False
    Public IsLastProv As Boolean = False
    Public IsEmptyDay As Boolean = False
    ''' <summary>
    ''' A single Cell held apart from the cells stored in the list through Add and Item.
    ''' </summary>
    Public DataCells As Cell
    Public RptWorkTime As String = ""
    Public AssignedPatients As Integer = 0
    Public IsDisSched As Boolean = False
    Public IsDefault As Boolean = True   ' В начале устанавливаем дни по умолчаню
    Public IsSetup As Boolean = False                     ' Дни настроены вручную
    Public IsDayOff As Boolean = False
    Public IsWorkDay As Boolean = False
    Public IsAdjusted As Boolean = False
    Public IsHoliday As Boolean = False
    Public WorkMinutesPerDay As Integer = 0
    ''' <summary>
    ''' Three break windows, each an on/off flag with its own from and to values; this class sets
    ''' the flag and the pair independently and never compares them.
    ''' </summary>
    Public IsBreak1 As Boolean = False
    Public Break1Fr As Integer = 0
    Public Break1To As Integer = 0
    Public IsBreak2 As Boolean = False
    Public Break2Fr As Integer = 0
    Public Break2To As Integer = 0
    Public IsBreak3 As Boolean = False
    Public Break3Fr As Integer = 0
    Public Break3To As Integer = 0

    ''' <summary>
    ''' Centers each header caption within a 220-unit width by halving the space left after
    ''' measuring the text in the given bold font.
    ''' </summary>
    Public Sub CalcHeaderSpaceX()
        ' Example: a caption measuring 100 gives Int(120 / 2) = 60; one measuring 221 gives
        ' Int(-0.5) = -1, because Int rounds down, so captions wider than 220 get a negative
        ' offset.
        HeaderProvNameSpaceX = Int((220 - GetStringLengthForPrint(HeaderProvName, FN.FnMsSansSerif825Bold)) / 2)
        HeaderDayWeekSpaceX = Int((220 - GetStringLengthForPrint(HeaderDayWeek, FN.FnMsSansSerif825Bold)) / 2)
        HeaderDayMonthSpaceX = Int((220 - GetStringLengthForPrint(HeaderDayMonth, FN.FnMsSansSerif825Bold)) / 2)
    End Sub

    ''' <summary>
    ''' Appends a new cell starting at the given minute; cells are not sorted or checked for
    ''' overlap, so callers must add them in time order.
    ''' </summary>
    Public Sub Add(TimeMinutes As Integer)
        List.Add(New Cell(TimeMinutes))
    End Sub
    ''' <summary>
    ''' Looks up cells by list position, not by time; an index outside the list throws, and
    ''' assigning Nothing is rejected by CollectionBase validation.
    ''' </summary>
    Default Public Property Item(Index As Integer) As Cell
        Get
            Return CType(List(Index), Cell)
        End Get

        Set(value As Cell)
            List(Index) = value
        End Set
    End Property

    ''' <summary>
    ''' One schedule block in the day's grid; all state is kept in plain get/set properties, and
    ''' only VisitType and MeetingLink alter the values they receive.
    ''' </summary>
    Public Class Cell
        ''' <summary>
        ''' Both the outer range (TimeFr/TimeTo) and the block range (TimeBlockFr/TimeBlockTo) start
        ''' out identical; they can diverge only when callers set them later.
        ''' </summary>
        Public Sub New(TimeMinutes As Integer)
            LsTime = GetLongTimeFromMinutes(TimeMinutes)
            TimeFr = TimeMinutes
            TimeBlockFr = TimeMinutes
            ' Example: with a start of 540 and a block length of 15, the cell spans 540 to 555,
            ' and TimeBlockTo copies that 555.
            TimeTo = TimeMinutes + SH.TimeBlockMinutes
            TimeBlockTo = TimeTo
            IsVisited = False
        End Sub

        Private _Id As Integer = 0
        Public Property Id() As Integer
            Get
                Return Me._Id
            End Get
            Set(ByVal Value As Integer)
                Me._Id = Value
            End Set
        End Property
        ''' <summary>
        ''' Starts at -1, which no list index can equal, until a caller links the cell to another
        ''' position.
        ''' </summary>
        Private _FirstCellIndex As Integer = -1
        Public Property FirstCellIndex() As Integer
            Get
                Return Me._FirstCellIndex
            End Get
            Set(ByVal Value As Integer)
                Me._FirstCellIndex = Value
            End Set
        End Property
        Private _IdPatient As Integer = 0
        Public Property IdPatient() As Integer
            Get
                Return Me._IdPatient
            End Get
            Set(ByVal Value As Integer)
                Me._IdPatient = Value
            End Set
        End Property
        Private _IdProv As Integer = 0
        Public Property IdProv() As Integer
            Get
                Return Me._IdProv
            End Get
            Set(ByVal Value As Integer)
                Me._IdProv = Value
            End Set
        End Property
        ''' <summary>
        ''' The only constructor always replaces this initial text with the value built from the
        ''' cell's start minute.
        ''' </summary>
        Private _LsTime As String = "00:00 AM"
        Public Property LsTime() As String
            Get
                Return Me._LsTime
            End Get
            Set(ByVal Value As String)
                Me._LsTime = Value
            End Set
        End Property
        Private _TimeFr As Integer = 0
        Public Property TimeFr() As Integer
            Get
                Return Me._TimeFr
            End Get
            Set(ByVal Value As Integer)
                Me._TimeFr = Value
            End Set
        End Property
        Private _TimeTo As Integer = 0
        Public Property TimeTo() As Integer
            Get
                Return Me._TimeTo
            End Get
            Set(ByVal Value As Integer)
                Me._TimeTo = Value
            End Set
        End Property
        Private _TimeBlockFr As Integer = 0
        Public Property TimeBlockFr() As Integer
            Get
                Return Me._TimeBlockFr
            End Get
            Set(ByVal Value As Integer)
                Me._TimeBlockFr = Value
            End Set
        End Property
        Private _TimeBlockTo As Integer = 0
        Public Property TimeBlockTo() As Integer
            Get
                Return Me._TimeBlockTo
            End Get
            Set(ByVal Value As Integer)
                Me._TimeBlockTo = Value
            End Set
        End Property
        ''' <summary>
        ''' Unlike VisitType and MeetingLink, this and the other plain string properties store
        ''' exactly what they are given, including Nothing.
        ''' </summary>
        Private _PatLastName As String = ""
        Public Property PatLastName() As String
            Get
                Return Me._PatLastName
            End Get
            Set(ByVal Value As String)
                Me._PatLastName = Value
            End Set
        End Property
        Private _PatFirstName As String = ""
        Public Property PatFirstName() As String
            Get
                Return Me._PatFirstName
            End Get
            Set(ByVal Value As String)
                Me._PatFirstName = Value
            End Set
        End Property
        Private _PatientGroup As String = ""
        Public Property PatientGroup() As String
            Get
                Return Me._PatientGroup
            End Get
            Set(ByVal Value As String)
                Me._PatientGroup = Value
            End Set
        End Property

        Private _ProvName As String = ""
        Public Property ProvName() As String
            Get
                Return Me._ProvName
            End Get
            Set(ByVal Value As String)
                Me._ProvName = Value
            End Set
        End Property
        Private _PatPhone As String = ""
        Public Property PatPhone() As String
            Get
                Return Me._PatPhone
            End Get
            Set(ByVal Value As String)
                Me._PatPhone = Value
            End Set
        End Property
        Private _PatCellPhone As String = ""
        Public Property PatCellPhone() As String
            Get
                Return Me._PatCellPhone
            End Get
            Set(ByVal Value As String)
                Me._PatCellPhone = Value
            End Set
        End Property
        ''' <summary>
        ''' Stored independently of TimeFr and TimeTo; nothing here keeps it equal to their
        ''' difference.
        ''' </summary>
        Private _Duration As Integer = 0
        Public Property Duration() As Integer
            Get
                Return Me._Duration
            End Get
            Set(ByVal Value As Integer)
                Me._Duration = Value
            End Set
        End Property
        ''' <summary>
        ''' With no initializer this is Date.MinValue until assigned, and it is not synced with the
        ''' outer DayDate field.
        ''' </summary>
        Private _DayDate As Date
        Public Property DayDate() As Date
            Get
                Return Me._DayDate
            End Get
            Set(ByVal Value As Date)
                Me._DayDate = Value
            End Set
        End Property
        Private _IsAssigned As Boolean = False
        Public Property IsAssigned() As Boolean
            Get
                Return Me._IsAssigned
            End Get
            Set(ByVal Value As Boolean)
                Me._IsAssigned = Value
            End Set
        End Property
        Private _IdRec As Integer = 0
        Public Property IdRec() As Integer
            Get
                Return Me._IdRec
            End Get
            Set(ByVal Value As Integer)
                Me._IdRec = Value
            End Set
        End Property
        Private _NLock As Integer = 0
        Public Property NLock() As Integer
            Get
                Return Me._NLock
            End Get
            Set(ByVal Value As Integer)
                Me._NLock = Value
            End Set
        End Property
        Private _IdColor As Integer = 0
        Public Property IdColor() As Integer
            Get
                Return Me._IdColor
            End Get
            Set(ByVal Value As Integer)
                Me._IdColor = Value
            End Set
        End Property

        Private _IsBreak As Boolean = False
        Public Property IsBreak() As Boolean
            Get
                Return Me._IsBreak
            End Get
            Set(ByVal Value As Boolean)
                Me._IsBreak = Value
            End Set
        End Property
        ''' <summary>
        ''' Every new cell starts marked as the first cell, so callers must clear the flag on any
        ''' following cells that belong to the same patient.
        ''' </summary>
        Private _IsFirstPatientCell As Boolean = True
        Public Property IsFirstPatientCell() As Boolean
            Get
                Return Me._IsFirstPatientCell
            End Get
            Set(ByVal Value As Boolean)
                Me._IsFirstPatientCell = Value
            End Set
        End Property
        Private _IsNewPatient As Boolean = False
        Public Property IsNewPatient() As Boolean
            Get
                Return Me._IsNewPatient
            End Get
            Set(ByVal Value As Boolean)
                Me._IsNewPatient = Value
            End Set
        End Property
        Private _IsNotWorkingTime As Boolean = False
        Public Property IsNotWorkingTime() As Boolean
            Get
                Return Me._IsNotWorkingTime
            End Get
            Set(ByVal Value As Boolean)
                Me._IsNotWorkingTime = Value
            End Set
        End Property

        ''' <summary>
        ''' The getter never returns Nothing or untrimmed text, because every assignment passes
        ''' through the normalizing setter.
        ''' </summary>
        Private _VisitType As String = "OFFICE"
        Public Property VisitType() As String
            Get
                Return _VisitType
            End Get
            Set(value As String)
                ' Nothing, an empty string and whitespace-only text all fall back to the default.
                If value Is Nothing OrElse value.Trim().Length = 0 Then
                    _VisitType = "OFFICE"
                Else
                    ' Example: " video " is stored as "VIDEO"; ToUpper applies the current
                    ' culture's casing rules.
                    _VisitType = value.Trim().ToUpper()
                End If
            End Set
        End Property

        Private _MeetingLink As String = ""
        Public Property MeetingLink() As String
            Get
                Return _MeetingLink
            End Get
            Set(value As String)
                ' Nothing becomes an empty string and other values are trimmed, so the getter
                ' never returns Nothing.
                _MeetingLink = If(value Is Nothing, "", value.Trim())
            End Set
        End Property
        Private _PatCoPay As Decimal = 0
        Public Property PatCoPay() As Decimal
            Get
                Return Me._PatCoPay
            End Get
            Set(ByVal Value As Decimal)
                Me._PatCoPay = Value
            End Set
        End Property
        Private _Notes As String = ""
        Public Property Notes() As String
            Get
                Return Me._Notes
            End Get
            Set(ByVal Value As String)
                Me._Notes = Value
            End Set
        End Property
        Private _IsVisited As Boolean = False
        Public Property IsVisited() As Boolean
            Get
                Return Me._IsVisited
            End Get
            Set(ByVal Value As Boolean)
                Me._IsVisited = Value
            End Set
        End Property
        Private _Details As String = ""
        Public Property Details() As String
            Get
                Return Me._Details
            End Get
            Set(ByVal Value As String)
                Me._Details = Value
            End Set
        End Property
        Private _ColorLabel As String = ""
        Public Property ColorLabel() As String
            Get
                Return Me._ColorLabel
            End Get
            Set(ByVal Value As String)
                Me._ColorLabel = Value
            End Set
        End Property

        ' *** NEW: сохраняемые слоты
        Private _SlotTypeID As Integer = 0
        Public Property SlotTypeID() As Integer
            Get
                Return _SlotTypeID
            End Get
            Set(value As Integer)
                _SlotTypeID = value
            End Set
        End Property

        Private _SlotTypeName As String = ""
        Public Property SlotTypeName() As String
            Get
                Return _SlotTypeName
            End Get
            Set(value As String)
                _SlotTypeName = value
            End Set
        End Property

        ''' <summary>
        ''' Color.Empty is kept until a slot type is assigned, so callers can use IsEmpty to tell an
        ''' unset color from any real one.
        ''' </summary>
        Private _SlotTypeColor As Color = Color.Empty
        Public Property SlotTypeColor() As Color
            Get
                Return _SlotTypeColor
            End Get
            Set(value As Color)
                _SlotTypeColor = value
            End Set
        End Property

    End Class
End Class

''' <summary>
''' Positional list of providers; nothing prevents two entries with the same Id.
''' </summary>
Public Class SchProviders
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' Builds the provider record from the three values and appends it, without checking whether
    ''' the Id is already present.
    ''' </summary>
    Public Sub Add(nId As Integer, sName As String, sCode As String)
        List.Add(New SchProvider(nId, sName, sCode))
    End Sub
    ''' <summary>
    ''' Indexed by position in the list, not by provider Id; a lookup by Id needs a scan over the
    ''' items.
    ''' </summary>
    Default Public Property Item(Index As Integer) As SchProvider
        Get
            Return CType(List(Index), SchProvider)
        End Get

        Set(value As SchProvider)
            List(Index) = value
        End Set
    End Property

    Public Class SchProvider

        ''' <summary>
        ''' The only constructor, so every provider must be created with an id, a name and a code,
        ''' although the name and code may be Nothing.
        ''' </summary>
        Sub New(nId As Integer, sName As String, sCode As String)
            Me.Id = nId
            Me.Name = sName
            Me.Code = sCode
        End Sub

        Private _ID As Integer
        Public Property Id() As Integer
            Get
                Return Me._ID
            End Get
            Set(ByVal Value As Integer)
                Me._ID = Value
            End Set
        End Property
        Private _Name As String
        Public Property Name() As String
            Get
                Return Me._Name
            End Get
            Set(ByVal Value As String)
                Me._Name = Value
            End Set
        End Property
        Private _Code As String
        Public Property Code() As String
            Get
                Return Me._Code
            End Get
            Set(ByVal Value As String)
                Me._Code = Value
            End Set
        End Property
    End Class
End Class
