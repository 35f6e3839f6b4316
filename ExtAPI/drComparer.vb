Imports System.ComponentModel

''' <summary>
''' Compares two rows of a bl* list on one bound property, in the given direction: the comparer
''' their ApplySortCore sorts with. Nothing sorts before any value; values that are IComparable
''' compare as such, others by their text. A sort without a property (Mono's grid gives none for
''' a column whose name differs in case from the property's) finds every row equal.
''' </summary>
Public Class drComparer(Of T)
    Implements IComparer(Of T)

    Private ReadOnly m_Property As PropertyDescriptor
    Private ReadOnly m_Direction As ListSortDirection

    Public Sub New(ByVal prop As PropertyDescriptor, ByVal direction As ListSortDirection)
        m_Property = prop
        m_Direction = direction
    End Sub

    Public Function Compare(ByVal x As T, ByVal y As T) As Integer Implements IComparer(Of T).Compare
        If m_Property Is Nothing Then Return 0
        Dim xValue As Object = m_Property.GetValue(x)
        Dim yValue As Object = m_Property.GetValue(y)
        Dim result As Integer
        If xValue Is Nothing Then
            result = If(yValue Is Nothing, 0, -1)
        ElseIf yValue Is Nothing Then
            result = 1
        ElseIf TypeOf xValue Is IComparable Then
            result = DirectCast(xValue, IComparable).CompareTo(yValue)
        Else
            result = String.Compare(xValue.ToString(), yValue.ToString())
        End If
        If m_Direction = ListSortDirection.Descending Then result = -result
        Return result
    End Function

End Class
