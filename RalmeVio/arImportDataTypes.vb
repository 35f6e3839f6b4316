''' <summary>
''' A fixed list of seven import kinds, filled in the constructor and read by index; each entry
''' pairs an Id constant with a display name.
''' </summary>
Public Class arImportDataTypes
    Inherits System.Collections.CollectionBase
    ' Загрузки значений
    Public Sub New()
        LoadImportDataType()
    End Sub
    Public Sub LoadImportDataType()
        ' Every entry gets an empty Code; calling LoadImportDataType again appends a second copy,
        ' as nothing clears the list first.
        AddImportdataType(CN_IMPORT_PROCEDURE_CODES_1, "Procedure Codes", "")
        AddImportdataType(CN_IMPORT_PROCEDURE_CODES2_7, "Procedure Codes Inc. Fee", "")
        AddImportdataType(CN_IMPORT_MODIFIER_CODES_2, "Modifier Codes", "")
        AddImportdataType(CN_IMPORT_UB_REVS_3, "UB Revs", "")
        AddImportdataType(CN_IMPORT_HPPS_CODES_4, "HPPS Codes", "")
        AddImportdataType(CN_IMPORT_OCCUR_5, "Occur Codes", "")
        AddImportdataType(CN_IMPORT_PATCOND_6, "PatCond Codes", "")
    End Sub
    Public Sub AddImportdataType(ByVal nId As Integer, ByVal sName As String, ByVal sCode As String)
        Me.List.Add(New drImportDataType(nId, sName, sCode))
    End Sub
    Default Public Property Item(ByVal Index As Integer) As drImportDataType
        Get
            ' CollectionBase stores items as Object, so the getter converts back to
            ' drImportDataType; an index outside the list throws.
            Return Me.List(Index)
        End Get
        Set(ByVal value As drImportDataType)
            Me.List(Index) = value
        End Set
    End Property
    Public ReadOnly Property ItemLast() As drImportDataType
        Get
            ' Nothing when the list is empty.
            If Me.List.Count > 0 Then
                Return Me.List(Me.List.Count - 1)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Class drImportDataType
        Public Id As Integer
        Public Code As String
        Public Name As String
        Public Sub New(ByVal nId As Integer, ByVal sName As String, ByVal sCode As String)
            Id = nId : Name = sName : Code = sCode
        End Sub
    End Class
End Class
