Partial Class FrClaimEdit
    Inherits bsFormRf

    Friend WithEvents TabICD09 As TabPage
    Friend WithEvents TabICD10 As TabPage
    Friend WithEvents BsLabel47 As BsLabel
    Friend WithEvents BsLabel48 As BsLabel
    Friend WithEvents CmDiagnos4 As vsCmDiagnos
    Friend WithEvents BsLabel49 As BsLabel
    Friend WithEvents CmDiagnos3 As vsCmDiagnos
    Friend WithEvents CmDiagnos2 As vsCmDiagnos
    Friend WithEvents CmDiagnos1 As vsCmDiagnos
    Friend WithEvents BsLabel50 As BsLabel
    Friend WithEvents CmDiagnos5 As vsCmDiagnos
    Friend WithEvents BsLabel51 As BsLabel
    Friend WithEvents CmDiagnos6 As vsCmDiagnos
    Friend WithEvents BsLabel52 As RalmeVio.BsLabel
    Friend WithEvents BsLabel41 As RalmeVio.BsLabel
    Friend WithEvents BsLabel42 As RalmeVio.BsLabel
    Friend WithEvents BsLabel43 As RalmeVio.BsLabel
    Friend WithEvents BsLabel44 As RalmeVio.BsLabel
    Friend WithEvents BsLabel45 As RalmeVio.BsLabel
    Friend WithEvents BsLabel46 As RalmeVio.BsLabel
    Friend WithEvents BsLabel53 As RalmeVio.BsLabel
    Friend WithEvents BsLabel54 As RalmeVio.BsLabel
    Friend WithEvents BsLabel55 As RalmeVio.BsLabel
    Friend WithEvents BsLabel56 As RalmeVio.BsLabel
    Friend WithEvents BsLabel57 As RalmeVio.BsLabel
    Friend WithEvents BsLabel58 As RalmeVio.BsLabel
    Friend WithEvents CmDiagnosL As vsCmDiagnosV10
    Friend WithEvents CmDiagnosK As vsCmDiagnosV10
    Friend WithEvents CmDiagnosJ As vsCmDiagnosV10
    Friend WithEvents CmDiagnosI As vsCmDiagnosV10
    Friend WithEvents CmDiagnosH As vsCmDiagnosV10
    Friend WithEvents CmDiagnosG As vsCmDiagnosV10
    Friend WithEvents CmDiagnosF As vsCmDiagnosV10
    Friend WithEvents CmDiagnosE As vsCmDiagnosV10
    Friend WithEvents CmDiagnosD As vsCmDiagnosV10
    Friend WithEvents CmDiagnosC As vsCmDiagnosV10
    Friend WithEvents CmDiagnosB As vsCmDiagnosV10
    Friend WithEvents CmDiagnosA As vsCmDiagnosV10
    Friend WithEvents BsLabel19 As RalmeVio.BsLabel
    Friend WithEvents CmOtherDateQualifier As spCmbOtherDateQualifier
    Friend WithEvents CmAutoCodes As spCmbAutoCodes
End Class
