' A one-pixel-wide separator control that draws a vertical line down its left column, from y 0 to
' Height - 1. It repaints on Paint and right after each resize through CreateGraphics, and Dispose
' detaches both handlers first.
Imports System.Windows.Forms
Imports System.Drawing

Public Class spLineVert
  Inherits UserControl


  Public Sub New()
    MyBase.New()
    Width = 1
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
    ' Fills with the Control system brush before drawing, so each repaint starts from that
    ' background color and not from whatever was drawn before.
    e.FillRectangle(SystemBrushes.Control, 0, 0, Width - 1, Height - 1)

    If IsDesign Then
      e.DrawLine(Pens.DarkGray, 0, 0, 0, Height - 1)
    Else
      e.DrawLine(PN.PnControlDark, 0, 0, 0, Height - 1)
    End If
    e = Nothing
  End Sub

End Class
