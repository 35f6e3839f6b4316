''' <summary>
''' One provider row of the grid: id, name, disabled flag, and aDays, the per-day rwProvTTOneDay
''' cells that PaintData reads by column index.
''' </summary>
Public Class rwProvTimeTable
    Public Id As Integer = 0
    Public Name As String = ""
    Public aDays As ArrayList
    Public IsDisSched As Boolean = False

    Public Sub New()
        Id = 0
        Name = ""
        aDays = New ArrayList
        ' The parameterless constructor marks the row as disabled, so PaintData greys its name
        ' cell.
        IsDisSched = True
    End Sub

    Public Sub New(ByVal nId As Integer, ByVal sName As String)
        Id = nId
        Name = sName
        aDays = New ArrayList
    End Sub
End Class
