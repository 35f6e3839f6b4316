''' <summary>
''' Holds one holiday entry with its date, day number, name and flags for changed, deleted, new,
''' existing and added-to-calendar states. The four-argument constructor fills the entry and sets
''' NameOrig to the same name; the empty constructor keeps the defaults.
''' </summary>
Public Class rwHoliday
    Public Id As Integer = 0
    Public HolDate As Date = New Date(1899, 12, 30)
    Public HolDay As Integer = 0
    Public Name As String = ""
    Public NameOrig As String = ""
    Public IsChanged As Boolean = False
    Public IsDeleted As Boolean = False
    Public IsNew As Boolean = False
    Public IsExist As Boolean = False
    Public IsAddedToCalendar As Boolean = False

    'Calendar
    Public Sub New(ByVal nId As Integer, ByVal dHolDate As Date, nHolDay As Integer, ByVal sName As String)
        Id = nId
        HolDate = dHolDate
        HolDay = nHolDay
        Name = sName
        NameOrig = sName
        IsChanged = False
        IsDeleted = False
        IsNew = False
    End Sub

    'Setup Holidays
    Public Sub New()
    End Sub
End Class
