' Adds small round "?" labels to a form, each holding its help text in Tag, and shows that text in
' one shared tooltip when the label is clicked. AddTipIcon creates or reuses the label and
' attaches the paint and click handlers. TipIcon_Paint draws the badge in colours chosen from the
' label's background. TipIcon_Click toggles the popup. The popup instance and the record of the
' last icon shown are module-level state shared by every icon.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Windows.Forms

Public Module WorkflowTipHelper
    ''' <summary>
    ''' Created lazily on the first click, then reused for every icon.
    ''' </summary>
    Private _popup As ToolTip = Nothing
    Private _lastShownIcon As Control = Nothing
    Private _lastShownAt As DateTime = DateTime.MinValue

    ''' <summary>
    ''' Calling again with the same name reuses the existing label and only moves it and replaces
    ''' its text, so a caller can re-run this safely without stacking labels.
    ''' </summary>
    Public Function AddTipIcon(ByVal parent As Control,
                               ByVal name As String,
                               ByVal location As Point,
                               ByVal tipText As String,
                               ByVal toolTip As ToolTip) As Label
        If parent Is Nothing Then Return Nothing

        ' The collection's string lookup yields Nothing when no control has that name, and TryCast
        ' also yields Nothing for a non-Label, so both cases create a new label.
        Dim icon As Label = TryCast(parent.Controls(name), Label)
        If icon Is Nothing Then
            icon = New Label()
            icon.Name = name
            icon.AutoSize = False
            icon.Size = New Size(20, 20)
            ' An empty parent colour falls back to white, and that colour later drives the badge's
            ' palette.
            icon.BackColor = If(parent.BackColor = Color.Empty, Color.White, parent.BackColor)
            icon.BorderStyle = BorderStyle.None
            icon.Cursor = Cursors.Hand
            icon.Font = New Font("Segoe UI", 8.25F, FontStyle.Bold)
            icon.Text = ""
            icon.TextAlign = ContentAlignment.MiddleCenter
            icon.TabStop = False
            parent.Controls.Add(icon)

            ' Handlers are attached only when the label is created, so reuse never doubles the
            ' click or paint handling.
            AddHandler icon.Click, AddressOf TipIcon_Click
            AddHandler icon.Paint, AddressOf TipIcon_Paint
        End If

        icon.Location = location
        ' The help text is held in Tag and read back on each click, so a later call can change it.
        icon.Tag = tipText
        icon.BringToFront()

        Return icon
    End Function

    Private Sub TipIcon_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Dim icon As Control = TryCast(sender, Control)
        If icon Is Nothing Then Return

        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.AntiAlias
        g.TextRenderingHint = TextRenderingHint.AntiAliasGridFit

        Dim parentBack As Color = icon.BackColor
        ' Perceived brightness uses the 0.299/0.587/0.114 luma weights scaled to 0..1: white gives
        ' 1.0, so the green badge is drawn, and black gives 0, so the light-blue badge is drawn.
        Dim luminance As Double = (0.299 * parentBack.R + 0.587 * parentBack.G + 0.114 * parentBack.B) / 255
        Dim fillColor As Color = If(luminance < 0.5, Color.FromArgb(215, 238, 255), Color.FromArgb(232, 247, 237))
        Dim borderColor As Color = If(luminance < 0.5, Color.FromArgb(185, 220, 248), Color.FromArgb(90, 160, 110))
        ' On a dark background the "?" takes the background colour, so it reads as cut out of the
        ' light disc.
        Dim textColor As Color = If(luminance < 0.5, parentBack, Color.FromArgb(45, 120, 70))

        ' For the default 20x20 label this gives 19, and the border is inset by half a pixel so
        ' the 1.5-pixel pen stays inside the fill.
        Dim size As Integer = System.Math.Min(icon.Width, icon.Height) - 1

        Using brush As New SolidBrush(fillColor)
            g.FillEllipse(brush, 0, 0, size, size)
        End Using

        Using pen As New Pen(borderColor, 1.5F)
            g.DrawEllipse(pen, 0.5F, 0.5F, size - 1.0F, size - 1.0F)
        End Using

        Using sf As New StringFormat() With {
            .Alignment = StringAlignment.Center,
            .LineAlignment = StringAlignment.Center
        }
        Using brush As New SolidBrush(textColor)
            g.DrawString("?", icon.Font, brush, New RectangleF(0, 0, icon.Width, icon.Height), sf)
        End Using
        End Using
    End Sub

    Private Sub TipIcon_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim icon As Control = TryCast(sender, Control)
        If icon Is Nothing Then Return

        Dim tipText As String = TryCast(icon.Tag, String)
        ' Icons with no text or only spaces do nothing when clicked.
        If tipText Is Nothing OrElse tipText.Trim = "" Then Return

        If _popup Is Nothing Then
            _popup = New ToolTip()
            _popup.AutoPopDelay = 8000
            _popup.InitialDelay = 0
            _popup.ReshowDelay = 0
            _popup.ShowAlways = True
        End If

        ' A second click on the same icon within the 8-second display time hides the popup.
        ' Clearing the record lets the next click show it again. For example, clicks at 0 s and 3
        ' s show and then hide it, and a click at 10 s shows it afresh.
        If _lastShownIcon Is icon AndAlso (DateTime.UtcNow - _lastShownAt).TotalMilliseconds < 8000 Then
            _popup.Hide(icon)
            _lastShownIcon = Nothing
            Return
        End If

        _lastShownIcon = icon
        _lastShownAt = DateTime.UtcNow
        ' The popup is placed 4 pixels to the right of the icon, and its 8-second duration matches
        ' the toggle window above.
        _popup.Show(tipText, icon, New Point(icon.Width + 4, 0), 8000)
    End Sub
End Module
