' Keeps per-user provider selections, each entry holding its own arProviders list with selection
' flags. AddScu appends an entry for a user id, and two helpers set or clear every provider's
' flag. RefreshUserIdProvs turns the current selection into a comma-separated id string.
Option Strict Off

Public Class arScu
  Inherits System.Collections.CollectionBase

  Public Sub AddScu(ByVal IdUser As Integer)
    List.Add(New drScu(IdUser))
  End Sub

  Default Public Property Item(ByVal Index As Integer) As drScu
    Get
      Item = DirectCast(List(Index), drScu)
    End Get
    Set(ByVal Value As drScu)
      List(Index) = Value
    End Set
  End Property

  ReadOnly Property ItemLast() As drScu
    Get
      If List.Count > 0 Then
        ItemLast = DirectCast(List(List.Count - 1), drScu)
      Else
        ItemLast = Nothing
      End If
    End Get
  End Property

  Public Class drScu
    Public Id As Integer
    Public IdUser As Integer
    Public IsAllProviders As Boolean
    Public IsNewScu As Boolean
    Public Providers As arProviders
    Public UserIdProvs As String

    Public Sub New(ByVal nIdUser As Integer)
      IdUser = nIdUser
      Providers = New arProviders
    End Sub

    Public Sub AllProvidersClear()
      For i As Integer = 0 To Providers.Count - 1
        Providers(i).IsSelected = False
      Next
    End Sub

    Public Sub AllProvidersSelect()
      For i As Integer = 0 To Providers.Count - 1
        Providers(i).IsSelected = True
      Next
    End Sub

    ''' <summary>
    ''' Must be called after selections change, because UserIdProvs is not updated otherwise.
    ''' Example: selected ids 3 and 7 build ",3,7", and cutting the leading comma gives "3,7". With
    ''' nothing selected, the result is "-1".
    ''' </summary>
    Public Sub RefreshUserIdProvs()
      Dim s As String = ""
      For i As Integer = 0 To Providers.Count - 1
        If Providers(i).IsSelected Then
          s &= "," & Providers(i).Id.ToString
        End If
      Next
      If s = "" Then
        s = "-1"
      ElseIf s.Substring(0, 1) = "," Then
        s = s.Substring(1)
      End If
      UserIdProvs = s
    End Sub

  End Class
End Class
