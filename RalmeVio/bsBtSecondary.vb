''' <summary>
''' A 90x25 "Secondary" button, Alt+S, showing Main.IC.BtSecondary_A; any error while setting the
''' image is ignored.
''' </summary>
Public Class bsBtSecondary : Inherits BtZentevel
	Sub New()		
		Name = "BtSecondary"
		Width = 90
		Height = 25
		Text = "&Secondary"
		Try
			Image = Main.IC.BtSecondary_A
		Catch
		End Try
	End Sub 
End Class 
