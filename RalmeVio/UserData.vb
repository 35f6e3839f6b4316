''' <summary>
''' Remembers one integer ID per user and per TYPE in the USERDATA table, keyed by IdUser and the
''' enum's integer value. GetData reads the first matching row's VALUEID. When there is no result or
''' no row it returns ID 0, which is the same result GetEmptyData gives. SetData replaces the stored
''' value.
''' </summary>
Public Class UserData

    Enum TYPE
        NONE
        LASTSELECTED_FACILITY
        LASTSELECTED_INSURANCE
        LASTSELECTED_PROVIDER
        LASTSELECTED_PATGROUP
        LASTSELECTED_DIAGGROUP
        LASTSELECTED_PROCGROUP
        LASTSELECTED_ADMTYPE
        LASTSELECTED_BILLTYPE
        LASTSELECTED_PROCPUSH
        LASTSELECTED_REFFERING
        LASTSELECTED_SUPERVISING
        LASTSELECTED_OTHERPROVIDER
    End Enum

    Public Structure Data
        Dim ID As Integer
        Dim TYPE As TYPE

        Sub New(ByVal nType As TYPE, ByRef rw As DataRow)
            TYPE = nType
            ID = rw.Item("VALUEID")
        End Sub

        Sub New(ByVal nType As TYPE)
            TYPE = nType
            ID = 0
        End Sub

    End Structure

    Public Shared Function GetData(ByVal nType As TYPE) As Data
        Dim dv As DataView = DM.GetData("select * from USERDATA where IDUSERS=" & IdUser & " and TYPE=" & CInt(nType).ToString)
        If dv Is Nothing Then
            Return New Data(nType)
        Else
            If dv.Table.Rows.Count = 0 Then Return New Data(nType)
            Return New Data(nType, dv.Table.Rows(0))
        End If
    End Function

    Public Shared Sub SetData(ByRef data As Data)
        ' Deleting before inserting leaves a single row for this user and type, so GetData's first
        ' row is the last value saved. Every inserted row gets ID 1, so IDUSERS and TYPE are what
        ' tell the rows apart.
        DM.Execute("delete from USERDATA where IDUSERS=" & IdUser & " and TYPE=" & CInt(data.TYPE).ToString)
        DM.Execute("insert into USERDATA (ID,IDUSERS,TYPE,VALUEID) values (1," & IdUser & "," & CInt(data.TYPE).ToString & "," & data.ID.ToString & ")")
    End Sub

    Public Shared Function GetEmptyData(ByVal nType As TYPE) As Data
        Return New Data(nType)
    End Function

End Class
