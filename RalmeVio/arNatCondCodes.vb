''' <summary>
''' A fixed list of seven nature-of-condition entries, built in the constructor, each pairing an Id
''' constant with a display name and a one-letter code; callers read entries by index.
''' </summary>
Public Class arNatCondCodes
    Inherits System.Collections.CollectionBase
    Public Sub New()
        LoadNatureConditionCode()
    End Sub
    Public Sub LoadNatureConditionCode()
        ' Insertion order sets each index, from 0 for Acute Condition to 6 for Acute
        ' Manifestation; calling this again appends duplicates.
        AddNatureConditionCode(CN_NATCOND_ACUTECONDITION_1, "Acute Condition", "A")
        AddNatureConditionCode(CN_NATCOND_CHRONICCONDITION_2, "Chronic Condition", "C")
        AddNatureConditionCode(CN_NATCOND_NONACUTE_3, "Non-Acute", "D")
        AddNatureConditionCode(CN_NATCOND_NONLIFETHREATENING_4, "Non-Life-Threatening", "E")
        AddNatureConditionCode(CN_NATCOND_ROUTINE_5, "Routine", "F")
        AddNatureConditionCode(CN_NATCOND_SYMPTOMATIC_6, "Symptomatic", "G")
        AddNatureConditionCode(CN_NATCOND_ACUTEMANIFESTATIONOFCHRONICCONDITION_7, "Acute Manifestation of a Chronic Condition", "M")
    End Sub
    Public Sub AddNatureConditionCode(ByVal nId As Integer, ByVal sName As String, ByVal sCode As String)
        Me.List.Add(New drNatureConditionCode(nId, sName, sCode))
    End Sub
    Default Public Property Item(ByVal Index As Integer) As drNatureConditionCode
        Get
            ' Items come back from the untyped inner list and are converted to
            ' drNatureConditionCode.
            Return Me.List(Index)
        End Get
        Set(ByVal value As drNatureConditionCode)
            Me.List(Index) = value
        End Set
    End Property
    Public ReadOnly Property ItemLast() As drNatureConditionCode
        Get
            If Me.List.Count > 0 Then
                Return Me.List(Me.List.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Class drNatureConditionCode
        Public Id As Integer
        Public Code As String
        Public Name As String
        Public Sub New(ByVal nId As Integer, ByVal sName As String, ByVal sCode As String)
            ' The constructor takes the name before the code, the reverse of the field order.
            Id = nId : Name = sName : Code = sCode
        End Sub
    End Class
End Class
