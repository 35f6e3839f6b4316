''' <summary>
''' Two filler controls that paint a two-pixel rectangular frame: spBox draws a gray groove over a
''' control-colored fill, and spCalBorder draws a solid blue border with no fill. Each control
''' attaches its own Paint and Resize handlers in the constructor and removes them in Dispose. Paint
''' passes the supplied Graphics to _Draw, while Resize creates one and disposes it. IsDesign
''' selects between the fixed Pens and the PN pens.
''' </summary>
Public Class spBox : Inherits UserControl
  
  Public Sub New()
    Me.TabIndex = 0
    ' With TabStop False, keyboard focus passes over this decoration.
    Me.TabStop = False
    Me.SendToBack()
    AddHandler Paint, AddressOf OnPaint
    AddHandler Resize, AddressOf OnResize
  End Sub
  Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
    RemoveHandler Paint, AddressOf OnPaint
    RemoveHandler Resize, AddressOf OnResize
    MyBase.Dispose(disposing)
  End Sub
  Private Sub OnPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
    _Draw(e.Graphics)
  End Sub
  Private Sub OnResize(ByVal sender As Object, ByVal evv As EventArgs)
    ' Redraws immediately on resize. The Graphics from CreateGraphics belongs to this method, so
    ' it is disposed right after use.
    Dim gr As Graphics = CreateGraphics()
    _Draw(gr)
    gr.Dispose()
    gr = Nothing
  End Sub
  Private Sub _Draw(ByVal e As Graphics)
    ' The fill covers x from 0 to Width-2 and y from 0 to Height-2. Dark lines then run along the
    ' outer top and left and the inner bottom and right, and light lines along the inner top and
    ' left and the outer bottom and right, which gives a groove. Example with Width 100: the dark
    ' right edge is at x 98 and the light one at x 99.
    e.FillRectangle(SystemBrushes.Control, 0, 0, Me.Width - 1, Me.Height - 1)
    If IsDesign Then

      e.DrawLine(Pens.DarkGray, 0, 0, 0, Me.Height - 2)
      e.DrawLine(Pens.DarkGray, 0, 0, Me.Width - 2, 0)
      e.DrawLine(Pens.DarkGray, 0, Me.Height - 2, Me.Width - 2, Me.Height - 2)
      e.DrawLine(Pens.DarkGray, Me.Width - 2, 0, Me.Width - 2, Me.Height - 2)

      e.DrawLine(Pens.LightGray, 1, 1, 1, Me.Height - 3)
      e.DrawLine(Pens.LightGray, 1, 1, Me.Width - 3, 1)
      e.DrawLine(Pens.LightGray, 0, Me.Height - 1, Me.Width - 1, Me.Height - 1)
      e.DrawLine(Pens.LightGray, Me.Width - 1, 0, Me.Width - 1, Me.Height - 1)

    Else

      e.DrawLine(PN.PnControlDark, 0, 0, 0, Me.Height - 2)
      e.DrawLine(PN.PnControlDark, 0, 0, Me.Width - 2, 0)
      e.DrawLine(PN.PnControlDark, 0, Me.Height - 2, Me.Width - 2, Me.Height - 2)
      e.DrawLine(PN.PnControlDark, Me.Width - 2, 0, Me.Width - 2, Me.Height - 2)

      e.DrawLine(PN.PnControlLightLight, 1, 1, 1, Me.Height - 3)
      e.DrawLine(PN.PnControlLightLight, 1, 1, Me.Width - 3, 1)
      e.DrawLine(PN.PnControlLightLight, 0, Me.Height - 1, Me.Width - 1, Me.Height - 1)
      e.DrawLine(PN.PnControlLightLight, Me.Width - 1, 0, Me.Width - 1, Me.Height - 1)

    End If
    e = Nothing
  End Sub
End Class

Public Class spCalBorder : Inherits UserControl
  Public Sub New()
    Me.TabIndex = 0
    Me.TabStop = False
    AddHandler Paint, AddressOf OnPaint
    AddHandler Resize, AddressOf OnResize
  End Sub
  Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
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
    ' Uses the same eight line positions as spBox but in one blue pen, so the frame reads as a
    ' solid two-pixel border. No fill is drawn.
    If IsDesign Then
      e.DrawLine(Pens.Blue, 0, 0, 0, Me.Height - 2)
      e.DrawLine(Pens.Blue, 0, 0, Me.Width - 2, 0)
      e.DrawLine(Pens.Blue, 0, Me.Height - 2, Me.Width - 2, Me.Height - 2)
      e.DrawLine(Pens.Blue, Me.Width - 2, 0, Me.Width - 2, Me.Height - 2)
      e.DrawLine(Pens.Blue, 1, 1, 1, Me.Height - 3)
      e.DrawLine(Pens.Blue, 1, 1, Me.Width - 3, 1)
      e.DrawLine(Pens.Blue, 0, Me.Height - 1, Me.Width - 1, Me.Height - 1)
      e.DrawLine(Pens.Blue, Me.Width - 1, 0, Me.Width - 1, Me.Height - 1)
    Else
      e.DrawLine(PN.PnBlue, 0, 0, 0, Me.Height - 2)
      e.DrawLine(PN.PnBlue, 0, 0, Me.Width - 2, 0)

      e.DrawLine(PN.PnBlue, 0, Me.Height - 2, Me.Width - 2, Me.Height - 2)
      e.DrawLine(PN.PnBlue, Me.Width - 2, 0, Me.Width - 2, Me.Height - 2)

      e.DrawLine(PN.PnBlue, 1, 1, 1, Me.Height - 3)
      e.DrawLine(PN.PnBlue, 1, 1, Me.Width - 3, 1)

      e.DrawLine(PN.PnBlue, 0, Me.Height - 1, Me.Width - 1, Me.Height - 1)
      e.DrawLine(PN.PnBlue, Me.Width - 1, 0, Me.Width - 1, Me.Height - 1)

    End If
    e = Nothing
  End Sub
End Class
