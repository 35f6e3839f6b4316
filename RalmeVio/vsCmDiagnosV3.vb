' A vsCombo over DM.AlDiagnosV3 with a 14-character code limit. It calls DM.LoadAllDiagnosis first
' when that list is Nothing or DM.ReloadDiagnosis is set.
Imports System.ComponentModel

<DesignerCategory("code")> Public Class vsCmDiagnosV3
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
      If DM.AlDiagnosV3 Is Nothing Or DM.ReloadDiagnosis Then DM.LoadAllDiagnosis()
      SetData(DM.AlDiagnosV3, True)
    End If
    Init()
  End Sub
End Class
