''' <summary>
''' Holds the lines of a statement report: AddLine appends a drRptStmLine with default values, Item
''' reads or replaces one by zero-based position, and ItemLast returns the newest line or Nothing
''' when the list is empty.
''' </summary>
Public Class arRptStmLines
  Inherits System.Collections.CollectionBase

  Public Sub AddLine()
    List.Add(New drRptStmLine)
  End Sub

  Default Public Property Item(ByVal Index As Integer) As drRptStmLine
    Get
      Item = DirectCast(List(Index), drRptStmLine)
    End Get
    Set(ByVal Value As drRptStmLine)
      List(Index) = Value
    End Set
  End Property

  ReadOnly Property ItemLast() As drRptStmLine
    Get
      If List.Count > 0 Then
        ItemLast = DirectCast(List(List.Count - 1), drRptStmLine)
      Else
        ItemLast = Nothing
      End If
    End Get
  End Property

  Public Class drRptStmLine
    Public IsProc As Boolean
    Public IsPaynAdj As Boolean
    Public IsHideAmount As Boolean
    Public IsCoPay As Boolean
    Public IsBilled As Boolean
    Public IsPayment As Boolean
    Public IsAdjustment As Boolean
    Public IsRefund As Boolean
    Public IsDeductible As Boolean
    Public IsDocument As Boolean
    Public IsReassign As Boolean
    Public IsPatResponsibility As Boolean
    Public IsDue As Boolean
    ''' <summary>
    ''' Defaults to a fixed date literal rather than Date.MinValue, so any check for an unset date
    ''' must compare against that literal.
    ''' </summary>
    Public DateLine As Date = #12/30/1899#
    Public Payer As String = ""
    Public Amount As Decimal = 0D
    Public UnitsCharg As Decimal
    Public Credit As Decimal
    Public Code As String = ""
    Public Summary As String = ""
    Public Description As String
    Public Note As String = ""
    Public IsPrnNote As Boolean
    ''' <summary>
    ''' IsSumDue starts True while the other flags start False. Description has no initializer and
    ''' stays Nothing until it is set.
    ''' </summary>
    Public IsSumDue As Boolean = True
    Public SumDue As Decimal = 0D
    ''' <summary>
    ''' Each line creates its own arDiagCodes instance, so lines never share a diagnosis list.
    ''' </summary>
    Public Diagnosis As New arDiagCodes
    Public IsDiag As Boolean
    Public IsIntRate As Boolean
    Public IsFilingFee As Boolean
    Public IdPaynAdj As Integer = 0
  End Class

End Class
