Public Class bsBtDial : Inherits BtZentevel
	Sub New()		
		Name = "BtDial"
		Width = 90
		Height = 25
		Text = "D&ial"
		' If loading the image fails, the button keeps working without one.
		Try
			Image = Main.IC.BtDial_A
		Catch
		End Try
	End Sub 
End Class 
