''' <summary>
''' Group-by for tables already held in a DataSet, as DataStructure.FixDeletedClaims uses it. A
''' field list is a comma-separated list of "FIELD [ALIAS]" or "AGG(FIELD) [ALIAS]" items, where
''' AGG is COUNT, SUM, MIN or MAX.
''' </summary>
Public Class DataSetHelper

    Public ds As DataSet

    Private Class GroupField
        Public FieldName As String
        Public FieldAlias As String
        Public Aggregate As String = ""
    End Class

    Public Sub New(ByRef DataSet As DataSet)
        ds = DataSet
    End Sub

    Private Function ParseFieldList(ByVal FieldList As String) As List(Of GroupField)
        Dim fields As New List(Of GroupField)
        For Each item As String In FieldList.Split(","c)
            Dim words() As String = item.Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If words.Length = 0 Then Continue For
            Dim fld As New GroupField
            Dim p As Integer = words(0).IndexOf("("c)
            If p >= 0 Then
                fld.Aggregate = words(0).Substring(0, p).Trim.ToUpper
                fld.FieldName = words(0).Substring(p + 1).TrimEnd(")"c).Trim
            Else
                fld.FieldName = words(0)
            End If
            fld.FieldAlias = If(words.Length > 1, words(words.Length - 1), fld.FieldName)
            fields.Add(fld)
        Next
        Return fields
    End Function

    ''' <summary>
    ''' Builds an empty table with one column per field, adds it to the DataSet and returns it.
    ''' COUNT columns are Integer, the others take the source column's type.
    ''' </summary>
    Public Function CreateGroupByTable(ByVal TableName As String, ByVal SourceTable As DataTable, ByVal FieldList As String) As DataTable
        Dim dt As New DataTable(TableName)
        For Each fld As GroupField In ParseFieldList(FieldList)
            If fld.Aggregate = "COUNT" Then
                dt.Columns.Add(fld.FieldAlias, GetType(Integer))
            Else
                dt.Columns.Add(fld.FieldAlias, SourceTable.Columns(fld.FieldName).DataType)
            End If
        Next
        If ds IsNot Nothing Then ds.Tables.Add(dt)
        Return dt
    End Function

    ''' <summary>
    ''' Adds one row to DestTable per distinct GroupBy value among the SourceTable rows that pass
    ''' RowFilter. Plain fields take the group's first row; COUNT skips DBNull values.
    ''' </summary>
    Public Sub InsertGroupByInto(ByVal DestTable As DataTable, ByVal SourceTable As DataTable, ByVal FieldList As String, ByVal RowFilter As String, ByVal GroupBy As String)
        Dim fields As List(Of GroupField) = ParseFieldList(FieldList)
        Dim groupColumns As New List(Of String)
        For Each col As String In GroupBy.Split(","c)
            If col.Trim <> "" Then groupColumns.Add(col.Trim)
        Next

        Dim destRow As DataRow = Nothing
        Dim lastRow As DataRow = Nothing
        For Each row As DataRow In SourceTable.Select(RowFilter, GroupBy)
            Dim isNewGroup As Boolean = lastRow Is Nothing
            If Not isNewGroup Then
                For Each col As String In groupColumns
                    If Not row(col).Equals(lastRow(col)) Then isNewGroup = True
                Next
            End If
            If isNewGroup Then
                If destRow IsNot Nothing Then DestTable.Rows.Add(destRow)
                destRow = DestTable.NewRow
            End If

            For Each fld As GroupField In fields
                Dim value As Object = row(fld.FieldName)
                Dim current As Object = destRow(fld.FieldAlias)
                Select Case fld.Aggregate
                    Case ""
                        If isNewGroup Then destRow(fld.FieldAlias) = value
                    Case "COUNT"
                        If isNewGroup Then destRow(fld.FieldAlias) = 0
                        If Not IsDBNull(value) Then destRow(fld.FieldAlias) = CInt(destRow(fld.FieldAlias)) + 1
                    Case "SUM"
                        If Not IsDBNull(value) Then destRow(fld.FieldAlias) = If(isNewGroup OrElse IsDBNull(current), value, current + value)
                    Case "MIN", "MAX"
                        If Not IsDBNull(value) AndAlso (isNewGroup OrElse IsDBNull(current) OrElse
                                (Comparer.Default.Compare(value, current) < 0) = (fld.Aggregate = "MIN")) Then
                            destRow(fld.FieldAlias) = value
                        End If
                    Case Else
                        Throw New ArgumentException("Unknown aggregate " & fld.Aggregate)
                End Select
            Next
            lastRow = row
        Next
        If destRow IsNot Nothing Then DestTable.Rows.Add(destRow)
    End Sub

End Class
