''' <summary>
''' The kinds of structure change that DataStructure reports through BeforeStructureChanged and
''' AfterStructureChanged, with the details of one change (StructureChangeDetails holds a list).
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

End Class
