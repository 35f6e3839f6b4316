''' <summary>
''' Receives the messages of an MDI client window before the window handles them itself.
''' Clearing doDefault keeps the window's own handling from running.
''' </summary>
Public Interface IMDIClientNotify
    Sub WndProc(ByRef m As Message, ByRef doDefault As Boolean)
End Interface

''' <summary>
''' Hooks the MDI client area of the form whose handle is given, and passes each of its messages
''' to the notify target first. A form that is no MDI container has no client, and nothing is
''' hooked; nor is anything off Windows, where the window paints itself.
''' </summary>
Public Class MDIClientWindow
    Inherits NativeWindow

    Private Notify As IMDIClientNotify

    Public Sub New(ByVal notify As IMDIClientNotify, ByVal parentHandle As IntPtr)
        Me.Notify = notify
        Dim parent As Control = Control.FromHandle(parentHandle)
        ' The notify target paints through Win32 (BeginPaint/EndPaint): only Windows has it.
        If Not parent Is Nothing AndAlso Environment.OSVersion.Platform = PlatformID.Win32NT Then
            For Each ctl As Control In parent.Controls
                If TypeOf ctl Is MdiClient Then
                    AssignHandle(ctl.Handle)
                    Exit For
                End If
            Next
        End If
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        Dim doDefault As Boolean = True
        Notify.WndProc(m, doDefault)
        If doDefault Then
            MyBase.WndProc(m)
        End If
    End Sub
End Class
