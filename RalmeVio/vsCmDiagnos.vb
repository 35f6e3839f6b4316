' A vsCombo for diagnosis codes, limited to 7 code characters and a 50-pixel first column. It is
' fed either from a shared list or from a list the caller passes in.
Imports System.Collections
Imports System.ComponentModel



<DesignerCategory("code")> Public Class vsCmDiagnos
  Inherits vsCombo

  Dim data As ArrayList

  Public Sub New()
    MyBase.New()
    AllowEmptyValue = True
    ShowMagnifier = False
    DataColorField = 1
    TxCodeMaxLength = 7
    Col1Width = 50
    IsFindTextOnlyChars = True
    IsIncSeekOnTextBox = True
    If IsNotDesign Then
      ' DM.LoadAllDiagnosis is called only while DM.AlDiagnos is Nothing, so later instances reuse
      ' the loaded list.
      If DM.AlDiagnos Is Nothing Then DM.LoadAllDiagnosis()
      SetData(DM.AlDiagnos, True)
    End If
    Init()
  End Sub

  Public Sub New(ByVal data As ArrayList)
    MyBase.New()
    AllowEmptyValue = True
    ShowMagnifier = False
    DataColorField = 1
    TxCodeMaxLength = 7
    Col1Width = 50
    IsFindTextOnlyChars = True
    IsIncSeekOnTextBox = True
    If IsNotDesign Then
      ' A Nothing list skips SetData and leaves the combo without data.
      If data IsNot Nothing Then
        SetData(data, True)
      End If
    End If
    Init()
  End Sub

  Public Sub SetData_ICD10()
    SetData(DM.AlDiagnosV10, True)
  End Sub

  Private Sub vsCmDiagnos_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
    ' A handle recreation keeps the data. Only a final destroy clears ArData and disposes TxCode.
    If RecreatingHandle Then Exit Sub
    'here was a problem with memory leak - sometimes the object was not released and code generates error due of open
    ArData = Nothing
    TxCode.Dispose()
    System.GC.Collect()
  End Sub
End Class
