' Lists the rows of PHYSSPECIALTY in a drop-down-list combo with ID, CODE and NAME mapped and the
' fourth and fifth columns switched off. LoadData names the returned table PHYSSPECIALTY before
' handing the view back. Size, length and style are fixed through MyBase and are only readable
' through the shadows below.
Imports System.ComponentModel

Public Class spCmbPhysSpecialty
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Name = "CmPhysSpecialty"
        Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 4
        FirstColumnWidth = 35
        AllowEmptyValue = False

        MyBase.DropDownStyle = [ComboBoxStyle].DropDownList
        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"
        cDescColumn = ""
        cColumn5 = ""

        IsColumn4 = False
        IsColumn5 = False

        cSort = "[CODE]"
        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True

    End Sub

    Protected Overrides Function LoadData() As DataView
        LoadData = Main.DM.GetData("select * from PHYSSPECIALTY")
        ' The name is set on the Table behind the view after GetData returns, so the table the
        ' combo receives carries PHYSSPECIALTY as its name.
        LoadData.Table.TableName = "PHYSSPECIALTY"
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
