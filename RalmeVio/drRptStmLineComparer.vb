''' <summary>
''' Sorts drRptStmLine items by DateLine ascending for IComparer-based sorts, returning 1, 0 or -1;
''' arguments of any other type make the casts throw InvalidCastException.
''' </summary>
Public Class drRptStmLineComparer
  Implements IComparer

  Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
    If CType(x, arRptStmLines.drRptStmLine).DateLine > CType(y, arRptStmLines.drRptStmLine).DateLine Then
      Return 1
    ElseIf CType(x, arRptStmLines.drRptStmLine).DateLine = CType(y, arRptStmLines.drRptStmLine).DateLine Then
      Return 0
    End If
    Return -1
  End Function
End Class
