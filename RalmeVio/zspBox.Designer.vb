Partial Class zspBox
    Inherits UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        RemoveHandler Paint, New PaintEventHandler(AddressOf OnPaint)
        RemoveHandler Resize, AddressOf OnResize
        MyBase.Dispose(disposing)
    End Sub
End Class
