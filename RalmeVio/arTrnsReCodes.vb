''' <summary>
''' A fixed list of five transport reason codes, letters A to E, built in the constructor and read
''' by index; each entry pairs an Id constant with a display name.
''' </summary>
Public Class arTrnsReCodes
    Inherits System.Collections.CollectionBase
    ' Загрузки значений
    Public Sub New()
        LoadTransportReasonCode()
    End Sub
    Public Sub LoadTransportReasonCode()
        ' Index follows insertion order, 0 for Nearest Facility through 4 for Rehabilitation Fac.;
        ' a second call appends five more.
        AddTransportReasonCode(CN_TRNSREASONCODE_NEAREST_FACILITY_1, "Nearest Facility", "A")
        AddTransportReasonCode(CN_TRNSREASONCODE_PREFERRED_PHYSICIAN_2, "Preferred Physician", "B")
        AddTransportReasonCode(CN_TRNSREASONCODE_NEARNESS_OF_FAMILY_3, "Nearness of Family", "C")
        AddTransportReasonCode(CN_TRNSREASONCODE_SPECIALIST_OF_SPECL_EQUIP_4, "Specialist of Specl. Equip.", "D")
        AddTransportReasonCode(CN_TRNSREASONCODE_REHABILITATION_FAC_5, "Rehabilitation Fac.", "E")
    End Sub
    Public Sub AddTransportReasonCode(ByVal nId As Integer, ByVal sName As String, ByVal sCode As String)
        Me.List.Add(New drTrnsReCode(nId, sName, sCode))
    End Sub
    Default Public Property Item(ByVal Index As Integer) As drTrnsReCode
        Get
            ' Items come back from the untyped inner list and are converted to drTrnsReCode.
            Return Me.List(Index)
        End Get
        Set(ByVal value As drTrnsReCode)
            Me.List(Index) = value
        End Set
    End Property
    Public ReadOnly Property ItemLast() As drTrnsReCode
        Get
            If Me.List.Count > 0 Then
                Return Me.List(Me.List.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Class drTrnsReCode
        Public Id As Integer
        Public Code As String
        Public Name As String
        Public Sub New(ByVal nId As Integer, ByVal sName As String, ByVal sCode As String)
            ' The constructor takes the name before the code, the reverse of the field order.
            Id = nId : Name = sName : Code = sCode
        End Sub
    End Class
End Class
