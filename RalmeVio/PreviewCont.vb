' Extends the print preview control to record which mouse button was last pressed, keep the scroll
' bar positions after each scroll message, and draw an optional red marker rectangle over the
' preview. Scroll positions are read only after the base handler has processed the message, so
' they hold the new position. Callers set IsShowMarker and the MrkGr fields; the marker then
' appears on the next paint.
Option Strict Off
Option Explicit On
Public Class PreviewCont
    Inherits PrintPreviewControl

    Public VerticalScrollBarValue As Integer
    Public HorizontalScrollBarValue As Integer
    Public IsMouseLastClickedRight As Boolean
    Public IsMouseLastClickedLeft As Boolean

    Public IsShowMarker As Boolean = False

    Public MrkGrX As Integer = 5
    Public MrkGrY As Integer = 5
    Public MrkGrWidth As Integer = 500
    Public MrkGrHeight As Integer = 33

    Public MrkRptX As Integer
    Public MrkRptY As Integer
    Public MrkRptWidth As Integer
    Public MrkRptHeight As Integer = 9


    Private Sub PreviewCont_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            IsMouseLastClickedLeft = True
            IsMouseLastClickedRight = False
        Else
            IsMouseLastClickedLeft = False
            IsMouseLastClickedRight = True
        End If
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_HSCROLL As Integer = 276 ' Horizontal scroll 

        ' The base call runs first so the scroll position read below is the one after this scroll.
        MyBase.WndProc(m)

        If m.Msg = WM_HSCROLL Then
            Try
                ' Bar index 0 selects the horizontal bar; any exception leaves the previous value
                ' in place.
                HorizontalScrollBarValue = W32.GetScrollPos(Me.Handle, 0)

            Catch ex As Exception

            End Try

        End If
        Const WM_VSCROLL As Integer = 277 '  Vertical scroll
        If m.Msg = WM_VSCROLL Then
            Try
                ' Bar index 1 selects the vertical bar.
                VerticalScrollBarValue = W32.GetScrollPos(Me.Handle, 1)
            Catch ex As Exception

            End Try
        End If

    End Sub


    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)

        ' Drawn after the base paint, so the rectangle sits on top of the page image.
        If IsShowMarker Then
            e.Graphics.DrawRectangle(Pens.Red, MrkGrX, MrkGrY, MrkGrWidth, MrkGrHeight)
        End If

    End Sub

    Private Function GetScrollEventType(ByVal wParam As IntPtr) As ScrollEventType
        Dim scroll As ScrollEventType = ScrollEventType.SmallDecrement

        ' Only the low 16 bits of wParam carry the scroll code, so 0x00050005 gives 5, which is
        ' ThumbTrack.
        Select Case (wParam.ToInt32 And 65535)

            Case 0
                scroll = ScrollEventType.SmallDecrement
            Case 1
                scroll = ScrollEventType.SmallIncrement
            Case 2
                scroll = ScrollEventType.LargeDecrement
            Case 3
                scroll = ScrollEventType.LargeIncrement
            Case 5
                scroll = ScrollEventType.ThumbTrack
            Case 6
                scroll = ScrollEventType.First
            Case 7
                scroll = ScrollEventType.Last
            Case 4
                scroll = ScrollEventType.ThumbPosition
            Case 8
                scroll = ScrollEventType.EndScroll
            ' Any unknown code, such as 9, is treated as EndScroll.
            Case Else
                scroll = ScrollEventType.EndScroll

        End Select

        Return scroll
    End Function


End Class
