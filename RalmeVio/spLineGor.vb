' A one-pixel-high separator control that draws a horizontal line along its top row, from x 0 to
' Width - 1. It repaints on Paint and also right after every resize, using a Graphics from
' CreateGraphics. Dispose detaches both handlers before the base cleanup.
Imports System.Windows.Forms
Imports System.Drawing


Public Class spLineGor
  Inherits UserControl


  Public Sub New()
    MyBase.New()
    Height = 1
    AddHandler Paint, AddressOf OnPaint
    AddHandler Resize, AddressOf OnResize
  End Sub

  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    RemoveHandler Paint, AddressOf OnPaint
    RemoveHandler Resize, AddressOf OnResize
    MyBase.Dispose(disposing)
  End Sub

  Private Sub OnPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
    _Draw(e.Graphics)
  End Sub

  Private Sub OnResize(ByVal sender As Object, ByVal evv As EventArgs)
    Dim gr As Graphics = CreateGraphics()
    _Draw(gr)
    gr.Dispose()
    gr = Nothing
  End Sub

  Private Sub _Draw(ByVal e As Graphics)

    If IsDesign Then
      e.DrawLine(Pens.DarkGray, 0, 0, Width - 1, 0)
    Else
      e.DrawLine(PN.PnControlDark, 0, 0, Width - 1, 0)
    End If
    e = Nothing
  End Sub

End Class
