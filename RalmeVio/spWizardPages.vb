' A TabControl that hides its tab headers outside design mode, so its pages show without a tab
' strip but keep their tabs in the designer.
Imports System.Windows.Forms


Public Class spWizardPages
  Inherits TabControl

  Public Sub New()
    MyBase.New()
  End Sub

  Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)

    If m.Msg = &H1328 AndAlso DesignMode = False Then
      ' Hide tabs by trapping the TCM_ADJUSTRECT message
      m.Result = CType(1, System.IntPtr)
    Else
      MyBase.WndProc(m)
    End If
  End Sub


End Class
