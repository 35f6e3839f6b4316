Imports System.ComponentModel

''' <summary>
''' ICD-10 combo with codes of up to 14 characters. It loads lists only when DM.AlDiagnosV10 is
''' missing and does not check DM.ReloadDiagnosis.
''' </summary>
<DesignerCategory("code")> Public Class vsCmDiagnosV10

  Inherits vsCombo

  Public Sub New()
    MyBase.New()
    AllowEmptyValue = True
    ShowMagnifier = False
    DataColorField = 1
    TxCodeMaxLength = 14
    IsFindTextOnlyChars = True
    IsIncSeekOnTextBox = True
    If IsNotDesign Then
      If DM.AlDiagnosV10 Is Nothing Then DM.LoadAllDiagnosis()
      SetData(DM.AlDiagnosV10, True)
    End If
    Init()
  End Sub

  Private Sub vsCmDiagnosV10_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
    'here was a problem with memory leak - sometimes the object was not released and code generates error due of open
    If RecreatingHandle Then Exit Sub
    ArData = Nothing
    TxCode.Dispose()
    System.GC.Collect()
  End Sub
End Class
