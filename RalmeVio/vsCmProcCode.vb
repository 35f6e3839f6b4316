' Configures the combo to show the list from DM.GetProcCodes and reads the IdModif fields of the
' selected row. At run time, the constructor loads DM.AlProcCode and passes the list to SetData
' before calling Init.
Imports System.ComponentModel

<DesignerCategory("code")> _
Public Class vsCmProcCode
    Inherits vsCombo

#Region "User defined functions"
    Public Sub New()
        AllowEmptyValue = True
        AllowAddItem = True
        ShowMagnifier = True
        DataColorField = 2
        DropDownWidth = 500
        Col1Width = 95
        AllowMultiLine = True
        MultiLineCount = 2
        RowHeight = 30
        DropDownRows = 6
        TxCodeMaxLength = 10
        ' Set before SetData because SetData fills the autocomplete list only when this flag is
        ' true.
        IsIncSeekOnTextBox = True
        If IsNotDesign Then
            DM.LoadalProcCode()
            SetData(DM.GetProcCodes(False), False)
        End If
        ' Init must follow SetData, since it counts ArData to set ItemsCount.
        Init()
    End Sub

    Public Function GetIdModif() As Integer
        Dim nOut As Integer
        Dim i As Integer
        nOut = 0
        ' Returns 0 when nothing is selected or no row in DM.AlProcCode has this Id. Otherwise the
        ' first match wins.
        If Me.SelectedIndex >= 0 Then
            For i = 0 To DM.AlProcCode.Count - 1
                If CType(DM.AlProcCode(i), AlRwUniData).Id = Me.Value Then
                    nOut = CType(DM.AlProcCode(i), AlRwUniData).IdModif
                    Exit For
                End If
            Next
        End If
        Return nOut
    End Function

    Public Function GetIdModif2() As Integer
        Dim nOut As Integer
        Dim i As Integer
        nOut = 0
        If Me.SelectedIndex >= 0 Then
            For i = 0 To DM.AlProcCode.Count - 1
                If CType(DM.AlProcCode(i), AlRwUniData).Id = Me.Value Then
                    nOut = CType(DM.AlProcCode(i), AlRwUniData).IdModif2
                    Exit For
                End If
            Next
        End If
        Return nOut
    End Function

    Public WriteOnly Property AllowInActive As Boolean
        Set(value As Boolean)
            ' The list is replaced, so the selection resets to -1 and TopIndex to 0.
            SetData(DM.GetProcCodes(value), value)
        End Set
    End Property
#End Region
End Class
