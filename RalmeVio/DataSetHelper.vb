''' <summary>
''' Group-by over the tables of a DataSet: CreateGroupByTable makes the result table, and
''' InsertGroupByInto fills it. A field list is comma-separated; each item is a column of the
''' source table or an aggregate COUNT, SUM, MIN, MAX, FIRST or LAST of one, each with an optional
''' alias, e.g. "IDCLAIMS, COUNT(ID) N, MIN(SERVFROM) FIRSTDATE".
''' </summary>
Public Class DataSetHelper

    Public ds As DataSet

    Private Class GroupField
        Friend FieldName As String
        Friend FieldAlias As String
        Friend Aggregate As String
    End Class

    Public Sub New(ByRef DataSet As DataSet)
        ds = DataSet
    End Sub

    Private Function ParseFieldList(ByVal FieldList As String) As List(Of GroupField)
        Dim aFields As New List(Of GroupField)
        For Each sItem As String In FieldList.Split(","c)
            sItem = sItem.Trim
            If sItem.Length = 0 Then Continue For
            Dim oField As New GroupField
            Dim nOpen As Integer = sItem.IndexOf("("c)
            Dim sAlias As String
            If nOpen > 0 Then
                Dim nClose As Integer = sItem.IndexOf(")"c, nOpen)
                oField.Aggregate = sItem.Substring(0, nOpen).Trim.ToUpper
                oField.FieldName = sItem.Substring(nOpen + 1, nClose - nOpen - 1).Trim
                sAlias = sItem.Substring(nClose + 1).Trim
            Else
                Dim aParts() As String = sItem.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
                oField.Aggregate = ""
                oField.FieldName = aParts(0)
                sAlias = If(aParts.Length > 1, aParts(aParts.Length - 1), "")
            End If
            oField.FieldAlias = If(sAlias.Length > 0, sAlias, oField.FieldName)
            aFields.Add(oField)
        Next
        Return aFields
    End Function

    ''' <summary>
    ''' A new table TableName in ds with one column per field, typed as its source column (COUNT
    ''' is an Integer).
    ''' </summary>
    Public Function CreateGroupByTable(ByVal TableName As String, ByVal SourceTable As DataTable, ByVal FieldList As String) As DataTable
        Dim dt As New DataTable(TableName)
        For Each oField As GroupField In ParseFieldList(FieldList)
            If oField.Aggregate = "COUNT" Then
                dt.Columns.Add(oField.FieldAlias, GetType(Integer))
            Else
                dt.Columns.Add(oField.FieldAlias, SourceTable.Columns(oField.FieldName).DataType)
            End If
        Next
        If ds IsNot Nothing Then ds.Tables.Add(dt)
        Return dt
    End Function

    ''' <summary>
    ''' One row in DestTable for each group of SourceTable's rows (those RowFilter selects) with the
    ''' same GroupBy values.
    ''' </summary>
    Public Sub InsertGroupByInto(ByVal DestTable As DataTable, ByVal SourceTable As DataTable, ByVal FieldList As String,
                                 ByVal RowFilter As String, ByVal GroupBy As String)
        Dim aFields As List(Of GroupField) = ParseFieldList(FieldList)
        Dim aGroupBy As New List(Of String)
        For Each sName As String In GroupBy.Split(","c)
            If sName.Trim.Length > 0 Then aGroupBy.Add(sName.Trim)
        Next

        Dim rwDest As DataRow = Nothing
        Dim sLastKey As String = Nothing
        Dim nCount As Integer = 0
        For Each rwSource As DataRow In SourceTable.Select(RowFilter, GroupBy)
            Dim sKey As String = ""
            For Each sName As String In aGroupBy
                sKey &= rwSource(sName).ToString & ChrW(0)
            Next
            If rwDest Is Nothing OrElse sKey <> sLastKey Then
                If rwDest IsNot Nothing Then DestTable.Rows.Add(rwDest)
                rwDest = DestTable.NewRow
                sLastKey = sKey
                nCount = 0
            End If
            nCount += 1
            For Each oField As GroupField In aFields
                Dim oValue As Object = rwSource(oField.FieldName)
                Dim oCur As Object = rwDest(oField.FieldAlias)
                Select Case oField.Aggregate
                    Case "COUNT"
                        rwDest(oField.FieldAlias) = nCount
                    Case "SUM"
                        If Not IsDBNull(oValue) Then rwDest(oField.FieldAlias) = If(IsDBNull(oCur), oValue, oCur + oValue)
                    Case "MIN"
                        If Not IsDBNull(oValue) AndAlso (IsDBNull(oCur) OrElse oValue < oCur) Then rwDest(oField.FieldAlias) = oValue
                    Case "MAX"
                        If Not IsDBNull(oValue) AndAlso (IsDBNull(oCur) OrElse oValue > oCur) Then rwDest(oField.FieldAlias) = oValue
                    Case "LAST"
                        rwDest(oField.FieldAlias) = oValue
                    Case Else ' FIRST or a plain column
                        If nCount = 1 Then rwDest(oField.FieldAlias) = oValue
                End Select
            Next
        Next
        If rwDest IsNot Nothing Then DestTable.Rows.Add(rwDest)
    End Sub

End Class
