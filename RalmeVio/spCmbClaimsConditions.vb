' Lists claim conditions from DM.Clacon as a drop-down keyed by ID and sorted by NAME. It allows
' an empty pick but no added, default or all-providers items. The base class calls Initialize and
' LoadData, and the shadowed properties below expose the values Initialize sets as read-only.
Imports System.ComponentModel

Public Class spCmbClaimsConditions
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Me.Name = "CmClaimsCondition"
        Me.Width = 50
        ' MyBase is needed here because this class shadows DropDownWidth, MaxLength and
        ' DropDownStyle with read-only versions.
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 20

        Me.FirstColumnWidth = 20
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList

        Me.cIdColumn = "ID"
        ' NAME serves as the code and no name column is set, so each row shows a single value.
        Me.cCodeColumn = "NAME"
        Me.cNameColumn = ""

        Me.cSort = "[NAME]"

        Me.AllowAddItem = False
        Me.AllowAllProviders = False
        Me.AllowDefaultItem = False
        Me.AllowEmptyValue = True

        AllProvidersString = "All Accidents"
    End Sub
    Protected Overrides Function LoadData() As DataView
        ' The view is returned unsorted here. Any ordering comes from cSort.
        Return DM.Clacon.GetDataView
    End Function


    ''' <summary>
    ''' Hidden serialization keeps the designer from writing these values, but code that holds the
    ''' control as its base type can still set them.
    ''' </summary>
    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownStyle As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
    End Property


    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property MaxLength As Integer
        Get
            Return MyBase.MaxLength
        End Get
    End Property

    <Browsable(True)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Shadows ReadOnly Property DropDownWidth As Integer
        Get
            Return MyBase.DropDownWidth
        End Get
    End Property
End Class
