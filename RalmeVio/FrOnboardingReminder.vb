' Shows a borderless reminder bubble that points up at a target button and closes on OK or Escape.
' The caller passes the button's screen rectangle to AnchorToTarget, which moves the form and
' stores the arrow position in _arrowTipX. OnPaint reads that field to draw the arrow, then the
' flat-topped body, the border, the accent strip, the info icon and the fixed message. Until
' AnchorToTarget runs, the arrow stays at 185, the bubble's center.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Partial Friend Class FrOnboardingReminder
    Inherits System.Windows.Forms.Form

    ' Tip pointing up toward the target button.
    Private Const ArrowH    As Integer = 16
    Private Const ArrowHalfW As Integer = 11
    Private Const BubbleW   As Integer = 370
    Private Const BubbleH   As Integer = 156
    ''' <summary>
    ''' Keeps the arrow tip at least 24 px from either side, so the 11 px half base never crosses
    ''' the bubble's edges.
    ''' </summary>
    Private Const ArrowPad  As Integer = 24

    ''' <summary>
    ''' Horizontal tip position in client pixels, written by AnchorToTarget and read by OnPaint.
    ''' </summary>
    Private _arrowTipX As Integer = 185

    ' Palette.
    Private ReadOnly cKey      As Color = Color.FromArgb(&H01, &HFE, &H01)
    Private ReadOnly cBubbleBg As Color = Color.White
    Private ReadOnly cBorder   As Color = Color.FromArgb(&HC0, &HD0, &HE4)
    Private ReadOnly cAccent   As Color = Color.FromArgb(&H13, &H82, &HC8)
    Private ReadOnly cHeading  As Color = Color.FromArgb(&H16, &H58, &H94)
    Private ReadOnly cBody     As Color = Color.FromArgb(&H37, &H43, &H52)

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Positions the form directly below the target button with the
    ''' tip arrow centered horizontally on the target.
    ''' </summary>
    Public Sub AnchorToTarget(targetScreenBounds As Rectangle)
        ' Clamping uses the working area of the screen holding the target, so the bubble stays on
        ' that monitor.
        Dim wa As Rectangle = Screen.FromRectangle(targetScreenBounds).WorkingArea
        Dim targetCX As Integer = targetScreenBounds.X + targetScreenBounds.Width \ 2
        ' Center the bubble under the target button.
        Dim halfW As Integer = 185

        Dim x As Integer = targetCX - halfW
        Dim y As Integer = targetScreenBounds.Bottom + 4

        ' For example, a button at X 1880 with width 40, on a working area ending at 1920, gives
        ' targetCX 1900 and x 1715, which is clamped to 1920 - 370 = 1550.
        x = Math.Max(wa.Left + 0, Math.Min(x, wa.Right - BubbleW))
        y = Math.Max(wa.Top  + 0, Math.Min(y, wa.Bottom - Me.Height))

        ' Arrow tip tracks the button's center, clamped within bubble horizontal bounds.
        Dim rawTipX As Integer = targetCX - x
        ' Continuing the example, rawTipX = 1900 - 1550 = 350 is clamped to 370 - 24 = 346, so the
        ' arrow still leans toward the button.
        _arrowTipX = Math.Max(ArrowPad, Math.Min(rawTipX, BubbleW - ArrowPad))

        Me.Location = New Point(x, y)
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        ' Antialiasing stays off for the arrow and border so their edges meet on whole pixels; it
        ' is turned on later only for the icon and text.
        g.SmoothingMode = SmoothingMode.None

        ' -- up-pointing arrow at top (two passes for uniform border) --
        Dim ax As Integer = _arrowTipX
        ' Outer (border-coloured) triangle - 2 px taller & wider.
        Dim arrowOuter() As Point = {
            New Point(ax,              0),
            New Point(ax - ArrowHalfW, 16),
            New Point(ax + ArrowHalfW, 16)
        }
        Using borderBrush As New SolidBrush(cBorder)
            ' The border triangle is filled first, then a white triangle inset by 2 px covers it,
            ' leaving a border band along the slanted sides.
            g.FillPolygon(borderBrush, arrowOuter)
        End Using
        ' Inner (fill-coloured) triangle - aligned with bubble edges.
        Dim arrowInner() As Point = {
            New Point(ax,                   2),
            New Point(ax - ArrowHalfW + 2, 16),
            New Point(ax + ArrowHalfW - 2, 16)
        }
        Using fillBrush As New SolidBrush(cBubbleBg)
            g.FillPolygon(fillBrush, arrowInner)
        End Using

        ' -- flat-topped bubble body (370x156) --
        Using bodyBrush As New SolidBrush(cBubbleBg)
            g.FillRectangle(bodyBrush, 0, 16, 369, 155)
        End Using

        ' -- bubble border (thin) --
        Using bPen As New Pen(cBorder)
            g.DrawLine(bPen, 0,   ArrowH, 0,   ArrowH + 155) ' left
            g.DrawLine(bPen, 0,   ArrowH + 155, 369, ArrowH + 155) ' bottom
            g.DrawLine(bPen, 369, ArrowH, 369, ArrowH + 155) ' right
            ' The top edge stops at the arrow base on both sides, so the white arrow interior
            ' opens into the body.
            g.DrawLine(bPen, 0, 16, ax - ArrowHalfW + 0, 16) ' top, left of arrow
            g.DrawLine(bPen, ax + ArrowHalfW, 16, 369, 16) ' top, right of arrow
        End Using
        ' -- 4 px accent strip on the left --
        Using accentBrush As New SolidBrush(cAccent)
            g.FillRectangle(accentBrush, 1, 17, 4, 154)
        End Using

        ' -- info icon --
        g.SmoothingMode = SmoothingMode.AntiAlias
        Dim circleRect As New RectangleF(14, 34, 24, 24)
        Using dotBrush As New SolidBrush(cAccent)
            g.FillEllipse(dotBrush, circleRect)
        End Using
        Using txtBrush As New SolidBrush(Color.White)
            Using fmt As New StringFormat() With {
                .Alignment     = StringAlignment.Center,
                .LineAlignment = StringAlignment.Center
            }
                Using f As New Font("Segoe UI", 10.0F, FontStyle.Bold)
                    g.DrawString("i", f, txtBrush, circleRect, fmt)
                End Using
            End Using
        End Using

        ' --- text inside of bubble ---
        Using hdrBrush As New SolidBrush(cHeading)
            Using f As New Font("Segoe UI", 9.5F, FontStyle.Bold)
                g.DrawString("Come back anytime", f, hdrBrush, New PointF(48, 33))
            End Using
        End Using

        Dim bodyRect As New RectangleF(48, 60, 306, 72)
        Using bodyTxt As New SolidBrush(cBody)
            Using f As New Font("Segoe UI", 9.0F, FontStyle.Regular)
                g.DrawString("Your setup progress is saved." & vbCrLf & vbCrLf &
                    "You can reopen the Setup Assistant anytime" & vbCrLf &
                    "from the Dashboard button in the toolbar.", f, bodyTxt, bodyRect)
            End Using
        End Using
    End Sub

    Private Sub BtOk_Click(sender As Object, e As EventArgs) Handles BtOk.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Escape has the same effect as OK.
    ''' </summary>
    Private Sub FrOnboardingReminder_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub

End Class
