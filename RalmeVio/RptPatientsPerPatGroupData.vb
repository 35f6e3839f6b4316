''' <summary>
''' Holds the report's data as a DataSet with two tables: PATDATA, with patients joined to their
''' group id, and PATGROUPDATA, with the groups to print. LoadDataPatients must run first. It fills
''' both tables from the optional comma-separated id list, and it shows a message and returns False
''' when either query returns nothing. The report then filters these tables in memory through
''' GetPatientForGroup and GetPatientGroup.
''' </summary>
<System.ComponentModel.DesignerCategory("code")> _
Public Class RptPatientsPerPatGroupData
    Inherits System.Data.DataSet

    Public Sub New()
        MyBase.New()
    End Sub

    Public Function LoadDataPatients(ByRef oParams As RptPatientsPerPatGroup.RptParams) As Boolean
        Dim sFilter As String
        Dim dv As DataView
        Dim dvGroup As DataView

        sFilter = ""
        ' A blank list adds no filter, so every patient whose group id is above zero is loaded.
        If (Not oParams.PatGroupIds.Trim.Equals("")) Then
            sFilter = " and P2.IDPatGroup in (" & SafeIdList(oParams.PatGroupIds) & ")"
        End If

        dv = DM.GetData("select P1.ID, P1.PAN, P1.LastName, P1.FirstName, P1.MIddleName, P2.DOB, P2.IDPatGroup " _
                      & "from patient1 P1 inner join patient2 P2 on P1.ID = P2.ID " _
                      & "where P2.IDPatGroup > 0 " & sFilter _
                      & " ORDER BY P1.LASTNAME, P1.FIRSTNAME, P2.DOB ")
        If (dv Is Nothing OrElse dv.Count = 0) Then
            WaitDelete()
            MsgBox("There is no data to print")
            Return (False)
        End If
        dv.Table.TableName = "PATDATA"
        Me.Tables.Add(dv.Table)

        ' The group query uses the same id list, so only the chosen groups get pages.
        If (Not oParams.PatGroupIds.Trim.Equals("")) Then
            dvGroup = DM.GetData("select ID, CODE, NAME from PATGROUP WHERE ID IN (" & SafeIdList(oParams.PatGroupIds) & ") ORDER BY NAME ")
        Else
            dvGroup = DM.GetData("select ID, CODE, NAME from PATGROUP ORDER BY NAME")
        End If
        If (dvGroup Is Nothing OrElse dvGroup.Count = 0) Then
            WaitDelete()
            MsgBox("The application does not include patient groups")
            Return (False)
        End If
        dvGroup.Table.TableName = "PATGROUPDATA"
        Me.Tables.Add(dvGroup.Table)

        Return (True)
    End Function

    ''' <summary>
    ''' Keeps only entries that parse as integers and rebuilds the list, so " 3, x,7" becomes "3,7".
    ''' If nothing parses, it returns "0", which together with the IDPatGroup &gt; 0 condition
    ''' matches no patients and ends in the no-data message.
    ''' </summary>
    Private Function SafeIdList(ByVal sIds As String) As String
        Dim parts As New List(Of String)
        Dim n As Integer

        For Each sPart As String In sIds.Split(","c)
            If Integer.TryParse(sPart.Trim, n) Then
                parts.Add(n.ToString)
            End If
        Next

        If parts.Count = 0 Then Return "0"
        Return String.Join(",", parts)
    End Function

    Public Function GetPatientForGroup(ByVal idPatGroup As Integer) As DataView
        Dim dv As DataView

        ' An empty sort string leaves the rows in the table's own order, which is the query's name
        ' order.
        dv = New DataView(Me.Tables("PATDATA"), "IDPatGroup = " & idPatGroup, "", DataViewRowState.CurrentRows)

        Return dv
    End Function

    Public Function GetPatientGroup(ByVal idPatGroup As Integer) As DataRowView
        Dim dv As DataView
        Dim rw As DataRowView

        rw = Nothing

        ' Returns the first row with this id, or Nothing when the id is absent, in which case the
        ' report skips the group title.
        dv = New DataView(Me.Tables("PATGROUPDATA"), "ID = " & idPatGroup, "", DataViewRowState.CurrentRows)

        If (Not dv Is Nothing) Then
            If (dv.Count > 0) Then
                rw = dv.Item(0)
            End If
        End If

        Return rw
    End Function

    Private Function CreateTables() As Boolean
        Dim DT As System.Data.DataTable

        DT = New Global.System.Data.DataTable("PATDATA")
        Call DT.Columns.Add("ID")
        Call DT.Columns.Add("PAN")
        Call DT.Columns.Add("LastName")
        Call DT.Columns.Add("FirstName")
        Call DT.Columns.Add("MIddleName")
        Call DT.Columns.Add("DOB")
        Call DT.Columns.Add("IDPatGroup")
        Me.Tables.Add(DT)

        DT = New DataTable("PATGROUPDATA")
        Call DT.Columns.Add("ID")
        Call DT.Columns.Add("CODE")
        Call DT.Columns.Add("NAME")
        Me.Tables.Add(DT)

    End Function

End Class
