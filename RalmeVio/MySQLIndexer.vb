''' <summary>
''' Creates single-column indexes on one table from the field names queued with AddIndex. Save names
''' each index INDEX_&lt;TABLE&gt;_&lt;field&gt; and looks it up in information_schema for the
''' current database. A missing index is created. An existing one is skipped unless the full-check
''' flag is set, in which case it is dropped and rebuilt. The first CreateIndex failure shows the
''' error and makes Save return False, and indexes already built in the loop stay in place.
''' </summary>
Public Class MySQLIndexer
    Implements IDisposable

    ' To detect redundant calls
    Private disposedValue As Boolean = False

    Private TableName As String = ""
    Public arIndecies As ArrayList

    Public Function Save() As Boolean
        Dim indexName As String
        Dim i As Integer
        For i = 0 To Me.arIndecies.Count - 1
            ' For table "claims " and field IdClaim this yields INDEX_CLAIMS_IdClaim; only the
            ' table part is trimmed and upper-cased here, and CreateIndex later upper-cases the
            ' whole name.
            indexName = "INDEX_" & Me.TableName.Trim().ToUpper & "_" & CStr(Me.arIndecies(i))
            ' Both sides are compared upper-cased, so the lookup does not depend on how the schema
            ' or index name is cased.
            If Main.DM.GetDataFieldInt(String.Format("select count(*) from information_schema.statistics where UPPER(table_schema) = '{0}' and UPPER(index_name) = '{1}'", Main.DbName.ToUpper, indexName.ToUpper)) = 0 Then
                If Not Me.CreateIndex(Me.TableName, Me.arIndecies(i), indexName) Then Return False
            Else
                If Not Main.DS.IsFullCheckData Then
                    Continue For
                End If
                ' The rebuild drops the index before re-creating it; if CreateIndex then fails,
                ' the index is left absent.
                Main.DM.Execute("ALTER TABLE " & Me.TableName & " DROP INDEX " & indexName)
                If Not Me.CreateIndex(Me.TableName, Me.arIndecies(i), indexName) Then Return False
            End If
        Next
        Return True
    End Function
    Public Sub New(ByVal sTableName As String)
        Me.TableName = sTableName
        Me.arIndecies = New ArrayList
    End Sub
    Public Sub AddIndex(ByVal sFldName As String)
        Me.arIndecies.Add(sFldName)
    End Sub
    Private Function CreateIndex(ByVal sTableName As String, ByVal sFldName As String, ByVal sIndexName As String) As Boolean
        sIndexName = sIndexName.Trim().ToUpper
        Dim sql As String = String.Format("CREATE INDEX {0} on {1}({2})", sIndexName, Me.TableName, sFldName)
        Try
            Main.DM.Execute(sql)
        Catch ex As Exception
            ' The error is shown to the user here, so Save's False return carries no message of
            ' its own.
            Main.ShowError(ex.Message)
            Return False
        End Try
        Return True
    End Function

#Region "IDisposable Support"
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' There is nothing to release; the method only records that disposal happened.
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
