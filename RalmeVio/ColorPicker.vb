' Draws the button face as a bordered swatch of Color, with an optional name, and offers a menu of
' colors the first time it is clicked. The menu is built once, kept in MnColors for later clicks,
' and disposed with the control. Each menu item holds its Color in Tag, and its click handler
' assigns that value to Color, so a pick goes through the same setter as a change made in code.
Imports System.ComponentModel

''' <summary>
''' A button that shows its color as a swatch, with the color's name beside it when
''' TextDisplayed is on. A click drops down the named colors; picking one, or setting Color from
''' code, raises ColorChanged. Only named colors are offered, because callers store Color.Name and
''' read it back with Color.FromName.
''' </summary>
<DesignerCategory("code")>
Public Class ColorPicker
    Inherits Button

    Public Event ColorChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private _Color As Color = SystemColors.Control
    Private _TextDisplayed As Boolean = True
    Private MnColors As ContextMenuStrip

    Public Property Color() As Color
        Get
            Return _Color
        End Get
        Set(value As Color)
            ' Color equality also compares the known-color name, so an ARGB value that matches a
            ' named color still counts as a change.
            If value <> _Color Then
                _Color = value
                Invalidate()
                RaiseEvent ColorChanged(Me, EventArgs.Empty)
            End If
        End Set
    End Property

    Public Property TextDisplayed() As Boolean
        Get
            Return _TextDisplayed
        End Get
        Set(value As Boolean)
            _TextDisplayed = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        If MnColors Is Nothing Then
            MnColors = New ContextMenuStrip()
            For Each kc As KnownColor In [Enum].GetValues(GetType(KnownColor))
                Dim c As Color = Drawing.Color.FromKnownColor(kc)
                ' Skipping non-opaque colors drops Transparent, whose alpha is 0.
                If Not c.IsSystemColor AndAlso c.A = 255 Then
                    Dim bm As New Bitmap(16, 16)
                    Using g As Graphics = Graphics.FromImage(bm)
                        g.Clear(c)
                        g.DrawRectangle(Pens.Black, 0, 0, 15, 15)
                    End Using
                    Dim it As New ToolStripMenuItem(c.Name, bm)
                    it.Tag = c
                    ' The handler reads the color back from the sender's Tag rather than capturing
                    ' the loop variable.
                    AddHandler it.Click, Sub(s As Object, a As EventArgs) Me.Color = CType(CType(s, ToolStripMenuItem).Tag, Color)
                    MnColors.Items.Add(it)
                End If
            Next
        End If
        ' The menu opens at the button's lower-left corner.
        MnColors.Show(Me, 0, Height)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim r As Rectangle = ClientRectangle
        r.Inflate(-5, -5)
        If _TextDisplayed Then
            ' For a 100x30 button, the inset gives r = (5,5,90,20). The text then starts at x = 29
            ' with width 66, and the swatch shrinks to 20x20.
            Dim rText As New Rectangle(r.Left + r.Height + 4, r.Top, r.Width - r.Height - 4, r.Height)
            TextRenderer.DrawText(e.Graphics, _Color.Name, Font, rText, ForeColor, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            r.Width = r.Height
        End If
        Using br As New SolidBrush(_Color)
            e.Graphics.FillRectangle(br, r)
        End Using
        ' The border is drawn after the fill so the swatch does not cover it.
        e.Graphics.DrawRectangle(SystemPens.ControlDark, r)
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso MnColors IsNot Nothing Then
            MnColors.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
