' Lists providers from PHYS, optionally with rooms, within the current user's filter, hiding
' inactive providers except one chosen id. LoadData first makes sure PHYS has an INACTIVE column,
' then picks one of three queries from IsShowRoom and IsShowActiveProviderOnly. Both flags and
' IncludeInactiveProviderId must be set before LoadData runs. nLastSelectedID is given the
' LASTSELECTED_PROVIDER key.
Imports System.ComponentModel

Public Class spCmbProvider
    Inherits bsCombo
    Public IsShowRoom As Boolean
    'used when select provider screen appears, and option to Show room providers is NOT visible. Only show active providers when true
    Public IsShowActiveProviderOnly As Boolean
    ''' <summary>
    ''' Provider id kept in the list even when marked inactive; at 0 only active rows appear unless
    ''' a PHYS row has id 0.
    ''' </summary>
    Public IncludeInactiveProviderId As Integer = 0

    Protected Overrides Sub Initialize()
        Name = "CmProvider"
        Width = 100
        MyBase.DropDownWidth = 250
        MyBase.MaxLength = 18
        FirstColumnWidth = 40

        MyBase.DropDownStyle = [ComboBoxStyle].DropDownList
        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "FULLNAME"
        cSort = "[CODE]"

        'select last used row
        nLastSelectedID = UserData.TYPE.LASTSELECTED_PROVIDER

        AllowDefaultItem = False
        AllowAddItem = False
        AllowEmptyValue = False
        AllowAllProviders = True

    End Sub

    ''' <summary>
    ''' Adds PHYS.INACTIVE with default 0 when SHOW COLUMNS finds no such column; any error goes to
    ''' Main.tr and is swallowed, so the load still continues.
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
        Dim tSQLString As String
        ' IFNULL counts a null flag as active; with IncludeInactiveProviderId 7 the clause keeps
        ' active rows plus row 7. The trailing space is needed because the next text starts with
        ' "order by".
        Dim inactiveFilter As String = " AND (IFNULL(PHYS.INACTIVE,0) = 0 OR PHYS.ID = " + IncludeInactiveProviderId.ToString() + ") "
        If IsShowRoom Then
            ' The active-only room query left-joins SCHEDPROV and drops rows whose dissched is
            ' true, keeping rows with no SCHEDPROV match; the other room query has no such join.
            If IsShowActiveProviderOnly Then
                tSQLString = "select PHYS.ID,PHYS.CODE, CONCAT(trim(PHYS.LASTNAME), ', ' , trim(PHYS.FIRSTNAME)) as FULLNAME from PHYS LEFT JOIN SCHEDPROV ON  SCHEDPROV.idprov = phys.id  where (PROVIDER OR ROOM) AND ((NOT SCHEDPROV.dissched) OR  (SCHEDPROV.dissched is null)) and PHYS.ID" + Main.SC.GetUserFilterIn() + inactiveFilter + "order by PHYS.LASTNAME,PHYS.FIRSTNAME"
            Else
                tSQLString = "select ID,CODE, CONCAT( trim(LASTNAME), ', ', trim(FIRSTNAME)) as FULLNAME, PROVIDER from PHYS where (PROVIDER or ROOM) and ID" + Main.SC.GetUserFilterIn() + inactiveFilter + "order by CODE,FULLNAME"
            End If
        Else
            ' Without rooms only PROVIDER rows appear; the text from Main.SC.GetUserFilterIn
            ' follows ID directly, so it must complete that condition.
            tSQLString = "select ID,CODE, CONCAT(trim(LASTNAME), ', ' , trim(FIRSTNAME)) as FULLNAME, PROVIDER from PHYS where PROVIDER and ID" + Main.SC.GetUserFilterIn() + inactiveFilter + "order by CODE,FULLNAME"
        End If
        LoadData = Main.DM.GetData(tSQLString)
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
