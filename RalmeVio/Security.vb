''' <summary>
''' The logged-in user and his rights. Users are the rows of USERS, read through DM.Users, which
''' unpacks USERINFO into LOGINID, LOGINPASS, the names and the EN* right flags. Login ids and
''' passwords are compared trimmed and without case, as the default DEMO/DEMO user is stored in
''' upper case and asked for as "demo".
''' </summary>
Friend Class Security

    ''' <summary>
    ''' The rights of one EN* group: CanAccess is the flag itself, CanEdit and CanDelete its EDIT
    ''' and DELETE flags. The EnRpt* flags belong to the ENREPORT group.
    ''' </summary>
    Friend Class Right
        Friend Property CanAccess As Boolean
        Friend CanEdit As Boolean
        Friend CanDelete As Boolean
        Friend EnRptClaim As Boolean
        Friend EnRptList As Boolean
        Friend EnRptFinancial As Boolean
        Friend EnRptPatient As Boolean
        Friend EnRptSch As Boolean
    End Class

    Private _IsLogged As Boolean = False
    Private rwUser As DataRow = Nothing
    Private sUserFilterIn As String = " IS NOT NULL "
    Private sUserFilter As String = ""

    Friend ReadOnly Property IsLogged As Boolean
        Get
            Return _IsLogged
        End Get
    End Property

    ''' <summary>
    ''' Logs the user in when a USERS row has this login id and password and its ENLOGIN flag set.
    ''' On success Main.IdUser and the current user's names are set and the provider filter is
    ''' loaded; on failure the previous login is dropped.
    ''' </summary>
    Friend Function Login(ByVal sLoginId As String, ByVal sPassword As String) As Boolean
        _IsLogged = False
        rwUser = Nothing
        sUserFilterIn = " IS NOT NULL "
        sUserFilter = ""
        If sLoginId Is Nothing OrElse sPassword Is Nothing OrElse sLoginId.Trim.Length = 0 Then Return False

        Dim dv As DataView = Main.DM.Users.GetDataView()
        For Each rw As DataRow In dv.Table.Rows
            If String.Compare(rw("LOGINID").ToString.Trim, sLoginId.Trim, True) = 0 AndAlso
               String.Compare(rw("LOGINPASS").ToString.Trim, sPassword.Trim, True) = 0 AndAlso
               CBool(rw("ENLOGIN")) Then
                rwUser = rw
                Exit For
            End If
        Next
        If rwUser Is Nothing Then Return False

        Main.IdUser = CInt(rwUser("ID"))
        Main.CurrentUserFirstName = rwUser("FIRSTNAME").ToString.Trim
        Main.CurrentUserLastName = rwUser("LASTNAME").ToString.Trim
        Main.CurrentUserMiddleName = rwUser("MIDDLENAME").ToString.Trim
        LoadUserFilter()
        _IsLogged = True
        Return True
    End Function

    ''' <summary>
    ''' The providers the user may see (DM.GetScu). With all providers no filter is used.
    ''' </summary>
    Private Sub LoadUserFilter()
        Dim oScu As arScu = Main.DM.GetScu(Main.IdUser)
        If oScu.ItemLast.IsAllProviders Then Exit Sub
        oScu.ItemLast.RefreshUserIdProvs()
        sUserFilterIn = " IN (" & oScu.ItemLast.UserIdProvs & ") "
        sUserFilter = " WHERE ID IN (" & oScu.ItemLast.UserIdProvs & ") "
    End Sub

    ''' <summary>
    ''' The condition that follows a provider id column, e.g. "PHYS.ID" &amp; GetUserFilterIn().
    ''' </summary>
    Friend Function GetUserFilterIn() As String
        Return sUserFilterIn
    End Function

    ''' <summary>
    ''' A WHERE clause on PHYS.ID for the user's providers, or "" when he sees all of them.
    ''' </summary>
    Friend Function GetUserFilter() As String
        Return sUserFilter
    End Function

    ''' <summary>
    ''' The rights of the group sName (ENSETUP, ENCLAIM, ENREPORT, ...) for the logged-in user; all
    ''' False when nobody is logged in.
    ''' </summary>
    Friend Function GetRight(ByVal sName As String) As Right
        Dim oRight As New Right
        If Not _IsLogged OrElse rwUser Is Nothing Then Return oRight
        sName = sName.Trim.ToUpper
        oRight.CanAccess = GetFlag(sName)
        oRight.CanEdit = If(rwUser.Table.Columns.Contains(sName & "EDIT"), GetFlag(sName & "EDIT"), oRight.CanAccess)
        oRight.CanDelete = If(rwUser.Table.Columns.Contains(sName & "DELETE"), GetFlag(sName & "DELETE"), oRight.CanAccess)
        If sName = "ENREPORT" Then
            oRight.EnRptClaim = GetFlag("ENRPTCLAIM")
            oRight.EnRptList = GetFlag("ENRPTLIST")
            oRight.EnRptFinancial = GetFlag("ENRPTFINANCIAL")
            oRight.EnRptPatient = GetFlag("ENRPTPATIENT")
            oRight.EnRptSch = GetFlag("ENRPTSCH")
        End If
        Return oRight
    End Function

    Private Function GetFlag(ByVal sColumn As String) As Boolean
        If Not rwUser.Table.Columns.Contains(sColumn) OrElse IsDBNull(rwUser(sColumn)) Then Return False
        Return CBool(rwUser(sColumn))
    End Function

End Class
