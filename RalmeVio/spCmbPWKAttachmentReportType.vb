' Fills a drop-down-list combo from every row of PWKREPTYPE. ID, CODE and NAME are mapped as its
' id, code and name columns, and CODE is named as the sort. Size, length and style are set through
' MyBase and exposed again only as read-only shadows.
Imports System.ComponentModel

Public Class spCmbPWKAttachmentReportType
    Inherits bsCombo

    Protected Overrides Sub Initialize()
        Name = "CmPWKAttachmentReportType"
        Width = 80
        MyBase.DropDownWidth = 150
        MyBase.MaxLength = 2
        FirstColumnWidth = 30
        MyBase.DropDownStyle = [ComboBoxStyle].DropDownList

        cIdColumn = "ID"
        cCodeColumn = "CODE"
        cNameColumn = "NAME"

        cSort = "[CODE]"

        AllowAddItem = False
        AllowAllProviders = False
        AllowDefaultItem = False
        AllowEmptyValue = True
    End Sub

    Protected Overrides Function LoadData() As DataView
        ' SELECT * returns every column but only ID, CODE and NAME are mapped in Initialize; the
        ' query has no ORDER BY, while cSort names CODE.
        LoadData = Main.DM.GetData("SELECT * FROM PWKREPTYPE")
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
