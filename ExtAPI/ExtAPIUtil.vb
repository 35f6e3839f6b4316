''' <summary>
''' Shared date helpers: ConvertStringToDate reads slash-separated month, day and year, throwing on
''' missing or non-numeric parts, and EMPTYDATE is a fixed date constant.
''' </summary>
Public Class ExtAPIUtil

    Public Shared Function ConvertStringToDate(ByVal str As String) As DateTime
        Dim arrDate() As String = str.Split("/"c)
        Dim nmonth As Integer = CInt(arrDate(0))
        Dim nday As Integer = CInt(arrDate(1))
        Dim nyear As Integer = CInt(arrDate(2))
        Return New DateTime(nyear, nmonth, nday)
    End Function

    Public Const EMPTYDATE As DateTime = #12/30/1899#

End Class
