' Lists providers from PHYS within the user's filter, hiding inactive ones except
' IncludeInactiveProviderId, and records whether exactly one provider came back. LoadData ensures
' PHYS.INACTIVE exists, runs the query, then sets IsOneProvider and IdOneProvider from the row
' count, so those fields describe only the last load. GetCode and GetFullName read the trimmed
' values of the selected row, giving empty text for index 0.
Imports System.ComponentModel

Public Class spCmbProvider2
    Inherits bsCombo

    Public IsOneProvider As Boolean
    Public IdOneProvider As Integer = 0 'Id selected provider
    Public IncludeInactiveProviderId As Integer = 0

    Protected Overrides Sub Initialize()
        Name = "CmProvider"
        Width = 50
        MyBase.DropDownWidth = 200
        MyBase.MaxLength = 18
        FirstColumnWidth = 50
        MyBase.DropDownStyle = [ComboBoxStyle].DropDownList

        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "FULLNAME"
        cSort = "[CODE]"

        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True


        'select last used row
        nLastSelectedID = UserData.TYPE.LASTSELECTED_PROVIDER

    End Sub

    ''' <summary>
    ''' Adds PHYS.INACTIVE with default 0 when it is absent; any error is passed to Main.tr and not
    ''' rethrown, so LoadData goes on to the query.
    ''' </summary>
    Private Sub EnsureProviderInactiveField()
        Try
            If Main.DM.GetData("SHOW COLUMNS FROM PHYS LIKE 'INACTIVE'", True).Count = 0 Then
                Main.DM.Execute("ALTER TABLE PHYS ADD INACTIVE TINYINT(1) NOT NULL DEFAULT 0")
            End If
        Catch ex As Exception
            Main.tr("Unable to ensure PHYS.INACTIVE: " + ex.Message)
        End Try
    End Sub

    Protected Overrides Function LoadData() As DataView
        EnsureProviderInactiveField()
        ' With IncludeInactiveProviderId 12, active providers are kept plus provider 12 even if
        ' inactive; the trailing space separates the clause from " order by".
        Dim inactiveFilter As String = " AND (IFNULL(PHYS.INACTIVE,0) = 0 OR PHYS.ID = " + IncludeInactiveProviderId.ToString() + ") "
        LoadData = Main.DM.GetData("select ID,CODE,CONCAT(trim(LASTNAME),', ',trim(FIRSTNAME)) as FULLNAME,PROVIDER from PHYS where PROVIDER and ID" + Main.SC.GetUserFilterIn() + inactiveFilter + " order by CODE")
        ' IsOneProvider and IdOneProvider are set on every load. Any row count other than one
        ' clears them.
        If Not LoadData Is Nothing AndAlso LoadData.Count = 1 Then
            IsOneProvider = True
            ' With a single row for provider 5, IdOneProvider becomes 5.
            IdOneProvider = CInt(LoadData.Item(0)("ID"))
        Else
            ' A Nothing result also takes this clearing branch.
            IsOneProvider = False
            IdOneProvider = 0
        End If
    End Function

    Public Function GetCode() As String
        If SelectedIndex = 0 Then
            GetCode = ""
        Else
            ' Index 0 gives an empty string; any other index reads that row's second item column
            ' and trims it.
            GetCode = ItemsCol2(SelectedIndex).ToString.Trim
        End If
    End Function

    Public Function GetFullName() As String
        If SelectedIndex = 0 Then
            GetFullName = ""
        Else
            ' The same index-0 rule applies, reading the third item column instead.
            GetFullName = ItemsCol3(SelectedIndex).ToString.Trim
        End If
    End Function

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            DropDownStyle = MyBase.DropDownStyle
        End Get
    End Property

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property MaxLength As Int32
        Get
            MaxLength = MyBase.MaxLength
        End Get
    End Property

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownWidth As Int32
        Get
            DropDownWidth = MyBase.DropDownWidth
        End Get
    End Property

End Class
