''' <summary>
''' A 90x25 "Anesthesia" button, Alt+A, whose label is padded with two leading spaces; image errors
''' are ignored.
''' </summary>
Public Class bsBtAnesthesia : Inherits BtZentevel
	Sub New()		
		Name = "BtAnesthesia"
		Width = 90
		Height = 25
		Text = "  &Anesthesia"
		Try
			Image = Main.IC.BtAnesthesia_A
		Catch
		End Try
	End Sub 
End Class 
