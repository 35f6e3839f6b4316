''' <summary>
''' Builds random strings from one shared Random, whose Next excludes its upper bound. Single
''' characters come from codes 33 to 124, from A to Z, or from the digits 0 to 9. Each string
''' builder joins nLen of them, giving an empty string when nLen is 0 or less. The name builders
''' pick a length from 1 to lMaxLen-1 and pad with spaces to exactly lMaxLen, so lMaxLen 5 might
''' give "QX" plus three spaces. At lMaxLen 1 the result is one character with no padding; below 1,
''' Next throws.
''' </summary>
Public Class RandLib
    Private nRand As New Random()

    Public Function GetRndName(ByVal lMaxLen As Integer) As String
        Dim nRndLen, nSpacesPast As Integer
        Dim sRndName As String
        nRndLen = GetRndInteger(1, lMaxLen)
        nSpacesPast = lMaxLen - nRndLen
        sRndName = GetRndString(nRndLen)
        For j As Integer = 0 To nSpacesPast - 1
            sRndName &= " "
        Next
        GetRndName = sRndName
    End Function

    Public Function GetRndABCName(ByVal lMaxLen As Integer) As String
        Dim nRndLen, nSpacesPast As Integer
        Dim sRndName As String
        nRndLen = GetRndInteger(1, lMaxLen)
        nSpacesPast = lMaxLen - nRndLen
        sRndName = GetRndABCString(nRndLen)
        For j As Integer = 0 To nSpacesPast - 1
            sRndName &= " "
        Next
        GetRndABCName = sRndName
    End Function

    Public Function GetRndABCString(ByVal nLen As Integer) As String
        Dim i As Integer
        Dim sRndStr As String
        sRndStr = ""
        For i = 0 To nLen - 1
            sRndStr &= GetRndABCChar()
        Next
        GetRndABCString = sRndStr
    End Function

    Public Function GetRndString(ByVal nLen As Integer) As String
        Dim i As Integer
        Dim sRndStr As String
        sRndStr = ""
        For i = 0 To nLen - 1
            sRndStr &= GetRndChar()
        Next
        GetRndString = sRndStr
    End Function

    Public Function GetRndNumericString(ByVal nLen As Integer) As String
        Dim i As Integer
        Dim sRndStr As String
        sRndStr = ""
        For i = 0 To nLen - 1
            sRndStr &= GetRndNumericChar()
        Next
        GetRndNumericString = sRndStr
    End Function

    Public Function GetRndInteger(ByVal nBegin As Integer, ByVal nMax As Integer) As Integer
        Return nRand.Next(nBegin, nMax)
    End Function

    Private Function GetRndChar() As String
        Return Chr(GetRndInteger(33, 125))
    End Function

    Public Function GetRndABCChar() As String
        Return Chr(GetRndInteger(65, 91))
    End Function

    Private Function GetRndNumericChar() As String
        Return Chr(GetRndInteger(48, 58))
    End Function

End Class
