''' <summary>
''' The kinds of structure change that DataStructure reports through BeforeStructureChanged and
''' AfterStructureChanged, with the details of one change (StructureChangeDetails holds a list);
''' and the registration of the expected columns (CurTable, _Add, _AddField) that
''' _CreateTablesStructure is made of.
''' </summary>
Partial Public Class DataStructure

    Public Enum StructureChangeOperation
        CreateTable
        DropTable
        AddColumn
        DropColumn
        AlterColumn
    End Enum

    ''' <summary>
    ''' One change: the column (empty for a whole-table change) and what is done to it.
    ''' </summary>
    Public Class StructureChangeInfo
        Public cColumn As String
        Public nOperation As StructureChangeOperation
    End Class

    Public Delegate Sub BeforeStructureChangedEventHandler(ByVal TableName As String, ByVal ScsDetails As StructureChangeDetails)
    Public Delegate Sub AfterStructureChangedEventHandler(ByVal TableName As String, ByVal ScsDetails As StructureChangeDetails)

    ''' <summary>
    ''' The table that the _Add and _AddField calls that follow register columns for.
    ''' </summary>
    Private Property CurTable As String
        Get
            Return _CurTable
        End Get
        Set(ByVal value As String)
            _CurTable = value
            _oCurTable = CType(oTables(value), TableInfo)
            If _oCurTable Is Nothing Then
                _oCurTable = New TableInfo(value)
                oTables.Add(value, _oCurTable)
            End If
        End Set
    End Property

    ''' <summary>
    ''' One column of CurTable in the fixed layout: the name in characters 1-21, the type letter in
    ''' character 22, then the width and the decimals, e.g. "AMOUNT               N  10   2".
    ''' </summary>
    Private Function _Add(ByVal sLine As String) As Boolean
        Dim aSizes() As String = sLine.Substring(22).Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Return _AddField(sLine.Substring(0, 21).Trim, sLine.Chars(21), CInt(aSizes(0)), CInt(aSizes(1)))
    End Function

    ''' <summary>
    ''' One column of CurTable: a row of TablesStructure and a field of the table's TableInfo.
    ''' </summary>
    Private Function _AddField(ByVal sFieldName As String, ByVal cFieldType As Char, ByVal nFieldLen As Integer, ByVal nFieldDec As Integer) As Boolean
        Dim rw As DataRow = TablesStructure.Tables(0).NewRow
        rw("TABLENAME") = _CurTable
        rw("FIELDNAME") = sFieldName
        rw("FIELDTYPE") = cFieldType.ToString
        rw("FIELDLEN") = nFieldLen
        rw("FIELDDEC") = nFieldDec
        TablesStructure.Tables(0).Rows.Add(rw)
        Dim oField As New FieldInfo(sFieldName, cFieldType, nFieldLen, nFieldDec)
        _oCurTable.AddField(oField)
        Return True
    End Function

End Class
