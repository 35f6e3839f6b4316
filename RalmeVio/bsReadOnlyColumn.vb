' Makes a DataGrid text column non-editable: instead of opening an editor, a click selects the
' whole row and deselects the row it last selected.
Imports System.Windows.Forms.DataGridTableStyle
Imports System.Windows.Forms.CurrencyManager

<System.ComponentModel.DesignerCategory("code")>
Public Class bsReadOnlyColumn
    Inherits System.Windows.Forms.DataGridTextBoxColumn

    Dim SelectedRow As Integer = -1
    Protected Overloads Overrides Sub Edit(ByVal source As _
       System.Windows.Forms.CurrencyManager, ByVal rowNum As Integer, _
       ByVal bounds As System.Drawing.Rectangle, ByVal lreadOnly As Boolean, _
       ByVal instantText As String, ByVal cellIsVisible As Boolean)
        ' -1 means no row has been selected yet, and the upper bound lets index Count through,
        ' e.g. 3 with three rows.
        If SelectedRow > -1 And _
            SelectedRow < source.List.Count + 1 AndAlso SelectedRow <> rowNum Then
            DataGridTableStyle.DataGrid.UnSelect(SelectedRow)
        End If
        SelectedRow = rowNum
        DataGridTableStyle.DataGrid.Select(SelectedRow)
    End Sub
End Class
