' Keeps permission templates in a table that is created or extended on demand, applies them to
' existing users, and turns CSV files into new users. Templates hold one flag per permission
' column plus a provider-access setting, and applying one copies the flags onto a user row and
' sets that user's provider selections. PreviewCsv checks each data line and produces CsvImportRow
' objects, which ImportUsers consumes and refuses while any row still carries an error. Both the
' preview and the import compare against the licensed seats minus existing users. Each successful
' save, delete, apply or import ends by calling MarkSecurityCustomized, whose result becomes the
' caller's result.
Imports System.Text

Friend Class EnterpriseUserSetupManager

    ''' <summary>
    ''' A NULL in PROVIDERALL means the template's provider access was never set, which
    ''' IsTemplateProviderAccessConfigured checks for.
    ''' </summary>
    Private Const ProviderAllColumn As String = "PROVIDERALL"
    Private Const ProviderIdsColumn As String = "PROVIDERIDS"

    ''' <summary>
    ''' Ordered permission column names, used for the CREATE statement, the INSERT and UPDATE lists,
    ''' and copying flags to users. A name added here reaches a new table through the CREATE
    ''' statement, while an existing table only gets the two provider columns added afterwards.
    ''' </summary>
    Friend Shared ReadOnly PermissionFields() As String = {
        "ENLOGIN",
        "ENSUPER",
        "ENSECURITY",
        "ENSTATEMENTS",
        "ENSETUP",
        "ENCLAIM",
        "ENCLAIMEDIT",
        "ENCLAIMDELETE",
        "ENSCH",
        "ENSCHEDIT",
        "ENSCHDELETE",
        "ENPATIENT",
        "ENPATIENTEDIT",
        "ENPATIENTDELETE",
        "ENPAYNADJ",
        "ENPAYNADJEDIT",
        "ENPAYNADJDELETE",
        "ENREPORT",
        "ENRPTCLAIM",
        "ENRPTLIST",
        "ENRPTFINANCIAL",
        "ENRPTPATIENT",
        "ENRPTSCH",
        "ENRCM"
    }

    ''' <summary>
    ''' With AllProviders True, ProviderIds is ignored when saved, because GetProviderIdsText then
    ''' stores an empty string.
    ''' </summary>
    Friend Class ProviderAccess
        Public Property AllProviders As Boolean = True
        Public Property ProviderIds As List(Of Integer) = New List(Of Integer)
    End Class

    Friend Class CsvImportRow
        Public Property LineNumber As Integer
        Public Property LoginId As String = ""
        Public Property FirstName As String = ""
        Public Property LastName As String = ""
        Public Property MiddleName As String = ""
        Public Property Password As String = ""
        Public Property Template As String = ""
        Public Property Status As String = ""
        Public Property ErrorMessage As String = ""
    End Class

    ''' <summary>
    ''' Returns False only when the CREATE statement fails. The results of the two column checks are
    ''' ignored. The provider columns are nullable and the permission columns default to 0.
    ''' </summary>
    Friend Shared Function EnsureTemplateTable() As Boolean
        Dim strBuilder = New StringBuilder()
        strBuilder.Append("CREATE TABLE IF NOT EXISTS USERPERMISSIONTEMPLATES (")
        strBuilder.Append("ID INT NOT NULL PRIMARY KEY, ")
        strBuilder.Append("NAME VARCHAR(80) NOT NULL DEFAULT '', ")
        strBuilder.Append("DESCRIPTION VARCHAR(255) NOT NULL DEFAULT '', ")
        strBuilder.Append("ISACTIVE TINYINT(1) NOT NULL DEFAULT 1, ")
        strBuilder.Append("DATECREATED DATE NULL, ")
        strBuilder.Append("DATEUPDATED DATE NULL, ")
        strBuilder.Append(ProviderAllColumn).Append(" TINYINT(1) NULL, ")
        strBuilder.Append(ProviderIdsColumn).Append(" VARCHAR(2048) NULL")

        ' Each permission column starts with ", " because the fixed column list ends without a
        ' trailing comma.
        For Each field In PermissionFields
            strBuilder.Append(", ")
            strBuilder.Append(field).Append(" TINYINT(1) NOT NULL DEFAULT 0")
        Next

        strBuilder.Append(")")

        If Not DM.Execute(strBuilder.ToString()) Then Return False
        ' CREATE TABLE IF NOT EXISTS leaves an existing table unchanged, so provider columns
        ' missing from it are added here.
        EnsureTemplateProviderColumn(ProviderAllColumn, "TINYINT(1) NULL")
        EnsureTemplateProviderColumn(ProviderIdsColumn, "VARCHAR(2048) NULL")
        Return True
    End Function

    Private Shared Sub EnsureTemplateProviderColumn(columnName As String, columnDefinition As String)
        ' MySQL's SHOW COLUMNS ... LIKE returns a row when the column exists, and in that case the
        ' ALTER is skipped.
        If DM.GetDataRow("SHOW COLUMNS FROM USERPERMISSIONTEMPLATES LIKE " & SqlString(columnName)) IsNot Nothing Then Return
        DM.Execute("ALTER TABLE USERPERMISSIONTEMPLATES ADD COLUMN " & columnName & " " & columnDefinition)
    End Sub

    Friend Shared Function GetAssignedUsers() As Integer
        Return DM.GetDataFieldInt("SELECT COUNT(*) FROM USERS")
    End Function

    Friend Shared Function GetLicensedSeats() As Integer
        Return LC_AllowedUsers
    End Function

    ''' <summary>
    ''' Clamped at zero. For example, 10 licensed seats and 12 users gives -2, which becomes 0.
    ''' </summary>
    Friend Shared Function GetAvailableSeats() As Integer
        Dim seats = GetLicensedSeats() - GetAssignedUsers()
        If seats < 0 Then seats = 0
        Return seats
    End Function

    ''' <summary>
    ''' Only active templates are returned, sorted by name. DeleteTemplate only clears ISACTIVE, so
    ''' deleted rows stay in the table but are hidden.
    ''' </summary>
    Friend Shared Function GetTemplates() As DataTable
        EnsureTemplateTable()
        Return DM.GetDataTable("SELECT * FROM USERPERMISSIONTEMPLATES WHERE ISACTIVE=1 ORDER BY NAME")
    End Function

    ''' <summary>
    ''' An inactive or unknown ID returns Nothing, which ApplyTemplateToUsers reports as an invalid
    ''' template.
    ''' </summary>
    Friend Shared Function GetTemplate(templateId As Integer) As DataRow
        EnsureTemplateTable()
        Return DM.GetDataRow("SELECT * FROM USERPERMISSIONTEMPLATES WHERE ID=" & templateId.ToString() & " AND ISACTIVE=1")
    End Function

    Friend Shared Function GetTemplateByName(templateName As String) As DataRow
        EnsureTemplateTable()
        ' The match ignores case and surrounding spaces, so " Front Desk " finds "FRONT DESK".
        ' LIMIT 1 keeps the first row if several active rows share a name.
        Return DM.GetDataRow("SELECT * FROM USERPERMISSIONTEMPLATES WHERE ISACTIVE=1 AND UPPER(NAME)=" & SqlString(templateName.Trim().ToUpper()) & " LIMIT 1")
    End Function

    ''' <summary>
    ''' A currentId above zero excludes that template's own row, so re-saving a template under its
    ''' own name passes. With 0, every active row counts. Names of inactive templates can be reused.
    ''' </summary>
    Friend Shared Function TemplateNameExists(templateName As String, currentId As Integer) As Boolean
        EnsureTemplateTable()
        Dim strSql = "SELECT COUNT(*) FROM USERPERMISSIONTEMPLATES WHERE ISACTIVE=1 AND UPPER(NAME)=" & SqlString(templateName.Trim().ToUpper())
        If currentId > 0 Then strSql &= " AND ID<>" & currentId.ToString()
        Return DM.GetDataFieldInt(strSql) > 0
    End Function

    ''' <summary>
    ''' A templateId of 0 inserts a new row whose ID comes from PK.GetNewId; any other value updates
    ''' that row. Checks run in this order: name, provider access, uniqueness. templateName and
    ''' description must not be Nothing, because both are trimmed. On success, message is left as it
    ''' was unless MarkSecurityCustomized fails.
    ''' </summary>
    Friend Shared Function SaveTemplate(templateId As Integer, templateName As String, description As String, permissions As Dictionary(Of String, Boolean), providerAccess As ProviderAccess, Optional ByRef message As String = "") As Boolean
        EnsureTemplateTable()
        templateName = templateName.Trim()
        ' A name made only of spaces is empty after the trim and is rejected.
        If ("" & templateName) = "" Then
            message = "Template name is required."
            Return False
        End If

        If providerAccess Is Nothing Then
            message = "Provider access is required."
            Return False
        End If

        If TemplateNameExists(templateName, templateId) Then
            message = "A template with this name already exists."
            Return False
        End If

        ' fields and values are parallel lists, so each Add pair must stay together to keep the
        ' columns and literals aligned.
        If templateId = 0 Then
            templateId = PK.GetNewId()
            Dim fields As New List(Of String)
            Dim values As New List(Of String)
            fields.Add("ID") : values.Add(templateId.ToString())
            fields.Add("NAME") : values.Add(SqlString(templateName))
            fields.Add("DESCRIPTION") : values.Add(SqlString(description.Trim()))
            fields.Add("ISACTIVE") : values.Add("1")
            fields.Add("DATECREATED") : values.Add(SqlDate(Date.Today))
            fields.Add("DATEUPDATED") : values.Add(SqlDate(Date.Today))
            ' When all providers are allowed, PROVIDERIDS is stored as an empty string, so a list
            ' passed in is dropped.
            fields.Add(ProviderAllColumn) : values.Add(SqlBool(providerAccess.AllProviders))
            fields.Add(ProviderIdsColumn) : values.Add(SqlString(GetProviderIdsText(providerAccess)))

            ' Permissions missing from the dictionary, or a Nothing dictionary, are stored as 0.
            For Each field In PermissionFields
                fields.Add(field)
                values.Add(SqlBool(GetPermissionValue(permissions, field)))
            Next

            If Not DM.Execute("INSERT INTO USERPERMISSIONTEMPLATES (" & String.Join(",", fields.ToArray()) & ") VALUES (" & String.Join(",", values.ToArray()) & ")") Then
                message = "Template could not be saved."
                Return False
            End If
        Else
            Dim sets As New List(Of String)
            sets.Add("NAME=" & SqlString(templateName))
            sets.Add("DESCRIPTION=" & SqlString(description.Trim()))
            sets.Add("DATEUPDATED=" & SqlDate(Date.Today))
            ' The update never touches ISACTIVE or DATECREATED. The literal column names here
            ' equal ProviderAllColumn and ProviderIdsColumn.
            sets.Add("PROVIDERALL=" & SqlBool(providerAccess.AllProviders))
            sets.Add("PROVIDERIDS=" & SqlString(GetProviderIdsText(providerAccess)))

            For Each field In PermissionFields
                sets.Add(field & "=" & SqlBool(GetPermissionValue(permissions, field)))
            Next

            If Not DM.Execute("UPDATE USERPERMISSIONTEMPLATES SET " & String.Join(",", sets.ToArray()) & " WHERE ID=" & templateId.ToString()) Then
                message = "Template could not be saved."
                Return False
            End If
        End If

        ' Even after the template is saved, this can return False with a message saying the change
        ' was stored but the flag was not.
        Return MarkSecurityCustomized(message)
    End Function

    ''' <summary>
    ''' Soft delete: the row stays but disappears from every ISACTIVE=1 query, which frees its name
    ''' for reuse.
    ''' </summary>
    Friend Shared Function DeleteTemplate(templateId As Integer) As Boolean
        EnsureTemplateTable()
        If Not DM.Execute("UPDATE USERPERMISSIONTEMPLATES SET ISACTIVE=0, DATEUPDATED=" & SqlDate(Date.Today) & " WHERE ID=" & templateId.ToString()) Then Return False
        Return MarkSecurityCustomized()
    End Function

    Friend Shared Function GetUsers() As System.Data.DataView
        Return DM.Users.GetDataView()
    End Function

    ''' <summary>
    ''' Checks run in this order: active template, at least one user ID, configured provider access.
    ''' Users are then processed one by one, and the method stops at the first failure. Users
    ''' handled before a failure keep their changes. userIds must not be Nothing.
    ''' </summary>
    Friend Shared Function ApplyTemplateToUsers(templateId As Integer, userIds As List(Of Integer), Optional ByRef message As String = "") As Boolean
        Dim template = GetTemplate(templateId)
        If template Is Nothing Then
            message = "Select a valid template."
            Return False
        End If

        If userIds.Count = 0 Then
            message = "Select at least one user."
            Return False
        End If

        If Not IsTemplateProviderAccessConfigured(template) Then
            message = "Save template '" & template("NAME").ToString() & "' with Provider Access before applying it."
            Return False
        End If

        For Each userId In userIds
            Dim userRow = DM.Users.GetRowById(userId)
            If userRow Is Nothing Then
                message = "Could not load user ID " & userId.ToString() & "."
                Return False
            End If

            CopyTemplatePermissions(template, userRow)
            ' The same order is used in ImportUsers: copy the permissions, call
            ' UpdateUserInfoField on the row, save it, then apply provider access.
            DM.Users.UpdateUserInfoField(userRow)
            DM.Users.SaveRowById(userRow, userId)
            ' Provider access is written after the user row is saved, and its failure message is
            ' passed back through message.
            If Not ApplyTemplateProviderAccess(template, userId, message) Then Return False
        Next

        ' The success text can still be replaced by MarkSecurityCustomized's failure text.
        message = "Template applied to " & userIds.Count.ToString() & " user(s)."
        Return MarkSecurityCustomized(message)
    End Function

    Friend Shared Function PreviewCsv(fileName As String) As List(Of CsvImportRow)
        Dim rows As New List(Of CsvImportRow)
        Dim lines() As String = System.IO.File.ReadAllLines(fileName)
        If lines.Length = 0 Then Return rows

        Dim headers As List(Of String) = ParseCsvLine(lines(0))
        Dim headerIndex As New Dictionary(Of String, Integer)
        For i As Integer = 0 To headers.Count - 1
            ' Header names are matched ignoring case and spaces. If a header repeats, the last
            ' column with that name wins.
            headerIndex(headers(i).Trim().ToUpper()) = i
        Next

        ' MIDDLENAME must be present as a header, but its values may be blank, since no
        ' required-value check below covers it.
        For Each requiredHeader In {"LOGINID", "FIRSTNAME", "LASTNAME", "MIDDLENAME", "PASSWORD"}
            If Not headerIndex.ContainsKey(requiredHeader) Then
                Dim errorRow As New CsvImportRow()
                errorRow.Status = "Error"
                errorRow.ErrorMessage = "CSV is missing required header: " & requiredHeader
                rows.Add(errorRow)
                Return rows
            End If
        Next

        ' Existing login IDs are upper-cased, so "jdoe" in the file collides with a stored "JDOE".
        Dim assignedLoginIds As New Dictionary(Of String, Boolean)
        Dim users = DM.Users.GetDataView()
        For i As Integer = 0 To users.Count - 1
            Dim loginId = users(i)("LOGINID").ToString().Trim().ToUpper()
            If loginId <> "" AndAlso Not assignedLoginIds.ContainsKey(loginId) Then assignedLoginIds.Add(loginId, True)
        Next

        ' Maps each active template name to whether its provider access is set. If names repeat,
        ' the first row read wins.
        Dim templateStatus As New Dictionary(Of String, Boolean)
        Dim templates = GetTemplates()
        If templates IsNot Nothing Then
            For Each templateRow As DataRow In templates.Rows
                Dim templateName = templateRow("NAME").ToString().Trim().ToUpper()
                If templateName <> "" AndAlso Not templateStatus.ContainsKey(templateName) Then
                    templateStatus.Add(templateName, IsTemplateProviderAccessConfigured(templateRow))
                End If
            Next
        End If

        Dim seenInFile As New Dictionary(Of String, Boolean)
        ' The seat budget is read once for the whole preview.
        Dim availableSeats As Integer = GetAvailableSeats()
        Dim readyCount As Integer = 0

        For i As Integer = 1 To lines.Length - 1
            ' Blank lines are skipped, but they still advance i, so line numbers keep matching the
            ' file.
            If ("" & lines(i).Trim()) = "" Then Continue For
            Dim values As List(Of String) = ParseCsvLine(lines(i))
            Dim row As New CsvImportRow()
            row.LineNumber = i + 1
            row.LoginId = GetCsvValue(values, headerIndex("LOGINID"))
            row.FirstName = GetCsvValue(values, headerIndex("FIRSTNAME"))
            row.LastName = GetCsvValue(values, headerIndex("LASTNAME"))
            row.MiddleName = GetCsvValue(values, headerIndex("MIDDLENAME"))
            row.Password = GetCsvValue(values, headerIndex("PASSWORD"))
            If headerIndex.ContainsKey("TEMPLATE") Then
                row.Template = GetCsvValue(values, headerIndex("TEMPLATE"))
            Else
                row.Template = ""
            End If

            Dim errors As New List(Of String)
            If ("" & row.LoginId.Trim()) = "" Then errors.Add("LOGINID is required")
            If ("" & row.FirstName.Trim()) = "" Then errors.Add("FIRSTNAME is required")
            If ("" & row.LastName.Trim()) = "" Then errors.Add("LASTNAME is required")
            If ("" & row.Password.Trim()) = "" Then errors.Add("PASSWORD is required")

            ' Only the first occurrence of a login in the file passes. Later ones get "Duplicate
            ' LOGINID in CSV". A login that already exists is still recorded here, so a repeat of
            ' it gets both errors.
            Dim loginKey As String = row.LoginId.Trim().ToUpper()
            If ("" & loginKey) <> "" Then
                If assignedLoginIds.ContainsKey(loginKey) Then errors.Add("LOGINID already exists")
                If seenInFile.ContainsKey(loginKey) Then
                    errors.Add("Duplicate LOGINID in CSV")
                Else
                    seenInFile.Add(loginKey, True)
                End If
            End If

            ' A seat is counted only for rows with no other errors, and before the template check.
            ' For example, with 2 seats and three such rows, the third gets "Seat limit exceeded",
            ' even if an earlier one later fails its template check. The seat limit is not applied
            ' when IsDev is set.
            If errors.Count = 0 Then
                readyCount += 1
                If Not IsDev AndAlso readyCount > availableSeats Then errors.Add("Seat limit exceeded")
            End If

            If errors.Count = 0 Then
                ' The template is checked only when nothing else failed. A blank template is
                ' Ready, and otherwise the trimmed, upper-cased name must be an active template
                ' with provider access set.
                If ("" & row.Template.Trim()) = "" Then
                    row.Status = "Ready"
                ElseIf templateStatus.ContainsKey(row.Template.Trim().ToUpper()) Then
                    If templateStatus(row.Template.Trim().ToUpper()) Then
                        row.Status = "Ready"
                    Else
                        row.Status = "Error"
                        row.ErrorMessage = "Template needs Provider Access"
                    End If
                Else
                    row.Status = "Error"
                    row.ErrorMessage = "Template not found"
                End If
            Else
                row.Status = "Error"
                ' Errors are joined with "; ", for example "LOGINID is required; PASSWORD is
                ' required".
                row.ErrorMessage = String.Join("; ", errors.ToArray())
            End If

            rows.Add(row)
        Next

        Return rows
    End Function

    ''' <summary>
    ''' The first pass rejects the whole batch on any row with an error and checks each template
    ''' again. Seats are then counted from current data rather than taken from the preview. The
    ''' second pass creates one user per row and stops at the first failure, so users already
    ''' created stay.
    ''' </summary>
    Friend Shared Function ImportUsers(rows As List(Of CsvImportRow), Optional ByRef message As String = "") As Boolean
        Dim readyRows As New List(Of CsvImportRow)
        For Each row In rows
            ' Any error row, including a missing-header row, blocks the import of every row.
            If ("" & row.ErrorMessage.Trim()) <> "" Then
                message = "Fix preview errors before saving imported users."
                Return False
            End If

            If ("" & row.Template.Trim()) <> "" Then
                Dim templateRow = GetTemplateByName(row.Template)
                If templateRow Is Nothing Then
                    message = "Template not found: " & row.Template
                    Return False
                End If
                If Not IsTemplateProviderAccessConfigured(templateRow) Then
                    message = "Save template '" & row.Template & "' with Provider Access before importing users with this template."
                    Return False
                End If
            End If

            readyRows.Add(row)
        Next

        If readyRows.Count = 0 Then
            message = "There are no ready users to import."
            Return False
        End If

        If Not IsDev AndAlso readyRows.Count > GetAvailableSeats() Then
            message = "Import would exceed the licensed user count."
            Return False
        End If

        For Each row In readyRows
            Dim templateRow As DataRow = Nothing
            If ("" & row.Template.Trim()) <> "" Then
                ' The template is looked up again for each row, and its row is used for copying.
                templateRow = GetTemplateByName(row.Template)
                If templateRow Is Nothing Then
                    message = "Template not found: " & row.Template
                    Return False
                End If
            End If

            ' A row is fetched with ID 0, filled in, and saved with ID 0. The value SaveRowById
            ' returns is used as the new user's ID for provider access.
            Dim userRow = DM.Users.GetRowById(0)

            ' Each value is trimmed and cut to 30 characters.
            userRow("LASTNAME") = LimitText(row.LastName.Trim(), 30)
            userRow("FIRSTNAME") = LimitText(row.FirstName.Trim(), 30)
            userRow("MIDDLENAME") = LimitText(row.MiddleName.Trim(), 30)
            userRow("LOGINID") = LimitText(row.LoginId.Trim(), 30)
            userRow("LOGINPASS") = LimitText(row.Password.Trim(), 30)
            ' ENLOGIN is set to True both before and after the template copy, so a template with
            ' ENLOGIN 0 still leaves imported users able to log in.
            userRow("ENLOGIN") = True
            If templateRow IsNot Nothing Then CopyTemplatePermissions(templateRow, userRow)

            userRow("ENLOGIN") = True
            DM.Users.UpdateUserInfoField(userRow)
            Dim newUserId As Integer = DM.Users.SaveRowById(userRow, 0)
            If templateRow IsNot Nothing AndAlso Not ApplyTemplateProviderAccess(templateRow, newUserId, message) Then Return False
        Next

        message = "Imported " & readyRows.Count.ToString() & " user(s)."
        Return MarkSecurityCustomized(message)
    End Function

    ''' <summary>
    ''' Returns True when SamplePracticeGuard.MarkSecurityCustomized succeeds, and otherwise
    ''' replaces the caller's message with the warning text.
    ''' </summary>
    Private Shared Function MarkSecurityCustomized(Optional ByRef message As String = "") As Boolean
        If SamplePracticeGuard.MarkSecurityCustomized() Then Return True

        message = "The security change was saved, but the security customization flag could not be updated. " &
            "Please contact support before relying on automatic evaluation login."
        Return False
    End Function

    ''' <summary>
    ''' Falls back to all providers when provider access is not set. Otherwise it reads the flag and
    ''' parses the stored ID list.
    ''' </summary>
    Friend Shared Function GetTemplateProviderAccess(template As DataRow) As ProviderAccess
        Dim providerAccess As New ProviderAccess()
        providerAccess.AllProviders = True

        If Not IsTemplateProviderAccessConfigured(template) Then Return providerAccess
        If TypeOf template(ProviderAllColumn) Is System.DBNull Then Return providerAccess

        providerAccess.AllProviders = GetBool(template, ProviderAllColumn)
        ' A template saved with all providers stores an empty ID string, which parses to an empty
        ' list.
        providerAccess.ProviderIds = ParseProviderIds(template(ProviderIdsColumn).ToString())
        Return providerAccess
    End Function

    ''' <summary>
    ''' Provider access counts as set when both provider columns exist in the row's table and
    ''' PROVIDERALL is not NULL. PROVIDERIDS may still be NULL.
    ''' </summary>
    Friend Shared Function IsTemplateProviderAccessConfigured(template As DataRow) As Boolean
        If template Is Nothing Then Return False
        If Not template.Table.Columns.Contains(ProviderAllColumn) OrElse
           Not template.Table.Columns.Contains(ProviderIdsColumn) Then Return False
        If TypeOf template(ProviderAllColumn) Is System.DBNull Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Matches when the all-providers flag is the same and, if it is not set, the selected provider
    ''' IDs equal the template's IDs. Both sides are free of duplicates, so equal counts plus
    ''' containment means equal sets. For example, template {3,5} matches selected {3,5} but not
    ''' {3,5,7}.
    ''' </summary>
    Friend Shared Function UserProviderAccessMatchesTemplate(userId As Integer, template As DataRow) As Boolean
        If Not IsTemplateProviderAccessConfigured(template) Then Return False

        Dim templateAccess As ProviderAccess = GetTemplateProviderAccess(template)
        Dim scu = DM.GetScu(userId)
        If scu Is Nothing OrElse scu.ItemLast Is Nothing Then Return False
        If scu.ItemLast.IsAllProviders <> templateAccess.AllProviders Then Return False
        If templateAccess.AllProviders Then Return True

        Dim selectedProviders = GetSelectedProviderIdMap(scu.ItemLast.Providers)
        If selectedProviders.Count <> templateAccess.ProviderIds.Count Then Return False

        For Each providerId In templateAccess.ProviderIds
            If Not selectedProviders.ContainsKey(providerId) Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' Sets the all-providers flag, then marks each provider in ItemLast.Providers. Template IDs
    ''' that are absent from that list are ignored. For example, with template {2,4} and user
    ''' providers 1, 2, 3, only 2 is selected.
    ''' </summary>
    Private Shared Function ApplyTemplateProviderAccess(template As DataRow, userId As Integer, ByRef message As String) As Boolean
        If Not IsTemplateProviderAccessConfigured(template) Then
            message = "Save template '" & template("NAME").ToString() & "' with Provider Access before applying it."
            Return False
        End If

        Dim providerAccess As ProviderAccess = GetTemplateProviderAccess(template)
        Dim scu = DM.GetScu(userId)
        If scu Is Nothing OrElse scu.ItemLast Is Nothing Then
            message = "Could not load provider access for user ID " & userId.ToString() & "."
            Return False
        End If

        scu.ItemLast.IsAllProviders = providerAccess.AllProviders

        ' A dictionary of IDs keeps the per-provider lookup below direct.
        Dim allowedProviders As New Dictionary(Of Integer, Boolean)
        For Each providerId In providerAccess.ProviderIds
            If Not allowedProviders.ContainsKey(providerId) Then allowedProviders.Add(providerId, True)
        Next

        For p As Integer = 0 To scu.ItemLast.Providers.Count - 1
            If providerAccess.AllProviders Then
                scu.ItemLast.Providers(p).IsSelected = True
            Else
                scu.ItemLast.Providers(p).IsSelected = allowedProviders.ContainsKey(scu.ItemLast.Providers(p).Id)
            End If
        Next

        ' The result of DM.SaveScu becomes the result of applying provider access.
        Return DM.SaveScu(scu)
    End Function

    ''' <summary>
    ''' ENSUPER or ENSECURITY make a template sensitive. An inactive or unknown template counts as
    ''' not sensitive.
    ''' </summary>
    Friend Shared Function TemplateIncludesSensitiveRights(templateId As Integer) As Boolean
        Dim template = GetTemplate(templateId)
        If template Is Nothing Then Return False
        Return GetBool(template, "ENSUPER") OrElse GetBool(template, "ENSECURITY")
    End Function

    Friend Shared Function PermissionsIncludeSensitiveRights(permissions As Dictionary(Of String, Boolean)) As Boolean
        Return GetPermissionValue(permissions, "ENSUPER") OrElse GetPermissionValue(permissions, "ENSECURITY")
    End Function

    ''' <summary>
    ''' Copies only columns present in both tables. NULL template values become False through
    ''' GetBool.
    ''' </summary>
    Private Shared Sub CopyTemplatePermissions(template As DataRow, userRow As DataRow)
        For Each field In PermissionFields
            If Not userRow.Table.Columns.Contains(field) OrElse Not template.Table.Columns.Contains(field) Then Continue For
            userRow(field) = GetBool(template, field)
        Next
    End Sub

    ''' <summary>
    ''' A Nothing row, a missing column or a DBNull value gives False. Otherwise CBool turns 0 into
    ''' False and any other number into True.
    ''' </summary>
    Private Shared Function GetBool(row As DataRow, fieldName As String) As Boolean
        If row Is Nothing OrElse Not row.Table.Columns.Contains(fieldName) OrElse TypeOf row(fieldName) Is System.DBNull Then Return False
        Return CBool(row(fieldName))
    End Function

    Private Shared Function GetPermissionValue(permissions As Dictionary(Of String, Boolean), fieldName As String) As Boolean
        If permissions Is Nothing OrElse Not permissions.ContainsKey(fieldName) Then Return False
        Return permissions(fieldName)
    End Function

    ''' <summary>
    ''' Returns "" for all providers, and otherwise the IDs in list order, for example "3,5,9".
    ''' </summary>
    Private Shared Function GetProviderIdsText(providerAccess As ProviderAccess) As String
        If providerAccess Is Nothing OrElse providerAccess.AllProviders Then Return ""

        Dim idText As New List(Of String)
        For Each providerId In providerAccess.ProviderIds
            idText.Add(providerId.ToString())
        Next
        Return String.Join(",", idText.ToArray())
    End Function

    ''' <summary>
    ''' Non-numeric, zero and negative entries are skipped, and repeats are dropped in first-seen
    ''' order. For example, " 5, x,0,5,7" gives [5, 7].
    ''' </summary>
    Private Shared Function ParseProviderIds(providerIdsText As String) As List(Of Integer)
        Dim providerIds As New List(Of Integer)
        If providerIdsText Is Nothing OrElse ("" & providerIdsText.Trim()) = "" Then Return providerIds

        For Each providerIdText In providerIdsText.Split(","c)
            Dim providerId As Integer
            If Integer.TryParse(providerIdText.Trim(), providerId) AndAlso providerId > 0 Then
                If Not providerIds.Contains(providerId) Then providerIds.Add(providerId)
            End If
        Next

        Return providerIds
    End Function

    ''' <summary>
    ''' Only selected providers are included, and repeated IDs collapse into one key.
    ''' </summary>
    Private Shared Function GetSelectedProviderIdMap(providers As arProviders) As Dictionary(Of Integer, Boolean)
        Dim providerMap As New Dictionary(Of Integer, Boolean)
        If providers Is Nothing Then Return providerMap

        For p As Integer = 0 To providers.Count - 1
            If providers(p).IsSelected AndAlso Not providerMap.ContainsKey(providers(p).Id) Then providerMap.Add(providers(p).Id, True)
        Next

        Return providerMap
    End Function

    Private Shared Function SqlBool(value As Boolean) As String
        Return If(value, "1", "0")
    End Function

    ''' <summary>
    ''' Produces a quoted date-only literal such as '2024-01-31'. The time part is dropped.
    ''' </summary>
    Private Shared Function SqlDate(value As Date) As String
        Return "'" & value.ToString("yyyy-MM-dd") & "'"
    End Function

    ''' <summary>
    ''' Nothing becomes ''. Backslashes and single quotes are doubled, so O'Brien becomes
    ''' 'O''Brien'.
    ''' </summary>
    Private Shared Function SqlString(value As String) As String
        If value Is Nothing Then value = ""
        Return "'" & value.Replace("\", "\\").Replace("'", "''") & "'"
    End Function

    Private Shared Function LimitText(value As String, maxLength As Integer) As String
        If value Is Nothing Then Return ""
        If value.Length <= maxLength Then Return value
        Return value.Substring(0, maxLength)
    End Function

    ''' <summary>
    ''' An index past the end of a short line gives "" instead of an exception. Values are trimmed.
    ''' </summary>
    Private Shared Function GetCsvValue(values As List(Of String), index As Integer) As String
        If index < 0 OrElse index >= values.Count Then Return ""
        Return values(index).Trim()
    End Function

    ''' <summary>
    ''' Splits on commas outside quotes. Quote characters are dropped, and a doubled quote inside
    ''' quotes becomes one literal quote. For example, a,"b,c","d""e" gives [a] [b,c] [d"e]. An
    ''' empty line gives one empty value.
    ''' </summary>
    Private Shared Function ParseCsvLine(line As String) As List(Of String)
        Dim values As New List(Of String)
        Dim currentValue As New StringBuilder()
        Dim inQuotes As Boolean = False

        For i As Integer = 0 To line.Length - 1
            Dim ch As Char = line(i)
            If ch = ControlChars.Quote Then
                ' Advancing i inside the For loop skips the second quote of the pair.
                If inQuotes AndAlso i + 1 < line.Length AndAlso line(i + 1) = ControlChars.Quote Then
                    currentValue.Append(ControlChars.Quote)
                    i += 1
                Else
                    inQuotes = Not inQuotes
                End If
            ElseIf ch = ","c AndAlso Not inQuotes Then
                values.Add(currentValue.ToString())
                currentValue.Length = 0
            Else
                currentValue.Append(ch)
            End If
        Next
        ' The last field is added after the loop, so "a," gives ["a", ""].
        values.Add(currentValue.ToString())

        Return values
    End Function

End Class
