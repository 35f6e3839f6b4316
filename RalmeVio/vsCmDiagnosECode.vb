Imports System.ComponentModel

''' <summary>
''' E-code combo with codes of up to 14 characters. All lists reload when this list is missing or
''' DM.ReloadDiagnosis is set, which means every new instance reloads while that flag stays on.
''' </summary>
<DesignerCategory("code")> Public Class vsCmDiagnosECode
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
      If DM.AlECodeDiagnos Is Nothing Or DM.ReloadDiagnosis Then DM.LoadAllDiagnosis()
      SetData(DM.AlECodeDiagnos, True)
    End If
    Init()
  End Sub

  Private Sub vsCmDiagnosECode_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
    If RecreatingHandle Then Exit Sub
    'here was a problem with memory leak - sometimes the object was not released and code generates error due of open
    ArData = Nothing
    System.GC.Collect()
  End Sub
End Class
