' Builds a hidden 15x15 button in the top-left corner with a red "~" label, kept out of tab order,
' whose ShowPatientInfo opens a modal patient-info dialog for the given id.
Imports RalmeVio.Common

Public Class bsBtDiag : Inherits BtZentevel
	Sub New()
        Name = "BtDiag"
		Width = 15
		Height = 15
		Left = 0
		Top = 0
		Text = "~"
		ForeColor = Color.Red
		UseVisualStyleBackColor=True
		Visible = False

		TabIndex = 0
		TabStop = False
    End Sub

    Sub ShowPatientInfo(ByVal IdPatient As Integer)
        Dim fr = New FrPatInfo(IdPatient)
        fr.ShowDialog()
        fr.Dispose()

    End Sub
End Class
