' Lists providers from PHYS within the current user's filter, hiding inactive ones except
' IncludeInactiveProviderId. LoadData first makes sure the INACTIVE column exists before querying.
' The query has no ORDER BY while cSort names CODE, and Initialize leaves the add-item,
' all-providers and last-selected settings as the base has them.
Imports System.ComponentModel

Public Class spCmbProvider3
    Inherits bsCombo
    Public IncludeInactiveProviderId As Integer = 0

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

    Protected Overrides Sub Initialize()
        Name = "CmProvider"
        Width = 50
        MyBase.DropDownWidth = 250
        MyBase.MaxLength = 18
        FirstColumnWidth = 50
        MyBase.DropDownStyle = [ComboBoxStyle].DropDownList

        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "FULLNAME"

        cSort = "[CODE]"

        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub

    ''' <summary>
    ''' Adds PHYS.INACTIVE as TINYINT default 0 when SHOW COLUMNS returns no row; failures go to
    ''' Main.tr and are not rethrown, so LoadData still runs its query, which reads INACTIVE inside
    ''' IFNULL.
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
        ' With IncludeInactiveProviderId at 0, only providers whose INACTIVE is 0 or null are
        ' kept, unless a PHYS row has id 0.
        Dim inactiveFilter As String = " AND (IFNULL(PHYS.INACTIVE,0) = 0 OR PHYS.ID = " + IncludeInactiveProviderId.ToString() + ") "
        LoadData = Main.DM.GetData("select ID,CODE, CONCAT(trim(LASTNAME), ', ' , trim(FIRSTNAME)) as FULLNAME, PROVIDER from PHYS where PROVIDER and ID" + Main.SC.GetUserFilterIn() + inactiveFilter)
    End Function

End Class
