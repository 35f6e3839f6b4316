''' <summary>
''' Maps Integer keys to Object values using parallel arrays whose first nFirstFree slots hold the
''' entries sorted by key. Lookups, Update and Remove find a key with Array.BinarySearch over that
''' prefix. Add uses the same search to find where a new key belongs, shifting later entries up to
''' keep the order. The nested enumerator walks the values in key order, reading Count on each step.
''' </summary>
Public Class IntegerDictionary

    Implements System.Collections.IEnumerable

    Private increment As Integer = 64
    Private inisize As Integer = 64
    Private aKeys() As System.Int32 = New Integer(63) {}
    Private aValues() As Object = New Object(63) {}
    ''' <summary>
    ''' Counts the live entries and marks the first unused slot; every search and copy is limited to
    ''' indexes below it.
    ''' </summary>
    Private nFirstFree As Integer = 0

    Public Sub New()
    End Sub

    Public Sub New(ByVal initial As Integer, ByVal inc As Integer)
        Me.increment = inc
        Me.inisize = initial
        Me.aKeys = New Integer(initial - 1) {}
        Me.aValues = New Object(initial - 1) {}
    End Sub

    Public Function Item(ByVal key As Integer) As Object

        Dim lFound As Object = Nothing

        ' A missing key yields Nothing, the same result as a key stored with Nothing; Contains
        ' tells the two apart.
        Dim n As Integer = System.Array.BinarySearch(Me.aKeys, 0, Me.nFirstFree, key)
        If n >= 0 Then
            lFound = Me.aValues(n)
        End If

        Return lFound

    End Function

    Public Sub Clear()
        Me.aKeys = New Integer(Me.inisize - 1) {}
        Me.aValues = New Object(Me.inisize - 1) {}
        Me.nFirstFree = 0
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return Me.nFirstFree
        End Get
    End Property

    Public ReadOnly Property Keys() As Integer()
        Get
            ' With no entries, this declares an array with upper bound -1, which is empty, so Keys
            ' and Values return empty copies rather than Nothing.
            Dim keyColl(Me.nFirstFree - 1) As Integer
            Array.Copy(Me.aKeys, 0, keyColl, 0, Me.nFirstFree)
            Return keyColl
        End Get
    End Property

    Public ReadOnly Property Values() As Object()
        Get
            Dim ValueColl(Me.nFirstFree - 1) As Object
            Array.Copy(Me.aValues, 0, ValueColl, 0, Me.nFirstFree)
            Return ValueColl
        End Get
    End Property
    Public Sub Add(ByVal key As Integer, ByVal value As Object)

        ' Growth happens before the duplicate check. Because VB array bounds are upper indexes,
        ' the new size is Length + increment + 1; with the defaults, 64 full slots grow to 129.
        If nFirstFree >= Me.aKeys.Length Then

            ' If this is the hashtable is full then
            ' enlarge it by increment
            Dim tempKeys(Me.aKeys.Length + Me.increment) As Integer
            Dim tempValues(Me.aValues.Length + Me.increment) As Object

            ' Copy existing data to new bigger arrays
            Array.Copy(Me.aKeys, 0, tempKeys, 0, Me.nFirstFree)
            Array.Copy(Me.aValues, 0, tempValues, 0, Me.nFirstFree)

            Me.aKeys = tempKeys
            Me.aValues = tempValues

        End If

        Dim nIndex As Integer
        If Me.nFirstFree = 0 Then
            nIndex = 0
        Else
            ' For an absent key, BinarySearch returns the bitwise complement of the index where
            ' the key belongs, and Not recovers that index. For keys {2, 5, 9}, adding 7 returns
            ' Not 2 = -3, so 9 moves up one slot and 7 goes into slot 2.
            nIndex = System.Array.BinarySearch(Me.aKeys, 0, Me.nFirstFree, key)
            If nIndex >= 0 Then
                Throw New System.ArgumentException("Key already exists : " & key.ToString())
            End If
            If Me.nFirstFree - (Not nIndex) > 0 Then
                Array.Copy(Me.aKeys, Not nIndex, Me.aKeys, (Not nIndex) + 1, Me.nFirstFree - (Not nIndex))
                Array.Copy(Me.aValues, Not nIndex, Me.aValues, (Not nIndex) + 1, Me.nFirstFree - (Not nIndex))
            End If
            nIndex = Not nIndex
        End If

        Me.aKeys(nIndex) = key
        Me.aValues(nIndex) = value
        Me.nFirstFree += 1

    End Sub

    Public Sub Update(ByVal key As Integer, ByVal value As Object)
        ' The key must already be present, since the search result is used directly as the index.
        Dim n As Integer = System.Array.BinarySearch(Me.aKeys, 0, Me.nFirstFree, key)
        Me.aValues(n) = value
    End Sub
    Public Sub Remove(ByVal key As Integer)
        Dim n As Integer = System.Array.BinarySearch(Me.aKeys, 0, Me.nFirstFree, key)
        If n < 0 Then
            Throw New System.ArgumentException("Key does not exist : " & key.ToString())
        End If

        ' Entries after the removed slot move down one place to close the gap, keeping the prefix
        ' sorted and contiguous.
        If Me.nFirstFree - n - 1 > 0 Then
            Array.Copy(Me.aKeys, n + 1, Me.aKeys, n, Me.nFirstFree - n - 1)
            Array.Copy(Me.aValues, n + 1, Me.aValues, n, Me.nFirstFree - n - 1)
        End If

        Me.nFirstFree -= 1
        Me.aKeys(Me.nFirstFree) = Nothing
        Me.aValues(Me.nFirstFree) = Nothing

    End Sub

    Public Function Contains(ByVal key As Integer) As Boolean
        Dim n As Integer = System.Array.BinarySearch(Me.aKeys, 0, Me.nFirstFree, key)
        Return (n >= 0)
    End Function

    ''' <summary>
    ''' The index is a position in ascending key order, not a key; callers should keep it below
    ''' Count, because slots from Count upward hold Nothing.
    ''' </summary>
    Public Function GetValueByIndex(ByVal index As Integer) As Object
        Return Me.aValues(index)
    End Function

    Public Function GetKeyByIndex(ByVal index As Integer) As Integer
        Return Me.aKeys(index)
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return New IntegerDictionaryEnumerator(Me)
    End Function

    ''' <summary>
    ''' Yields values only, never keys, in ascending key order. Because it reads the dictionary's
    ''' arrays and Count live, an Add or Remove during a loop shifts which entries it visits.
    ''' </summary>
    Protected Class IntegerDictionaryEnumerator
        Implements System.Collections.IEnumerator

        Private nIndex As Integer
        Private oDict As IntegerDictionary

        Public Sub New(ByVal oDict As IntegerDictionary)
            Me.oDict = oDict
            Me.nIndex = -1
        End Sub

        Public ReadOnly Property Current() As Object Implements System.Collections.IEnumerator.Current
            Get
                ' The index is -1 before the first MoveNext and equals Count after MoveNext
                ' returns False, so both positions throw.
                If Me.nIndex < 0 Then
                    Throw New System.InvalidOperationException("The enumerator is positioned before the first element of the collection")
                ElseIf Me.nIndex >= Me.oDict.Count Then
                    Throw New System.InvalidOperationException("The enumerator is positioned after the last element of the collection")
                End If
                Return Me.oDict.aValues(Me.nIndex)
            End Get
        End Property

        Public Function MoveNext() As Boolean Implements System.Collections.IEnumerator.MoveNext
            Me.nIndex += 1
            If Me.nIndex >= Me.oDict.Count Then
                Return False
            End If
            Return True
        End Function

        Public Sub Reset() Implements System.Collections.IEnumerator.Reset
            Me.nIndex = -1
        End Sub

    End Class

End Class
