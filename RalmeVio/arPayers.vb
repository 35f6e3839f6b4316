' Keeps a list of payers, each holding ids, a code and names plus four decimal paid amounts that
' start at zero. AddPayer builds and appends an entry, and Item reads or replaces one by
' zero-based position. ItemLast returns the newest entry, or Nothing when the list is empty.
Option Explicit On
Option Strict On

Public Class arPayers
  Inherits System.Collections.CollectionBase

  Public Sub AddPayer(ByVal nId As Integer,
                   ByVal nIdType As Integer,
                   ByVal sCode As String,
                   ByVal sName As String,
                   ByVal sFullName As String)
    ' The type id comes second in the parameter order, before the code and the names.
    List.Add(New drPayer(nId, nIdType, sCode, sName, sFullName))
  End Sub

  Default Public Property Item(ByVal Index As Integer) As drPayer
    Get
      Item = DirectCast(List(Index), drPayer)
    End Get
    Set(ByVal Value As drPayer)
      List(Index) = Value
    End Set
  End Property

  ReadOnly Property ItemLast() As drPayer
    Get
      If List.Count > 0 Then
        ItemLast = DirectCast(List(List.Count - 1), drPayer)
      Else
        ItemLast = Nothing
      End If
    End Get
  End Property

  Public Class drPayer
    Public Id As Integer
    Public Code As String
    Public Name As String
    Public FullName As String
    Public IdType As Integer
    ''' <summary>
    ''' The constructor does not set TypeName, IsPatient or the paid amounts, so they must be
    ''' assigned afterwards.
    ''' </summary>
    Public TypeName As String
    Public IsPatient As Boolean = False
    Public Paid_01_29 As Decimal = 0
    Public Paid_30_59 As Decimal = 0
    Public Paid_60_89 As Decimal = 0
    Public Paid_90_XX As Decimal = 0

    Public Sub New(ByVal nId As Integer,
                   ByVal nIdType As Integer,
                   ByVal sCode As String,
                   ByVal sName As String,
                   ByVal sFullName As String)
      Id = nId
      IdType = nIdType
      Code = sCode
      Name = sName
      FullName = sFullName
    End Sub

  End Class

End Class
