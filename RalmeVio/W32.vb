Imports System.Diagnostics

''' <summary>
''' The Windows calls the program makes (user32, gdi32, kernel32), done through .NET so that they
''' work where those libraries are not: the timer through Stopwatch, the screen's DPI through
''' GDI+, the scroll position from the control itself.
''' </summary>
Friend NotInheritable Class W32

    Private Sub New()
    End Sub

    Friend Enum DeviceCap
        LOGPIXELSX = 88
    End Enum

    Friend Shared Function QueryPerformanceCounter(ByRef nCount As Long) As Boolean
        nCount = Stopwatch.GetTimestamp()
        Return True
    End Function

    Friend Shared Function QueryPerformanceFrequency(ByRef nFrequency As Long) As Boolean
        nFrequency = Stopwatch.Frequency
        Return True
    End Function

    ''' <summary>
    ''' The desktop: IntPtr.Zero, which GDI+ takes for the screen.
    ''' </summary>
    Friend Shared Function GetDesktopWindow() As IntPtr
        Return IntPtr.Zero
    End Function

    Friend Shared Function GetDC(ByVal hWnd As IntPtr) As IntPtr
        Return hWnd
    End Function

    Friend Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
        Return 1
    End Function

    ''' <summary>
    ''' The screen's logical DPI (the only capability asked for).
    ''' </summary>
    Friend Shared Function GetDeviceCaps(ByVal hDC As IntPtr, ByVal nIndex As DeviceCap) As Integer
        Using g As Graphics = Graphics.FromHwnd(hDC)
            Return CInt(g.DpiX)
        End Using
    End Function

    ''' <summary>
    ''' The position of the horizontal (0) or vertical (1) scroll bar of a scrollable control.
    ''' </summary>
    Friend Shared Function GetScrollPos(ByVal hWnd As IntPtr, ByVal nBar As Integer) As Integer
        Dim oControl As ScrollableControl = TryCast(Control.FromHandle(hWnd), ScrollableControl)
        If oControl Is Nothing Then Return 0
        If nBar = 0 Then Return oControl.HorizontalScroll.Value
        Return oControl.VerticalScroll.Value
    End Function

    ''' <summary>
    ''' Only WM_SETREDRAW (11) is sent: wParam 0 stops the control's painting, 1 lets it paint again
    ''' and repaints it.
    ''' </summary>
    Friend Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal nMsg As Integer, ByVal wParam As Integer, ByVal lParam As IntPtr) As IntPtr
        Const WM_SETREDRAW As Integer = 11
        Dim oControl As Control = Control.FromHandle(hWnd)
        If nMsg = WM_SETREDRAW AndAlso oControl IsNot Nothing Then
            If wParam = 0 Then
                oControl.SuspendLayout()
            Else
                oControl.ResumeLayout()
                oControl.Invalidate(True)
            End If
        End If
        Return IntPtr.Zero
    End Function

End Class

''' <summary>
''' Shutting the computer down (Main.ShutDownWindows after a reindex). The program may not power
''' off the machine it runs on here, so ExitWindows refuses and ShutDownWindows returns False.
''' </summary>
Friend Class WindowsController

    Friend Enum RestartOptions
        ShutDownPowerOff = 9
    End Enum

    Friend Sub ExitWindows(ByVal nHow As RestartOptions, ByVal IsForce As Boolean)
        Throw New NotSupportedException("Shutting down the computer is not supported on this system.")
    End Sub

End Class
