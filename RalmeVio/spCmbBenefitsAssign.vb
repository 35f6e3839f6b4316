' Drop-down list of benefit codes read from UBBENEFITCODES, with ID, CODE and NAME mapped into the
' base combo and an empty choice allowed. GetCode and GetName return the code and name of the
' current selection. The shadowed properties leave the sizes and style fixed in Initialize.
Imports System.ComponentModel

Public Class spCmbBenefitsAssign
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Me.Name = "CmInfoRelease"
        Me.Width = 50
        MyBase.DropDownWidth = 200
        MyBase.MaxLength = 18

        Me.FirstColumnWidth = 25
        MyBase.DropDownStyle = ComboBoxStyle.DropDownList


        Me.cIdColumn = "ID"
        Me.cCodeColumn = "CODE"
        Me.cNameColumn = "NAME"

        Me.cSort = "[ID]"

        Me.AllowAddItem = False
        Me.AllowAllProviders = False
        Me.AllowDefaultItem = False
        Me.AllowEmptyValue = True
    End Sub
    Protected Overrides Function LoadData() As DataView
        ' The query's ORDER BY matches cSort, so rows already arrive in ID order.
        Return DM.GetData("select ID,CODE,NAME from UBBENEFITCODES order by ID")
    End Function
    Public Function GetCode() As String
        ' Index 0 counts as no selection and returns an empty string; any other index returns the
        ' trimmed text of the CODE item column.
        If Me.SelectedIndex = 0 Then
            Return ""
        Else
            Return Me.ItemsCol2(Me.SelectedIndex).ToString.Trim
        End If
    End Function
    Public Function GetName() As String
        ' Follows the same rule as GetCode, but reads the NAME column through the third item
        ' column.
        If Me.SelectedIndex = 0 Then
            Return ""
        Else
            Return Me.ItemsCol3(Me.SelectedIndex).ToString.Trim
        End If
    End Function
    ''' <summary>
    ''' Read-only shadow: the value comes from Initialize and is left out of designer serialization.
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
